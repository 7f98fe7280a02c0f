''' <summary>Saved lists read back and the preview (jobs 6 and 11 under Mono).</summary>
Public Class PictureTests

    ''' <summary>
    ''' Recursively writes each node as bracketed text: its type, text and checked state, plus the
    ''' file, position name, custom rectangle and back colour for a wallpaper. Child nodes are
    ''' nested inside the parent's brackets, so one string comparison covers structure, order and
    ''' every field.
    ''' </summary>
    Private Function Describe(ByVal nodes As IEnumerable) As String
        Dim sb As New Text.StringBuilder
        For Each n As TreeNode In nodes
            sb.Append("[" & n.GetType().Name & " " & n.Text & " " & n.Checked)
            If TypeOf n Is Wallpaper Then
                Dim w As Wallpaper = CType(n, Wallpaper)
                ' Position is read through Run by its getter's name.
                sb.Append(" " & w.Filename & " " & [Enum].GetName(GetType(Wallpaper.enumWallpaperPosition), Run(w, "get_Position")) & " " & w.CustomRectangle.ToString() & " " & w.CustomBackColor.ToArgb)
            End If
            sb.Append(Describe(n.Nodes) & "]")
        Next
        Return sb.ToString()
    End Function

    <Test>
    Public Sub AListComesBackAsItWasSaved()
        Dim f As FrmMain = Start()
        Dim examples As Category = CType(f.trvWallpaper.Nodes(0), Category)
        f.trvWallpaper.SelectedNode = examples
        ' addCategory places the new category under the selected node: Inner goes under the first
        ' category and Deeper under Inner.
        Dim inner As Category = CType(Run(f, "addCategory", "Inner"), Category)
        f.trvWallpaper.SelectedNode = inner
        Dim deeper As Category = CType(Run(f, "addCategory", "Deeper"), Category)
        ' A custom position at 10,20 sized 300x200 with a red back colour, so those fields hold
        ' values other than their defaults.
        Run(f, "AddFiles", New String() {EXAMPLES_DIRECTORY & "\example2.jpg"}, deeper, True, Wallpaper.enumWallpaperPosition.Custom, 10, 20, 300, 200, Color.Red.ToArgb)
        ' Each of the following lines changes one field on a different node, so the save must keep
        ' every kind.
        CType(examples.Nodes(0), Wallpaper).CustomBackColor = Color.Green
        Run(examples.Nodes(1), "set_Position", Wallpaper.enumWallpaperPosition.Tile)
        examples.Nodes(2).Checked = False
        inner.Checked = True
        Dim before As String = Describe(f.trvWallpaper.Nodes)
        Check(ListManager.getInstance.SaveCurrentList(), "saved")
        ' Forgetting both singletons makes OpenList read the list from its file instead of from
        ' memory.
        Forget(GetType(Settings), GetType(ListManager))
        Eq(before, Describe(ListManager.getInstance.OpenList("Default")), "list read back")
    End Sub

    <Test>
    Public Sub ThePreviewShowsThePictureAndItsFileInfoInEachMode()
        Dim f As FrmMain = Start()
        Dim w As Wallpaper = CType(f.trvWallpaper.Nodes(0).Nodes(0), Wallpaper)
        f.trvWallpaper.SelectedNode = w
        ' The size in megabytes rounded to two places. For example, 52,000 bytes gives
        ' 52000/1024/1024 ≈ 0.0496, which rounds to 0.05.
        Dim size As String = CStr(Math.Round(New IO.FileInfo(w.Filename).Length / 1024 / 1024, 2))
        For Each mode As Settings.enumPreviewSizeMode In [Enum].GetValues(GetType(Settings.enumPreviewSizeMode))
            Settings.getInstance.PreviewSizeMode = mode
            Check(f.picPreview.Image IsNot Nothing, "picture shown in " & mode.ToString())
            ' Only ScreenPreview renders at the screen's size. The other modes keep the picture's
            ' own 320x240.
            Dim expected As Size = If(mode = Settings.enumPreviewSizeMode.ScreenPreview, Screen.PrimaryScreen.Bounds.Size, New Size(320, 240))
            Eq(expected, f.picPreview.Image.Size, "picture in " & mode.ToString())
            Check(f.lblFileInfo.Text.Contains("Dimensions: 320 x 240") AndAlso f.lblFileInfo.Text.Contains("Filesize: " & size & " Mb"), "file info: " & f.lblFileInfo.Text)
        Next
        f.trvWallpaper.SelectedNode = f.trvWallpaper.Nodes(0)
        ' Selecting a category clears both the picture and the info text.
        Check(f.picPreview.Image Is Nothing AndAlso f.lblFileInfo.Text = "", "nothing shown for a category")
    End Sub
End Class
