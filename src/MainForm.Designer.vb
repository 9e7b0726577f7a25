<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents grpInput As System.Windows.Forms.GroupBox
    Friend WithEvents SelectSourceButton As System.Windows.Forms.Button
    Friend WithEvents txtSPDF As System.Windows.Forms.TextBox
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents chkSubDir As System.Windows.Forms.CheckBox
    Friend WithEvents _csvLogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutput As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOutput As System.Windows.Forms.Button
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents grpPages As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPNone As System.Windows.Forms.Button
    Friend WithEvents cmdPInverse As System.Windows.Forms.Button
    Friend WithEvents cmdPCustom As System.Windows.Forms.Button
    Friend WithEvents cmdPAll As System.Windows.Forms.Button
    Friend WithEvents lblSelectPage As System.Windows.Forms.Label
    Friend WithEvents grpImage As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelectImage As System.Windows.Forms.Label
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdIInverse As System.Windows.Forms.Button
    Friend WithEvents cmdISellNone As System.Windows.Forms.Button
    Friend WithEvents cmdISelAll As System.Windows.Forms.Button
    Friend WithEvents clbImage As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpAttachMent As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAInverseSelection As System.Windows.Forms.Button
    Friend WithEvents cmdASellNone As System.Windows.Forms.Button
    Friend WithEvents cmdASellAll As System.Windows.Forms.Button
    Friend WithEvents clbAttachment As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblSelectAttach As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents grpOPTPage As System.Windows.Forms.GroupBox
    Friend WithEvents OptPage2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptPage1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpOPTText As System.Windows.Forms.GroupBox
    Friend WithEvents OptText2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptText1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpOPTImage As System.Windows.Forms.GroupBox
    Friend WithEvents lblDPI As System.Windows.Forms.Label
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents grpOPTNot As System.Windows.Forms.GroupBox
    Friend WithEvents lblNA As System.Windows.Forms.Label
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents picFB As System.Windows.Forms.PictureBox
    Friend WithEvents DpiTextBox As System.Windows.Forms.TextBox
    Friend WithEvents panJPG As System.Windows.Forms.Panel
    Friend WithEvents lblJPNG As System.Windows.Forms.Label
    Friend WithEvents panBMP As System.Windows.Forms.Panel
    Friend WithEvents panTIFF As System.Windows.Forms.Panel
    Friend WithEvents cmbTiff As System.Windows.Forms.ComboBox
    Friend WithEvents lblIMGFormat As System.Windows.Forms.Label
    Friend WithEvents barJPNG As System.Windows.Forms.TrackBar
    Friend WithEvents lstCPages As System.Windows.Forms.CheckedListBox

    Private _pageCount As Integer
    Private _commonFilesPath As String
    Private _password As String
    Private _isInitialized As Boolean
End Class
