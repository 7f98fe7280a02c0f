''' <summary>
''' Jobs 8, 9, 18 and 20 through the desktop stand-ins: user32, Explorer, the help viewer and the
''' boot start.
''' </summary>
Public Class DesktopTests

    ''' <summary>
    ''' Builds the file name from the number, so i = 3 looks up the node "example3.jpg".
    ''' </summary>
    Private Function Example(ByVal f As FrmMain, ByVal i As Integer) As Wallpaper
        Return CType(Node(f, "example" & i & ".jpg"), Wallpaper)
    End Function

    ''' <summary>
    ''' The pixels are copied into a new Bitmap so the file's Bitmap can be disposed at once,
    ''' leaving CURRENT_WALLPAPER_PATH free for the next set.
    ''' </summary>
    Private Function Desktop() As Bitmap
        Using b As New Bitmap(IO.Path.GetFullPath(CURRENT_WALLPAPER_PATH))
            Return New Bitmap(b)
        End Using
    End Function

    <Test>
    Public Sub SetAsBackgroundHandsTheComposedPictureToTheDesktop()
        Dim f As FrmMain = Start()
        Dim w As Wallpaper = Example(f, 1)
        f.trvWallpaper.SelectedNode = w
        f.mnuCenter.PerformClick()
        ' The back colour is pure blue, so the checks below can test the blue channel.
        w.CustomBackColor = Color.FromArgb(255, 0, 0, 255)
        f.btnSetAsBackground.PerformClick()
        Check(StandInLog().Contains("desktop wallpaper set to " & CURRENT_WALLPAPER_PATH), "handed to the desktop: " & StandInLog())
        Using b As Bitmap = Desktop()
            Eq(Screen.PrimaryScreen.Bounds.Size, b.Size, "screen size")
            ' The coordinates assume a 1280 x 1024 screen and a 320 x 240 picture, the size
            ' checked below. The centred picture then spans x 480 to 799, and x 20 lies in the
            ' back colour.
            Eq(Color.FromArgb(255, 0, 0, 255).ToArgb, b.GetPixel(20, 500).ToArgb, "back colour")
            Using pic As New Bitmap(IO.Path.GetFullPath(w.Filename))
                ' The blue channels are compared within 8 to allow for JPEG loss. 640 - 161 = 479
                ' is the first column left of the picture.
                Check(Math.Abs(CInt(b.GetPixel(640, 512).B) - CInt(pic.GetPixel(160, 120).B)) < 8, "picture in the centre")
            End Using
            Check(b.GetPixel(640 - 161, 512).B > 200, "left of the centred picture is back colour")
            ' the calendar: 72 x 80 at 994/1000 across and 7/1000 down the free space
            Eq(Color.FromArgb(255, 160, 0, 0).ToArgb, b.GetPixel(1201 + 2, 7 + 2).ToArgb, "calendar drawn")
        End Using
        ' WallpaperStyle "0" marks centred and "2" marks stretched.
        Dim key = My.Computer.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
        Eq("0", key.GetValue("WallpaperStyle"), "desktop style centred")
        ' without the calendar the picture goes as it is, the desktop placing it
        Settings.getInstance.DrawCalendar = False
        ' With the calendar off, the picture is passed on at its own 320 x 240 size, and the
        ' desktop style does the stretching.
        f.mnuStretch.PerformClick()
        f.btnSetAsBackground.PerformClick()
        Using b As Bitmap = Desktop()
            Eq(New Size(320, 240), b.Size, "picture as it is")
        End Using
        Eq("2", My.Computer.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue("WallpaperStyle"), "desktop style stretched")
        ' Select Current
        f.trvWallpaper.SelectedNode = Example(f, 3)
        ' Another wallpaper is selected first, so the check shows that Select Current moves the
        ' selection back to w.
        f.tsLastWallpaper.PerformClick()
        Check(f.trvWallpaper.SelectedNode Is w, "Select Current selects the wallpaper set last")
    End Sub

    <Test>
    Public Sub TheRandomizerSetsOnlyCheckedWallpapersAndNeverTheSameTwice()
        Dim f As FrmMain = Start()
        Dim s As Settings = Settings.getInstance
        ' Unchecking examples 1 to 3 leaves only examples 4 and 5 as candidates.
        For i As Integer = 1 To 3
            Example(f, i).Checked = False
        Next
        Dim last As Wallpaper = Nothing
        For round As Integer = 1 To 6
            ' A zero timestamp makes the interval look passed, so every tick changes the
            ' wallpaper.
            s.LastRandomizeTimestamp = 0
            Run(f, "tmrRandomize_Tick", f.tmrRandomize, EventArgs.Empty)
            Dim now As Wallpaper = CType(GetField(f, "lastWallpaper"), Wallpaper)
            Check(now Is Example(f, 4) OrElse now Is Example(f, 5), "a checked wallpaper set, not " & now.Text)
            ' With two candidates and no repeats allowed, the six rounds must alternate between 4
            ' and 5.
            Check(now IsNot last, "the same wallpaper twice in a row")
            last = now
        Next
        Check(UnixTimestamp(Date.Now) - s.LastRandomizeTimestamp < 5, "time of the change kept")
        ' before the interval has passed a tick changes nothing
        Dim before As Integer = StandInLog().Length
        Run(f, "tmrRandomize_Tick", f.tmrRandomize, EventArgs.Empty)
        Eq(before, StandInLog().Length, "nothing set within the interval")
        ' the tray's Randomize and double-click change it at once; pausing stops the timer
        f.tsRandomize.PerformClick()
        Check(StandInLog().Length > before, "tray Randomize")
        f.tsPause.PerformClick()
        Check(Not f.tmrRandomize.Enabled, "paused")
    End Sub

    <Test>
    Public Sub ABootStartRandomizesOrEndsAsLaunchOnBootSays()
        ' This is set before Start because AfterTheCheck randomizes only on a boot start, when not
        ' paused and when the type is AtStartup.
        Settings.getInstance.RandomizeType = Settings.enumRandomize.AtStartup
        Dim f As FrmMain = Start(atBoot:=True)
        Check(StandInLog().Contains("desktop wallpaper set to"), "randomized at a boot start")
        Reset()
        ' Reset made the singleton fresh, so this change starts from a cleared state.
        Settings.getInstance.LaunchOnBoot = False
        ' The program is run as its own process with -atboottime, outside this test's form.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.GetFullPath(LAUNCH_PATH) & """ -atboottime") With {.UseShellExecute = False})
        ' Mono prints a trace as the form disposed in Load is shown; the program ends all the same
        Check(p.WaitForExit(30000), "a boot start with Launch On Boot off ends")
    End Sub

    <Test>
    Public Sub OpenContainingFolderAndHelp()
        Dim f As FrmMain = Start()
        Dim w As Wallpaper = Example(f, 2)
        f.trvWallpaper.SelectedNode = w
        f.mnuOpenFolder.PerformClick()
        WaitFor(Function() StandInLog().Contains("explorer: show " & w.Filename), "Explorer")
        f.mnuHelpHelp.PerformClick()
        WaitFor(Function() StandInLog().Contains("help viewer: " & IO.Path.GetFullPath(Dir & "\BrireRix.chm") & " (found)"), "the help viewer")
    End Sub
End Class
