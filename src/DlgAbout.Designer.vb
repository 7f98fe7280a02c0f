<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgAbout))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnRegister = New System.Windows.Forms.Button
        Me.btnOrderNow = New System.Windows.Forms.Button
        Me.grpLinks = New System.Windows.Forms.GroupBox
        Me.lblContact = New System.Windows.Forms.LinkLabel
        Me.lblSupport = New System.Windows.Forms.LinkLabel
        Me.lblWebsite = New System.Windows.Forms.LinkLabel
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.lblLicense = New System.Windows.Forms.Label
        Me.grpCopyright = New System.Windows.Forms.GroupBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLinks.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.grpCopyright.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(294, 16)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'lblCopyright
        '
        Me.lblCopyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCopyright.Location = New System.Drawing.Point(9, 16)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(368, 59)
        Me.lblCopyright.TabIndex = 1
        Me.lblCopyright.Text = resources.GetString("lblCopyright.Text")
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(280, 161)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(110, 13)
        Me.lblText.TabIndex = 2
        Me.lblText.Text = "Version #version#"
        '
        'imlToolbar
        '
        Me.imlToolbar.ImageStream = CType(resources.GetObject("imlToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolbar.Images.SetKeyName(0, "Filestext.ico")
        Me.imlToolbar.Images.SetKeyName(1, "Networkdownloads.ico")
        Me.imlToolbar.Images.SetKeyName(2, "Exec.ico")
        Me.imlToolbar.Images.SetKeyName(3, "1.ico")
        Me.imlToolbar.Images.SetKeyName(4, "Exec.ico")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(21, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(260, 182)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'btnRegister
        '
        Me.btnRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRegister.Location = New System.Drawing.Point(93, 16)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(145, 23)
        Me.btnRegister.TabIndex = 4
        Me.btnRegister.Text = "Enter Registration Code"
        Me.btnRegister.UseVisualStyleBackColor = True
        Me.btnRegister.Visible = False
        '
        'btnOrderNow
        '
        Me.btnOrderNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOrderNow.Location = New System.Drawing.Point(12, 16)
        Me.btnOrderNow.Name = "btnOrderNow"
        Me.btnOrderNow.Size = New System.Drawing.Size(75, 23)
        Me.btnOrderNow.TabIndex = 5
        Me.btnOrderNow.Text = "Order Now!"
        Me.btnOrderNow.UseVisualStyleBackColor = True
        Me.btnOrderNow.Visible = False
        '
        'grpLinks
        '
        Me.grpLinks.Controls.Add(Me.lblContact)
        Me.grpLinks.Controls.Add(Me.lblSupport)
        Me.grpLinks.Controls.Add(Me.lblWebsite)
        Me.grpLinks.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpLinks.Location = New System.Drawing.Point(0, 183)
        Me.grpLinks.Margin = New System.Windows.Forms.Padding(0)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Padding = New System.Windows.Forms.Padding(0)
        Me.grpLinks.Size = New System.Drawing.Size(373, 81)
        Me.grpLinks.TabIndex = 7
        Me.grpLinks.TabStop = False
        '
        'lblContact
        '
        Me.lblContact.AutoSize = True
        Me.lblContact.LinkColor = System.Drawing.Color.Blue
        Me.lblContact.Location = New System.Drawing.Point(9, 54)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(603, 13)
        Me.lblContact.TabIndex = 0
        Me.lblContact.TabStop = True
        Me.lblContact.Text = "Online contact form: [url href=""http://www.brirerix.example/contact.php""]http:/" & _
            "/www.brirerix.example/contact.php[/url]"
        Me.lblContact.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lblSupport
        '
        Me.lblSupport.AutoSize = True
        Me.lblSupport.LinkColor = System.Drawing.Color.Blue
        Me.lblSupport.Location = New System.Drawing.Point(9, 36)
        Me.lblSupport.Name = "lblSupport"
        Me.lblSupport.Size = New System.Drawing.Size(478, 13)
        Me.lblSupport.TabIndex = 0
        Me.lblSupport.TabStop = True
        Me.lblSupport.Text = "Technical support: [url href=""mailto:support@brirerix.example""]support@beewallp" & _
            "apers.example[/url]"
        Me.lblSupport.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lblWebsite
        '
        Me.lblWebsite.AutoSize = True
        Me.lblWebsite.LinkColor = System.Drawing.Color.Blue
        Me.lblWebsite.Location = New System.Drawing.Point(9, 18)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(463, 13)
        Me.lblWebsite.TabIndex = 0
        Me.lblWebsite.TabStop = True
        Me.lblWebsite.Text = "Visit our website: [url href=""http://www.brirerix.example""]http://www.beewallpa" & _
            "pers.example[/url]"
        Me.lblWebsite.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.lblLicense)
        Me.grpButtons.Controls.Add(Me.btnOrderNow)
        Me.grpButtons.Controls.Add(Me.btnRegister)
        Me.grpButtons.Controls.Add(Me.OK_Button)
        Me.grpButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpButtons.Location = New System.Drawing.Point(0, 345)
        Me.grpButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Padding = New System.Windows.Forms.Padding(0)
        Me.grpButtons.Size = New System.Drawing.Size(373, 51)
        Me.grpButtons.TabIndex = 8
        Me.grpButtons.TabStop = False
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Location = New System.Drawing.Point(9, 21)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(128, 13)
        Me.lblLicense.TabIndex = 6
        Me.lblLicense.Text = "Licensed to: #username#"
        Me.lblLicense.Visible = False
        '
        'grpCopyright
        '
        Me.grpCopyright.Controls.Add(Me.lblCopyright)
        Me.grpCopyright.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpCopyright.Location = New System.Drawing.Point(0, 264)
        Me.grpCopyright.Margin = New System.Windows.Forms.Padding(0)
        Me.grpCopyright.Name = "grpCopyright"
        Me.grpCopyright.Padding = New System.Windows.Forms.Padding(0)
        Me.grpCopyright.Size = New System.Drawing.Size(373, 81)
        Me.grpCopyright.TabIndex = 9
        Me.grpCopyright.TabStop = False
        '
        'DlgAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 396)
        Me.Controls.Add(Me.grpLinks)
        Me.Controls.Add(Me.grpCopyright)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About BrireRix"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLinks.ResumeLayout(False)
        Me.grpLinks.PerformLayout()
        Me.grpButtons.ResumeLayout(False)
        Me.grpButtons.PerformLayout()
        Me.grpCopyright.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnOrderNow As System.Windows.Forms.Button
    Friend WithEvents grpLinks As System.Windows.Forms.GroupBox
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents lblWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents lblContact As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents grpCopyright As System.Windows.Forms.GroupBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label

End Class
