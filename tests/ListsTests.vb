''' <summary>Job 12: My Wallpaper Lists (DlgLists) and the names DlgNewFileName refuses.</summary>
Public Class ListsTests

    ''' <summary>
    ''' Throws an InvalidCastException if the form is not DlgLists.
    ''' </summary>
    Private Function Lists(ByVal d As Form) As ListBox
        Return CType(d, DlgLists).lstLists
    End Function

    ''' <summary>
    ''' Returns a dialog handler. It clears any earlier selection so that only the named list is
    ''' selected when the button with this caption is clicked. A name missing from the list leaves
    ''' nothing selected.
    ''' </summary>
    Private Function SelectAnd(ByVal name As String, ByVal caption As String) As Action(Of Form)
        Return Sub(d)
                   Lists(d).ClearSelected()
                   Lists(d).SelectedItem = name
                   Find(Of Button)(d, caption).PerformClick()
               End Sub
    End Function

    <Test>
    Public Sub NewCloneRenameOpenAndDelete()
        Dim f As FrmMain = Start()
        Dim lm As ListManager = ListManager.getInstance
        ' new: an empty name, a "~" and a taken name are refused
        Dialogs.Expect(Press("New"), Enter(""), Says("Please enter"), Enter("my~list"), Says("""~"""), Enter("Default"), Says("already taken"), Enter("Holiday"), Press("Cancel"))
        f.mnuMyLists.PerformClick()
        Check(lm.ListNames.Contains("Holiday") AndAlso IO.File.Exists(LISTS_DIRECTORY & "\Holiday"), "new list")
        ' a name already loaded gives no list and leaves that list's file as it was
        Dim saved As Byte() = IO.File.ReadAllBytes(LISTS_DIRECTORY & "\Default")
        Check(lm.NewList("Default", False) Is Nothing, "no second Default")
        Check(saved.SequenceEqual(IO.File.ReadAllBytes(LISTS_DIRECTORY & "\Default")), "Default's file kept")
        ' clone the default list, rename the clone, open it
        Dialogs.Expect(SelectAnd("Default", "Clone"), Enter("Copy"), SelectAnd("Copy", "Rename"), Enter("Copy2"), SelectAnd("Copy2", "Open"))
        f.mnuMyLists.PerformClick()
        Eq("Copy2", Settings.getInstance.LastFileName, "opened list")
        Eq("Wallpapers - Copy2", f.grpWallpapers.Text, "title")
        ' Five wallpapers, the same count the default list's first category shows, since the clone
        ' copies it.
        Eq(5, f.trvWallpaper.Nodes(0).Nodes.Count, "tree shows the opened list")
        Check(Not lm.ListNames.Contains("Copy"), "renamed away")
        ' delete: the current list is refused, another goes
        Dialogs.Expect(SelectAnd("Copy2", "Delete"), Says("Cannot delete the current wallpaper list!"), SelectAnd("Holiday", "Delete"), Press("Cancel"))
        f.mnuMyLists.PerformClick()
        Check(lm.ListNames.Contains("Copy2") AndAlso Not lm.ListNames.Contains("Holiday"), "only Holiday deleted")
        Check(Not IO.File.Exists(LISTS_DIRECTORY & "\Holiday"), "its file gone")
    End Sub

    <Test>
    Public Sub AfterOpeningAListF5AddsToTheListShown()
        IO.Directory.CreateDirectory(Dir & "\in")
        Dim a As String = MakePicture(Dir & "\in\a.jpg", Color.Red)
        Dim f As FrmMain = Start()
        Check(ListManager.getInstance.CloneList("Default", "Copy"), "clone")
        ' A node of the old list is selected so the test can check that opening another list
        ' clears it.
        f.trvWallpaper.SelectedNode = f.trvWallpaper.Nodes(0).Nodes(1)
        Dialogs.Expect(SelectAnd("Copy", "Open"))
        f.mnuMyLists.PerformClick()
        Check(f.trvWallpaper.SelectedNode Is Nothing OrElse AllNodes(f.trvWallpaper.Nodes).Contains(f.trvWallpaper.SelectedNode), "nothing of the old list selected")
        Check(f.picPreview.Image Is Nothing, "no preview of the old list")
        f.trvWallpaper.Focus()
        Dialogs.Expect(Choose(a))
        ' F5 opens the file chooser, which Choose answers with a.jpg. Keys then waits until that
        ' name appears in the tree now shown.
        Keys(f, "", "F5", Function() AllNodes(f.trvWallpaper.Nodes).Any(Function(n) n.Text = "a.jpg"), "a.jpg in the list shown")
    End Sub
End Class
