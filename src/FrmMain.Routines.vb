' Keeps the tray icon, menus, preview pane and save timer in step with the tree's selected node
' and with the list's state. A change of selection raises SelectedNodeChanged, which reloads the
' preview image and then refreshes the enabled states, the position check marks and the back
' colour check marks; the last three copy each mnu item's state onto its ctm twin. Edits reported
' through en events raise ListIsDirty, which arms tmrSaveList, while ListIsClean disarms it and
' records the save time. A message filter turns key-ups into clicks on the same buttons and menu
' items, so shortcuts run the same handlers as the mouse. Preview padding is recomputed from the
' image's aspect ratio when the panel resizes or a new image loads.
Imports System.Drawing.Imaging

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

#Region "Routines"
    Private Sub tsLastWallpaper_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsLastWallpaper.Click
        ' With no remembered wallpaper the click does nothing, not even reopening the window;
        ' otherwise the node is selected first so the window opened by tsOpen already shows it.
        If lastWallpaper Is Nothing Then Exit Sub
        trvWallpaper.SelectedNode = lastWallpaper
        tsOpen.PerformClick()
    End Sub

    Private Sub ntfRandomizer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntfRandomizer.DoubleClick
        randomizeNow()
    End Sub

    ''' <summary>
    ''' Minimising a form raises Move, so this catches the minimise and hides the form to the tray.
    ''' Only non-minimised states reach the Else branch, so windowStateBeforeSystray never holds
    ''' Minimized; Deactivate is handled too so the state is also recorded when focus leaves.
    ''' </summary>
    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move, Me.Deactivate
        If WindowState = FormWindowState.Minimized Then
            Hide()
            ntfRandomizer.Visible = True
        Else
            windowStateBeforeSystray = WindowState
        End If
    End Sub

    Private Sub tsExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsExit.Click
        ShutDown()
    End Sub

    Private Sub tsOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsOpen.Click
        ntfRandomizer.Visible = False
        Show()
        ' Restores the state that frmMain_Move recorded, so a window that was maximized before
        ' going to the tray comes back maximized.
        WindowState = windowStateBeforeSystray
        ShowInTaskbar = True
    End Sub

    Private Sub tsPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPause.Click
        ' Saved at once, so the pause choice persists even if the program ends before any other
        ' save.
        s.PauseRandomizing = Not s.PauseRandomizing
        s.SaveToDisk()
    End Sub

    Private Sub tsRandomize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRandomize.Click
        randomizeNow()
    End Sub

    Private Sub FrmMain_ListChanged() Handles Me.ListChanged
        ' Order: the group header shows the new list name, randomizeList is rebuilt, the list is
        ' marked clean (which stops the pending save timer), and the selection-dependent views are
        ' refreshed last.
        ListNameChangedHandler()
        RaiseEvent ListContentsChanged()
        RaiseEvent ListIsClean()
        RaiseEvent SelectedNodeChanged()
    End Sub

    Private Sub RefreshWallpaperPosition()
        ' Nothing selected or a Category node clears every position check; only an exact Wallpaper
        ' type reaches the second branch, where exactly one item matches its Position.
        If trvWallpaper.SelectedNode Is Nothing OrElse trvWallpaper.SelectedNode.GetType Is GetType(Category) Then
            mnuCenter.Checked = False
            mnuTile.Checked = False
            mnuStretch.Checked = False
            mnuZoom.Checked = False
            mnuCustom.Checked = False
        ElseIf trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            Dim w As Wallpaper = trvWallpaper.SelectedNode
            mnuCenter.Checked = (w.Position = Wallpaper.enumWallpaperPosition.Center)
            mnuTile.Checked = (w.Position = Wallpaper.enumWallpaperPosition.Tile)
            mnuStretch.Checked = (w.Position = Wallpaper.enumWallpaperPosition.Stretch)
            mnuZoom.Checked = (w.Position = Wallpaper.enumWallpaperPosition.Zoom)
            mnuCustom.Checked = (w.Position = Wallpaper.enumWallpaperPosition.Custom)
        End If
        ' The context menu items copy the main menu checks, so both menus always agree after this
        ' call.
        ctmCenter.Checked = mnuCenter.Checked
        ctmTile.Checked = mnuTile.Checked
        ctmStretch.Checked = mnuStretch.Checked
        ctmZoom.Checked = mnuZoom.Checked
        ctmCustom.Checked = mnuCustom.Checked
        ' Called here because the right-hand info label also shows the position, which has just
        ' changed.
        RefreshFileInfoRight()
    End Sub

    Private Sub RefreshBackColorCheckBox()
        ' For a Wallpaper the two items are exclusive: exactly one of reset and custom is checked;
        ' with no wallpaper selected both are cleared.
        If trvWallpaper.SelectedNode Is Nothing OrElse trvWallpaper.SelectedNode.GetType Is GetType(Category) Then
            mnuResetBackColor.Checked = False
            mnuBackColor.Checked = False
        ElseIf trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            Dim w As Wallpaper = CType(trvWallpaper.SelectedNode, Wallpaper)
            ' Reset is checked only when the ARGB is exactly NO_BACKCOLOR_VALUE (&HFFFFFF), white
            ' with alpha 0. Opaque white, &HFFFFFFFF, counts as a custom colour.
            mnuResetBackColor.Checked = w.CustomBackColor.ToArgb.Equals(NO_BACKCOLOR_VALUE)
            mnuBackColor.Checked = Not mnuResetBackColor.Checked
        End If
        ctmResetBackColor.Checked = mnuResetBackColor.Checked
        ctmBackColor.Checked = mnuBackColor.Checked
    End Sub

    Private Sub RefreshButtonsEnabled()
        ' Most commands need only some node, category or wallpaper; set-as-background, clipboard
        ' and open-folder need a Wallpaper node.
        mnuCenter.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuTile.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuStretch.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuZoom.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuCustom.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        ctmCenter.Enabled = mnuCenter.Enabled
        ctmTile.Enabled = mnuTile.Enabled
        ctmStretch.Enabled = mnuStretch.Enabled
        ctmZoom.Enabled = mnuZoom.Enabled
        ctmCustom.Enabled = mnuCustom.Enabled

        btnAddFile.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuAddWallpaper.Enabled = btnAddFile.Enabled
        btnRenameItem.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuRenameItem.Enabled = btnRenameItem.Enabled
        btnRemoveFile.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        mnuRemoveItem.Enabled = btnRemoveFile.Enabled

        ' Also needs a loaded preview image, so this must run after RefreshPreview; a wallpaper
        ' whose file failed to load cannot be set as background.
        btnSetAsBackground.Enabled = trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) AndAlso picPreview.Image IsNot Nothing
        mnuSetAsBackground.Enabled = btnSetAsBackground.Enabled
        ctmSetAsBackground.Enabled = btnSetAsBackground.Enabled

        mnuBackColor.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        ctmBackColor.Enabled = mnuBackColor.Enabled
        mnuResetBackColor.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        ctmResetBackColor.Enabled = mnuResetBackColor.Enabled

        mnuToClipboard.Enabled = trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper)
        mnuOpenFolder.Enabled = trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper)

        btnUp.Enabled = trvWallpaper.SelectedNode IsNot Nothing
        btnDown.Enabled = btnUp.Enabled
    End Sub

    Private Sub RefreshFileInfoRight()
        ' currentImagePixelFormat is set by RefreshPreview, so this only shows text while a
        ' wallpaper's image is loaded; output looks like "Pixel Format: …", a blank line, then
        ' "Position: Stretch".
        If trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) AndAlso picPreview.Image IsNot Nothing Then
            lblFileInfoRight.Text = "Pixel Format: " & GetPixelFormatString(currentImagePixelFormat) & ControlChars.NewLine & ControlChars.NewLine & "Position: " & [Enum].GetName(GetType(Wallpaper.enumWallpaperPosition), CType(trvWallpaper.SelectedNode, Wallpaper).Position)
        Else
            lblFileInfoRight.Text = ""
        End If
    End Sub

    Private Sub pnlPreview_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPreview.SizeChanged
        ' Padding depends on both panel and image size, so every panel resize recomputes it; with
        ' no image there is nothing to centre.
        If picPreview.Image IsNot Nothing Then setPnlPreviewPadding()
    End Sub

    ''' <summary>
    ''' img lets RefreshPreview pass a new image before it is placed in picPreview, so the padding
    ''' is right when it first shows. In ScreenPreview img is the rendered screen bitmap, so its
    ''' ratio, not the file's, sets the padding.
    ''' </summary>
    Private Sub setPnlPreviewPadding(Optional ByVal img As Image = Nothing)
        If img Is Nothing Then img = picPreview.Image
        If img Is Nothing Then Exit Sub
        If s.PreviewSizeMode = Settings.enumPreviewSizeMode.MaintainSizeRatio OrElse s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then
            Dim scaleratioY As Double = (pnlPreview.Height / pnlPreview.Width)
            Dim imgratio As Double = img.Height / img.Width
            Dim imgShownSize As Integer
            Dim imgPadTotal As Integer
            ' Image relatively taller than the panel: height fills and the width is padded.
            ' Example: 1080x1920 in a 400x300 panel gives ratio 1.777 > 0.75, shown width
            ' Round(300/1.777) = 169, padding 231 split 116 left, 115 right.
            If imgratio > scaleratioY Then
                imgShownSize = CInt(Math.Round((pnlPreview.Height / imgratio), 0))
                imgPadTotal = pnlPreview.Width - imgShownSize
                ' Ceiling on one side and Floor on the other keeps the two halves summing to the
                ' total when it is odd.
                Dim imgPadX As Integer = CInt(Math.Ceiling(imgPadTotal / 2))
                Dim imgPadX2 As Integer = CInt(Math.Floor(imgPadTotal / 2))
                pnlPreview.Padding = New Padding(imgPadX, 0, imgPadX2, 0)
            Else
                ' Image relatively wider: width fills and the height is padded. Example: 1920x1080
                ' in 400x300 gives ratio 0.5625, shown height 225, padding 75 split 38 top, 37
                ' bottom.
                imgShownSize = CInt(Math.Round((pnlPreview.Width * imgratio), 0))
                imgPadTotal = pnlPreview.Height - imgShownSize
                Dim imgPadY As Integer = CInt(Math.Ceiling(imgPadTotal / 2))
                Dim imgPadY2 As Integer = CInt(Math.Floor(imgPadTotal / 2))
                pnlPreview.Padding = New Padding(0, imgPadY, 0, imgPadY2)
            End If
        ElseIf s.PreviewSizeMode = Settings.enumPreviewSizeMode.FullSize Then
            Dim imgPadY As Integer = 0, imgPadY2 As Integer = 0
            Dim imgPadX As Integer = 0, imgPadX2 As Integer = 0
            ' In FullSize an axis is padded only where the image is smaller than the panel; a
            ' larger axis gets zero and is reached by the panel's AutoScroll.
            If img.Width < pnlPreview.Width Then
                Dim imgPad As Integer = pnlPreview.Width - img.Width
                imgPadX = CInt(Math.Ceiling(imgPad / 2))
                imgPadX2 = CInt(Math.Floor(imgPad / 2))
            End If
            If img.Height < pnlPreview.Height Then
                Dim imgPad As Integer = pnlPreview.Height - img.Height
                imgPadY = CInt(Math.Ceiling(imgPad / 2))
                imgPadY2 = CInt(Math.Floor(imgPad / 2))
            End If
            pnlPreview.Padding = New Padding(imgPadX, imgPadY, imgPadX2, imgPadY2)
        ElseIf s.PreviewSizeMode = Settings.enumPreviewSizeMode.StretchImage Then
            ' Padding.All is -1 when the sides differ, so any non-uniform padding also counts as
            ' non-zero and is reset.
            If pnlPreview.Padding.All <> 0 Then pnlPreview.Padding = New Padding(0, 0, 0, 0)
        End If

    End Sub

    Private Sub RefreshPreview()
        If picPreview.Image IsNot Nothing Then
            ' The old image is disposed and its cached format and size cleared before loading, so
            ' a failed load leaves no stale info behind.
            DisposePicImage()
            currentImagePixelFormat = Nothing
            currentImageSize = Nothing
        End If

        Dim nothingToShow As Boolean = False
        Dim errorLoadingImage As Boolean = False

        If trvWallpaper.SelectedNode Is Nothing OrElse trvWallpaper.SelectedNode.GetType IsNot GetType(Wallpaper) Then
            nothingToShow = True
        Else
            Dim w As Wallpaper = trvWallpaper.SelectedNode

            Try
                ' The path is made absolute first, so relative filenames in the list resolve
                ' against the current directory.
                Dim img As Image = System.Drawing.Image.FromFile(IO.Path.GetFullPath(w.Filename))
                ' Format and size come from the file itself, before ScreenPreview may replace img
                ' with a screen rendering, so the info labels always describe the file rather than
                ' the preview.
                currentImagePixelFormat = img.PixelFormat
                currentImageSize = img.Size
                If s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then
                    img = GetScreenBitmap(img, w.Position, w.CustomRectangle, w.CustomBackColor)
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                End If
                setPnlPreviewPadding(img)
                picPreview.BorderStyle = BorderStyle.FixedSingle
                picPreview.Image = img
                Dim filesize As Long = GetFilesize(w.Filename)
                ' Bytes become megabytes with two decimals: 1,572,864 bytes gives 1.5.
                Dim sFilesize As String = Math.Round(filesize / 1024 / 1024, 2)
                Dim imgWidth As Integer = currentImageSize.Width, imgHeight As Integer = currentImageSize.Height
                lblFileInfo.Text = "Dimensions: " & imgWidth & " x " & imgHeight & vbNewLine & vbNewLine & "Filesize: " & sFilesize & " Mb" & vbNewLine & vbNewLine & "Filename: " & w.Filename

            Catch ex As System.IO.FileNotFoundException
                errorLoadingImage = True
                MessageBox.Show("File not found: """ & w.Filename & """", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As System.OutOfMemoryException
                errorLoadingImage = True
                MessageBox.Show("Error loading image: """ & w.Filename & """", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                ' Any other failure is silent but, like the two above, ends with no border and an
                ' empty info label.
                errorLoadingImage = True
            End Try
        End If

        If nothingToShow OrElse errorLoadingImage Then
            picPreview.BorderStyle = BorderStyle.None
            lblFileInfo.Text = ""
        End If

        RefreshFileInfoRight()
    End Sub

    Private Sub en_DrawCalendarSettingChanged() Handles en.DrawCalendarSettingChanged
        If s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then
            ' Turning the timer off and on restarts its countdown, so a quick series of setting
            ' changes leads to a single tick after the last one.
            tmrRefreshPreview.Enabled = False
            tmrRefreshPreview.Enabled = True
        End If
    End Sub

    Private Sub en_ListIsRenamed(ByVal oldname As String, ByVal newname As String) Handles en.ListIsRenamed
        ' The comparison uses newname, so the header updates only if LastFileName already holds
        ' the new name when this event is handled.
        If s.LastFileName.Equals(newname) Then ListNameChangedHandler()
    End Sub

    Private Sub ListNameChangedHandler()
        grpWallpapers.Text = "Wallpapers - " & s.LastFileName
    End Sub

    Private Sub en_PreviewSizeModeChanged(ByVal previewSizeMode As Settings.enumPreviewSizeMode) Handles en.PreviewSizeModeChanged
        setPreviewSizeMode()
        ' Only a shown image is reloaded; with nothing selected the mode change only relays out
        ' the controls.
        If picPreview.Image IsNot Nothing Then RefreshPreview()
    End Sub

    Private Sub setPreviewSizeMode()
        ' Three modes fill the panel and stretch, letting the padding from setPnlPreviewPadding
        ' keep the ratio where needed; FullSize instead auto-sizes the picture at the top-left of
        ' a scrolling panel with no padding.
        If s.PreviewSizeMode = Settings.enumPreviewSizeMode.MaintainSizeRatio Then
            picPreview.Dock = DockStyle.Fill
            picPreview.SizeMode = PictureBoxSizeMode.StretchImage
            pnlPreview.AutoScroll = False
        ElseIf s.PreviewSizeMode = Settings.enumPreviewSizeMode.FullSize Then
            picPreview.Dock = DockStyle.None
            picPreview.SizeMode = PictureBoxSizeMode.AutoSize
            pnlPreview.Padding = New Padding(0)
            picPreview.Left = 0
            picPreview.Top = 0
            pnlPreview.AutoScroll = True
        ElseIf s.PreviewSizeMode = Settings.enumPreviewSizeMode.StretchImage Then
            picPreview.Dock = DockStyle.Fill
            picPreview.SizeMode = PictureBoxSizeMode.StretchImage
            pnlPreview.AutoScroll = False
        ElseIf s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then
            picPreview.Dock = DockStyle.Fill
            picPreview.SizeMode = PictureBoxSizeMode.StretchImage
            pnlPreview.AutoScroll = False
        End If
    End Sub

    Private Sub en_WallpaperBackColorChanged(ByVal w As Wallpaper) Handles en.WallpaperBackColorChanged
        ' Back colour only shows in ScreenPreview's rendering, so other modes skip the reload; the
        ' check marks and dirty flag are updated whichever wallpaper changed.
        If w Is trvWallpaper.SelectedNode Then If s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then RefreshPreview()
        RefreshBackColorCheckBox()
        RaiseEvent ListIsDirty()
    End Sub

    Private Sub en_WallpaperPositionChanged(ByVal w As Wallpaper) Handles en.WallpaperPositionChanged
        ' Checks and preview are refreshed only when the changed wallpaper is the selected one;
        ' the list is marked dirty in every case.
        If w Is trvWallpaper.SelectedNode Then
            RefreshWallpaperPosition()
            If s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview Then RefreshPreview()
        End If
        RaiseEvent ListIsDirty()
    End Sub

    Private Sub en_WallpaperNameChanged(ByVal w As Wallpaper) Handles en.WallpaperNameChanged
        RaiseEvent ListIsDirty()
    End Sub

    Private Sub en_CategoryNameChanged(ByVal c As Category) Handles en.CategoryNameChanged
        RaiseEvent ListIsDirty()
    End Sub

    Private Sub en_PauseRandomizerChanged(ByVal paused As Boolean) Handles en.PauseRandomizerChanged
        tsPause.Checked = paused
        ' The timer follows s.RandomizerIsEnabled rather than the paused flag alone.
        tmrRandomize.Enabled = s.RandomizerIsEnabled
    End Sub

    Private Sub en_RandomizeTypeChanged(ByVal rType As Settings.enumRandomize) Handles en.RandomizeTypeChanged
        tmrRandomize.Enabled = s.RandomizerIsEnabled
    End Sub

    Private Sub en_RandomizeIntervalChanged(ByVal seconds As Integer) Handles en.RandomizeIntervalChanged
        SetRandomizeTimerInterval()
    End Sub

    Private Sub frmMain_ListIsDirty() Handles Me.ListIsDirty
        dirty = True

        ' Milliseconds since the last save or load, taken from ListIsClean's timestamp.
        Dim msSinceSave As Integer = My.Computer.Clock.TickCount - lastSaveTime
        tmrSaveList.Enabled = False

        ' Each edit restarts the timer. If at least SAVE_INTERVAL − SAVE_DELAY ms have passed, the
        ' save comes SAVE_DELAY after this edit; otherwise it is held until SAVE_INTERVAL after
        ' the last save. Either way saves are never closer than SAVE_INTERVAL apart.
        If msSinceSave >= ModShared.SAVE_INTERVAL - ModShared.SAVE_DELAY Then
            tmrSaveList.Interval = ModShared.SAVE_DELAY
        Else
            tmrSaveList.Interval = ModShared.SAVE_INTERVAL - msSinceSave
        End If
        tmrSaveList.Enabled = True
    End Sub

    Private Sub frmMain_SelectedNodeChanged() Handles Me.SelectedNodeChanged
        ' RefreshPreview runs first because the enabled state of set-as-background and the
        ' right-hand info both test picPreview.Image.
        RefreshPreview()
        RefreshButtonsEnabled()
        RefreshWallpaperPosition()
        RefreshBackColorCheckBox()
    End Sub

    Private Sub frmMain_ListContentsChanged() Handles Me.ListContentsChanged
        randomizeList = getAllWallpapers(True)
    End Sub

    Private Sub frmMain_ListIsClean() Handles Me.ListIsClean
        ' Stopping the timer drops any pending save, and the new timestamp starts the interval
        ' used by frmMain_ListIsDirty.
        dirty = False
        lastSaveTime = My.Computer.Clock.TickCount
        tmrSaveList.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Application-wide key filter. It returns False on every path but one, so the keys still reach
    ''' the focused control after a shortcut runs. The one: the key-down of Ctrl+Up/Down with a
    ''' selected node is kept from the tree, whose own handling would move the selection first (Mono),
    ''' so the key-up moves the node that was selected.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean _
            Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Const WM_KEYDOWN As Integer = &H100
        Const WM_KEYUP As Integer = &H101

        ' Keys meant for any other form or dialog pass through untouched.
        If ActiveForm Is Nothing OrElse Not ActiveForm Is Me Then Return False

        If m.Msg = WM_KEYDOWN AndAlso ModifierKeys = Keys.Control AndAlso (m.WParam.ToInt32 = Keys.Up OrElse m.WParam.ToInt32 = Keys.Down) AndAlso trvWallpaper.SelectedNode IsNot Nothing Then Return True

        ' Acting on key-up means a held key, which repeats key-downs but sends one key-up, fires
        ' its shortcut once.
        If m.Msg = WM_KEYUP Then
            ' The modifier tests are exact, so Shift+F2 or Ctrl+Shift+C match none of the
            ' shortcuts.
            If ModifierKeys = Keys.None Then
                If m.WParam.ToInt32 = Keys.F2 AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    btnRenameItem.PerformClick()
                ElseIf m.WParam.ToInt32 = Keys.Delete AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    btnRemoveFile.PerformClick()
                ElseIf m.WParam.ToInt32 = Keys.F5 AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    btnAddFile.PerformClick()
                ElseIf m.WParam.ToInt32 = Keys.F6 Then
                    btnAddCategory.PerformClick()
                End If
            End If
            If ModifierKeys = Keys.Control Then
                ' Letter virtual-key codes equal the uppercase character codes, so Chr(&H43) gives
                ' "C" and LCase makes it "c".
                If LCase(Chr(m.WParam.ToInt32)) = "c" AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    mnuCenter.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "t" AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    mnuTile.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "s" AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    mnuStretch.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "z" AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    mnuZoom.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "u" AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    mnuCustom.PerformClick()
                ElseIf m.WParam.ToInt32 = Keys.Up AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    btnUp.PerformClick()
                ElseIf m.WParam.ToInt32 = Keys.Down AndAlso trvWallpaper.SelectedNode IsNot Nothing Then
                    btnDown.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "b" AndAlso trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
                    btnSetAsBackground.PerformClick()
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "v" Then
                    mnuPasteFromClipboard.PerformClick()
                End If
            End If
            ' Control and Alt are separate flag bits, so their sum equals ModifierKeys when
            ' exactly these two are held.
            If ModifierKeys = CType(Keys.Control + Keys.Alt, Keys) Then
                If LCase(Chr(m.WParam.ToInt32)) = "w" Then
                    s.ShowWarnings = Not s.ShowWarnings
                    MessageBox.Show("Warnings are now " & CStr(IIf(s.ShowWarnings, "ON", "OFF")) & ControlChars.NewLine & "Press Ctrl+Alt+W to turn the warnings " & CStr(IIf(s.ShowWarnings, "OFF", "ON")), PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf LCase(Chr(m.WParam.ToInt32)) = "n" Then
                    ' Ctrl+Alt+N sets the window back to a fixed size.
                    Me.Width = 737
                    Me.Height = 574
                End If
            End If
        End If
    End Function

    Private Sub dlgOpenImage_NeedRepaintPreview(ByVal sender As System.Object, ByVal args As EternalDynamic.PreviewEventArgs) Handles dlgOpenImage.NeedRepaintPreview
        Try
            ' Any file that cannot be loaded as an image gives the dialog no preview instead of an
            ' error.
            args.Preview = System.Drawing.Image.FromFile(args.Path)
        Catch ex As Exception
            args.Preview = Nothing
        End Try
    End Sub

    Private Function GetTrvNodeAt(ByVal X As Integer, ByVal Y As Integer) As TreeNode
        ' X and Y are screen coordinates; they are mapped into the tree's client area before
        ' hit-testing, and the result is Nothing when no node is there.
        Dim pt As New POINTAPI(X, Y)
        ScreenToClient(trvWallpaper.Handle.ToInt32, pt)
        Return trvWallpaper.GetNodeAt(pt.X, pt.Y)
    End Function

    Private Function GetFirstParentCategory(ByVal tn As TreeNode) As Category
        ' A Wallpaper yields the node it sits under, cast to Category; a Category node yields
        ' itself.
        If tn.GetType Is GetType(Wallpaper) Then
            Return CType(CType(tn, Wallpaper).Parent, Category)
        Else
            Return CType(tn, Category)
        End If
    End Function

End Class
