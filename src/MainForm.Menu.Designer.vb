Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PdfFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuBar As System.Windows.Forms.MainMenu
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents TutorialMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Separator1MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents UpdatesMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Separator2MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PurchaseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RegistrationMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Separator3MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OutputFolderDialog As System.Windows.Forms.FolderBrowserDialog
End Class
