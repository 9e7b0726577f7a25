' Stand-in for the commercial Chilkat component library: only the members the program calls.
' Csv reads and writes comma-separated files, JsonObject works through Newtonsoft.Json, Crypt2
' through the framework's AES and MD5, and Http sends real HTTP requests. UnlockComponent checks
' nothing: the program never reads its result.
Imports System.Net
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq

Namespace Chilkat
    Public Class Csv
        Private ReadOnly _names As New List(Of String)
        Private ReadOnly _rows As New List(Of List(Of String))

        Public Property HasColumnNames As Boolean

        ''' <summary>The number of data rows.</summary>
        Public ReadOnly Property NumRows As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public Function SetColumnName(ByVal index As Integer, ByVal name As String) As Boolean
            SetItem(_names, index, name)
            Return True
        End Function

        ''' <summary>Row 0 is the first data row.</summary>
        Public Function SetCell(ByVal row As Integer, ByVal column As Integer, ByVal text As String) As Boolean
            While _rows.Count <= row
                _rows.Add(New List(Of String))
            End While
            SetItem(_rows(row), column, text)
            Return True
        End Function

        Private Shared Sub SetItem(ByVal items As List(Of String), ByVal index As Integer, ByVal text As String)
            While items.Count <= index
                items.Add("")
            End While
            items(index) = text
        End Sub

        Public Function LoadFile2(ByVal fileName As String, ByVal charset As String) As Boolean
            Try
                Dim records As List(Of List(Of String)) = Parse(File.ReadAllText(fileName, Encoding.GetEncoding(charset)))
                _names.Clear()
                _rows.Clear()
                If HasColumnNames AndAlso records.Count > 0 Then
                    _names.AddRange(records(0))
                    records.RemoveAt(0)
                End If
                _rows.AddRange(records)
                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The charset argument is ignored here and the file is always written as UTF-8 without a
        ''' byte order mark, whereas Chilkat's SaveFile2 writes the file in the named charset.
        ''' </summary>
        Public Function SaveFile2(ByVal fileName As String, ByVal charset As String) As Boolean
            Try
                Dim records As New List(Of List(Of String))
                If HasColumnNames Then
                    records.Add(_names)
                End If
                records.AddRange(_rows)
                Dim text As New StringBuilder()
                For Each record As List(Of String) In records
                    text.Append(String.Join(",", record.Select(AddressOf Quote))).Append(vbCrLf)
                Next
                File.WriteAllText(fileName, text.ToString(), New UTF8Encoding(False))
                Return True
            Catch
                Return False
            End Try
        End Function

        Private Shared Function Quote(ByVal field As String) As String
            If field.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
                Return field
            End If
            Return """" & field.Replace("""", """""") & """"
        End Function

        Private Shared Function Parse(ByVal text As String) As List(Of List(Of String))
            Dim records As New List(Of List(Of String))
            Dim record As New List(Of String)
            Dim field As New StringBuilder()
            Dim quoted As Boolean = False
            Dim index As Integer = 0
            While index < text.Length
                Dim c As Char = text(index)
                If quoted Then
                    If c = """"c AndAlso index + 1 < text.Length AndAlso text(index + 1) = """"c Then
                        field.Append(c)
                        index += 1
                    ElseIf c = """"c Then
                        quoted = False
                    Else
                        field.Append(c)
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c Then
                    record.Add(field.ToString())
                    field.Clear()
                ElseIf c = ControlChars.Lf OrElse c = ControlChars.Cr Then
                    If c = ControlChars.Cr AndAlso index + 1 < text.Length AndAlso text(index + 1) = ControlChars.Lf Then
                        index += 1
                    End If
                    record.Add(field.ToString())
                    field.Clear()
                    records.Add(record)
                    record = New List(Of String)
                Else
                    field.Append(c)
                End If
                index += 1
            End While
            If field.Length > 0 OrElse record.Count > 0 Then
                record.Add(field.ToString())
                records.Add(record)
            End If
            Return records
        End Function
    End Class

    Public Class JsonObject
        Implements IDisposable

        Private _json As JObject

        Public Sub New()
            _json = New JObject()
        End Sub

        Private Sub New(ByVal json As JObject)
            _json = json
        End Sub

        Public Function Load(ByVal json As String) As Boolean
            Try
                _json = JObject.Parse(json)
                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Only a member of this object found by its exact name is looked up, whereas Chilkat's
        ''' StringOf accepts a dotted JSON path into nested objects and arrays.
        ''' </summary>
        Public Function StringOf(ByVal name As String) As String
            Dim value As JToken = _json(name)
            Return If(value Is Nothing, Nothing, value.ToString())
        End Function

        Public Function ObjectOf(ByVal name As String) As JsonObject
            Dim value As JObject = TryCast(_json(name), JObject)
            Return If(value Is Nothing, Nothing, New JsonObject(value))
        End Function

        Public Function AppendString(ByVal name As String, ByVal value As String) As Boolean
            _json.Add(name, value)
            Return True
        End Function

        ''' <summary>The new child stays part of this object.</summary>
        Public Function AppendObject(ByVal name As String) As JsonObject
            Dim child As New JObject()
            _json.Add(name, child)
            Return New JsonObject(child)
        End Function

        Public Function Emit() As String
            Return _json.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Crypt2
        Private _key As Byte()

        ''' <summary>
        ''' CryptAlgorithm, CipherMode and HashAlgorithm are stored but never read, so this stub
        ''' always encrypts with AES in CBC mode and always hashes with MD5, whereas Chilkat follows
        ''' these settings.
        ''' </summary>
        Public Property CryptAlgorithm As String = "aes"
        Public Property CipherMode As String = "cbc"
        Public Property KeyLength As Integer = 256
        Public Property EncodingMode As String = "base64"
        Public Property HashAlgorithm As String = "md5"

        Public Function UnlockComponent(ByVal code As String) As Boolean
            Return True
        End Function

        ''' <summary>A key of KeyLength bits derived from the password (SHA-256 of its UTF-8 bytes).</summary>
        Public Function GenEncodedSecretKey(ByVal password As String, ByVal encodingName As String) As String
            Using sha As SHA256 = SHA256.Create()
                Return Encode(sha.ComputeHash(Encoding.UTF8.GetBytes(password)).Take(KeyLength \ 8).ToArray(), encodingName)
            End Using
        End Function

        Public Sub SetEncodedKey(ByVal key As String, ByVal encodingName As String)
            _key = Decode(key, encodingName)
        End Sub

        Public Function EncryptStringENC(ByVal text As String) As String
            Using aes As Aes = CreateAes(), encryptor As ICryptoTransform = aes.CreateEncryptor()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(text)
                Return Encode(encryptor.TransformFinalBlock(plain, 0, plain.Length), EncodingMode)
            End Using
        End Function

        Public Function DecryptStringENC(ByVal text As String) As String
            Using aes As Aes = CreateAes(), decryptor As ICryptoTransform = aes.CreateDecryptor()
                Dim cipher As Byte() = Decode(text, EncodingMode)
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher, 0, cipher.Length))
            End Using
        End Function

        ''' <summary>AES-CBC with the key set and an all-zero IV: the program sets no IV.</summary>
        Private Function CreateAes() As Aes
            Dim aes As Aes = Aes.Create()
            aes.Mode = System.Security.Cryptography.CipherMode.CBC
            aes.Key = _key
            aes.IV = New Byte(15) {}
            Return aes
        End Function

        Public Function HashStringENC(ByVal text As String) As String
            Using md5 As MD5 = MD5.Create()
                Return Encode(md5.ComputeHash(Encoding.UTF8.GetBytes(text)), EncodingMode)
            End Using
        End Function

        Public Function HashFileENC(ByVal fileName As String) As String
            Using md5 As MD5 = MD5.Create()
                Return Encode(md5.ComputeHash(File.ReadAllBytes(fileName)), EncodingMode)
            End Using
        End Function

        Private Shared Function Encode(ByVal data As Byte(), ByVal encodingName As String) As String
            If encodingName.ToLower() = "hex" Then
                Return BitConverter.ToString(data).Replace("-", "")
            End If
            Return Convert.ToBase64String(data)
        End Function

        Private Shared Function Decode(ByVal text As String, ByVal encodingName As String) As Byte()
            If encodingName.ToLower() = "hex" Then
                Return Enumerable.Range(0, text.Length \ 2).Select(Function(i) Convert.ToByte(text.Substring(i * 2, 2), 16)).ToArray()
            End If
            Return Convert.FromBase64String(text)
        End Function
    End Class

    Public Class Http
        Implements IDisposable

        ''' <summary>
        ''' HeartbeatMs is never read in this stub, so a request raises no heartbeat events at that
        ''' interval as Chilkat's Http does.
        ''' </summary>
        Public Property HeartbeatMs As Integer
        ''' <summary>Seconds.</summary>
        Public Property ConnectTimeout As Integer = 30
        ''' <summary>Seconds.</summary>
        Public Property ReadTimeout As Integer = 30

        Public Function UnlockComponent(ByVal code As String) As Boolean
            Return True
        End Function

        ''' <summary>A response with its body for any status; Nothing when no connection was made.</summary>
        Public Function SynchronousRequest(ByVal domain As String, ByVal port As Integer, ByVal ssl As Boolean, ByVal request As HttpRequest) As HttpResponse
            Dim web As HttpWebRequest = CType(WebRequest.Create(If(ssl, "https", "http") & "://" & domain & ":" & port & request.Path), HttpWebRequest)
            web.Method = request.Method
            web.Timeout = ConnectTimeout * 1000
            web.ReadWriteTimeout = ReadTimeout * 1000
            Dim response As HttpWebResponse
            Try
                If web.Method = "POST" Then
                    Dim body As Byte() = Encoding.UTF8.GetBytes(request.FormBody())
                    web.ContentType = "application/x-www-form-urlencoded"
                    Using stream As Stream = web.GetRequestStream()
                        stream.Write(body, 0, body.Length)
                    End Using
                End If
                response = CType(web.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                response = CType(ex.Response, HttpWebResponse)
            Catch
                Return Nothing
            End Try
            Using received As HttpWebResponse = response, reader As New StreamReader(received.GetResponseStream())
                Return New HttpResponse With {.BodyStr = reader.ReadToEnd()}
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class HttpRequest
        Implements IDisposable

        Private ReadOnly _params As New List(Of KeyValuePair(Of String, String))

        Public Property Path As String = "/"
        Friend Property Method As String = "GET"

        Public Sub UsePost()
            Method = "POST"
        End Sub

        Public Sub AddParam(ByVal name As String, ByVal value As String)
            _params.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        Friend Function FormBody() As String
            Return String.Join("&", _params.Select(Function(p) Uri.EscapeDataString(p.Key) & "=" & Uri.EscapeDataString(p.Value)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class HttpResponse
        Implements IDisposable

        Public Property BodyStr As String

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
