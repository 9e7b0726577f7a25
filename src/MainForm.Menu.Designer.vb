Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PdfFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuBar As System.Windows.Forms.MainMenu
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FirstMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents LicenseMenuItemA As System.Windows.Forms.MenuItem
    Friend WithEvents LicenseMenuItemB As System.Windows.Forms.MenuItem
    Friend WithEvents EighthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NinthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents TenthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OutputFolderDialog As System.Windows.Forms.FolderBrowserDialog
End Class
