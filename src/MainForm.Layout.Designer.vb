Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.grpInput = New System.Windows.Forms.GroupBox
        Me.SelectSourceButton = New System.Windows.Forms.Button
        Me.txtSPDF = New System.Windows.Forms.TextBox
        Me.lblSource = New System.Windows.Forms.Label
        Me.grpOutput = New System.Windows.Forms.GroupBox
        Me.chkSubDir = New System.Windows.Forms.CheckBox
        Me._csvLogCheckBox = New System.Windows.Forms.CheckBox
        Me.chkOutput = New System.Windows.Forms.CheckBox
        Me.cmdOutput = New System.Windows.Forms.Button
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.lblOutput = New System.Windows.Forms.Label
        Me.grpPages = New System.Windows.Forms.GroupBox
        Me.lstCPages = New System.Windows.Forms.CheckedListBox
        Me.cmdPNone = New System.Windows.Forms.Button
        Me.cmdPInverse = New System.Windows.Forms.Button
        Me.cmdPCustom = New System.Windows.Forms.Button
        Me.cmdPAll = New System.Windows.Forms.Button
        Me.lblSelectPage = New System.Windows.Forms.Label
        Me.grpImage = New System.Windows.Forms.GroupBox
        Me.clbImage = New System.Windows.Forms.CheckedListBox
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.cmdIInverse = New System.Windows.Forms.Button
        Me.cmdISellNone = New System.Windows.Forms.Button
        Me.cmdISelAll = New System.Windows.Forms.Button
        Me.lblSelectImage = New System.Windows.Forms.Label
        Me.grpAttachMent = New System.Windows.Forms.GroupBox
        Me.cmdAInverseSelection = New System.Windows.Forms.Button
        Me.cmdASellNone = New System.Windows.Forms.Button
        Me.cmdASellAll = New System.Windows.Forms.Button
        Me.clbAttachment = New System.Windows.Forms.CheckedListBox
        Me.lblSelectAttach = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.grpOPTPage = New System.Windows.Forms.GroupBox
        Me.OptPage2 = New System.Windows.Forms.RadioButton
        Me.OptPage1 = New System.Windows.Forms.RadioButton
        Me.grpOPTText = New System.Windows.Forms.GroupBox
        Me.OptText2 = New System.Windows.Forms.RadioButton
        Me.OptText1 = New System.Windows.Forms.RadioButton
        Me.grpOPTImage = New System.Windows.Forms.GroupBox
        Me.panJPG = New System.Windows.Forms.Panel
        Me.barJPNG = New System.Windows.Forms.TrackBar
        Me.lblJPNG = New System.Windows.Forms.Label
        Me.panBMP = New System.Windows.Forms.Panel
        Me.panTIFF = New System.Windows.Forms.Panel
        Me.cmbTiff = New System.Windows.Forms.ComboBox
        Me.lblIMGFormat = New System.Windows.Forms.Label
        Me.DpiTextBox = New System.Windows.Forms.TextBox
        Me.lblDPI = New System.Windows.Forms.Label
        Me.cmbFormat = New System.Windows.Forms.ComboBox
        Me.lblFormat = New System.Windows.Forms.Label
        Me.grpOPTNot = New System.Windows.Forms.GroupBox
        Me.lblNA = New System.Windows.Forms.Label
        Me.cmdStart = New System.Windows.Forms.Button
        Me.PdfFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MenuBar = New System.Windows.Forms.MainMenu(Me._components)
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.HelpMenuItem = New System.Windows.Forms.MenuItem
        Me.TutorialMenuItem = New System.Windows.Forms.MenuItem
        Me.Separator1MenuItem = New System.Windows.Forms.MenuItem
        Me.UpdatesMenuItem = New System.Windows.Forms.MenuItem
        Me.Separator2MenuItem = New System.Windows.Forms.MenuItem
        Me.PurchaseMenuItem = New System.Windows.Forms.MenuItem
        Me.RegistrationMenuItem = New System.Windows.Forms.MenuItem
        Me.Separator3MenuItem = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem = New System.Windows.Forms.MenuItem
        Me.OutputFolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.picFB = New System.Windows.Forms.PictureBox
        Me.grpInput.SuspendLayout()
        Me.grpOutput.SuspendLayout()
        Me.grpPages.SuspendLayout()
        Me.grpImage.SuspendLayout()
        Me.grpAttachMent.SuspendLayout()
        Me.grpOPTPage.SuspendLayout()
        Me.grpOPTText.SuspendLayout()
        Me.grpOPTImage.SuspendLayout()
        Me.panJPG.SuspendLayout()
        CType(Me.barJPNG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTIFF.SuspendLayout()
        Me.grpOPTNot.SuspendLayout()
        CType(Me.picFB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpInput
        '
        Me.grpInput.Controls.Add(Me.SelectSourceButton)
        Me.grpInput.Controls.Add(Me.txtSPDF)
        Me.grpInput.Controls.Add(Me.lblSource)
        Me.grpInput.Location = New System.Drawing.Point(8, 6)
        Me.grpInput.Name = "grpInput"
        Me.grpInput.Size = New System.Drawing.Size(617, 69)
        Me.grpInput.TabIndex = 0
        Me.grpInput.TabStop = False
        Me.grpInput.Text = "Input Options"
        '
        'SelectSourceButton
        '
        Me.SelectSourceButton.Location = New System.Drawing.Point(506, 38)
        Me.SelectSourceButton.Name = "cmdSPDF"
        Me.SelectSourceButton.Size = New System.Drawing.Size(105, 23)
        Me.SelectSourceButton.TabIndex = 2
        Me.SelectSourceButton.Text = "&Open"
        Me.SelectSourceButton.UseVisualStyleBackColor = True
        '
        'txtSPDF
        '
        Me.txtSPDF.AllowDrop = True
        Me.txtSPDF.BackColor = System.Drawing.SystemColors.Window
        Me.txtSPDF.Location = New System.Drawing.Point(11, 40)
        Me.txtSPDF.Name = "txtSPDF"
        Me.txtSPDF.Size = New System.Drawing.Size(489, 20)
        Me.txtSPDF.TabIndex = 1
        Me.txtSPDF.TabStop = False
        Me.txtSPDF.Text = "Select Source PDF"
        Me.txtSPDF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Location = New System.Drawing.Point(8, 16)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(243, 16)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "Select Source PDF (Drag && Drop):"
        '
        'grpOutput
        '
        Me.grpOutput.Controls.Add(Me.chkSubDir)
        Me.grpOutput.Controls.Add(Me._csvLogCheckBox)
        Me.grpOutput.Controls.Add(Me.chkOutput)
        Me.grpOutput.Controls.Add(Me.cmdOutput)
        Me.grpOutput.Controls.Add(Me.txtOutput)
        Me.grpOutput.Controls.Add(Me.lblOutput)
        Me.grpOutput.Location = New System.Drawing.Point(8, 81)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(617, 90)
        Me.grpOutput.TabIndex = 1
        Me.grpOutput.TabStop = False
        Me.grpOutput.Text = "Output Options"
        '
        'chkSubDir
        '
        Me.chkSubDir.AutoSize = True
        Me.chkSubDir.Location = New System.Drawing.Point(393, 66)
        Me.chkSubDir.Name = "chkSubDir"
        Me.chkSubDir.Size = New System.Drawing.Size(107, 17)
        Me.chkSubDir.TabIndex = 5
        Me.chkSubDir.Text = "Make S&ub Folder"
        Me.chkSubDir.UseVisualStyleBackColor = True
        '
        '_csvLogCheckBox
        '
        Me._csvLogCheckBox.AutoSize = True
        Me._csvLogCheckBox.Location = New System.Drawing.Point(210, 66)
        Me._csvLogCheckBox.Name = "chkCSV"
        Me._csvLogCheckBox.Size = New System.Drawing.Size(121, 17)
        Me._csvLogCheckBox.TabIndex = 4
        Me._csvLogCheckBox.Text = "Create CS&V Reports"
        Me._csvLogCheckBox.UseVisualStyleBackColor = True
        '
        'chkOutput
        '
        Me.chkOutput.AutoSize = True
        Me.chkOutput.Location = New System.Drawing.Point(11, 66)
        Me.chkOutput.Name = "chkOutput"
        Me.chkOutput.Size = New System.Drawing.Size(138, 17)
        Me.chkOutput.TabIndex = 3
        Me.chkOutput.Text = "Use &Source PDF Folder"
        Me.chkOutput.UseVisualStyleBackColor = True
        '
        'cmdOutput
        '
        Me.cmdOutput.Location = New System.Drawing.Point(506, 38)
        Me.cmdOutput.Name = "cmdOutput"
        Me.cmdOutput.Size = New System.Drawing.Size(105, 23)
        Me.cmdOutput.TabIndex = 2
        Me.cmdOutput.Text = "&Browse"
        Me.cmdOutput.UseVisualStyleBackColor = True
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.Location = New System.Drawing.Point(11, 40)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(489, 20)
        Me.txtOutput.TabIndex = 1
        Me.txtOutput.TabStop = False
        Me.txtOutput.Text = "Select Output Folder"
        Me.txtOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutput.Location = New System.Drawing.Point(8, 16)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(153, 16)
        Me.lblOutput.TabIndex = 0
        Me.lblOutput.Text = "Select Output Folder:"
        '
        'grpPages
        '
        Me.grpPages.Controls.Add(Me.lstCPages)
        Me.grpPages.Controls.Add(Me.cmdPNone)
        Me.grpPages.Controls.Add(Me.cmdPInverse)
        Me.grpPages.Controls.Add(Me.cmdPCustom)
        Me.grpPages.Controls.Add(Me.cmdPAll)
        Me.grpPages.Controls.Add(Me.lblSelectPage)
        Me.grpPages.Location = New System.Drawing.Point(8, 177)
        Me.grpPages.Name = "grpPages"
        Me.grpPages.Size = New System.Drawing.Size(273, 201)
        Me.grpPages.TabIndex = 4
        Me.grpPages.TabStop = False
        Me.grpPages.Text = "PDF Pages"
        '
        'lstCPages
        '
        Me.lstCPages.CheckOnClick = True
        Me.lstCPages.FormattingEnabled = True
        Me.lstCPages.Location = New System.Drawing.Point(11, 35)
        Me.lstCPages.Name = "lstCPages"
        Me.lstCPages.Size = New System.Drawing.Size(120, 154)
        Me.lstCPages.TabIndex = 6
        '
        'cmdPNone
        '
        Me.cmdPNone.Location = New System.Drawing.Point(137, 125)
        Me.cmdPNone.Name = "cmdPNone"
        Me.cmdPNone.Size = New System.Drawing.Size(129, 23)
        Me.cmdPNone.TabIndex = 5
        Me.cmdPNone.Text = "Select None"
        Me.cmdPNone.UseVisualStyleBackColor = True
        '
        'cmdPInverse
        '
        Me.cmdPInverse.Location = New System.Drawing.Point(137, 95)
        Me.cmdPInverse.Name = "cmdPInverse"
        Me.cmdPInverse.Size = New System.Drawing.Size(129, 23)
        Me.cmdPInverse.TabIndex = 4
        Me.cmdPInverse.Text = "Inverse Selection"
        Me.cmdPInverse.UseVisualStyleBackColor = True
        '
        'cmdPCustom
        '
        Me.cmdPCustom.Location = New System.Drawing.Point(137, 65)
        Me.cmdPCustom.Name = "cmdPCustom"
        Me.cmdPCustom.Size = New System.Drawing.Size(129, 23)
        Me.cmdPCustom.TabIndex = 3
        Me.cmdPCustom.Text = "Select &Custom Pages"
        Me.cmdPCustom.UseVisualStyleBackColor = True
        '
        'cmdPAll
        '
        Me.cmdPAll.Location = New System.Drawing.Point(137, 35)
        Me.cmdPAll.Name = "cmdPAll"
        Me.cmdPAll.Size = New System.Drawing.Size(129, 23)
        Me.cmdPAll.TabIndex = 2
        Me.cmdPAll.Text = "Select &All Pages"
        Me.cmdPAll.UseVisualStyleBackColor = True
        '
        'lblSelectPage
        '
        Me.lblSelectPage.AutoSize = True
        Me.lblSelectPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectPage.Location = New System.Drawing.Point(8, 16)
        Me.lblSelectPage.Name = "lblSelectPage"
        Me.lblSelectPage.Size = New System.Drawing.Size(105, 16)
        Me.lblSelectPage.TabIndex = 0
        Me.lblSelectPage.Text = "Se&lect Pages:"
        '
        'grpImage
        '
        Me.grpImage.Controls.Add(Me.clbImage)
        Me.grpImage.Controls.Add(Me.cmdPreview)
        Me.grpImage.Controls.Add(Me.cmdIInverse)
        Me.grpImage.Controls.Add(Me.cmdISellNone)
        Me.grpImage.Controls.Add(Me.cmdISelAll)
        Me.grpImage.Controls.Add(Me.lblSelectImage)
        Me.grpImage.Location = New System.Drawing.Point(8, 177)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(273, 201)
        Me.grpImage.TabIndex = 5
        Me.grpImage.TabStop = False
        Me.grpImage.Text = "Images In PDF"
        '
        'clbImage
        '
        Me.clbImage.FormattingEnabled = True
        Me.clbImage.Location = New System.Drawing.Point(11, 35)
        Me.clbImage.Name = "clbImage"
        Me.clbImage.Size = New System.Drawing.Size(145, 154)
        Me.clbImage.TabIndex = 1
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(163, 125)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(103, 23)
        Me.cmdPreview.TabIndex = 5
        Me.cmdPreview.Text = "&Preview Selected"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'cmdIInverse
        '
        Me.cmdIInverse.Location = New System.Drawing.Point(163, 95)
        Me.cmdIInverse.Name = "cmdIInverse"
        Me.cmdIInverse.Size = New System.Drawing.Size(103, 23)
        Me.cmdIInverse.TabIndex = 4
        Me.cmdIInverse.Text = "&Inverse Selection"
        Me.cmdIInverse.UseVisualStyleBackColor = True
        '
        'cmdISellNone
        '
        Me.cmdISellNone.Location = New System.Drawing.Point(163, 65)
        Me.cmdISellNone.Name = "cmdISellNone"
        Me.cmdISellNone.Size = New System.Drawing.Size(103, 23)
        Me.cmdISellNone.TabIndex = 3
        Me.cmdISellNone.Text = "Select &None"
        Me.cmdISellNone.UseVisualStyleBackColor = True
        '
        'cmdISelAll
        '
        Me.cmdISelAll.Location = New System.Drawing.Point(163, 35)
        Me.cmdISelAll.Name = "cmdISelAll"
        Me.cmdISelAll.Size = New System.Drawing.Size(103, 23)
        Me.cmdISelAll.TabIndex = 2
        Me.cmdISelAll.Text = "Select &All"
        Me.cmdISelAll.UseVisualStyleBackColor = True
        '
        'lblSelectImage
        '
        Me.lblSelectImage.AutoSize = True
        Me.lblSelectImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectImage.Location = New System.Drawing.Point(8, 16)
        Me.lblSelectImage.Name = "lblSelectImage"
        Me.lblSelectImage.Size = New System.Drawing.Size(111, 16)
        Me.lblSelectImage.TabIndex = 0
        Me.lblSelectImage.Text = "Se&lect Images:"
        '
        'grpAttachMent
        '
        Me.grpAttachMent.Controls.Add(Me.cmdAInverseSelection)
        Me.grpAttachMent.Controls.Add(Me.cmdASellNone)
        Me.grpAttachMent.Controls.Add(Me.cmdASellAll)
        Me.grpAttachMent.Controls.Add(Me.clbAttachment)
        Me.grpAttachMent.Controls.Add(Me.lblSelectAttach)
        Me.grpAttachMent.Location = New System.Drawing.Point(8, 177)
        Me.grpAttachMent.Name = "grpAttachMent"
        Me.grpAttachMent.Size = New System.Drawing.Size(273, 201)
        Me.grpAttachMent.TabIndex = 6
        Me.grpAttachMent.TabStop = False
        Me.grpAttachMent.Text = "Attachments In PDF"
        '
        'cmdAInverseSelection
        '
        Me.cmdAInverseSelection.Location = New System.Drawing.Point(163, 95)
        Me.cmdAInverseSelection.Name = "cmdAInverseSelection"
        Me.cmdAInverseSelection.Size = New System.Drawing.Size(103, 23)
        Me.cmdAInverseSelection.TabIndex = 4
        Me.cmdAInverseSelection.Text = "&Inverse Selection"
        Me.cmdAInverseSelection.UseVisualStyleBackColor = True
        '
        'cmdASellNone
        '
        Me.cmdASellNone.Location = New System.Drawing.Point(163, 65)
        Me.cmdASellNone.Name = "cmdASellNone"
        Me.cmdASellNone.Size = New System.Drawing.Size(103, 23)
        Me.cmdASellNone.TabIndex = 3
        Me.cmdASellNone.Text = "Select &None"
        Me.cmdASellNone.UseVisualStyleBackColor = True
        '
        'cmdASellAll
        '
        Me.cmdASellAll.Location = New System.Drawing.Point(163, 35)
        Me.cmdASellAll.Name = "cmdASellAll"
        Me.cmdASellAll.Size = New System.Drawing.Size(103, 23)
        Me.cmdASellAll.TabIndex = 2
        Me.cmdASellAll.Text = "Select &All"
        Me.cmdASellAll.UseVisualStyleBackColor = True
        '
        'clbAttachment
        '
        Me.clbAttachment.FormattingEnabled = True
        Me.clbAttachment.Location = New System.Drawing.Point(11, 35)
        Me.clbAttachment.Name = "clbAttachment"
        Me.clbAttachment.Size = New System.Drawing.Size(145, 154)
        Me.clbAttachment.TabIndex = 1
        '
        'lblSelectAttach
        '
        Me.lblSelectAttach.AutoSize = True
        Me.lblSelectAttach.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectAttach.Location = New System.Drawing.Point(8, 16)
        Me.lblSelectAttach.Name = "lblSelectAttach"
        Me.lblSelectAttach.Size = New System.Drawing.Size(144, 16)
        Me.lblSelectAttach.TabIndex = 0
        Me.lblSelectAttach.Text = "Se&lect Attachments:"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(340, 177)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(168, 16)
        Me.lblType.TabIndex = 2
        Me.lblType.Text = "Select Extraction &Type:"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(343, 196)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(282, 21)
        Me.cmbType.TabIndex = 3
        '
        'grpOPTPage
        '
        Me.grpOPTPage.Controls.Add(Me.OptPage2)
        Me.grpOPTPage.Controls.Add(Me.OptPage1)
        Me.grpOPTPage.Location = New System.Drawing.Point(343, 223)
        Me.grpOPTPage.Name = "grpOPTPage"
        Me.grpOPTPage.Size = New System.Drawing.Size(282, 113)
        Me.grpOPTPage.TabIndex = 7
        Me.grpOPTPage.TabStop = False
        Me.grpOPTPage.Text = "Page Options"
        '
        'OptPage2
        '
        Me.OptPage2.AutoSize = True
        Me.OptPage2.Location = New System.Drawing.Point(6, 43)
        Me.OptPage2.Name = "OptPage2"
        Me.OptPage2.Size = New System.Drawing.Size(203, 17)
        Me.OptPage2.TabIndex = 1
        Me.OptPage2.TabStop = True
        Me.OptPage2.Text = "E&xtract Selected Pages To Single File"
        Me.OptPage2.UseVisualStyleBackColor = True
        '
        'OptPage1
        '
        Me.OptPage1.AutoSize = True
        Me.OptPage1.Location = New System.Drawing.Point(6, 19)
        Me.OptPage1.Name = "OptPage1"
        Me.OptPage1.Size = New System.Drawing.Size(217, 17)
        Me.OptPage1.TabIndex = 0
        Me.OptPage1.Text = "Ex&tract Selected Pages To Separate File"
        Me.OptPage1.UseVisualStyleBackColor = True
        '
        'grpOPTText
        '
        Me.grpOPTText.Controls.Add(Me.OptText2)
        Me.grpOPTText.Controls.Add(Me.OptText1)
        Me.grpOPTText.Location = New System.Drawing.Point(343, 223)
        Me.grpOPTText.Name = "grpOPTText"
        Me.grpOPTText.Size = New System.Drawing.Size(282, 113)
        Me.grpOPTText.TabIndex = 9
        Me.grpOPTText.TabStop = False
        Me.grpOPTText.Text = "Text Options"
        '
        'OptText2
        '
        Me.OptText2.AutoSize = True
        Me.OptText2.Location = New System.Drawing.Point(7, 43)
        Me.OptText2.Name = "OptText2"
        Me.OptText2.Size = New System.Drawing.Size(227, 17)
        Me.OptText2.TabIndex = 1
        Me.OptText2.TabStop = True
        Me.OptText2.Text = "E&xtract Selected Pages Text To Single File"
        Me.OptText2.UseVisualStyleBackColor = True
        '
        'OptText1
        '
        Me.OptText1.AutoSize = True
        Me.OptText1.Location = New System.Drawing.Point(7, 19)
        Me.OptText1.Name = "OptText1"
        Me.OptText1.Size = New System.Drawing.Size(241, 17)
        Me.OptText1.TabIndex = 0
        Me.OptText1.TabStop = True
        Me.OptText1.Text = "Ex&tract Selected Pages Text To Separate File"
        Me.OptText1.UseVisualStyleBackColor = True
        '
        'grpOPTImage
        '
        Me.grpOPTImage.Controls.Add(Me.panJPG)
        Me.grpOPTImage.Controls.Add(Me.panBMP)
        Me.grpOPTImage.Controls.Add(Me.panTIFF)
        Me.grpOPTImage.Controls.Add(Me.DpiTextBox)
        Me.grpOPTImage.Controls.Add(Me.lblDPI)
        Me.grpOPTImage.Controls.Add(Me.cmbFormat)
        Me.grpOPTImage.Controls.Add(Me.lblFormat)
        Me.grpOPTImage.Location = New System.Drawing.Point(343, 223)
        Me.grpOPTImage.Name = "grpOPTImage"
        Me.grpOPTImage.Size = New System.Drawing.Size(282, 113)
        Me.grpOPTImage.TabIndex = 10
        Me.grpOPTImage.TabStop = False
        Me.grpOPTImage.Text = "Image Options"
        '
        'panJPG
        '
        Me.panJPG.Controls.Add(Me.barJPNG)
        Me.panJPG.Controls.Add(Me.lblJPNG)
        Me.panJPG.Location = New System.Drawing.Point(10, 65)
        Me.panJPG.Name = "panJPG"
        Me.panJPG.Size = New System.Drawing.Size(263, 37)
        Me.panJPG.TabIndex = 17
        '
        'barJPNG
        '
        Me.barJPNG.Location = New System.Drawing.Point(124, 4)
        Me.barJPNG.Name = "barJPNG"
        Me.barJPNG.Size = New System.Drawing.Size(120, 42)
        Me.barJPNG.TabIndex = 6
        '
        'lblJPNG
        '
        Me.lblJPNG.AutoSize = True
        Me.lblJPNG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJPNG.Location = New System.Drawing.Point(3, 6)
        Me.lblJPNG.Name = "lblJPNG"
        Me.lblJPNG.Size = New System.Drawing.Size(103, 16)
        Me.lblJPNG.TabIndex = 5
        Me.lblJPNG.Text = "JPEG Quality:"
        '
        'panBMP
        '
        Me.panBMP.Location = New System.Drawing.Point(10, 65)
        Me.panBMP.Name = "panBMP"
        Me.panBMP.Size = New System.Drawing.Size(263, 37)
        Me.panBMP.TabIndex = 21
        '
        'panTIFF
        '
        Me.panTIFF.Controls.Add(Me.cmbTiff)
        Me.panTIFF.Controls.Add(Me.lblIMGFormat)
        Me.panTIFF.Location = New System.Drawing.Point(10, 65)
        Me.panTIFF.Name = "panTIFF"
        Me.panTIFF.Size = New System.Drawing.Size(263, 37)
        Me.panTIFF.TabIndex = 20
        '
        'cmbTiff
        '
        Me.cmbTiff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTiff.FormattingEnabled = True
        Me.cmbTiff.Location = New System.Drawing.Point(139, 9)
        Me.cmbTiff.Name = "cmbTiff"
        Me.cmbTiff.Size = New System.Drawing.Size(113, 21)
        Me.cmbTiff.TabIndex = 19
        '
        'lblIMGFormat
        '
        Me.lblIMGFormat.AutoSize = True
        Me.lblIMGFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIMGFormat.Location = New System.Drawing.Point(3, 10)
        Me.lblIMGFormat.Name = "lblIMGFormat"
        Me.lblIMGFormat.Size = New System.Drawing.Size(130, 16)
        Me.lblIMGFormat.TabIndex = 18
        Me.lblIMGFormat.Text = "TIF Compression:"
        '
        'DpiTextBox
        '
        Me.DpiTextBox.Location = New System.Drawing.Point(142, 42)
        Me.DpiTextBox.Name = "txtDPI"
        Me.DpiTextBox.Size = New System.Drawing.Size(112, 20)
        Me.DpiTextBox.TabIndex = 3
        Me.DpiTextBox.Text = "72"
        Me.DpiTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDPI
        '
        Me.lblDPI.AutoSize = True
        Me.lblDPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPI.Location = New System.Drawing.Point(139, 21)
        Me.lblDPI.Name = "lblDPI"
        Me.lblDPI.Size = New System.Drawing.Size(116, 16)
        Me.lblDPI.TabIndex = 2
        Me.lblDPI.Text = "Resolution/&DPI:"
        '
        'cmbFormat
        '
        Me.cmbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Location = New System.Drawing.Point(10, 39)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(104, 21)
        Me.cmbFormat.TabIndex = 1
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormat.Location = New System.Drawing.Point(7, 19)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(107, 16)
        Me.lblFormat.TabIndex = 0
        Me.lblFormat.Text = "Image &Format:"
        '
        'grpOPTNot
        '
        Me.grpOPTNot.Controls.Add(Me.lblNA)
        Me.grpOPTNot.Location = New System.Drawing.Point(343, 223)
        Me.grpOPTNot.Name = "grpOPTNot"
        Me.grpOPTNot.Size = New System.Drawing.Size(282, 113)
        Me.grpOPTNot.TabIndex = 11
        Me.grpOPTNot.TabStop = False
        Me.grpOPTNot.Text = "Option Not Available"
        '
        'lblNA
        '
        Me.lblNA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNA.Location = New System.Drawing.Point(7, 36)
        Me.lblNA.Name = "lblNA"
        Me.lblNA.Size = New System.Drawing.Size(266, 40)
        Me.lblNA.TabIndex = 0
        Me.lblNA.Text = "This extraction type does not have any option to modify/set !"
        Me.lblNA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(343, 343)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(282, 35)
        Me.cmdStart.TabIndex = 12
        Me.cmdStart.Text = "Start &Extraction"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'PdfFileDialog
        '
        Me.PdfFileDialog.FileName = "OpenFileDialog1"
        '
        'MenuBar
        '
        Me.MenuBar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpMenu, Me.ExitMenuItem})
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 0
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpMenuItem, Me.TutorialMenuItem, Me.Separator1MenuItem, Me.UpdatesMenuItem, Me.Separator2MenuItem, Me.PurchaseMenuItem, Me.RegistrationMenuItem, Me.Separator3MenuItem, Me.AboutMenuItem})
        Me.HelpMenu.Text = "Help"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Index = 0
        Me.HelpMenuItem.Text = "Help"
        '
        'TutorialMenuItem
        '
        Me.TutorialMenuItem.Index = 1
        Me.TutorialMenuItem.Text = "Online Video Tutorial"
        '
        'Separator1MenuItem
        '
        Me.Separator1MenuItem.Index = 2
        Me.Separator1MenuItem.Text = "-"
        '
        'UpdatesMenuItem
        '
        Me.UpdatesMenuItem.Index = 3
        Me.UpdatesMenuItem.Text = "Check For Updates"
        '
        'Separator2MenuItem
        '
        Me.Separator2MenuItem.Index = 4
        Me.Separator2MenuItem.Text = "-"
        '
        'PurchaseMenuItem
        '
        Me.PurchaseMenuItem.Index = 5
        Me.PurchaseMenuItem.Text = "Purchase Subscription"
        '
        'RegistrationMenuItem
        '
        Me.RegistrationMenuItem.Index = 6
        Me.RegistrationMenuItem.Text = "Registration"
        '
        'Separator3MenuItem
        '
        Me.Separator3MenuItem.Index = 7
        Me.Separator3MenuItem.Text = "-"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Index = 8
        Me.AboutMenuItem.Text = "About Us"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Index = 1
        Me.ExitMenuItem.Text = "Exit"
        '
        'picFB
        '
        Me.picFB.Image = CType(resources.GetObject("picFB.Image"), System.Drawing.Image)
        Me.picFB.Location = New System.Drawing.Point(757, 81)
        Me.picFB.Name = "picFB"
        Me.picFB.Size = New System.Drawing.Size(72, 72)
        Me.picFB.TabIndex = 15
        Me.picFB.TabStop = False
        Me.picFB.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 435)
        Me.Controls.Add(Me.grpOPTImage)
        Me.Controls.Add(Me.picFB)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.grpOutput)
        Me.Controls.Add(Me.grpInput)
        Me.Controls.Add(Me.grpPages)
        Me.Controls.Add(Me.grpAttachMent)
        Me.Controls.Add(Me.grpImage)
        Me.Controls.Add(Me.grpOPTPage)
        Me.Controls.Add(Me.grpOPTNot)
        Me.Controls.Add(Me.grpOPTText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MenuBar
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S-Ultra PDF Extractor"
        Me.grpInput.ResumeLayout(False)
        Me.grpInput.PerformLayout()
        Me.grpOutput.ResumeLayout(False)
        Me.grpOutput.PerformLayout()
        Me.grpPages.ResumeLayout(False)
        Me.grpPages.PerformLayout()
        Me.grpImage.ResumeLayout(False)
        Me.grpImage.PerformLayout()
        Me.grpAttachMent.ResumeLayout(False)
        Me.grpAttachMent.PerformLayout()
        Me.grpOPTPage.ResumeLayout(False)
        Me.grpOPTPage.PerformLayout()
        Me.grpOPTText.ResumeLayout(False)
        Me.grpOPTText.PerformLayout()
        Me.grpOPTImage.ResumeLayout(False)
        Me.grpOPTImage.PerformLayout()
        Me.panJPG.ResumeLayout(False)
        Me.panJPG.PerformLayout()
        CType(Me.barJPNG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTIFF.ResumeLayout(False)
        Me.panTIFF.PerformLayout()
        Me.grpOPTNot.ResumeLayout(False)
        CType(Me.picFB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
