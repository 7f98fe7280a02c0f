<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgDownload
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgDownload))
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.grpSizes = New System.Windows.Forms.GroupBox()
        Me.pnlSizes = New System.Windows.Forms.Panel()
        Me.chkFont = New System.Windows.Forms.CheckBox()
        Me.grpButtons = New System.Windows.Forms.GroupBox()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlWallpapersRight = New System.Windows.Forms.Panel()
        Me.objInet = New AxInetCtlsObjects.AxInet()
        Me.pnlWallpapers = New System.Windows.Forms.Panel()
        Me.pnlWallpapersLeft = New System.Windows.Forms.Panel()
        Me.grpWallpapers = New System.Windows.Forms.GroupBox()
        Me.trvWallpaper = New System.Windows.Forms.TreeView()
        Me.imlTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.grpPreview.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSizes.SuspendLayout()
        Me.pnlSizes.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.pnlWallpapersRight.SuspendLayout()
        CType(Me.objInet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWallpapers.SuspendLayout()
        Me.pnlWallpapersLeft.SuspendLayout()
        Me.grpWallpapers.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.pnlPreview)
        Me.grpPreview.Controls.Add(Me.grpSizes)
        Me.grpPreview.Controls.Add(Me.grpButtons)
        Me.grpPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpPreview.Location = New System.Drawing.Point(0, 0)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(326, 386)
        Me.grpPreview.TabIndex = 1
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview (Low Quality)"
        '
        'pnlPreview
        '
        Me.pnlPreview.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPreview.Controls.Add(Me.picPreview)
        Me.pnlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPreview.Location = New System.Drawing.Point(3, 16)
        Me.pnlPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(320, 240)
        Me.pnlPreview.TabIndex = 17
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.SystemColors.Control
        Me.picPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(320, 240)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreview.TabIndex = 16
        Me.picPreview.TabStop = False
        '
        'grpSizes
        '
        Me.grpSizes.Controls.Add(Me.pnlSizes)
        Me.grpSizes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpSizes.Location = New System.Drawing.Point(3, 256)
        Me.grpSizes.Name = "grpSizes"
        Me.grpSizes.Size = New System.Drawing.Size(320, 84)
        Me.grpSizes.TabIndex = 0
        Me.grpSizes.TabStop = False
        Me.grpSizes.Text = "Available Image Sizes"
        '
        'pnlSizes
        '
        Me.pnlSizes.AutoScroll = True
        Me.pnlSizes.Controls.Add(Me.chkFont)
        Me.pnlSizes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSizes.Location = New System.Drawing.Point(3, 16)
        Me.pnlSizes.Name = "pnlSizes"
        Me.pnlSizes.Size = New System.Drawing.Size(314, 65)
        Me.pnlSizes.TabIndex = 0
        '
        'chkFont
        '
        Me.chkFont.AutoSize = True
        Me.chkFont.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFont.Location = New System.Drawing.Point(106, 13)
        Me.chkFont.Name = "chkFont"
        Me.chkFont.Size = New System.Drawing.Size(75, 18)
        Me.chkFont.TabIndex = 6
        Me.chkFont.Text = "800x600"
        Me.chkFont.UseVisualStyleBackColor = True
        Me.chkFont.Visible = False
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnDownload)
        Me.grpButtons.Controls.Add(Me.btnCancel)
        Me.grpButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpButtons.Location = New System.Drawing.Point(3, 340)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(320, 43)
        Me.grpButtons.TabIndex = 17
        Me.grpButtons.TabStop = False
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(6, 14)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(178, 23)
        Me.btnDownload.TabIndex = 10
        Me.btnDownload.Text = "Download Checked Wallpapers"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(187, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(124, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlWallpapersRight
        '
        Me.pnlWallpapersRight.Controls.Add(Me.grpPreview)
        Me.pnlWallpapersRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWallpapersRight.Location = New System.Drawing.Point(247, 0)
        Me.pnlWallpapersRight.Name = "pnlWallpapersRight"
        Me.pnlWallpapersRight.Size = New System.Drawing.Size(326, 386)
        Me.pnlWallpapersRight.TabIndex = 1
        '
        'objInet
        '
        Me.objInet.Enabled = True
        Me.objInet.Location = New System.Drawing.Point(47, 90)
        Me.objInet.Name = "objInet"
        Me.objInet.OcxState = CType(resources.GetObject("objInet.OcxState"), System.Windows.Forms.AxHost.State)
        Me.objInet.Size = New System.Drawing.Size(38, 38)
        Me.objInet.TabIndex = 9
        '
        'pnlWallpapers
        '
        Me.pnlWallpapers.Controls.Add(Me.pnlWallpapersRight)
        Me.pnlWallpapers.Controls.Add(Me.pnlWallpapersLeft)
        Me.pnlWallpapers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWallpapers.Location = New System.Drawing.Point(0, 0)
        Me.pnlWallpapers.Name = "pnlWallpapers"
        Me.pnlWallpapers.Size = New System.Drawing.Size(573, 386)
        Me.pnlWallpapers.TabIndex = 8
        '
        'pnlWallpapersLeft
        '
        Me.pnlWallpapersLeft.Controls.Add(Me.grpWallpapers)
        Me.pnlWallpapersLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlWallpapersLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlWallpapersLeft.Name = "pnlWallpapersLeft"
        Me.pnlWallpapersLeft.Size = New System.Drawing.Size(247, 386)
        Me.pnlWallpapersLeft.TabIndex = 0
        '
        'grpWallpapers
        '
        Me.grpWallpapers.Controls.Add(Me.objInet)
        Me.grpWallpapers.Controls.Add(Me.trvWallpaper)
        Me.grpWallpapers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpWallpapers.Location = New System.Drawing.Point(0, 0)
        Me.grpWallpapers.Name = "grpWallpapers"
        Me.grpWallpapers.Size = New System.Drawing.Size(247, 386)
        Me.grpWallpapers.TabIndex = 21
        Me.grpWallpapers.TabStop = False
        Me.grpWallpapers.Text = "Browse Wallpapers"
        '
        'trvWallpaper
        '
        Me.trvWallpaper.AllowDrop = True
        Me.trvWallpaper.BackColor = System.Drawing.SystemColors.Window
        Me.trvWallpaper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvWallpaper.CheckBoxes = True
        Me.trvWallpaper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvWallpaper.HideSelection = False
        Me.trvWallpaper.HotTracking = True
        Me.trvWallpaper.ImageIndex = 0
        Me.trvWallpaper.ImageList = Me.imlTreeView
        Me.trvWallpaper.Location = New System.Drawing.Point(3, 16)
        Me.trvWallpaper.Name = "trvWallpaper"
        Me.trvWallpaper.SelectedImageIndex = 0
        Me.trvWallpaper.Size = New System.Drawing.Size(241, 367)
        Me.trvWallpaper.TabIndex = 22
        '
        'imlTreeView
        '
        Me.imlTreeView.ImageStream = CType(resources.GetObject("imlTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTreeView.Images.SetKeyName(0, "")
        Me.imlTreeView.Images.SetKeyName(1, "")
        '
        'DlgDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 386)
        Me.Controls.Add(Me.pnlWallpapers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgDownload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download Wallpapers"
        Me.grpPreview.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSizes.ResumeLayout(False)
        Me.pnlSizes.ResumeLayout(False)
        Me.pnlSizes.PerformLayout()
        Me.grpButtons.ResumeLayout(False)
        Me.pnlWallpapersRight.ResumeLayout(False)
        CType(Me.objInet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWallpapers.ResumeLayout(False)
        Me.pnlWallpapersLeft.ResumeLayout(False)
        Me.grpWallpapers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents pnlWallpapersRight As System.Windows.Forms.Panel
    Friend WithEvents grpSizes As System.Windows.Forms.GroupBox
    Friend WithEvents pnlWallpapers As System.Windows.Forms.Panel
    Friend WithEvents pnlWallpapersLeft As System.Windows.Forms.Panel
    Friend WithEvents grpWallpapers As System.Windows.Forms.GroupBox
    Friend WithEvents trvWallpaper As System.Windows.Forms.TreeView
    Friend WithEvents objInet As AxInetCtlsObjects.AxInet
    Friend WithEvents imlTreeView As System.Windows.Forms.ImageList
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSizes As System.Windows.Forms.Panel
    Friend WithEvents chkFont As System.Windows.Forms.CheckBox
End Class
