Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.grpToolbar = New System.Windows.Forms.GroupBox()
        Me.lblDay = New System.Windows.Forms.Label()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.tlbTabs = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.tlbSeparator1 = New System.Windows.Forms.ToolBarButton()
        Me.tlbSeparator2 = New System.Windows.Forms.ToolBarButton()
        Me.tlbHelp = New System.Windows.Forms.ToolBarButton()
        Me.tlbAbout = New System.Windows.Forms.ToolBarButton()
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlWallpapers = New System.Windows.Forms.Panel()
        Me.pnlWallpapersRight = New System.Windows.Forms.Panel()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.grpFileInfo = New System.Windows.Forms.GroupBox()
        Me.lblFileInfoRight = New System.Windows.Forms.Label()
        Me.objInet = New AxInetCtlsObjects.AxInet()
        Me.lblFileInfo = New System.Windows.Forms.Label()
        Me.lblInfoPadLeft = New System.Windows.Forms.Label()
        Me.lblInfoPadTop = New System.Windows.Forms.Label()
        Me.pnlWallpapersLeft = New System.Windows.Forms.Panel()
        Me.grpWallpapers = New System.Windows.Forms.GroupBox()
        Me.trvWallpaper = New System.Windows.Forms.TreeView()
        Me.imlTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.grpWallpapersActions = New System.Windows.Forms.GroupBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.imlButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnRemoveFile = New System.Windows.Forms.Button()
        Me.btnAddCategory = New System.Windows.Forms.Button()
        Me.btnAddFile = New System.Windows.Forms.Button()
        Me.btnRenameItem = New System.Windows.Forms.Button()
        Me.btnSetAsBackground = New System.Windows.Forms.Button()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgOpenImage = New EternalDynamic.OpenImageDialog(Me.components)
        Me.mnuPreview = New System.Windows.Forms.ContextMenu()
        Me.mnuToClipboard = New System.Windows.Forms.MenuItem()
        Me.mnuOpenFolder = New System.Windows.Forms.MenuItem()
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.ctmWallpaper = New System.Windows.Forms.ContextMenu()
        Me.ctmCenter = New System.Windows.Forms.MenuItem()
        Me.ctmTile = New System.Windows.Forms.MenuItem()
        Me.ctmStretch = New System.Windows.Forms.MenuItem()
        Me.ctmZoom = New System.Windows.Forms.MenuItem()
        Me.ctmCustom = New System.Windows.Forms.MenuItem()
        Me.ctmSep = New System.Windows.Forms.MenuItem()
        Me.ctmResetBackColor = New System.Windows.Forms.MenuItem()
        Me.ctmBackColor = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.ctmSetAsBackground = New System.Windows.Forms.MenuItem()
        Me.ntfRandomizer = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ctmStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsRandomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPause = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLastWallpaper = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuMyLists = New System.Windows.Forms.MenuItem()
        Me.mnuDownload = New System.Windows.Forms.MenuItem()
        Me.mnuSettings = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuPasteFromClipboard = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuList = New System.Windows.Forms.MenuItem()
        Me.mnuAddWallpaper = New System.Windows.Forms.MenuItem()
        Me.mnuAddCategory = New System.Windows.Forms.MenuItem()
        Me.mnuRenameItem = New System.Windows.Forms.MenuItem()
        Me.mnuRemoveItem = New System.Windows.Forms.MenuItem()
        Me.mnuWallpaper = New System.Windows.Forms.MenuItem()
        Me.mnuCenter = New System.Windows.Forms.MenuItem()
        Me.mnuTile = New System.Windows.Forms.MenuItem()
        Me.mnuStretch = New System.Windows.Forms.MenuItem()
        Me.mnuZoom = New System.Windows.Forms.MenuItem()
        Me.mnuCustom = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuResetBackColor = New System.Windows.Forms.MenuItem()
        Me.mnuBackColor = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuSetAsBackground = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpHelp = New System.Windows.Forms.MenuItem()
        Me.mnuTips = New System.Windows.Forms.MenuItem()
        Me.mnuRegister = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuCheckForNewVersion = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.tmrRandomize = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSaveList = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRefreshPreview = New System.Windows.Forms.Timer(Me.components)
        Me.tmrNewVersion = New System.Windows.Forms.Timer(Me.components)
        Me.grpToolbar.SuspendLayout()
        Me.pnlWallpapers.SuspendLayout()
        Me.pnlWallpapersRight.SuspendLayout()
        Me.grpPreview.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFileInfo.SuspendLayout()
        CType(Me.objInet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWallpapersLeft.SuspendLayout()
        Me.grpWallpapers.SuspendLayout()
        Me.grpWallpapersActions.SuspendLayout()
        Me.ctmStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpToolbar
        '
        Me.grpToolbar.Controls.Add(Me.lblDay)
        Me.grpToolbar.Controls.Add(Me.lblMonth)
        Me.grpToolbar.Controls.Add(Me.tlbTabs)
        Me.grpToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpToolbar.Location = New System.Drawing.Point(0, 0)
        Me.grpToolbar.Name = "grpToolbar"
        Me.grpToolbar.Size = New System.Drawing.Size(729, 56)
        Me.grpToolbar.TabIndex = 2
        Me.grpToolbar.TabStop = False
        '
        'lblDay
        '
        Me.lblDay.AutoSize = True
        Me.lblDay.Font = New System.Drawing.Font("Arial Black", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDay.Location = New System.Drawing.Point(489, -2)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(520, 52)
        Me.lblDay.TabIndex = 5
        Me.lblDay.Text = "Font For Day in calendar"
        Me.lblDay.Visible = False
        '
        'lblMonth
        '
        Me.lblMonth.AutoSize = True
        Me.lblMonth.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonth.Location = New System.Drawing.Point(337, 16)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(268, 18)
        Me.lblMonth.TabIndex = 4
        Me.lblMonth.Text = "Font For Month in calendar"
        Me.lblMonth.Visible = False
        '
        'tlbTabs
        '
        Me.tlbTabs.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.tlbSeparator1, Me.tlbSeparator2, Me.tlbHelp, Me.tlbAbout})
        Me.tlbTabs.ButtonSize = New System.Drawing.Size(32, 32)
        Me.tlbTabs.Divider = False
        Me.tlbTabs.Dock = System.Windows.Forms.DockStyle.None
        Me.tlbTabs.DropDownArrows = True
        Me.tlbTabs.ImageList = Me.imlToolbar
        Me.tlbTabs.Location = New System.Drawing.Point(8, 8)
        Me.tlbTabs.Name = "tlbTabs"
        Me.tlbTabs.ShowToolTips = True
        Me.tlbTabs.Size = New System.Drawing.Size(300, 42)
        Me.tlbTabs.TabIndex = 2
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 0
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "mylists"
        Me.ToolBarButton2.ToolTipText = "My Wallpaper Lists"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 1
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "download"
        Me.ToolBarButton3.ToolTipText = "Download Wallpapers"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 2
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "settings"
        Me.ToolBarButton4.ToolTipText = "Settings"
        '
        'tlbSeparator1
        '
        Me.tlbSeparator1.Name = "tlbSeparator1"
        Me.tlbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tlbSeparator2
        '
        Me.tlbSeparator2.Name = "tlbSeparator2"
        Me.tlbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tlbHelp
        '
        Me.tlbHelp.ImageIndex = 3
        Me.tlbHelp.Name = "tlbHelp"
        Me.tlbHelp.Tag = "help"
        Me.tlbHelp.ToolTipText = "Help"
        '
        'tlbAbout
        '
        Me.tlbAbout.ImageIndex = 4
        Me.tlbAbout.Name = "tlbAbout"
        Me.tlbAbout.Tag = "about"
        Me.tlbAbout.ToolTipText = "About"
        '
        'imlToolbar
        '
        Me.imlToolbar.ImageStream = CType(resources.GetObject("imlToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolbar.Images.SetKeyName(0, "Filestext.ico")
        Me.imlToolbar.Images.SetKeyName(1, "Networkdownloads.ico")
        Me.imlToolbar.Images.SetKeyName(2, "Exec.ico")
        Me.imlToolbar.Images.SetKeyName(3, "Bubble Question32x32.png")
        Me.imlToolbar.Images.SetKeyName(4, "Bubble Info.png")
        '
        'pnlWallpapers
        '
        Me.pnlWallpapers.Controls.Add(Me.pnlWallpapersRight)
        Me.pnlWallpapers.Controls.Add(Me.pnlWallpapersLeft)
        Me.pnlWallpapers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWallpapers.Location = New System.Drawing.Point(0, 56)
        Me.pnlWallpapers.Name = "pnlWallpapers"
        Me.pnlWallpapers.Size = New System.Drawing.Size(729, 463)
        Me.pnlWallpapers.TabIndex = 3
        '
        'pnlWallpapersRight
        '
        Me.pnlWallpapersRight.Controls.Add(Me.grpPreview)
        Me.pnlWallpapersRight.Controls.Add(Me.grpFileInfo)
        Me.pnlWallpapersRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWallpapersRight.Location = New System.Drawing.Point(292, 0)
        Me.pnlWallpapersRight.Name = "pnlWallpapersRight"
        Me.pnlWallpapersRight.Size = New System.Drawing.Size(437, 463)
        Me.pnlWallpapersRight.TabIndex = 1
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.pnlPreview)
        Me.grpPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpPreview.Location = New System.Drawing.Point(0, 0)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(437, 363)
        Me.grpPreview.TabIndex = 1
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview"
        '
        'pnlPreview
        '
        Me.pnlPreview.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPreview.Controls.Add(Me.picPreview)
        Me.pnlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPreview.Location = New System.Drawing.Point(3, 16)
        Me.pnlPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(431, 344)
        Me.pnlPreview.TabIndex = 17
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.SystemColors.Control
        Me.picPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(431, 344)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreview.TabIndex = 16
        Me.picPreview.TabStop = False
        '
        'grpFileInfo
        '
        Me.grpFileInfo.Controls.Add(Me.lblFileInfoRight)
        Me.grpFileInfo.Controls.Add(Me.objInet)
        Me.grpFileInfo.Controls.Add(Me.lblFileInfo)
        Me.grpFileInfo.Controls.Add(Me.lblInfoPadLeft)
        Me.grpFileInfo.Controls.Add(Me.lblInfoPadTop)
        Me.grpFileInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpFileInfo.Location = New System.Drawing.Point(0, 363)
        Me.grpFileInfo.Name = "grpFileInfo"
        Me.grpFileInfo.Size = New System.Drawing.Size(437, 100)
        Me.grpFileInfo.TabIndex = 0
        Me.grpFileInfo.TabStop = False
        Me.grpFileInfo.Text = "File Info"
        '
        'lblFileInfoRight
        '
        Me.lblFileInfoRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFileInfoRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileInfoRight.Location = New System.Drawing.Point(232, 20)
        Me.lblFileInfoRight.Name = "lblFileInfoRight"
        Me.lblFileInfoRight.Size = New System.Drawing.Size(178, 48)
        Me.lblFileInfoRight.TabIndex = 6
        Me.lblFileInfoRight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'objInet
        '
        Me.objInet.Enabled = True
        Me.objInet.Location = New System.Drawing.Point(162, 33)
        Me.objInet.Name = "objInet"
        Me.objInet.OcxState = CType(resources.GetObject("objInet.OcxState"), System.Windows.Forms.AxHost.State)
        Me.objInet.Size = New System.Drawing.Size(38, 38)
        Me.objInet.TabIndex = 6
        '
        'lblFileInfo
        '
        Me.lblFileInfo.AutoEllipsis = True
        Me.lblFileInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFileInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileInfo.Location = New System.Drawing.Point(13, 20)
        Me.lblFileInfo.Name = "lblFileInfo"
        Me.lblFileInfo.Size = New System.Drawing.Size(421, 77)
        Me.lblFileInfo.TabIndex = 0
        '
        'lblInfoPadLeft
        '
        Me.lblInfoPadLeft.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfoPadLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInfoPadLeft.Location = New System.Drawing.Point(3, 20)
        Me.lblInfoPadLeft.Name = "lblInfoPadLeft"
        Me.lblInfoPadLeft.Size = New System.Drawing.Size(10, 77)
        Me.lblInfoPadLeft.TabIndex = 1
        '
        'lblInfoPadTop
        '
        Me.lblInfoPadTop.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfoPadTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfoPadTop.Location = New System.Drawing.Point(3, 16)
        Me.lblInfoPadTop.Name = "lblInfoPadTop"
        Me.lblInfoPadTop.Size = New System.Drawing.Size(431, 4)
        Me.lblInfoPadTop.TabIndex = 1
        '
        'pnlWallpapersLeft
        '
        Me.pnlWallpapersLeft.Controls.Add(Me.grpWallpapers)
        Me.pnlWallpapersLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlWallpapersLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlWallpapersLeft.Name = "pnlWallpapersLeft"
        Me.pnlWallpapersLeft.Size = New System.Drawing.Size(292, 463)
        Me.pnlWallpapersLeft.TabIndex = 0
        '
        'grpWallpapers
        '
        Me.grpWallpapers.Controls.Add(Me.trvWallpaper)
        Me.grpWallpapers.Controls.Add(Me.grpWallpapersActions)
        Me.grpWallpapers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpWallpapers.Location = New System.Drawing.Point(0, 0)
        Me.grpWallpapers.Name = "grpWallpapers"
        Me.grpWallpapers.Size = New System.Drawing.Size(292, 463)
        Me.grpWallpapers.TabIndex = 21
        Me.grpWallpapers.TabStop = False
        Me.grpWallpapers.Text = "Wallpapers"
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
        Me.trvWallpaper.Size = New System.Drawing.Size(286, 380)
        Me.trvWallpaper.TabIndex = 22
        '
        'imlTreeView
        '
        Me.imlTreeView.ImageStream = CType(resources.GetObject("imlTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTreeView.Images.SetKeyName(0, "")
        Me.imlTreeView.Images.SetKeyName(1, "")
        '
        'grpWallpapersActions
        '
        Me.grpWallpapersActions.Controls.Add(Me.btnDown)
        Me.grpWallpapersActions.Controls.Add(Me.btnUp)
        Me.grpWallpapersActions.Controls.Add(Me.btnRemoveFile)
        Me.grpWallpapersActions.Controls.Add(Me.btnAddCategory)
        Me.grpWallpapersActions.Controls.Add(Me.btnAddFile)
        Me.grpWallpapersActions.Controls.Add(Me.btnRenameItem)
        Me.grpWallpapersActions.Controls.Add(Me.btnSetAsBackground)
        Me.grpWallpapersActions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpWallpapersActions.Location = New System.Drawing.Point(3, 396)
        Me.grpWallpapersActions.Name = "grpWallpapersActions"
        Me.grpWallpapersActions.Size = New System.Drawing.Size(286, 64)
        Me.grpWallpapersActions.TabIndex = 21
        Me.grpWallpapersActions.TabStop = False
        Me.grpWallpapersActions.Text = "Actions"
        '
        'btnDown
        '
        Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDown.ImageIndex = 5
        Me.btnDown.ImageList = Me.imlButtons
        Me.btnDown.Location = New System.Drawing.Point(205, 20)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(36, 36)
        Me.btnDown.TabIndex = 19
        Me.toolTip.SetToolTip(Me.btnDown, "Move Down (Ctrl+Down)")
        '
        'imlButtons
        '
        Me.imlButtons.ImageStream = CType(resources.GetObject("imlButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlButtons.Images.SetKeyName(0, "add32x32.png")
        Me.imlButtons.Images.SetKeyName(1, "Folderyellow.ico")
        Me.imlButtons.Images.SetKeyName(2, "Filesedit.ico")
        Me.imlButtons.Images.SetKeyName(3, "Delete32x32.png")
        Me.imlButtons.Images.SetKeyName(4, "ArrowUp32x32.png")
        Me.imlButtons.Images.SetKeyName(5, "ArrowDn32x32.png")
        Me.imlButtons.Images.SetKeyName(6, "ok32x32.png")
        '
        'btnUp
        '
        Me.btnUp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUp.ImageIndex = 4
        Me.btnUp.ImageList = Me.imlButtons
        Me.btnUp.Location = New System.Drawing.Point(165, 20)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(36, 36)
        Me.btnUp.TabIndex = 18
        Me.toolTip.SetToolTip(Me.btnUp, "Move Up (Ctrl+Up)")
        '
        'btnRemoveFile
        '
        Me.btnRemoveFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnRemoveFile.Enabled = False
        Me.btnRemoveFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemoveFile.ImageIndex = 3
        Me.btnRemoveFile.ImageList = Me.imlButtons
        Me.btnRemoveFile.Location = New System.Drawing.Point(125, 20)
        Me.btnRemoveFile.Name = "btnRemoveFile"
        Me.btnRemoveFile.Size = New System.Drawing.Size(36, 36)
        Me.btnRemoveFile.TabIndex = 16
        Me.toolTip.SetToolTip(Me.btnRemoveFile, "Remove Item (Del)")
        '
        'btnAddCategory
        '
        Me.btnAddCategory.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnAddCategory.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddCategory.ImageIndex = 1
        Me.btnAddCategory.ImageList = Me.imlButtons
        Me.btnAddCategory.Location = New System.Drawing.Point(45, 20)
        Me.btnAddCategory.Name = "btnAddCategory"
        Me.btnAddCategory.Size = New System.Drawing.Size(36, 36)
        Me.btnAddCategory.TabIndex = 17
        Me.toolTip.SetToolTip(Me.btnAddCategory, "Add Category (F6)")
        '
        'btnAddFile
        '
        Me.btnAddFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnAddFile.Enabled = False
        Me.btnAddFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddFile.ImageIndex = 0
        Me.btnAddFile.ImageList = Me.imlButtons
        Me.btnAddFile.Location = New System.Drawing.Point(5, 20)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(36, 36)
        Me.btnAddFile.TabIndex = 13
        Me.toolTip.SetToolTip(Me.btnAddFile, "Add Wallpaper (F5)")
        '
        'btnRenameItem
        '
        Me.btnRenameItem.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnRenameItem.Enabled = False
        Me.btnRenameItem.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenameItem.ImageIndex = 2
        Me.btnRenameItem.ImageList = Me.imlButtons
        Me.btnRenameItem.Location = New System.Drawing.Point(85, 20)
        Me.btnRenameItem.Name = "btnRenameItem"
        Me.btnRenameItem.Size = New System.Drawing.Size(36, 36)
        Me.btnRenameItem.TabIndex = 15
        Me.toolTip.SetToolTip(Me.btnRenameItem, "Rename Item (F2)")
        '
        'btnSetAsBackground
        '
        Me.btnSetAsBackground.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSetAsBackground.Enabled = False
        Me.btnSetAsBackground.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetAsBackground.ImageIndex = 6
        Me.btnSetAsBackground.ImageList = Me.imlButtons
        Me.btnSetAsBackground.Location = New System.Drawing.Point(245, 19)
        Me.btnSetAsBackground.Name = "btnSetAsBackground"
        Me.btnSetAsBackground.Size = New System.Drawing.Size(36, 36)
        Me.btnSetAsBackground.TabIndex = 15
        Me.toolTip.SetToolTip(Me.btnSetAsBackground, "Set As Background (Ctrl+B)")
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.Filter = "Wallpaper lists|*.wlst|All Files|*.*"
        Me.dlgOpenFile.Multiselect = True
        Me.dlgOpenFile.RestoreDirectory = True
        '
        'dlgOpenImage
        '
        Me.dlgOpenImage.Filter = resources.GetString("dlgOpenImage.Filter")
        Me.dlgOpenImage.RestoreDirectory = True
        '
        'mnuPreview
        '
        Me.mnuPreview.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToClipboard, Me.mnuOpenFolder})
        '
        'mnuToClipboard
        '
        Me.mnuToClipboard.Enabled = False
        Me.mnuToClipboard.Index = 0
        Me.mnuToClipboard.Text = "Copy File Location To Clipboard"
        '
        'mnuOpenFolder
        '
        Me.mnuOpenFolder.Enabled = False
        Me.mnuOpenFolder.Index = 1
        Me.mnuOpenFolder.Text = "Open Containing Folder"
        '
        'dlgSaveFile
        '
        Me.dlgSaveFile.Filter = "Wallpaper lists|*.wlst|All Files|*.*"
        Me.dlgSaveFile.RestoreDirectory = True
        '
        'ctmWallpaper
        '
        Me.ctmWallpaper.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ctmCenter, Me.ctmTile, Me.ctmStretch, Me.ctmZoom, Me.ctmCustom, Me.ctmSep, Me.ctmResetBackColor, Me.ctmBackColor, Me.MenuItem7, Me.ctmSetAsBackground})
        '
        'ctmCenter
        '
        Me.ctmCenter.Index = 0
        Me.ctmCenter.Text = "Center" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+C"
        '
        'ctmTile
        '
        Me.ctmTile.Index = 1
        Me.ctmTile.Text = "Tile" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+T"
        '
        'ctmStretch
        '
        Me.ctmStretch.Index = 2
        Me.ctmStretch.Text = "Stretch" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+S"
        '
        'ctmZoom
        '
        Me.ctmZoom.Index = 3
        Me.ctmZoom.Text = "Zoom" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+Z"
        '
        'ctmCustom
        '
        Me.ctmCustom.Index = 4
        Me.ctmCustom.Text = "Custom" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+U"
        '
        'ctmSep
        '
        Me.ctmSep.Checked = True
        Me.ctmSep.Index = 5
        Me.ctmSep.Text = "-"
        '
        'ctmResetBackColor
        '
        Me.ctmResetBackColor.Index = 6
        Me.ctmResetBackColor.Text = "Default BackColor"
        '
        'ctmBackColor
        '
        Me.ctmBackColor.Index = 7
        Me.ctmBackColor.Text = "Custom BackColor"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 8
        Me.MenuItem7.Text = "-"
        '
        'ctmSetAsBackground
        '
        Me.ctmSetAsBackground.Index = 9
        Me.ctmSetAsBackground.Text = "Set As Background"
        '
        'ntfRandomizer
        '
        Me.ntfRandomizer.ContextMenuStrip = Me.ctmStrip
        Me.ntfRandomizer.Icon = CType(resources.GetObject("ntfRandomizer.Icon"), System.Drawing.Icon)
        Me.ntfRandomizer.Text = "Set in sub new"
        '
        'ctmStrip
        '
        Me.ctmStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsRandomize, Me.tsPause, Me.tsLastWallpaper, Me.tsOpen, Me.tsExit})
        Me.ctmStrip.Name = "ContextMenuStrip1"
        Me.ctmStrip.Size = New System.Drawing.Size(174, 114)
        '
        'tsRandomize
        '
        Me.tsRandomize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsRandomize.Name = "tsRandomize"
        Me.tsRandomize.Size = New System.Drawing.Size(173, 22)
        Me.tsRandomize.Text = "Randomize"
        '
        'tsPause
        '
        Me.tsPause.Name = "tsPause"
        Me.tsPause.Size = New System.Drawing.Size(173, 22)
        Me.tsPause.Text = "Pause Randomizer"
        '
        'tsLastWallpaper
        '
        Me.tsLastWallpaper.Enabled = False
        Me.tsLastWallpaper.Name = "tsLastWallpaper"
        Me.tsLastWallpaper.Size = New System.Drawing.Size(173, 22)
        Me.tsLastWallpaper.Text = "Select Current"
        '
        'tsOpen
        '
        Me.tsOpen.Name = "tsOpen"
        Me.tsOpen.Size = New System.Drawing.Size(173, 22)
        Me.tsOpen.Text = "Open Randomizer"
        '
        'tsExit
        '
        Me.tsExit.Name = "tsExit"
        Me.tsExit.Size = New System.Drawing.Size(173, 22)
        Me.tsExit.Text = "Exit"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuList, Me.mnuWallpaper, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMyLists, Me.mnuDownload, Me.mnuSettings, Me.MenuItem1, Me.mnuPasteFromClipboard, Me.MenuItem3, Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'mnuMyLists
        '
        Me.mnuMyLists.Index = 0
        Me.mnuMyLists.Text = "My Wallpaper Lists"
        '
        'mnuDownload
        '
        Me.mnuDownload.Index = 1
        Me.mnuDownload.Text = "Download Wallpapers"
        '
        'mnuSettings
        '
        Me.mnuSettings.Index = 2
        Me.mnuSettings.Text = "Settings"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnuPasteFromClipboard
        '
        Me.mnuPasteFromClipboard.Enabled = False
        Me.mnuPasteFromClipboard.Index = 4
        Me.mnuPasteFromClipboard.Text = "Paste From Clipboard"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "Exit"
        '
        'mnuList
        '
        Me.mnuList.Index = 1
        Me.mnuList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddWallpaper, Me.mnuAddCategory, Me.mnuRenameItem, Me.mnuRemoveItem})
        Me.mnuList.Text = "List"
        '
        'mnuAddWallpaper
        '
        Me.mnuAddWallpaper.Index = 0
        Me.mnuAddWallpaper.Text = "Add Wallpaper" & Global.Microsoft.VisualBasic.ChrW(9) & "F5"
        '
        'mnuAddCategory
        '
        Me.mnuAddCategory.Index = 1
        Me.mnuAddCategory.Text = "Add Category" & Global.Microsoft.VisualBasic.ChrW(9) & "F6"
        '
        'mnuRenameItem
        '
        Me.mnuRenameItem.Index = 2
        Me.mnuRenameItem.Text = "Rename Item" & Global.Microsoft.VisualBasic.ChrW(9) & "F2"
        '
        'mnuRemoveItem
        '
        Me.mnuRemoveItem.Index = 3
        Me.mnuRemoveItem.Text = "Remove Item" & Global.Microsoft.VisualBasic.ChrW(9) & "Del"
        '
        'mnuWallpaper
        '
        Me.mnuWallpaper.Index = 2
        Me.mnuWallpaper.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCenter, Me.mnuTile, Me.mnuStretch, Me.mnuZoom, Me.mnuCustom, Me.MenuItem2, Me.mnuResetBackColor, Me.mnuBackColor, Me.MenuItem5, Me.mnuSetAsBackground})
        Me.mnuWallpaper.Text = "Wallpaper"
        '
        'mnuCenter
        '
        Me.mnuCenter.Enabled = False
        Me.mnuCenter.Index = 0
        Me.mnuCenter.Text = "Center" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+C"
        '
        'mnuTile
        '
        Me.mnuTile.Enabled = False
        Me.mnuTile.Index = 1
        Me.mnuTile.Text = "Tile" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+T"
        '
        'mnuStretch
        '
        Me.mnuStretch.Enabled = False
        Me.mnuStretch.Index = 2
        Me.mnuStretch.Text = "Stretch" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+S"
        '
        'mnuZoom
        '
        Me.mnuZoom.Enabled = False
        Me.mnuZoom.Index = 3
        Me.mnuZoom.Text = "Zoom" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+Z"
        '
        'mnuCustom
        '
        Me.mnuCustom.Enabled = False
        Me.mnuCustom.Index = 4
        Me.mnuCustom.Text = "Custom" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+U"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'mnuResetBackColor
        '
        Me.mnuResetBackColor.Enabled = False
        Me.mnuResetBackColor.Index = 6
        Me.mnuResetBackColor.Text = "Default BackColor"
        '
        'mnuBackColor
        '
        Me.mnuBackColor.Enabled = False
        Me.mnuBackColor.Index = 7
        Me.mnuBackColor.Text = "Custom BackColor"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 8
        Me.MenuItem5.Text = "-"
        '
        'mnuSetAsBackground
        '
        Me.mnuSetAsBackground.Enabled = False
        Me.mnuSetAsBackground.Index = 9
        Me.mnuSetAsBackground.Text = "Set As Background" & Global.Microsoft.VisualBasic.ChrW(9) & "Ctrl+B"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpHelp, Me.mnuTips, Me.mnuRegister, Me.MenuItem6, Me.mnuCheckForNewVersion, Me.MenuItem4, Me.mnuAbout})
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpHelp
        '
        Me.mnuHelpHelp.Index = 0
        Me.mnuHelpHelp.Text = "Contents And Index"
        '
        'mnuTips
        '
        Me.mnuTips.Index = 1
        Me.mnuTips.Text = "Most Useful Tips"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 2
        Me.mnuRegister.Text = "Enter Registration Code"
        Me.mnuRegister.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuCheckForNewVersion
        '
        Me.mnuCheckForNewVersion.Index = 4
        Me.mnuCheckForNewVersion.Text = "Check For New Version"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 6
        Me.mnuAbout.Text = "About"
        '
        'tmrRandomize
        '
        Me.tmrRandomize.Interval = 1000
        '
        'tmrSaveList
        '
        Me.tmrSaveList.Interval = 1500
        '
        'tmrNewVersion
        '
        Me.tmrNewVersion.Enabled = True
        Me.tmrNewVersion.Interval = 10000
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(729, 519)
        Me.Controls.Add(Me.pnlWallpapers)
        Me.Controls.Add(Me.grpToolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BrireRix"
        Me.grpToolbar.ResumeLayout(False)
        Me.grpToolbar.PerformLayout()
        Me.pnlWallpapers.ResumeLayout(False)
        Me.pnlWallpapersRight.ResumeLayout(False)
        Me.grpPreview.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileInfo.ResumeLayout(False)
        CType(Me.objInet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWallpapersLeft.ResumeLayout(False)
        Me.grpWallpapers.ResumeLayout(False)
        Me.grpWallpapersActions.ResumeLayout(False)
        Me.ctmStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
