<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgSettings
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgSettings))
        Me.btnOk = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.radioFileExistsOverwrite = New System.Windows.Forms.RadioButton
        Me.radioFileExistsRename = New System.Windows.Forms.RadioButton
        Me.radioFileExistsSkip = New System.Windows.Forms.RadioButton
        Me.radioFileExistsAsk = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radioChecked = New System.Windows.Forms.RadioButton
        Me.radioUnchecked = New System.Windows.Forms.RadioButton
        Me.grpOptions = New System.Windows.Forms.GroupBox
        Me.cmbOptionsPosition = New System.Windows.Forms.ComboBox
        Me.grpOptionsRandomize = New System.Windows.Forms.GroupBox
        Me.cboTime = New System.Windows.Forms.ComboBox
        Me.chkPauseRandomizing = New System.Windows.Forms.CheckBox
        Me.radioRandomizeStartup = New System.Windows.Forms.RadioButton
        Me.dudTime = New System.Windows.Forms.DomainUpDown
        Me.radioRandomizeMinutes = New System.Windows.Forms.RadioButton
        Me.radioRandomizeDont = New System.Windows.Forms.RadioButton
        Me.grpOther = New System.Windows.Forms.GroupBox
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox
        Me.chkCopyWallpapers = New System.Windows.Forms.CheckBox
        Me.chkOnWindowsStartup = New System.Windows.Forms.CheckBox
        Me.chkAddDate = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.radioScreenPreview = New System.Windows.Forms.RadioButton
        Me.radioFullSize = New System.Windows.Forms.RadioButton
        Me.radioMaintainSizeRatio = New System.Windows.Forms.RadioButton
        Me.radioStretchImage = New System.Windows.Forms.RadioButton
        Me.chkDownloadAllSizes = New System.Windows.Forms.CheckBox
        Me.chkSeparateCategory = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chkHideDownloaded = New System.Windows.Forms.CheckBox
        Me.MyHelp = New System.Windows.Forms.HelpProvider
        Me.MyTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dudCalendarVertical = New System.Windows.Forms.DomainUpDown
        Me.dudCalendarHorizontal = New System.Windows.Forms.DomainUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.dudCalendarZoom = New System.Windows.Forms.DomainUpDown
        Me.picCalendar = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.pnlCalendarRight = New System.Windows.Forms.Panel
        Me.pnlCalendarLeft = New System.Windows.Forms.Panel
        Me.btnRestoreDefaults = New System.Windows.Forms.Button
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.grpOptionsRandomize.SuspendLayout()
        Me.grpOther.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.picCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.pnlCalendarRight.SuspendLayout()
        Me.pnlCalendarLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(392, 504)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(101, 23)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.radioFileExistsOverwrite)
        Me.GroupBox4.Controls.Add(Me.radioFileExistsRename)
        Me.GroupBox4.Controls.Add(Me.radioFileExistsSkip)
        Me.GroupBox4.Controls.Add(Me.radioFileExistsAsk)
        Me.GroupBox4.Location = New System.Drawing.Point(337, 170)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(262, 102)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "File Exists Rules"
        '
        'radioFileExistsOverwrite
        '
        Me.radioFileExistsOverwrite.Location = New System.Drawing.Point(136, 63)
        Me.radioFileExistsOverwrite.Name = "radioFileExistsOverwrite"
        Me.radioFileExistsOverwrite.Size = New System.Drawing.Size(120, 24)
        Me.radioFileExistsOverwrite.TabIndex = 7
        Me.radioFileExistsOverwrite.Text = "Auto Overwrite"
        '
        'radioFileExistsRename
        '
        Me.radioFileExistsRename.Location = New System.Drawing.Point(24, 63)
        Me.radioFileExistsRename.Name = "radioFileExistsRename"
        Me.radioFileExistsRename.Size = New System.Drawing.Size(120, 24)
        Me.radioFileExistsRename.TabIndex = 6
        Me.radioFileExistsRename.Text = "Auto Rename"
        '
        'radioFileExistsSkip
        '
        Me.radioFileExistsSkip.Location = New System.Drawing.Point(136, 26)
        Me.radioFileExistsSkip.Name = "radioFileExistsSkip"
        Me.radioFileExistsSkip.Size = New System.Drawing.Size(120, 24)
        Me.radioFileExistsSkip.TabIndex = 5
        Me.radioFileExistsSkip.Text = "Auto Skip"
        '
        'radioFileExistsAsk
        '
        Me.radioFileExistsAsk.Location = New System.Drawing.Point(24, 26)
        Me.radioFileExistsAsk.Name = "radioFileExistsAsk"
        Me.radioFileExistsAsk.Size = New System.Drawing.Size(120, 24)
        Me.radioFileExistsAsk.TabIndex = 4
        Me.radioFileExistsAsk.Text = "Ask"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioChecked)
        Me.GroupBox1.Controls.Add(Me.radioUnchecked)
        Me.GroupBox1.Location = New System.Drawing.Point(421, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 72)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Default Wallpaper State"
        '
        'radioChecked
        '
        Me.radioChecked.AutoSize = True
        Me.radioChecked.Location = New System.Drawing.Point(24, 20)
        Me.radioChecked.Name = "radioChecked"
        Me.radioChecked.Size = New System.Drawing.Size(68, 17)
        Me.radioChecked.TabIndex = 4
        Me.radioChecked.TabStop = True
        Me.radioChecked.Text = "Checked"
        Me.radioChecked.UseVisualStyleBackColor = True
        '
        'radioUnchecked
        '
        Me.radioUnchecked.AutoSize = True
        Me.radioUnchecked.Location = New System.Drawing.Point(24, 49)
        Me.radioUnchecked.Name = "radioUnchecked"
        Me.radioUnchecked.Size = New System.Drawing.Size(81, 17)
        Me.radioUnchecked.TabIndex = 3
        Me.radioUnchecked.TabStop = True
        Me.radioUnchecked.Text = "Unchecked"
        Me.radioUnchecked.UseVisualStyleBackColor = True
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.cmbOptionsPosition)
        Me.grpOptions.Location = New System.Drawing.Point(421, 12)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(178, 72)
        Me.grpOptions.TabIndex = 2
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Default Wallpaper Position"
        '
        'cmbOptionsPosition
        '
        Me.cmbOptionsPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptionsPosition.Location = New System.Drawing.Point(24, 30)
        Me.cmbOptionsPosition.Name = "cmbOptionsPosition"
        Me.cmbOptionsPosition.Size = New System.Drawing.Size(141, 21)
        Me.cmbOptionsPosition.TabIndex = 0
        '
        'grpOptionsRandomize
        '
        Me.grpOptionsRandomize.Controls.Add(Me.cboTime)
        Me.grpOptionsRandomize.Controls.Add(Me.chkPauseRandomizing)
        Me.grpOptionsRandomize.Controls.Add(Me.radioRandomizeStartup)
        Me.grpOptionsRandomize.Controls.Add(Me.dudTime)
        Me.grpOptionsRandomize.Controls.Add(Me.radioRandomizeMinutes)
        Me.grpOptionsRandomize.Controls.Add(Me.radioRandomizeDont)
        Me.grpOptionsRandomize.Location = New System.Drawing.Point(12, 12)
        Me.grpOptionsRandomize.Name = "grpOptionsRandomize"
        Me.grpOptionsRandomize.Size = New System.Drawing.Size(394, 152)
        Me.grpOptionsRandomize.TabIndex = 1
        Me.grpOptionsRandomize.TabStop = False
        Me.grpOptionsRandomize.Text = "Randomizer"
        '
        'cboTime
        '
        Me.cboTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTime.FormattingEnabled = True
        Me.cboTime.Items.AddRange(New Object() {"Seconds", "Minutes", "Hours", "Days"})
        Me.cboTime.Location = New System.Drawing.Point(212, 56)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(93, 21)
        Me.cboTime.TabIndex = 5
        '
        'chkPauseRandomizing
        '
        Me.chkPauseRandomizing.Location = New System.Drawing.Point(18, 114)
        Me.chkPauseRandomizing.Name = "chkPauseRandomizing"
        Me.chkPauseRandomizing.Size = New System.Drawing.Size(238, 24)
        Me.chkPauseRandomizing.TabIndex = 0
        Me.chkPauseRandomizing.Text = "Pause Randomizing"
        '
        'radioRandomizeStartup
        '
        Me.radioRandomizeStartup.Location = New System.Drawing.Point(18, 27)
        Me.radioRandomizeStartup.Name = "radioRandomizeStartup"
        Me.radioRandomizeStartup.Size = New System.Drawing.Size(200, 24)
        Me.radioRandomizeStartup.TabIndex = 3
        Me.radioRandomizeStartup.Text = "Randomize on windows startup"
        '
        'dudTime
        '
        Me.dudTime.Location = New System.Drawing.Point(150, 57)
        Me.dudTime.Name = "dudTime"
        Me.dudTime.Size = New System.Drawing.Size(56, 20)
        Me.dudTime.TabIndex = 2
        '
        'radioRandomizeMinutes
        '
        Me.radioRandomizeMinutes.Location = New System.Drawing.Point(18, 55)
        Me.radioRandomizeMinutes.Name = "radioRandomizeMinutes"
        Me.radioRandomizeMinutes.Size = New System.Drawing.Size(120, 24)
        Me.radioRandomizeMinutes.TabIndex = 3
        Me.radioRandomizeMinutes.Text = "Randomize every"
        '
        'radioRandomizeDont
        '
        Me.radioRandomizeDont.Location = New System.Drawing.Point(18, 86)
        Me.radioRandomizeDont.Name = "radioRandomizeDont"
        Me.radioRandomizeDont.Size = New System.Drawing.Size(369, 24)
        Me.radioRandomizeDont.TabIndex = 3
        Me.radioRandomizeDont.Text = "Don't randomize (doubleclick in system tray to randomize manually)"
        '
        'grpOther
        '
        Me.grpOther.Controls.Add(Me.chkAutoUpdate)
        Me.grpOther.Controls.Add(Me.chkCopyWallpapers)
        Me.grpOther.Controls.Add(Me.chkOnWindowsStartup)
        Me.grpOther.Location = New System.Drawing.Point(337, 278)
        Me.grpOther.Name = "grpOther"
        Me.grpOther.Size = New System.Drawing.Size(262, 91)
        Me.grpOther.TabIndex = 2
        Me.grpOther.TabStop = False
        Me.grpOther.Text = "Other"
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.Location = New System.Drawing.Point(17, 65)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(218, 24)
        Me.chkAutoUpdate.TabIndex = 1
        Me.chkAutoUpdate.Text = "Automatically check for updates."
        Me.MyTooltip.SetToolTip(Me.chkAutoUpdate, "If this option is checked, the program will automatically " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "check if there is a new versi" & _
                "on available. You can also " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "do this manually by clicking Help --> 'Check For New Version'")
        '
        'chkCopyWallpapers
        '
        Me.chkCopyWallpapers.Location = New System.Drawing.Point(17, 42)
        Me.chkCopyWallpapers.Name = "chkCopyWallpapers"
        Me.chkCopyWallpapers.Size = New System.Drawing.Size(218, 24)
        Me.chkCopyWallpapers.TabIndex = 1
        Me.chkCopyWallpapers.Text = "Copy wallpapers before adding"
        Me.MyTooltip.SetToolTip(Me.chkCopyWallpapers, "If this option is enabled, all wallpapers that you add" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will be copied to the local wallpapers d" & _
                "irectory.")
        '
        'chkOnWindowsStartup
        '
        Me.chkOnWindowsStartup.Location = New System.Drawing.Point(17, 19)
        Me.chkOnWindowsStartup.Name = "chkOnWindowsStartup"
        Me.chkOnWindowsStartup.Size = New System.Drawing.Size(232, 24)
        Me.chkOnWindowsStartup.TabIndex = 0
        Me.chkOnWindowsStartup.Text = "Launch on Windows startup"
        '
        'chkAddDate
        '
        Me.chkAddDate.AutoSize = True
        Me.chkAddDate.Location = New System.Drawing.Point(20, 3)
        Me.chkAddDate.Name = "chkAddDate"
        Me.chkAddDate.Size = New System.Drawing.Size(176, 17)
        Me.chkAddDate.TabIndex = 2
        Me.chkAddDate.Text = "Add current date to the desktop"
        Me.MyTooltip.SetToolTip(Me.chkAddDate, "If this option is selected, a small calendar image will be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "displayed on the desktop.")
        Me.chkAddDate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(499, 504)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(101, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.radioScreenPreview)
        Me.GroupBox5.Controls.Add(Me.radioFullSize)
        Me.GroupBox5.Controls.Add(Me.radioMaintainSizeRatio)
        Me.GroupBox5.Controls.Add(Me.radioStretchImage)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 170)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(316, 102)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Image Preview Size Mode"
        '
        'radioScreenPreview
        '
        Me.radioScreenPreview.AutoSize = True
        Me.radioScreenPreview.Location = New System.Drawing.Point(13, 57)
        Me.radioScreenPreview.Name = "radioScreenPreview"
        Me.radioScreenPreview.Size = New System.Drawing.Size(100, 17)
        Me.radioScreenPreview.TabIndex = 3
        Me.radioScreenPreview.TabStop = True
        Me.radioScreenPreview.Text = "Screen Preview"
        Me.radioScreenPreview.UseVisualStyleBackColor = True
        '
        'radioFullSize
        '
        Me.radioFullSize.AutoSize = True
        Me.radioFullSize.Location = New System.Drawing.Point(190, 57)
        Me.radioFullSize.Name = "radioFullSize"
        Me.radioFullSize.Size = New System.Drawing.Size(64, 17)
        Me.radioFullSize.TabIndex = 1
        Me.radioFullSize.TabStop = True
        Me.radioFullSize.Text = "Full Size"
        Me.radioFullSize.UseVisualStyleBackColor = True
        '
        'radioMaintainSizeRatio
        '
        Me.radioMaintainSizeRatio.AutoSize = True
        Me.radioMaintainSizeRatio.Location = New System.Drawing.Point(13, 25)
        Me.radioMaintainSizeRatio.Name = "radioMaintainSizeRatio"
        Me.radioMaintainSizeRatio.Size = New System.Drawing.Size(116, 17)
        Me.radioMaintainSizeRatio.TabIndex = 0
        Me.radioMaintainSizeRatio.TabStop = True
        Me.radioMaintainSizeRatio.Text = "Maintain Size Ratio"
        Me.radioMaintainSizeRatio.UseVisualStyleBackColor = True
        '
        'radioStretchImage
        '
        Me.radioStretchImage.AutoSize = True
        Me.radioStretchImage.Location = New System.Drawing.Point(190, 25)
        Me.radioStretchImage.Name = "radioStretchImage"
        Me.radioStretchImage.Size = New System.Drawing.Size(91, 17)
        Me.radioStretchImage.TabIndex = 2
        Me.radioStretchImage.TabStop = True
        Me.radioStretchImage.Text = "Stretch Image"
        Me.radioStretchImage.UseVisualStyleBackColor = True
        '
        'chkDownloadAllSizes
        '
        Me.chkDownloadAllSizes.AutoSize = True
        Me.chkDownloadAllSizes.Location = New System.Drawing.Point(13, 42)
        Me.chkDownloadAllSizes.Name = "chkDownloadAllSizes"
        Me.chkDownloadAllSizes.Size = New System.Drawing.Size(238, 17)
        Me.chkDownloadAllSizes.TabIndex = 3
        Me.chkDownloadAllSizes.Text = "Download all image sizes (not recommended)"
        Me.MyTooltip.SetToolTip(Me.chkDownloadAllSizes, "If this option is checked, all different wallpaper" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sizes will be checked for download.")
        Me.chkDownloadAllSizes.UseVisualStyleBackColor = True
        '
        'chkSeparateCategory
        '
        Me.chkSeparateCategory.AutoSize = True
        Me.MyHelp.SetHelpString(Me.chkSeparateCategory, "")
        Me.chkSeparateCategory.Location = New System.Drawing.Point(13, 19)
        Me.chkSeparateCategory.Name = "chkSeparateCategory"
        Me.MyHelp.SetShowHelp(Me.chkSeparateCategory, True)
        Me.chkSeparateCategory.Size = New System.Drawing.Size(220, 17)
        Me.chkSeparateCategory.TabIndex = 2
        Me.chkSeparateCategory.Text = "Create a separate category per wallpaper"
        Me.MyTooltip.SetToolTip(Me.chkSeparateCategory, resources.GetString("chkSeparateCategory.ToolTip"))
        Me.chkSeparateCategory.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkHideDownloaded)
        Me.GroupBox6.Controls.Add(Me.chkDownloadAllSizes)
        Me.GroupBox6.Controls.Add(Me.chkSeparateCategory)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 282)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(316, 87)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Download Options: Wallpapers"
        '
        'chkHideDownloaded
        '
        Me.chkHideDownloaded.AutoSize = True
        Me.chkHideDownloaded.Location = New System.Drawing.Point(13, 65)
        Me.chkHideDownloaded.Name = "chkHideDownloaded"
        Me.chkHideDownloaded.Size = New System.Drawing.Size(162, 17)
        Me.chkHideDownloaded.TabIndex = 4
        Me.chkHideDownloaded.Text = "Hide downloaded wallpapers"
        Me.MyTooltip.SetToolTip(Me.chkHideDownloaded, "If this option is checked, wallpapers that you " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "have already downloaded will not be disp" & _
                "layed " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in the ""download wallpapers"" list.")
        Me.chkHideDownloaded.UseVisualStyleBackColor = True
        '
        'MyTooltip
        '
        Me.MyTooltip.IsBalloon = True
        Me.MyTooltip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Vertical Position:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Horizontal Position:"
        '
        'dudCalendarVertical
        '
        Me.dudCalendarVertical.Location = New System.Drawing.Point(124, 57)
        Me.dudCalendarVertical.Name = "dudCalendarVertical"
        Me.dudCalendarVertical.Size = New System.Drawing.Size(56, 20)
        Me.dudCalendarVertical.TabIndex = 4
        '
        'dudCalendarHorizontal
        '
        Me.dudCalendarHorizontal.Location = New System.Drawing.Point(124, 31)
        Me.dudCalendarHorizontal.Name = "dudCalendarHorizontal"
        Me.dudCalendarHorizontal.Size = New System.Drawing.Size(56, 20)
        Me.dudCalendarHorizontal.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Size:"
        '
        'dudCalendarZoom
        '
        Me.dudCalendarZoom.Location = New System.Drawing.Point(234, 57)
        Me.dudCalendarZoom.Name = "dudCalendarZoom"
        Me.dudCalendarZoom.Size = New System.Drawing.Size(56, 20)
        Me.dudCalendarZoom.TabIndex = 7
        '
        'picCalendar
        '
        Me.picCalendar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picCalendar.Location = New System.Drawing.Point(0, 0)
        Me.picCalendar.Name = "picCalendar"
        Me.picCalendar.Size = New System.Drawing.Size(50, 81)
        Me.picCalendar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCalendar.TabIndex = 11
        Me.picCalendar.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnlCalendarRight)
        Me.GroupBox3.Controls.Add(Me.pnlCalendarLeft)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 375)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox3.Size = New System.Drawing.Size(587, 114)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Calendar"
        '
        'pnlCalendarRight
        '
        Me.pnlCalendarRight.Controls.Add(Me.chkAddDate)
        Me.pnlCalendarRight.Controls.Add(Me.Label4)
        Me.pnlCalendarRight.Controls.Add(Me.dudCalendarHorizontal)
        Me.pnlCalendarRight.Controls.Add(Me.dudCalendarVertical)
        Me.pnlCalendarRight.Controls.Add(Me.dudCalendarZoom)
        Me.pnlCalendarRight.Controls.Add(Me.Label1)
        Me.pnlCalendarRight.Controls.Add(Me.Label2)
        Me.pnlCalendarRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCalendarRight.Location = New System.Drawing.Point(60, 23)
        Me.pnlCalendarRight.Name = "pnlCalendarRight"
        Me.pnlCalendarRight.Size = New System.Drawing.Size(517, 81)
        Me.pnlCalendarRight.TabIndex = 1
        '
        'pnlCalendarLeft
        '
        Me.pnlCalendarLeft.Controls.Add(Me.picCalendar)
        Me.pnlCalendarLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCalendarLeft.Location = New System.Drawing.Point(10, 23)
        Me.pnlCalendarLeft.Name = "pnlCalendarLeft"
        Me.pnlCalendarLeft.Size = New System.Drawing.Size(50, 81)
        Me.pnlCalendarLeft.TabIndex = 0
        '
        'btnRestoreDefaults
        '
        Me.btnRestoreDefaults.Location = New System.Drawing.Point(13, 504)
        Me.btnRestoreDefaults.Name = "btnRestoreDefaults"
        Me.btnRestoreDefaults.Size = New System.Drawing.Size(101, 23)
        Me.btnRestoreDefaults.TabIndex = 10
        Me.btnRestoreDefaults.Text = "Restore Defaults"
        Me.btnRestoreDefaults.UseVisualStyleBackColor = True
        '
        'DlgSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 539)
        Me.Controls.Add(Me.btnRestoreDefaults)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.grpOptionsRandomize)
        Me.Controls.Add(Me.grpOther)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptionsRandomize.ResumeLayout(False)
        Me.grpOther.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.picCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlCalendarRight.ResumeLayout(False)
        Me.pnlCalendarRight.PerformLayout()
        Me.pnlCalendarLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents radioFileExistsOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents radioFileExistsRename As System.Windows.Forms.RadioButton
    Friend WithEvents radioFileExistsSkip As System.Windows.Forms.RadioButton
    Friend WithEvents radioFileExistsAsk As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radioChecked As System.Windows.Forms.RadioButton
    Friend WithEvents radioUnchecked As System.Windows.Forms.RadioButton
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOptionsPosition As System.Windows.Forms.ComboBox
    Friend WithEvents grpOptionsRandomize As System.Windows.Forms.GroupBox
    Friend WithEvents chkPauseRandomizing As System.Windows.Forms.CheckBox
    Friend WithEvents radioRandomizeStartup As System.Windows.Forms.RadioButton
    Friend WithEvents dudTime As System.Windows.Forms.DomainUpDown
    Friend WithEvents radioRandomizeMinutes As System.Windows.Forms.RadioButton
    Friend WithEvents radioRandomizeDont As System.Windows.Forms.RadioButton
    Friend WithEvents grpOther As System.Windows.Forms.GroupBox
    Friend WithEvents chkCopyWallpapers As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnWindowsStartup As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents radioStretchImage As System.Windows.Forms.RadioButton
    Friend WithEvents radioFullSize As System.Windows.Forms.RadioButton
    Friend WithEvents radioMaintainSizeRatio As System.Windows.Forms.RadioButton
    Friend WithEvents chkAddDate As System.Windows.Forms.CheckBox
    Friend WithEvents radioScreenPreview As System.Windows.Forms.RadioButton
    Friend WithEvents chkDownloadAllSizes As System.Windows.Forms.CheckBox
    Friend WithEvents chkSeparateCategory As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents MyHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents MyTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents cboTime As System.Windows.Forms.ComboBox
    Friend WithEvents dudCalendarVertical As System.Windows.Forms.DomainUpDown
    Friend WithEvents dudCalendarHorizontal As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picCalendar As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dudCalendarZoom As System.Windows.Forms.DomainUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCalendarRight As System.Windows.Forms.Panel
    Friend WithEvents pnlCalendarLeft As System.Windows.Forms.Panel
    Friend WithEvents btnRestoreDefaults As System.Windows.Forms.Button
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkHideDownloaded As System.Windows.Forms.CheckBox
End Class
