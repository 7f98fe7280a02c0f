''' <summary>Job 4: adding pictures, and the file-exists rules they rest on.</summary>
Public Class AddTests

    ''' <summary>
    ''' Node searches the whole tree depth first and throws when no node has this text, so the cast
    ''' fails unless the "Example Wallpapers" node is a Category.
    ''' </summary>
    Private Function Examples(ByVal f As FrmMain) As Category
        Return CType(Node(f, "Example Wallpapers"), Category)
    End Function

    <Test>
    Public Sub AddWallpaperCopiesTheChosenFiles()
        ' The source pictures go in a folder outside WALLPAPER_DIRECTORY, so adding them needs a
        ' real copy.
        IO.Directory.CreateDirectory(Dir & "\in")
        Dim a As String = MakePicture(Dir & "\in\a.jpg", Color.Red)
        Dim b As String = MakePicture(Dir & "\in\b.jpg", Color.Green)
        Dim f As FrmMain = Start()
        ' With a wallpaper selected, the test expects the new files to go under that wallpaper's
        ' category.
        f.trvWallpaper.SelectedNode = Examples(f).Nodes(0)
        ' Expect must come before the click because the file dialog is modal: the Dialogs timer
        ' answers it inside that dialog's own loop.
        Dialogs.Expect(Choose(a, b))
        f.btnAddFile.PerformClick()
        For Each name As String In {"a.jpg", "b.jpg"}
            Check(IO.File.Exists(WALLPAPER_DIRECTORY & "\" & name), name & " copied")
            Eq(WALLPAPER_DIRECTORY & "\" & name, CType(Node(f, name), Wallpaper).Filename, name & " in the list")
            Check(Node(f, name).Parent Is Examples(f), name & " under the selected wallpaper's category")
        Next
        Check(CBool(GetField(f, "dirty")), "list dirty")
    End Sub

    ''' <summary>example1.jpg again, with other content, from another folder.</summary>
    Private Function OtherExample1() As String
        IO.Directory.CreateDirectory(Dir & "\in")
        Return MakePicture(Dir & "\in\example1.jpg", Color.Blue)
    End Function

    ''' <summary>
    ''' Run picks the private AddFiles overload that takes four arguments: a one-file array, the
    ''' Examples category and True.
    ''' </summary>
    Private Sub Add(ByVal f As FrmMain, ByVal file As String)
        Run(f, "AddFiles", New String() {file}, Examples(f), True)
    End Sub

    <Test>
    Public Sub AskSkipsRenamesOrOverwrites()
        Dim f As FrmMain = Start()
        Dim other As String = OtherExample1()
        Dim md5 As String = CalculateFileMD5(other)
        Dialogs.Expect(Press("Skip"))
        Add(f, other)
        ' Examples holds five nodes before any add, so Skip leaves the count unchanged.
        Eq(5, Examples(f).Nodes.Count, "skipped")
        ' "example1.jpg" is refused with a message holding "already taken"; because the rename
        ' dialog stays open, Dialogs answers it again with "renamed". The copy keeps the .jpg
        ' extension.
        Dialogs.Expect(Press("Rename"), Enter("example1.jpg"), Says("already taken"), Enter("renamed"))
        Add(f, other)
        Eq(md5, CalculateFileMD5(WALLPAPER_DIRECTORY & "\renamed.jpg"), "copied under the new name")
        Check(md5 <> CalculateFileMD5(WALLPAPER_DIRECTORY & "\example1.jpg"), "old file kept")
        Dialogs.Expect(Press("Overwrite"))
        Add(f, other)
        Eq(md5, CalculateFileMD5(WALLPAPER_DIRECTORY & "\example1.jpg"), "overwritten")
        ' Five nodes, plus the renamed copy and the overwritten one, make seven, so an overwrite
        ' adds a node too.
        Eq(7, Examples(f).Nodes.Count, "renamed and overwritten ones added")
        Dialogs.Expect(Press("Auto Skip"))
        Add(f, MakePicture(Dir & "\in\example2.jpg", Color.Blue))
        Eq(Settings.enumFileExistsRule.Skip, Settings.getInstance.FileExistsRule, "Auto Skip becomes the rule")
    End Sub

    <Test>
    Public Sub TheRulesWithoutAsking()
        Dim f As FrmMain = Start()
        Dim s As Settings = Settings.getInstance
        Dim other As String = OtherExample1()
        ' Each rule is set on the settings directly, so no dialog is expected; any dialog that
        ' appears would be closed and recorded as unexpected.
        s.FileExistsRule = Settings.enumFileExistsRule.Skip
        Add(f, other)
        Eq(5, Examples(f).Nodes.Count, "skip adds nothing")
        s.FileExistsRule = Settings.enumFileExistsRule.Rename
        Add(f, other)
        ' Under the Rename rule the name is picked by itself: example1.jpg is taken, so the copy
        ' becomes "example1 (1).jpg".
        Eq(CalculateFileMD5(other), CalculateFileMD5(WALLPAPER_DIRECTORY & "\example1 (1).jpg"), "renamed copy")
        s.FileExistsRule = Settings.enumFileExistsRule.Overwrite
        Add(f, other)
        Eq(CalculateFileMD5(other), CalculateFileMD5(WALLPAPER_DIRECTORY & "\example1.jpg"), "overwritten")
        ' same content: no copy, the wallpaper uses the file already there
        Dim before As Integer = IO.Directory.GetFiles(WALLPAPER_DIRECTORY).Length
        Add(f, other)
        Eq(before, IO.Directory.GetFiles(WALLPAPER_DIRECTORY).Length, "no copy made")
        ' LastNode is the wallpaper just added, which points at the existing file with the same
        ' content.
        Eq(WALLPAPER_DIRECTORY & "\example1.jpg", CType(Examples(f).LastNode, Wallpaper).Filename, "the same file used")
    End Sub
End Class
