''' <summary>The rules the jobs rest on.</summary>
Public Class RulesTests

    <Test>
    Public Sub FreeFileNamesCountUp()
        ' With a.jpg and "a (1).jpg" present, the counter must go on to 2.
        IO.Directory.CreateDirectory(WALLPAPER_DIRECTORY)
        IO.File.WriteAllText(WALLPAPER_DIRECTORY & "\a.jpg", "")
        IO.File.WriteAllText(WALLPAPER_DIRECTORY & "\a (1).jpg", "")
        Eq("a (2).jpg", GetNextAvailableFileName(WALLPAPER_DIRECTORY & "\a.jpg"), "next free name")
        ' With True the result includes the folder. GetFullPath on both sides makes the separators
        ' and relative parts compare equal.
        Eq(IO.Path.GetFullPath(WALLPAPER_DIRECTORY & "\a (2).jpg"), IO.Path.GetFullPath(GetFirstAvailableFileName(WALLPAPER_DIRECTORY & "\a.jpg", True)), "with its folder")
        ' A name nobody uses is returned unchanged, without its folder.
        Eq("b.jpg", GetFirstAvailableFileName(WALLPAPER_DIRECTORY & "\b.jpg"), "a free name as it is")
    End Sub

    <Test>
    Public Sub TheRandomizerPollsEveryHundredthOfItsIntervalBetweenOneAndTenSeconds()
        Dim f As FrmMain = Start()
        Dim s As Settings = Settings.getInstance
        ' Each pair is an interval in seconds and the expected poll in ms: a hundredth of the
        ' interval, clamped to 1000–10000. So 30 s gives 300, raised to 1000; 300 s gives 3000;
        ' 5000 s gives 50000, capped at 10000.
        For Each pair As Integer() In {New Integer() {30, 1000}, New Integer() {300, 3000}, New Integer() {5000, 10000}}
            s.Seconds = pair(0)
            Eq(pair(1), f.tmrRandomize.Interval, "poll for " & pair(0) & " s")
        Next
        s.Seconds = 0
        ' Seconds keeps its previous value of 5000.
        Eq(5000, s.Seconds, "an interval below 1 is ignored")
    End Sub

    <Test>
    Public Sub TheFivePositionsPlaceThePictureOnTheScreen()
        ' The calendar is off so that only the picture and the back colour are drawn.
        Settings.getInstance.DrawCalendar = False
        Dim pic As New Bitmap(320, 240)
        Using g As Graphics = Graphics.FromImage(pic)
            g.Clear(Color.Red)
        End Using
        Dim back As Color = Color.FromArgb(255, 0, 0, 255)
        ' The thresholds test for "mostly red", which tolerates blended edge pixels.
        Dim red = Function(b As Bitmap, x As Integer, y As Integer) b.GetPixel(x, y).R > 200 AndAlso b.GetPixel(x, y).B < 50
        Dim place = Function(p As Wallpaper.enumWallpaperPosition, r As Rectangle) GetScreenBitmap(pic, p, r, back)
        ' a 1280 x 1024 screen
        Dim b1 As Bitmap = place(Wallpaper.enumWallpaperPosition.Center, Rectangle.Empty)
        ' Centred on 1280x1024, a 320x240 picture starts at (1280-320)/2 = 480 and (1024-240)/2 =
        ' 392, and ends at 799 and 631. Columns 478 and 801 lie just outside it.
        Check(red(b1, 480, 392) AndAlso red(b1, 799, 631) AndAlso Not red(b1, 478, 392) AndAlso Not red(b1, 801, 631), "centred")
        Dim b2 As Bitmap = place(Wallpaper.enumWallpaperPosition.Tile, Rectangle.Empty)
        Check(red(b2, 2, 2) AndAlso red(b2, 1276, 1020) AndAlso red(b2, 330, 250), "tiled over the screen")
        Dim b3 As Bitmap = place(Wallpaper.enumWallpaperPosition.Stretch, Rectangle.Empty)
        Check(red(b3, 2, 2) AndAlso red(b3, 1276, 1020), "stretched")
        ' 4:3 on 5:4: the full width, 960 high, 32 from the top
        Dim b4 As Bitmap = place(Wallpaper.enumWallpaperPosition.Zoom, Rectangle.Empty)
        ' Scaled to 1280 wide, the picture is 960 high and starts at (1024-960)/2 = 32, so it
        ' spans rows 32–991. Rows 28 and 996 fall outside, and rows 36 and 987 inside.
        Check(Not red(b4, 640, 28) AndAlso red(b4, 640, 36) AndAlso red(b4, 3, 500) AndAlso red(b4, 640, 987) AndAlso Not red(b4, 640, 996), "zoomed")
        ' custom: a height of 0 takes the picture's own size
        Dim b5 As Bitmap = place(Wallpaper.enumWallpaperPosition.Custom, New Rectangle(100, 50, 400, 0))
        ' Although the width given is 400, the picture is drawn at 320x240 from 100,50, spanning
        ' columns 100–419 and rows 50–289.
        Check(red(b5, 100, 50) AndAlso red(b5, 419, 289) AndAlso Not red(b5, 421, 100) AndAlso Not red(b5, 99, 50), "custom")
        ' Pixel 700,700 lies outside the picture, so it must carry the back colour.
        Eq(back.ToArgb, b5.GetPixel(700, 700).ToArgb, "back colour around it")
    End Sub

    <Test>
    Public Sub UrlTagsBecomeLinks()
        Dim lbl As New LinkLabel
        ' The tags are removed from the text. "Go " is 3 characters, so the first link starts at 3
        ' and covers the 4 of "here". "Go here or mail " is 16, so the second link starts at 16.
        CompileLinkLabel(lbl, "Go [url href=""http://a.example/x?y=1""]here[/url] or mail [url href=""mailto:b@example""]us[/url].")
        Eq("Go here or mail us.", lbl.Text, "text")
        Eq(2, lbl.Links.Count, "links")
        Eq(3, lbl.Links(0).Start, "first link start")
        Eq(4, lbl.Links(0).Length, "first link length")
        Eq("http://a.example/x?y=1", lbl.Links(0).LinkData, "first link")
        Eq(16, lbl.Links(1).Start, "second link start")
        Eq("mailto:b@example", lbl.Links(1).LinkData, "second link")
    End Sub
End Class
