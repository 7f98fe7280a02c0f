''' <summary>Jobs 1 (its rules), 10, 11, 17, 18 and 19 on the main window.</summary>
Public Class WindowTests

    <Test>
    Public Sub StartRecoversTempFilesAndStartsInTheTray()
        Dim f As FrmMain = Start()
        Settings.getInstance.Seconds = 77
        ' Saving 77 to disk gives cfg bytes that differ from the defaults, so a restore from the
        ' copy can be told apart from a fresh start.
        Settings.getInstance.SaveToDisk()
        Dim saved As Byte() = IO.File.ReadAllBytes(CFG_PATH)
        Dim listBytes As Byte() = IO.File.ReadAllBytes(LISTS_DIRECTORY & "\Default")
        ' From here the files are rebuilt by hand to look like an interrupted save: a broken list
        ' with a good ~Default~ beside it, a half-written ~Default, and a broken cfg with a good
        ' copy under its temp name plus "~".
        Reset()
        IO.Directory.CreateDirectory(LISTS_DIRECTORY)
        IO.File.WriteAllText(LISTS_DIRECTORY & "\Default", "broken")
        IO.File.WriteAllBytes(LISTS_DIRECTORY & "\~Default~", listBytes)
        IO.File.WriteAllText(LISTS_DIRECTORY & "\~Default", "half written")
        IO.File.WriteAllText(CFG_PATH, "broken")
        IO.File.WriteAllBytes(GetTempFileNameFor(CFG_PATH) & "~", saved)
        f = Start(systray:=True)
        ' Start-up must delete every list file whose name begins with "~", and take the list from
        ' ~Default~ rather than from the half-written ~Default.
        Eq(0, IO.Directory.GetFiles(LISTS_DIRECTORY, "~*").Length, "temp lists removed")
        Eq(5, f.trvWallpaper.Nodes(0).Nodes.Count, "list restored from ~Default~")
        ' Seconds being 77 again proves the cfg came from the "~" copy and not from the defaults.
        Eq(77, Settings.getInstance.Seconds, "cfg restored from its ~ copy")
        Check(Not IO.File.Exists(GetTempFileNameFor(CFG_PATH) & "~"), "cfg copy moved")
        Eq(FormWindowState.Minimized, f.WindowState, "-systray starts minimized")
        Check(Not f.ShowInTaskbar, "not in the taskbar")
    End Sub

    <Test>
    Public Sub MinimizingHidesToTheTrayAndOpenBringsItBack()
        Dim f As FrmMain = Start()
        f.WindowState = FormWindowState.Minimized
        ' Hiding to the tray happens after the minimize, so the test polls for up to five seconds.
        WaitFor(Function() Not f.Visible, "hidden", 5)
        Check(Not f.Visible AndAlso f.ntfRandomizer.Visible, "hidden to the tray")
        f.tsOpen.PerformClick()
        ' Opening from the tray shows the form and hides the tray icon, so only one of the two is
        ' visible at a time.
        Check(f.Visible AndAlso Not f.ntfRandomizer.Visible, "back from the tray")
        WaitFor(Function() f.WindowState = FormWindowState.Normal, "the window as it was")
    End Sub

    <Test>
    Public Sub ChangesAreSavedByTheTimerAndAtExit()
        Dim f As FrmMain = Start()
        Dim lm As ListManager = ListManager.getInstance
        Dim saved = Function() IO.File.ReadAllBytes(LISTS_DIRECTORY & "\Default").Length
        Dim before As Integer = saved()
        f.trvWallpaper.SelectedNode = Nothing
        Run(f, "addCategory", "Saved By Timer")
        ' A change does not write the list at once; it sets dirty and starts tmrSaveList.
        Check(CBool(GetField(f, "dirty")) AndAlso f.tmrSaveList.Enabled, "dirty, save timer running")
        ' The timer clears dirty when it saves, so the test waits up to 15 seconds for that and
        ' then checks that the file grew.
        WaitFor(Function() Not CBool(GetField(f, "dirty")), "the save timer", 15)
        Check(saved() > before, "written by the timer")
        before = saved()
        Run(f, "addCategory", "Saved At Close")
        f.Close()
        Check(saved() > before, "written when the window is closed")
        f = Start()
        before = saved()
        Run(f, "addCategory", "Saved At Exit")
        ' ShutDown is the exit path, separate from closing the window, and must also write pending
        ' changes.
        Run(f, "ShutDown")
        Check(saved() > before, "written at exit")
    End Sub

    <Test>
    Public Sub AboutAndTips()
        ' Tips open during start-up, so the Close reply is queued before Start, and a log count of
        ' 1 shows the dialog was handled.
        Dialogs.Expect(Press("Close"))
        Dim f As FrmMain = Start(tips:=True)
        WaitFor(Function() Dialogs.Log.Count = 1, "tips at start")
        Dialogs.Expect(Sub(d)
                           Dim a As DlgAbout = CType(d, DlgAbout)
                           Eq("Version " & MyFileVersion, a.lblText.Text, "version")
                           Check(a.lblLicense.Visible AndAlso a.lblLicense.Text = "Licensed to: free", "licensed user")
                           Eq("http://www.brirerix.example", a.lblWebsite.Links(0).LinkData, "website link")
                           a.OK_Button.PerformClick()
                       End Sub)
        f.mnuAbout.PerformClick()
        Dialogs.Expect(Sub(d)
                           Dim t As DlgTips = CType(d, DlgTips)
                           Check(Not t.btnPrev.Enabled, "no previous tip at the start")
                           Dim first As String = t.lblTip.Text
                           ' Next is clicked until it disables itself at the last tip, then Prev
                           ' must enable Next again and show a tip other than the first.
                           Do While t.btnNext.Enabled
                               t.btnNext.PerformClick()
                           Loop
                           Check(t.lblTip.Text.Contains("Contents And Index"), "last tip")
                           t.btnPrev.PerformClick()
                           Check(t.btnNext.Enabled AndAlso t.lblTip.Text <> first, "back one")
                           t.chkShowTips.Checked = False
                           t.btnClose.PerformClick()
                       End Sub)
        f.mnuTips.PerformClick()
        ' Forget drops the cached Settings, so getInstance reads from disk, which shows the
        ' unchecked box was saved when the dialog closed.
        Forget(GetType(Settings))
        Check(Not Settings.getInstance.ShowStartupTips, "tips turned off, saved at once")
    End Sub

    <Test>
    Public Sub CopyFileLocationToClipboard()
        Dim f As FrmMain = Start()
        Dim w As Wallpaper = CType(f.trvWallpaper.Nodes(0).Nodes(1), Wallpaper)
        f.trvWallpaper.SelectedNode = w
        f.mnuToClipboard.PerformClick()
        Eq(w.Filename, Clipboard.GetText(), "clipboard")
    End Sub

    <Test>
    Public Sub CtrlAltWTogglesWarningsAndCtrlAltNResetsTheSize()
        Dim f As FrmMain = Start()
        Dim tiny As New Bitmap(2, 2)
        Dialogs.Expect(Says("tile a very small image", "No"))
        ' Tiling a 2 x 2 bitmap triggers the small-image warning, and answering No makes
        ' GetScreenBitmap return Nothing.
        Check(GetScreenBitmap(tiny, Wallpaper.enumWallpaperPosition.Tile, Rectangle.Empty, Color.Black) Is Nothing, "tiling a tiny picture refused after the warning")
        Dialogs.Expect(Says("Warnings are now OFF"))
        ' Ctrl+Alt+W turns warnings off and announces it, after which the same tiling goes through
        ' without a prompt.
        Keys(f, "ctrl+alt", "w", Function() Not Settings.getInstance.ShowWarnings, "warnings off")
        Check(GetScreenBitmap(tiny, Wallpaper.enumWallpaperPosition.Tile, Rectangle.Empty, Color.Black) IsNot Nothing, "tiled without a warning")
        f.Size = New Size(500, 400)
        ' Ctrl+Alt+N sets the window back to 737 x 574 from the 500 x 400 set just before.
        Keys(f, "ctrl+alt", "n", Function() f.Width = 737 AndAlso f.Height = 574, "737 x 574")
    End Sub
End Class
