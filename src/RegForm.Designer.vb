<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegForm))
        Me.cmdActivate = New System.Windows.Forms.Button()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblSPass = New System.Windows.Forms.Label()
        Me.lblSEmail = New System.Windows.Forms.Label()
        Me.lnkSignup = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'cmdActivate
        '
        Me.cmdActivate.Location = New System.Drawing.Point(202, 83)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(201, 23)
        Me.cmdActivate.TabIndex = 4
        Me.cmdActivate.Text = "&Activate"
        Me.cmdActivate.UseVisualStyleBackColor = True
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(202, 48)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(200, 20)
        Me.txtPass.TabIndex = 3
        Me.txtPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPass.UseSystemPasswordChar = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(202, 12)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(200, 20)
        Me.txtEmail.TabIndex = 1
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSPass
        '
        Me.lblSPass.AutoSize = True
        Me.lblSPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSPass.Location = New System.Drawing.Point(12, 49)
        Me.lblSPass.Name = "lblSPass"
        Me.lblSPass.Size = New System.Drawing.Size(139, 16)
        Me.lblSPass.TabIndex = 2
        Me.lblSPass.Text = "Account &Password:"
        '
        'lblSEmail
        '
        Me.lblSEmail.AutoSize = True
        Me.lblSEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSEmail.Location = New System.Drawing.Point(12, 13)
        Me.lblSEmail.Name = "lblSEmail"
        Me.lblSEmail.Size = New System.Drawing.Size(172, 16)
        Me.lblSEmail.TabIndex = 0
        Me.lblSEmail.Text = "Account &Email Address:"
        '
        'lnkSignup
        '
        Me.lnkSignup.AutoSize = True
        Me.lnkSignup.BackColor = System.Drawing.Color.Transparent
        Me.lnkSignup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkSignup.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSignup.Location = New System.Drawing.Point(199, 119)
        Me.lnkSignup.Name = "lnkSignup"
        Me.lnkSignup.Size = New System.Drawing.Size(191, 13)
        Me.lnkSignup.TabIndex = 5
        Me.lnkSignup.TabStop = True
        Me.lnkSignup.Text = "Don't Have A Account Yet? Click Here"
        Me.lnkSignup.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'RegForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 150)
        Me.Controls.Add(Me.lnkSignup)
        Me.Controls.Add(Me.cmdActivate)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.lblSPass)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblSEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblSPass As System.Windows.Forms.Label
    Friend WithEvents lblSEmail As System.Windows.Forms.Label
    Friend WithEvents cmdActivate As System.Windows.Forms.Button
    Friend WithEvents lnkSignup As System.Windows.Forms.LinkLabel
End Class
