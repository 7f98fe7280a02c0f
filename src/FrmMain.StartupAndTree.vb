Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    'wallpapers list dirty state (may have been item(s) changed, no save has occured for wallpapers)
    Public Event ListIsDirty As ListIsDirtyEventHandler
    Public Event ListIsClean As ListIsCleanEventHandler
    'wallpapers list has content (1 or more items)
    Public Event ListContentsChanged As ListContentsChangedEventHandler
    'selected wallpaper changed
    Public Event SelectedNodeChanged As SelectedNodeChangedEventHandler
    Public Event ListChanged As ListChangedEventHandler

    Private Sub InitApplication(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both directories must exist before ProcessTempFiles, because Directory.GetFiles throws
        ' on a missing directory.
        If Not IO.Directory.Exists(WALLPAPER_DIRECTORY) Then
            IO.Directory.CreateDirectory(WALLPAPER_DIRECTORY)
        End If

        If Not IO.Directory.Exists(LISTS_DIRECTORY) Then
            IO.Directory.CreateDirectory(LISTS_DIRECTORY)
        End If

        ' this function also restores temporary files
        If Not ProcessTempFiles() Then
            ' Any temp file that can't be restored or removed stops startup before settings or
            ' lists are read.
            Application.Exit()
            Exit Sub
        End If

        Dim iFirstTime, iLastTime As Integer

        ' inspect parameters
        ProcessParameters()
        RegisterBootStart()

        ' import settings
        s = Settings.getInstance

        ' The username is filled in here, before the registration checks below read it.
        If s.Username.Length = 0 Then
            ' not registered, make it so
            s.Username = "free"
            s.Serial = "D05830E38C70"
        End If

        ' When launched by the boot entry while launch-on-boot is off, the program exits before
        ' any UI or list is loaded.
        If atBootTime AndAlso Not s.LaunchOnBoot Then
            ' shouldn't start at boot time
            Application.Exit()
            Me.Dispose(True)
            Exit Sub
        End If

        tsPause.Checked = s.PauseRandomizing

        If s.Username.Length = 0 Then
            ' we are not registered! check if we can start, apply clock expiration
            iLastTime = LastStartupTime
            ' A last-startup time later than now can only come from the clock being set back.
            If iLastTime > UnixTimestamp(Date.Now) Then
                ' clock has been set back, not very smart
                MessageBox.Show("System clock has been set back!", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ShutDown()
                Me.Dispose(True)
                Exit Sub
            End If

            iFirstTime = FirstStartupTime
            ' A stored 0 means the first startup time was never recorded, so now is taken as the
            ' first run.
            If iFirstTime = 0 Then
                iFirstTime = UnixTimestamp(Date.Now)
                FirstStartupTime = iFirstTime
            End If
            LastStartupTime = UnixTimestamp(Date.Now)

            Dim iSecondsFirstTimeDifference As Integer = UnixTimestamp(Date.Now()) - iFirstTime
            Const CLOCK_LIMIT_SECONDS As Integer = 30 * 24 * 60 * 60 ' 30 days
            Dim iSecondsLeft As Integer = CLOCK_LIMIT_SECONDS - iSecondsFirstTimeDifference
            ' Partial days round up. After 10 days and 1 second, 2592000 - 864001 = 1727999
            ' seconds, and 1727999 / 86400 is about 19.99, which becomes 20 days. At exactly 30
            ' days the result is 0 and the nagger shows.
            Dim iDaysLeft As Integer = Math.Ceiling(iSecondsLeft / (24 * 60 * 60))

            If iDaysLeft <= 0 Then
                ' show donate/unlock
                Dim dlgNagger As New DlgStartupNagger
                If dlgNagger.ShowDialog(Me) = Windows.Forms.DialogResult.No Then
                    ShutDown()
                    Me.Dispose(True)
                    Exit Sub
                End If
            End If

        End If

        If s.Username.Length = 0 Then
            ' remove registered status
            Text = PROGRAMNAME & " (UNREGISTERED)"
        Else
            If Not ChRegSStartUp(s.Username, s.Serial) Then
                MessageBox.Show("Invalid Registration Code!", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ShutDown()
                Me.Dispose(True)
                Exit Sub
            End If
        End If
        ' NotifyIcon.Text rejects text over 63 characters, so the window title must stay short.
        ntfRandomizer.Text = Me.Text

        ' initialize list manager
        lm = ListManager.getInstance

        ' In systray mode the form starts minimized with no taskbar button.
        If startInSystray Then
            ' ShowInTaskbar recreates the window; it comes first, as recreating a minimized one
            ' waits for a map that never comes (Mono).
            Me.ShowInTaskbar = False
            Me.WindowState = FormWindowState.Minimized
        End If

        ' load the initial list
        setPreviewSizeMode()

        If Not LoadInitialList() Then
            Application.Exit()
            Exit Sub
        End If

        RaiseEvent ListChanged()

        ' This has to follow LoadInitialList, since it reads cats. Only checked wallpapers go into
        ' the list.
        randomizeList = getAllWallpapers()
        SetRandomizeTimerInterval()
        tmrRandomize.Enabled = s.RandomizerIsEnabled

        grpWallpapers.AllowDrop = True
        Application.AddMessageFilter(Me)

        ' The startup change applies only to a boot launch, and not while paused.
        If atBootTime AndAlso Not s.PauseRandomizing AndAlso s.RandomizeType = Settings.enumRandomize.AtStartup Then
            randomizeNow()
        End If

    End Sub

    Private Sub tmrRefreshPreview_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefreshPreview.Tick
        ' This is a one-shot timer: it disables itself so each start gives a single refresh.
        tmrRefreshPreview.Enabled = False
        RefreshPreview()
    End Sub

    Private Sub SetRandomizeTimerInterval()
        ' The poll interval is a hundredth of the randomize period, clamped to 1..10 seconds. For
        ' example, 30 s gives ceil(0.3) = 1, so 1000 ms; 300 s gives 3, so 3000 ms; and 5000 s
        ' gives 50, clamped to 10000 ms.
        Dim iInterval As Integer = Math.Ceiling(s.Seconds / 100)
        If iInterval < 1 Then iInterval = 1
        If iInterval > 10 Then iInterval = 10
        iInterval *= 1000
        tmrRandomize.Interval = iInterval
    End Sub

    Private Sub ProcessParameters()
        ' determine action
        For Each strCommand As String In My.Application.CommandLineArgs
            ' Matching is exact and case sensitive. Unknown arguments are ignored.
            If strCommand.Equals("-systray") Then
                startInSystray = True
            ElseIf strCommand.Equals("-atboottime") Then
                atBootTime = True
            End If
        Next
    End Sub

    Private Function LoadInitialList() As Boolean
        Dim strFileName As String = ""

        ' if the lm has no lists, create the first one based on
        ' the remembered favorite file
        If s.IsOpenedFile Then
            ' open based on settings
            OpenList(s.LastFileName)
            ' Fails as NewList does when the list manager gives no categories.
            Return cats IsNot Nothing
        Else
            ' create new
            Dim blNeedsDefaultCategory As Boolean = False
            ' Example wallpapers are added only when the list manager had no lists at all. The
            ' list is saved after each file.
            If lm.ListCount = 0 Then blNeedsDefaultCategory = True
            Dim blResult As Boolean = NewList(GetFirstAvailableFileName(LISTS_DIRECTORY & "\" & DEFAULT_LIST_NAME, False))
            If blNeedsDefaultCategory Then
                ' add the examples
                Dim cat As Category = addCategory("Example Wallpapers")
                For e As Integer = 1 To EXAMPLES_COUNT
                    ' Examples are expected as example1.jpg through exampleN.jpg, where N is
                    ' EXAMPLES_COUNT.
                    strFileName = EXAMPLES_DIRECTORY & "\example" & e & ".jpg"
                    AddFiles(New String() {strFileName}, cat, True)
                    lm.SaveCurrentList()
                Next
            End If
            Return blResult
        End If
    End Function

    Private Function ProcessTempFiles() As Boolean
        ' remove all temporary files
        ' correct mistakes
        ' fix counts
        ' check integrity

        ' correct all tempfile-related problems
        Dim astrTempFileNames As String() = IO.Directory.GetFiles(LISTS_DIRECTORY, "~*~")

        For Each strTempFileName As String In astrTempFileNames
            Dim strFileName As String = IO.Path.GetFileName(strTempFileName)
            Dim strDirectoryName As String = IO.Path.GetDirectoryName(strTempFileName)
            ' Trim removes every leading and trailing tilde, so "~list.xml~" becomes "list.xml".
            ' The original is deleted first so that the move never targets an existing file.
            Dim strOriginalFileName As String = strDirectoryName & "\" & strFileName.Trim("~"c)
            If Not TryDeleteFile(strOriginalFileName) Then Return False
            If Not TryMoveFile(strTempFileName, strOriginalFileName, False) Then Return False
        Next

        ' remove all other temp files
        Dim astrOtherTempFiles As String() = IO.Directory.GetFiles(LISTS_DIRECTORY, "~*")

        For Each strTempFile As String In astrOtherTempFiles
            If Not TryDeleteFile(strTempFile) Then Return False
        Next

        ' temps have now been removed, the others should be intact
        ' first do the cfg
        Dim strCfgTemp As String = GetTempFileNameFor(CFG_PATH)
        ' A name ending in an extra "~" is a complete new cfg that replaces CFG_PATH. A plain temp
        ' without it is only removed.
        Dim strCfgNew As String = strCfgTemp & "~"

        If IO.File.Exists(strCfgNew) Then
            ' move over the old one
            If Not TryDeleteFile(CFG_PATH) Then Return False
            If Not TryMoveFile(strCfgNew, CFG_PATH, False) Then Return False
        End If

        If IO.File.Exists(strCfgTemp) Then
            ' no problems with the cfg (either its temp or original is there)
            If Not TryDeleteFile(strCfgTemp) Then Return False
        End If

        Return True
    End Function

    Private Sub tmrRandomize_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRandomize.Tick
        If Not s.RandomizerIsEnabled Then
            tmrRandomize.Enabled = False
        Else
            ' Randomize when the clock is behind the last randomize time, or when at least
            ' s.Seconds have passed since it. The timer only polls, and this timestamp test
            ' decides whether the wallpaper changes, so the change survives restarts.
            If UnixTimestamp(Date.Now) < s.LastRandomizeTimestamp OrElse UnixTimestamp(Date.Now) - s.LastRandomizeTimestamp >= s.Seconds Then
                randomizeNow()
                s.LastRandomizeTimestamp = UnixTimestamp(Date.Now)
                s.SaveToDisk()
            End If
        End If
    End Sub

    Private Sub randomizeNow()
        ' Restarting the timer makes the next poll a full interval after this change.
        tmrRandomize.Stop()
        tmrRandomize.Start()
        If randomizeList.Count = 0 Then
            Exit Sub
        End If
        Dim w As Wallpaper
        Do
            w = pickARandomWallpaper()
        Loop While randomizeList.Count >= 2 AndAlso w Is lastWallpaper
        setWallpaper(w)
        ' free space
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Function pickARandomWallpaper() As Wallpaper
        If randomizeList.Count = 0 Then
            Return Nothing
        End If
        Dim r As New Random
        Dim iRetval As Integer
        Randomize()
        ' Next excludes the upper bound, so the index runs from 0 to Count - 1.
        iRetval = r.Next(0, randomizeList.Count)
        Return randomizeList.Item(iRetval)
    End Function

    Private Function getAllWallpapers(Optional ByVal needsToBeChecked As Boolean = True) As Wallpapers
        Dim ws As New Wallpapers
        For Each c As Category In cats
            ws.AddRange(GetAllWallpapersInCategory(c, needsToBeChecked))
        Next
        Return ws
    End Function

    Private Sub setCurrentItemWallpaperPosition(ByVal p As Wallpaper.enumWallpaperPosition, Optional ByVal customOffsetX As Integer = 0, Optional ByVal customOffsetY As Integer = 0, Optional ByVal customWidth As Integer = 0, Optional ByVal customHeight As Integer = 0)
        ' The position name is used only in the category confirmation text.
        Dim strPos As String = [Enum].GetName(GetType(Wallpaper.enumWallpaperPosition), p)

        If trvWallpaper.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' GetType Is compares exact types, so a node that is a subclass of Wallpaper or Category
        ' matches neither branch.
        If trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            ' current item is a wallpaper, set its position
            Dim w As Wallpaper = trvWallpaper.SelectedNode
            ' Custom offsets and size are copied only for Custom. For other positions, the values
            ' stored earlier are kept.
            If p = Wallpaper.enumWallpaperPosition.Custom Then
                w.CustomOffsetX = customOffsetX
                w.CustomOffsetY = customOffsetY
                w.CustomWidth = customWidth
                w.CustomHeight = customHeight
            End If
            w.Position = p
        End If
        If trvWallpaper.SelectedNode.GetType Is GetType(Category) Then
            ' confirm if a category is involved
            If MessageBox.Show("This will set the position for all the wallpapers in this category" & ControlChars.NewLine & " and subcategories to " & strPos & ". Do you want to continue?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                doRecursiveSetPosition(trvWallpaper.SelectedNode, p, customOffsetX, customOffsetY, customWidth, customHeight)
            End If
        End If
    End Sub

    Private Sub doRecursiveSetPosition(ByVal c As Category, ByVal p As Wallpaper.enumWallpaperPosition, Optional ByVal customOffsetX As Integer = 0, Optional ByVal customOffsetY As Integer = 0, Optional ByVal customWidth As Integer = 0, Optional ByVal customHeight As Integer = 0)
        For Each n As TreeNode In c.Nodes
            If n.GetType Is GetType(Category) Then
                doRecursiveSetPosition(n, p, customOffsetX, customOffsetY, customWidth, customHeight)
            ElseIf n.GetType Is GetType(Wallpaper) Then
                Dim w As Wallpaper = n
                If p = Wallpaper.enumWallpaperPosition.Custom Then
                    w.CustomOffsetX = customOffsetX
                    w.CustomOffsetY = customOffsetY
                    w.CustomWidth = customWidth
                    w.CustomHeight = customHeight
                End If
                w.Position = p
            End If
        Next
    End Sub

    Private Sub setCurrentItemBackColor(ByVal c As Color)

        If trvWallpaper.SelectedNode Is Nothing Then
            Exit Sub
        End If

        If trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            ' current item is a wallpaper, set its color
            Dim w As Wallpaper = trvWallpaper.SelectedNode
            w.CustomBackColor = c
        End If
        If trvWallpaper.SelectedNode.GetType Is GetType(Category) Then
            ' confirm if a category is involved
            If MessageBox.Show("This will change the backcolor for all the wallpapers in this category and subcategories." & ControlChars.NewLine & "Do you want to continue?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                doRecursiveSetBackColor(trvWallpaper.SelectedNode, c)
            End If
        End If
    End Sub

    Private Sub doRecursiveSetBackColor(ByVal cat As Category, ByVal col As Color)
        For Each n As TreeNode In cat.Nodes
            If n.GetType Is GetType(Category) Then
                doRecursiveSetBackColor(n, col)
            ElseIf n.GetType Is GetType(Wallpaper) Then
                Dim w As Wallpaper = n
                w.CustomBackColor = col
            End If
        Next
    End Sub

    Private Function NewList(ByVal name As String) As Boolean
        ' this function will delete whatever is remaining in memory unsaved changes are lost
        ' in fact, the format of the cats object is so different that this function can't be
        ' written with leeway
        ' for small changes
        SaveCurrentList()

        ' attempt to save provided the name is not already known
        cats = lm.NewList(name, True)
        ' If the list manager gives no categories, the tree is left as it was.
        If cats Is Nothing Then
            Return False
        End If

        trvWallpaper.Nodes.Clear()
        ' Clear can leave the selection on a node of the old list (Mono).
        trvWallpaper.SelectedNode = Nothing

        Dim c As Category

        For Each c In cats
            trvWallpaper.Nodes.Add(c)
        Next

        RaiseEvent ListChanged()

        Return True
    End Function

    Private Sub OpenList(ByVal name As String)
        ' this function will save the current list and load the new one
        ' provided the list is not already known
        SaveCurrentList()

        ' openlist checks if already opened, returns it if so
        ' returns nothing if could not save ;) returns empty if selected list is empty
        cats = lm.OpenList(name)
        ' If the list manager gives no categories, the tree is left as it was.
        If cats Is Nothing Then Return
        trvWallpaper.Nodes.Clear()
        ' Clear can leave the selection on a node of the old list (Mono).
        trvWallpaper.SelectedNode = Nothing

        Dim c As Category

        For Each c In cats
            trvWallpaper.Nodes.Add(c)
        Next

        RaiseEvent ListChanged()
    End Sub

    Private Sub tmrSaveList_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSaveList.Tick
        SaveCurrentList()
    End Sub

    Private Sub SaveCurrentList()
        ' Disabling the timer first drops any pending autosave. Nothing is written unless the list
        ' is dirty.
        tmrSaveList.Enabled = False
        If dirty Then
            ' A failed save closes the application instead of continuing with unsaved data.
            If Not lm.SaveCurrentList() Then
                ' chicken out
                Application.Exit()
                Exit Sub
            End If
            RaiseEvent ListIsClean()
        End If
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveCurrentList()
    End Sub

    Private Sub ShutDown()
        ' close down all prospective actions
        tmrSaveList.Enabled = False
        SaveCurrentList()
        ' Hiding the icon before exit keeps a stale icon from lingering in the tray.
        ntfRandomizer.Visible = False
        Application.Exit()
    End Sub

    Private Sub trvWallpaper_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvWallpaper.KeyUp
    End Sub

    Private Sub trvWallpaper_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvWallpaper.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim tnSelectedNode As TreeNode = trvWallpaper.GetNodeAt(e.X, e.Y)

            If Not tnSelectedNode Is Nothing Then
                ' The node under the cursor becomes selected before the menu opens, so menu
                ' actions act on that node.
                trvWallpaper.SelectedNode = tnSelectedNode
                ctmWallpaper.Show(trvWallpaper, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub trvWallpaper_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterCheck
        ' this is hard due to the events currently within the modDatabase, wallpaper objects, category objects and treeview
        ' objects, especially when checking on items in a category
        ' it's tempting to make a combined datastructure, but this would wreak havoc on the existing database
        ' there is a quirk issue here! when checking manually, the category
        ' checks first and then proceeds underneath

        ' what's really happening is that the treeview control is only changing the checked states of
        ' it's first degree children each time some parent is changed, automatically firing this event
        ' for those? we react to checking under categories on our own behalf, using this event and
        ' manually changing the child checks, getting this event automatically again
        ' this is against the controls advertised behaviour though: not to propagate

        Static iCheckLevelCounter As Integer = 0

        ' potential problems with fast clicking due to multi threading!
        ' won't solve it now; expect to have to use critical paths or something entirely different

        ' fire only when the chain is completed
        Try
            ' The counter is Static, so it is shared across the nested AfterCheck calls that
            ' happen when children are checked from inside this handler. Only the outermost call
            ' sees it return to 0, so the dirty and changed events fire once per user check.
            iCheckLevelCounter += 1
            For Each n As TreeNode In e.Node.Nodes
                n.Checked = e.Node.Checked
            Next
            iCheckLevelCounter -= 1
            If iCheckLevelCounter = 0 Then
                RaiseEvent ListIsDirty()
                RaiseEvent ListContentsChanged()
            End If
        Catch ex As Exception
            MessageBox.Show("Unexpected error: " & ex.Message, PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After an exception the counter is reset, so a later check can still bring it back to
            ' 0 and raise the events.
            iCheckLevelCounter = 0
        End Try
    End Sub

    Private Sub trvWallpaper_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterCollapse
        ' The click that expanded or collapsed a selected node also reaches MouseClick. This flag
        ' stops that click from unselecting the node.
        dontUnselect = True
    End Sub


    Private Sub trvWallpaper_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterExpand
        dontUnselect = True
    End Sub

    Private Sub trvWallpaper_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvWallpaper.MouseClick

        ' whenever a selected node x is clicked
        ' on the treeview that's already selected: x
        ' the control should become unselected (!!!)

        ' great to note is that this clicking code
        ' makes the item underneath the cursor selected
        ' and visually in checked state before
        ' the click event is triggered!

        ' BEWARE: Mono fails to do this!
        ' Mono doesn't give BeforeSelect a change to set e.cancel = True
        ' For this reason, we MUST work the unselecting by only
        ' causing the selected node to equal nothing

        ' unselection behaviour: take the opportunity to do it here,
        ' in the clicked event

        ' a dont unselect flag says whether the item should be unselected
        ' whenever the mouse clicks in a node that's already selected

        ' if node is nothing
        ' the root of the treeview was pressed

        Dim n As TreeNode = trvWallpaper.GetNodeAt(e.X, e.Y)
        If n Is Nothing Then

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' do nothing, done by mouse up & down
        ElseIf n Is trvWallpaper.SelectedNode Then
            ' we clicked on the selected node!
            ' this should make the node be unselected
            ' this is done by changing to Nothing

            ' whenever this is true, the user had collapsed or expanded an element (whether this element becomes selected or not after the operation)
            ' but the element was already selected at that point, so we should only reset
            ' the flag and continue
            If dontUnselect Then
                dontUnselect = False
            Else
                ' No BeforeSelect follows here under Mono (see above), so the unselect finishes at
                ' once and the preview follows.
                trvWallpaper.SelectedNode = Nothing
                RaiseEvent SelectedNodeChanged()
            End If
        Else

            ' item underneath the cursor was clicked and is changing to become selected
            ' the selected event will now be fired and the flag has to be reset
        End If

    End Sub

    Private Sub trvWallpaper_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvWallpaper.DoubleClick
        ' cancel action when the item was doubleclicked as it was already selected
        '  and we don't want empty preview

        If dontUnselect Then
            dontUnselect = False
            Exit Sub
        End If
    End Sub

    Private Sub trvWallpaper_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterSelect
        ' Any completed selection clears the flag, so the next click on this node can unselect it.
        dontUnselect = False
        RaiseEvent SelectedNodeChanged()
    End Sub

    Private Sub trvWallpaper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles trvWallpaper.KeyPress
        ' surpress nasty noise
        e.Handled = True
    End Sub

    Private Sub btnSetAsBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetAsBackground.Click
        If trvWallpaper.SelectedNode Is Nothing Then
            MessageBox.Show("Please select a wallpaper in the list first.", "Nothing selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf trvWallpaper.SelectedNode.GetType Is GetType(Category) Then
            MessageBox.Show("Please select a wallpaper instead of a category.", "Invalid selection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            tmrRandomize.Stop()
            ' A manual change restarts the poll interval as well.
            tmrRandomize.Start()
            Dim w As Wallpaper = trvWallpaper.SelectedNode
            setWallpaper(w)
        End If
    End Sub

    Private Sub btnAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFile.Click
        If trvWallpaper.SelectedNode Is Nothing Then
            MessageBox.Show("Please select an item in the list first.", "Nothing selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' get a category if the selected node is one,
            ' or the parent if it is a wallpaper
            Dim c As Category
            If GetType(Category) Is trvWallpaper.SelectedNode.GetType Then
                c = CType(trvWallpaper.SelectedNode, Category)
            Else
                ' A selected wallpaper adds files to its parent category.
                c = CType(trvWallpaper.SelectedNode, Wallpaper).Parent
            End If
            If dlgOpenImage.ShowDialog = Windows.Forms.DialogResult.OK Then
                AddFiles(dlgOpenImage.FileNames, c, False)
            End If
        End If
    End Sub

    Private Sub AddFiles(ByVal strFileNames() As String, ByVal c As Category, ByVal alwaysCopy As Boolean)
        ' Files are added at the default position from the settings, with zero custom offsets and
        ' size.
        AddFiles(strFileNames, c, alwaysCopy, s.DefaultPosition, 0, 0, 0, 0, NO_BACKCOLOR_VALUE)
    End Sub

End Class
