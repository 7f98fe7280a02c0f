Option Explicit On


Imports System.IO

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field order X then Y mirrors the Win32 POINT layout that ScreenToClient works on.
    ''' </summary>
    Public Structure POINTAPI
        Public X As Integer
        Public Y As Integer
        Sub New(ByVal X As Integer, ByVal Y As Integer)
            Me.X = X
            Me.Y = Y
        End Sub
    End Structure


    Public Delegate Sub ListChangedEventHandler()
    Public Delegate Sub ListContentsChangedEventHandler()
    Public Delegate Sub ListIsCleanEventHandler()
    Public Delegate Sub ListIsDirtyEventHandler()
    Public Delegate Sub SelectedNodeChangedEventHandler()



    ''' <summary>
    ''' Formats are tested in this order and only the first match is handled, so a drag carrying
    ''' both a bitmap and a file list is saved as a bitmap.
    ''' </summary>
    Private Sub trvWallpaper_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvWallpaper.DragDrop
        If e.Data.GetDataPresent("System.Drawing.Bitmap", True) Then
            'Bitmap from browser
            Dim trvNode As TreeNode = GetTrvNodeAt(e.X, e.Y)
            If trvNode IsNot Nothing Then
                ' Whatever node is hit, the item goes into the category GetFirstParentCategory
                ' returns for it.
                Dim targetCategory As Category = GetFirstParentCategory(trvNode)
                Dim bm As Bitmap = e.Data.GetData("System.Drawing.Bitmap", True)
                Dim tmpFile As String = GetFirstAvailableFileName(WALLPAPER_DIRECTORY & "\" & DRAGDROPFILENAME, True)
                ' Always written as JPEG, whatever format the dragged bitmap came from.
                bm.Save(Path.GetFullPath(tmpFile), System.Drawing.Imaging.ImageFormat.Jpeg)
                AddFiles(New String() {tmpFile}, targetCategory, False)
            Else
                Beep()
            End If
        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
            'Copy files from windows
            Dim files() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim trvNode As TreeNode = GetTrvNodeAt(e.X, e.Y)
            If trvNode IsNot Nothing Then
                Dim targetCategory As Category = GetFirstParentCategory(trvNode)
                'Add the files
                Dim tmpList As New ArrayList
                'check if each file is an image or not
                For Each str As String In files
                    ' Loading each file is the image test: any file that throws is skipped without
                    ' a message.
                    Try
                        Dim tmpImg As Image = Image.FromFile(str)
                        tmpImg.Dispose()
                        ' Image.FromFile keeps the file locked until the image is released, so
                        ' this forces the release before AddFiles touches the file.
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        tmpList.Add(str)
                    Catch ex As Exception
                        'Invalid image
                    End Try
                Next
                Dim accepted() As String = DirectCast(tmpList.ToArray(GetType(String)), String())
                ' If no dropped file loaded as an image, nothing is added.
                If accepted.Length > 0 Then
                    AddFiles(accepted, targetCategory, True)
                Else
                    Beep()
                End If
            Else
                Beep()
            End If
        ElseIf e.Data.GetDataPresent("BrireRix.Wallpaper", True) Then
            'Wallpaper dragged in trvWallpaper
            Dim wp As Wallpaper = e.Data.GetData("BrireRix.Wallpaper")
            Dim trvNode As TreeNode = GetTrvNodeAt(e.X, e.Y)
            If trvNode IsNot Nothing Then
                Dim targetCategory As Category = GetFirstParentCategory(trvNode)
                ' A moved wallpaper goes to the end of the target category; dropping it inside its
                ' current category is refused, so the order stays unchanged.
                If wp.Parent IsNot targetCategory Then
                    'Move wallpaper to end of collection
                    If wp IsNot targetCategory Then
                        wp.Parent.Nodes.Remove(wp)
                        targetCategory.Nodes.Add(wp)
                        RaiseEvent ListIsDirty()
                    Else
                        Beep()
                    End If
                Else
                    Beep()
                End If
            Else
                Beep()
            End If
        ElseIf e.Data.GetDataPresent("BrireRix.Category", True) Then
            'Category dragged in trvWallpaper
            Dim draggedCategory As Category = e.Data.GetData("BrireRix.Category")
            Dim trvNode As TreeNode = GetTrvNodeAt(e.X, e.Y)
            If trvNode IsNot Nothing Then
                Dim targetCategory As Category = GetFirstParentCategory(trvNode)
                ' Refused when targetCategory.IsChildOf(draggedCategory) is true, when draggedCategory
                ' already sits directly in targetCategory, or when targetCategory is draggedCategory
                ' itself, so a category is never moved under itself.
                If Not targetCategory.IsChildOf(draggedCategory) Then
                    If draggedCategory.Parent IsNot targetCategory Then
                        If draggedCategory IsNot targetCategory Then
                            ' Root categories live both in cats and as top-level tree nodes, so
                            ' both must be removed; a nested one only needs detaching from its
                            ' parent.
                            If draggedCategory.Parent IsNot Nothing Then
                                draggedCategory.Parent.Nodes.Remove(draggedCategory)
                            Else
                                'is in root
                                cats.Remove(draggedCategory)
                                trvWallpaper.Nodes.Remove(draggedCategory)
                            End If
                            targetCategory.Nodes.Add(draggedCategory)
                            RaiseEvent ListIsDirty()
                        Else
                            Beep()
                        End If
                    Else
                        Beep()
                    End If
                Else
                    Beep()
                End If
            Else
                Beep()
            End If
        End If
    End Sub

    Private Sub grpWallpapers_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grpWallpapers.DragDrop
        If e.Data.GetDataPresent("BrireRix.Category") Then
            'Category dragged onto grpWallpapers
            Dim c As Category = e.Data.GetData("BrireRix.Category")
            ' Dropping on the group box promotes a category to root; it must be added to the tree
            ' and to cats together to keep both in step. A category already at root is refused.
            If c.Parent Is Nothing Then
                Beep()
            Else
                c.Parent.Nodes.Remove(c)
                trvWallpaper.Nodes.Add(c)
                cats.Add(c)
                RaiseEvent ListIsDirty()
            End If
        End If
    End Sub

    Private Sub trvWallpaper_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvWallpaper.DragOver
        'Automatically expand treenode if file is dropped and holded onto it?
        Static hoverTime As Integer = 0
        Static dropNode As TreeNode = Nothing
        If e.Effect <> DragDropEffects.None Then
            Dim p As POINTAPI = New POINTAPI(e.X, e.Y)
            ScreenToClient(trvWallpaper.Handle.ToInt32, p)
            'e.x is with respect to the screen, while treeview coordinates are with respect to the client area.
            Dim tn As System.Windows.Forms.TreeNode = trvWallpaper.GetNodeAt(p.X, p.Y)
            If tn IsNot Nothing Then
                If tn IsNot dropNode Then
                    dropNode = tn
                    hoverTime = My.Computer.Clock.TickCount
                Else
                    ' Hovering 1500 ms or more over one node expands it.
                    If My.Computer.Clock.TickCount - hoverTime >= 1500 Then
                        'if mouse is over the same node for X milliseconds, expand it.
                        If Not tn.IsExpanded Then
                            tn.Expand()
                        End If
                    End If
                End If
            Else
                ' Empty tree space never accepts a drop; the effect comes back once the cursor is
                ' over a node again.
                e.Effect = DragDropEffects.None
            End If
        ElseIf e.Effect = DragDropEffects.None Then
            Dim p As POINTAPI = New POINTAPI(e.X, e.Y)
            ScreenToClient(trvWallpaper.Handle.ToInt32, p)
            'e.x is with respect to the screen, while treeview coordinates are with respect to the client area.
            Dim tn As System.Windows.Forms.TreeNode = trvWallpaper.GetNodeAt(p.X, p.Y)
            If tn IsNot Nothing Then
                e.Effect = e.AllowedEffect
            End If
        End If
    End Sub

    Private Sub grpWallpapers_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grpWallpapers.DragEnter
        If e.Data.GetDataPresent("BrireRix.Category") Then
            'Category dragged into grpWallpapers
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub trvWallpaper_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvWallpaper.DragEnter
        If e.Data.GetDataPresent("BrireRix.Category", True) Then
            'Category dragged in trvWallpaper
            e.Effect = DragDropEffects.Move
        ElseIf e.Data.GetDataPresent("BrireRix.Wallpaper", True) Then
            'Wallpaper dragged in trvWallpaper
            e.Effect = DragDropEffects.Move
        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
            'Files dragged from windows
            e.Effect = e.AllowedEffect
        ElseIf e.Data.GetDataPresent("System.Drawing.Bitmap", True) Then
            'Bitmap from browser
            e.Effect = e.AllowedEffect
        End If
    End Sub

    Private Sub trvWallpaper_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvWallpaper.ItemDrag
        ' The TreeNode itself is the drag data, so its type name ("BrireRix.Wallpaper" or
        ' "BrireRix.Category") is the format the drag handlers test for.
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub PasteImageFromClipboard()
        ' Needs a selected node as target and an image on the clipboard; mnuFile_Popup uses the
        ' same condition to enable the menu item, so keep them matching.
        If trvWallpaper.SelectedNode IsNot Nothing AndAlso Clipboard.ContainsImage Then
            Dim targetCategory As Category = GetFirstParentCategory(trvWallpaper.SelectedNode)
            Dim img As Image = Clipboard.GetImage
            Dim ext As String = ".bmp"
            If ext.Length > 0 Then
                ' Only a suggested free name; the user may change it, and cancelling the dialog
                ' saves nothing.
                Dim tmpFile As String = GetFirstAvailableFileName(WALLPAPER_DIRECTORY & "\" & DEFAULT_CLIPBOARD_FILENAME & ext, False)
                Dim dlg As New DlgNewFileName(tmpFile, WALLPAPER_DIRECTORY, ext, Nothing, Nothing, True)
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim f As String = WALLPAPER_DIRECTORY & "\" & dlg.FileName
                    img.Save(Path.GetFullPath(f), System.Drawing.Imaging.ImageFormat.Bmp)
                    img.Dispose()
                    AddFiles(New String() {f}, targetCategory, False)
                End If
                dlg.Dispose()
            Else
                Beep()
            End If
        Else
            Beep()
        End If
    End Sub

    Private Sub mnuPasteFromClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPasteFromClipboard.Click
        PasteImageFromClipboard()
    End Sub

    Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
        mnuPasteFromClipboard.Enabled = trvWallpaper.SelectedNode IsNot Nothing AndAlso Clipboard.ContainsImage
    End Sub

    Private Sub setWallpaper(ByVal w As Wallpaper)
        SetWallpaperPosition(w.Position)

        ' A missing file leaves the desktop and lastWallpaper unchanged.
        If Not System.IO.File.Exists(w.Filename) Then
            MessageBox.Show("Could not set wallpaper." & vbNewLine & _
                                "File not found: """ & w.Filename & """", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        'bmp files can be copied directly, unless we want to show the calendar. a calendar requires bitmap operations.
        If Not s.DrawCalendar AndAlso Path.GetExtension(w.Filename).ToLower.Equals(".bmp") Then
            TryCopyFile(w.Filename, CURRENT_WALLPAPER_PATH, True)
        Else
            ' Every non-BMP file takes this path, because the file handed to SystemParametersInfo
            ' is always the BMP at CURRENT_WALLPAPER_PATH.
            Dim bm As Bitmap
            Try
                bm = Image.FromFile(Path.GetFullPath(w.Filename))
                If s.DrawCalendar Then
                    ' The loaded file is let go once the screen bitmap is drawn from it.
                    Dim loaded As Bitmap = bm
                    'alter the bitmap as described by the file information
                    bm = GetScreenBitmap(loaded, w.Position, w.CustomRectangle, w.CustomBackColor)
                    loaded.Dispose()
                    System.GC.Collect() 'Bug in GDI+ ? : Collecting unused objects is necessary, because GDI+ thinks they are always used. This is not the most optimal solution, but I'm not aware of any other.
                    System.GC.WaitForPendingFinalizers()
                End If
                bm.Save(Path.GetFullPath(CURRENT_WALLPAPER_PATH), System.Drawing.Imaging.ImageFormat.Bmp)
                bm.Dispose()
            Catch ex As Exception
                MessageBox.Show("Could not set wallpaper." & vbNewLine & _
                                "Error loading image: """ & w.Filename & """", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If

        ' SPIF_UPDATEINIFILE and SPIF_SENDWININICHANGE: the setting is stored in the user profile
        ' and other programs are told it changed.
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, CURRENT_WALLPAPER_PATH, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)

        ' Reached only after the wallpaper was applied, so the menu item reapplies a file that was
        ' set before.
        lastWallpaper = w
        tsLastWallpaper.Enabled = True
    End Sub

    ''' <summary>
    ''' Tells the desktop how to place the picture: WallpaperStyle 0 centres (with TileWallpaper 1,
    ''' tiles), 2 stretches, 6 fits. A custom position is drawn into the bitmap, so it is centred.
    ''' </summary>
    Private Sub SetWallpaperPosition(ByVal position As Wallpaper.enumWallpaperPosition)
        Dim style As String = "0"
        If position = Wallpaper.enumWallpaperPosition.Stretch Then style = "2"
        If position = Wallpaper.enumWallpaperPosition.Zoom Then style = "6"
        Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        key.SetValue("WallpaperStyle", style)
        key.SetValue("TileWallpaper", If(position = Wallpaper.enumWallpaperPosition.Tile, "1", "0"))
        key.Close()
    End Sub

    Private Sub tmrNewVersion_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrNewVersion.Tick
        'is autoupdate enabled?
        If Not s.AutoUpdate Then
            Exit Sub
        End If

        'only check for new updates if the program is not busy (like while filemanager is running)
        If Not Me.CanFocus AndAlso _
           Me.WindowState <> FormWindowState.Minimized Then
            Exit Sub
        End If


        ' The time is saved before checking, so a slow or failing check is not repeated on every
        ' tick and the interval still holds after a restart.
        If UnixTimestamp(Date.Now) - s.LastCheckForNewVersion >= CHECK_FOR_NEW_VERSION_INTERVAL Then
            'save new time to disk
            s.LastCheckForNewVersion = UnixTimestamp(Date.Now)
            s.SaveToDisk()

            CheckForNewVersion(False)
        End If
    End Sub

    Private Sub mnuTips_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTips.Click
        DlgTips.ShowDialog(Me)
    End Sub

    Private Sub FrmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Static is kept per form instance, so the tips appear at most once even if Shown fires
        ' again.
        Static firstTime As Boolean = True
        If firstTime Then
            firstTime = False
            'only show startup tips the very first time that user opens Bee
            If s.ShowStartupTips AndAlso Not atBootTime AndAlso Not startInSystray Then
                DlgTips.ShowDialog(Me)
            End If
        End If
    End Sub

End Class
