''' <summary>Job 3: editing the tree.</summary>
Public Class TreeTests

    <Test>
    Public Sub AddRenameMoveCheckAndRemove()
        Dim f As FrmMain = Start()
        ' a category at the root (nothing selected), then one under it
        f.trvWallpaper.SelectedNode = Nothing
        Dialogs.Expect(Enter("Nature"))
        f.btnAddCategory.PerformClick()
        Dim nature As Category = CType(Node(f, "Nature"), Category)
        Check(nature.Parent Is Nothing, "Nature at the root")
        f.trvWallpaper.SelectedNode = nature
        Dialogs.Expect(Enter("Sea"))
        f.mnuAddCategory.PerformClick()
        Check(Node(f, "Sea").Parent Is nature, "Sea under Nature")
        ' rename
        f.trvWallpaper.SelectedNode = Node(f, "Sea")
        Dialogs.Expect(Enter("Ocean"))
        f.btnRenameItem.PerformClick()
        Eq("Ocean", Node(f, "Sea".Replace("Sea", "Ocean")).Text, "renamed")
        ' move up and down at the root: Nature is below Example Wallpapers
        f.trvWallpaper.SelectedNode = nature
        f.btnUp.PerformClick()
        Eq(0, f.trvWallpaper.Nodes.IndexOf(nature), "moved up")
        Eq("Nature", CType(GetField(f, "cats"), Categories)(0).Text, "cats follow the tree")
        f.btnDown.PerformClick()
        Eq(1, f.trvWallpaper.Nodes.IndexOf(nature), "moved down")
        ' unchecking a category unchecks its wallpapers, which leave the randomize list
        Dim examples As TreeNode = Node(f, "Example Wallpapers")
        examples.Checked = True
        examples.Checked = False
        Check(examples.Nodes.Cast(Of TreeNode).All(Function(n) Not n.Checked), "wallpapers follow")
        Eq(0, CType(GetField(f, "randomizeList"), Wallpapers).Count, "randomize list")
        ' removing a wallpaper deletes its file
        Dim w As Wallpaper = CType(examples.Nodes(0), Wallpaper)
        f.trvWallpaper.SelectedNode = w
        Dialogs.Expect(Press("Yes"))
        f.btnRemoveFile.PerformClick()
        Check(Not IO.File.Exists(w.Filename), "file deleted")
        Eq(4, examples.Nodes.Count, "wallpaper removed")
        ' a file another list uses stays
        Check(ListManager.getInstance.CloneList("Default", "Copy"), "clone")
        Dim sharedWallpaper As Wallpaper = CType(examples.Nodes(0), Wallpaper)
        f.trvWallpaper.SelectedNode = sharedWallpaper
        Dialogs.Expect(Press("Yes"))
        f.btnRemoveFile.PerformClick()
        Check(IO.File.Exists(sharedWallpaper.Filename), "sharedWallpaper file kept")
        Eq(3, examples.Nodes.Count, "sharedWallpaper wallpaper removed")
        ' removing a category removes all below it
        f.trvWallpaper.SelectedNode = examples
        Dialogs.Expect(Press("Yes"))
        f.btnRemoveFile.PerformClick()
        Eq(1, f.trvWallpaper.Nodes.Count, "category removed")
    End Sub

    <Test>
    Public Sub CtrlArrowsMoveTheSelectedItemAndAClickOnItUnselects()
        Dim f As FrmMain = Start()
        Dim examples As TreeNode = Node(f, "Example Wallpapers")
        examples.Expand()
        Dim example4 As TreeNode = examples.Nodes(3)
        f.trvWallpaper.SelectedNode = example4
        f.trvWallpaper.Focus()
        Keys(f, "ctrl", "Down", Function() examples.Nodes.IndexOf(example4) = 4, "example4 moved down")
        Eq("example5.jpg", examples.Nodes(3).Text, "example5 moved up")
        Keys(f, "ctrl", "Up", Function() examples.Nodes.IndexOf(example4) = 3, "example4 moved up")
        ' a click on the selected node unselects it; the next click on another node selects that one
        f.trvWallpaper.SelectedNode = example4
        Check(f.picPreview.Image IsNot Nothing, "preview")
        ClickNode(example4)
        WaitFor(Function() f.trvWallpaper.SelectedNode Is Nothing, "unselected")
        WaitFor(Function() f.picPreview.Image Is Nothing AndAlso f.lblFileInfo.Text = "", "preview and file info cleared")
        ClickNode(examples.Nodes(0))
        WaitFor(Function() f.trvWallpaper.SelectedNode Is examples.Nodes(0), "the next click selects")
    End Sub
End Class
