''' <summary>Job 5 and the drops of job 4: drag and drop on the tree, hit-tested for real.</summary>
Public Class DragDropTests

    ''' <summary>A drop of this data on the node, in screen coordinates as Windows gives them.</summary>
    Private Sub Drop(ByVal f As FrmMain, ByVal data As DataObject, ByVal target As TreeNode)
        Application.DoEvents()
        Dim p As Point = ScreenPoint(target)
        Run(f, "trvWallpaper_DragDrop", f.trvWallpaper, New DragEventArgs(data, 0, p.X, p.Y, DragDropEffects.All, DragDropEffects.Move))
    End Sub

    <Test>
    Public Sub WallpapersAndCategoriesMoveWhereTheyAreDropped()
        Dim f As FrmMain = Start()
        f.trvWallpaper.SelectedNode = Nothing
        Dim target As Category = CType(Run(f, "addCategory", "Target"), Category)
        Dim sub1 As Category = CType(Run(f, "addCategory", "Sub"), Category)
        f.trvWallpaper.ExpandAll()
        Dim w As Wallpaper = CType(Node(f, "example3.jpg"), Wallpaper)
        Dim examples As TreeNode = w.Parent
        Drop(f, New DataObject(w), Node(f, "Target"))
        Check(w.Parent Is target, "wallpaper moved to the category it was dropped on")
        ' dropped on a wallpaper, a category goes to that wallpaper's category
        Drop(f, New DataObject(sub1), Node(f, "example4.jpg"))
        Check(sub1.Parent Is examples, "category moved")
        ' a category can't go under itself: refused
        Drop(f, New DataObject(examples), sub1)
        Check(examples.Parent Is Nothing, "refused move")
        ' dropped on the group box, a category goes to the top
        Run(f, "grpWallpapers_DragDrop", f.grpWallpapers, New DragEventArgs(New DataObject(sub1), 0, 0, 0, DragDropEffects.All, DragDropEffects.Move))
        Check(sub1.Parent Is Nothing AndAlso CType(GetField(f, "cats"), Categories).Contains(sub1), "category at the top")
    End Sub

    <Test>
    Public Sub DroppedFilesAndBitmapsAreAdded()
        IO.Directory.CreateDirectory(Dir & "\in")
        Dim pic As String = MakePicture(Dir & "\in\dropped.jpg", Color.Yellow)
        IO.File.WriteAllText(Dir & "\in\notes.txt", "not a picture")
        Dim f As FrmMain = Start()
        Dim files As New DataObject(DataFormats.FileDrop, New String() {IO.Path.GetFullPath(pic), IO.Path.GetFullPath(Dir & "\in\notes.txt")})
        Drop(f, files, f.trvWallpaper.Nodes(0))
        Check(IO.File.Exists(WALLPAPER_DIRECTORY & "\dropped.jpg"), "picture copied")
        Check(Not IO.File.Exists(WALLPAPER_DIRECTORY & "\notes.txt"), "other file left out")
        Eq(6, f.trvWallpaper.Nodes(0).Nodes.Count, "one wallpaper added")
        Using bm As New Bitmap(40, 30)
            Drop(f, New DataObject("System.Drawing.Bitmap", bm), f.trvWallpaper.Nodes(0))
        End Using
        Check(IO.File.Exists(IO.Path.GetFullPath(WALLPAPER_DIRECTORY & "\" & DRAGDROPFILENAME)), "dropped bitmap saved under its own name")
        Eq(WALLPAPER_DIRECTORY & "\" & DRAGDROPFILENAME, CType(f.trvWallpaper.Nodes(0).LastNode, Wallpaper).Filename, "and in the list")
    End Sub
End Class
