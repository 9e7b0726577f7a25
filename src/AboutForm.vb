Public Class AboutForm

    Public Sub New()
        InitializeComponent()
        ' Set here rather than in Load: the loading splash replaces the version text before it shows the form.
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
        lblCompany.Text = "Developed By: " & My.Application.Info.CompanyName
    End Sub

    Private Sub picClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.Click
        Me.Close()
    End Sub
End Class
