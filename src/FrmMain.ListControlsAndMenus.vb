Imports System.IO
Imports System.Web

Imports BrireRix.Wallpaper

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " File and List Controls "

#Region " Adding & Downloading Files "
    ''' <summary>
    ''' Adds each file as a Wallpaper node under c. When the CopyWallpaperOnAdd setting or
    ''' alwaysCopy asks for it, the file is first copied into WALLPAPER_DIRECTORY. The position and
    ''' custom values apply to every file in this call. Each file settles its final path in
    ''' filePath, or sets skipCopy to be left out. After the loop the last added wallpaper is
    ''' selected, and the list events fire once, only if at least one node was added.
    ''' </summary>
    Private Sub AddFiles(ByVal strFileNames() As String, ByVal c As Category, ByVal alwaysCopy As Boolean, ByVal position As Wallpaper.enumWallpaperPosition, Optional ByVal customOffsetX As Integer = 0, Optional ByVal customOffsetY As Integer = 0, Optional ByVal customWidth As Integer = 0, Optional ByVal customHeight As Integer = 0, Optional ByVal customBackColor As Integer = NO_BACKCOLOR_VALUE)

        ' Set up routine variables
        Dim listIsDirty As Boolean = False
        ' w keeps the last wallpaper created, so a skipped final file leaves an earlier added one
        ' selected; w stays Nothing only when no file was added at all.
        Dim w As Wallpaper = Nothing
        Dim filePath As String
        Dim shouldCopy As Boolean
        Dim dirName As String
        Dim FileName As String
        Dim skipCopy As Boolean
        Dim autoSkip As Boolean
        Dim autoRename As Boolean
        Dim autoOverwrite As Boolean

        For Each strFileName As String In strFileNames

            ' Reset routine variables that needs resetting
            skipCopy = False

            ' Reset per file so a path worked out for the previous file is never reused for this
            ' one.
            filePath = ""

            shouldCopy = (s.CopyWallpaperOnAdd OrElse alwaysCopy)

            ' If were supposed to copy
            If shouldCopy Then

                ' Check if the file is already in the wallpaper directory
                dirName = Path.GetDirectoryName(strFileName)
                ' Trailing slashes are trimmed before comparing. The comparison is exact and
                ' case-sensitive, so the same folder spelled with other letter case counts as
                ' another folder and its files get copied.
                dirName = dirName.TrimEnd("/"c, "\"c)

                ' A file already inside the wallpaper directory is used where it is and is never
                ' copied onto itself.
                If dirName.Equals(WALLPAPER_DIRECTORY) Then
                    filePath = strFileName
                Else

                    ' Not in wallpaper directory

                    ' Check if the file already exists
                    FileName = Path.GetFileName(strFileName)
                    ' Only a name clash in the wallpaper directory leads to the rules below; the
                    ' target name is the source file name unchanged.
                    If File.Exists(WALLPAPER_DIRECTORY & "\" & FileName) Then

                        ' === File exists, check in the following order

                        ' 1.    Does the file exist with the same name and the same content (MD5 checksum)
                        '       If so, only add it to the list but skip the copying operation
                        ' 2.    Ask option
                        ' 3.    Skip option
                        ' 4.    Overwrite option
                        ' 5.    Rename option

                        autoSkip = False
                        autoRename = False
                        autoOverwrite = False

                        ' Equal MD5 sums mean equal content, so the existing file is reused and
                        ' neither the rule nor the dialog is consulted. Example: adding
                        ' C:\a\sky.jpg when WALLPAPER_DIRECTORY\sky.jpg holds identical bytes
                        ' gives filePath = WALLPAPER_DIRECTORY\sky.jpg and no copy.
                        If CalculateFileMD5(strFileName).Equals(CalculateFileMD5(WALLPAPER_DIRECTORY & "\" & FileName)) Then

                            ' Same file
                            ' Only add the wallpaper to the list, but do not copy
                            filePath = WALLPAPER_DIRECTORY & "\" & FileName

                        Else
                            ' The Ask rule shows DlgFileExists. Its Skip, Overwrite and Rename
                            ' choices act at once. Its Auto choices save the matching rule to the
                            ' settings, so later clashes in this call and after it are handled
                            ' without asking, and they set a flag that is acted on further down.
                            If s.FileExistsRule = Settings.enumFileExistsRule.Ask Then
                                ' Ask what to do

                                Dim dlgExists As New DlgFileExists(WALLPAPER_DIRECTORY & "\" & FileName, strFileName)
                                ' Result and RenameTo are read into locals before Dispose, because
                                ' the dialog object is not touched after that.
                                dlgExists.ShowDialog(Me)
                                Dim result As DlgFileExists.EnumFileExistsAction = dlgExists.Result
                                Dim newName As String = dlgExists.RenameTo
                                dlgExists.Dispose()

                                ' Yield, in the hope that we may free up some resources
                                DisposePicImage()
                                ' The preview image is released and the collector run so the
                                ' existing file is not held open while it may be overwritten
                                ' below.
                                GC.Collect()
                                GC.WaitForPendingFinalizers()

                                Select Case result
                                    Case DlgFileExists.EnumFileExistsAction.Skip
                                        ' Set skip
                                        skipCopy = True
                                    ' The existing file is replaced in place under the same name,
                                    ' and the new wallpaper points at it.
                                    Case DlgFileExists.EnumFileExistsAction.Overwrite
                                        ' Copy and overwrite
                                        ModShared.TryCopyFile(strFileName, WALLPAPER_DIRECTORY & "\" & FileName, True)
                                        filePath = WALLPAPER_DIRECTORY & "\" & FileName
                                    ' The name typed in the dialog is used as given inside the
                                    ' wallpaper directory, and the copy is made without
                                    ' overwriting.
                                    Case DlgFileExists.EnumFileExistsAction.Rename
                                        ' Copy with new name
                                        ModShared.TryCopyFile(strFileName, WALLPAPER_DIRECTORY & "\" & newName, False)
                                        filePath = WALLPAPER_DIRECTORY & "\" & newName
                                    Case DlgFileExists.EnumFileExistsAction.AutoRename
                                        ' Change the default action to "Rename" and perform a rename copy.
                                        s.FileExistsRule = Settings.enumFileExistsRule.Rename
                                        ' SaveToDisk stores the new rule right away, so the choice
                                        ' is kept even if the rest of this add goes wrong.
                                        s.SaveToDisk()
                                        autoRename = True
                                    Case DlgFileExists.EnumFileExistsAction.AutoOverwrite
                                        ' Change the default action to "Overwrite" and perform an overwrite copy.
                                        s.FileExistsRule = Settings.enumFileExistsRule.Overwrite
                                        s.SaveToDisk()
                                        autoOverwrite = True
                                    Case DlgFileExists.EnumFileExistsAction.AutoSkip
                                        ' Change the default action to "Skip" and perform a skip
                                        s.FileExistsRule = Settings.enumFileExistsRule.Skip
                                        s.SaveToDisk()
                                        autoSkip = True
                                End Select

                            ElseIf s.FileExistsRule = Settings.enumFileExistsRule.Skip Then
                                ' Skip the action
                                autoSkip = True
                            ElseIf s.FileExistsRule = Settings.enumFileExistsRule.Overwrite Then
                                ' Perform an overwrite copy
                                autoOverwrite = True
                            ElseIf s.FileExistsRule = Settings.enumFileExistsRule.Rename Then
                                ' Perform a Rename
                                autoRename = True
                            End If

                        End If

                        ' The flags from an Auto choice or a fixed rule are applied here, so the
                        ' dialog path and the rule path share one copy step.
                        If autoSkip Then
                            ' Skip the copy
                            skipCopy = True
                        ElseIf autoOverwrite Then
                            ModShared.TryCopyFile(strFileName, WALLPAPER_DIRECTORY & "\" & FileName, True)
                            filePath = WALLPAPER_DIRECTORY & "\" & FileName
                        ElseIf autoRename Then
                            ' GetNextAvailableFileName picks a free name in the wallpaper
                            ' directory, and the copy never overwrites. filePath takes that name
                            ' so the wallpaper points at the new file, not the clashing one.
                            Dim newFileName As String = GetNextAvailableFileName(WALLPAPER_DIRECTORY & "\" & FileName, True)
                            ModShared.TryCopyFile(strFileName, newFileName, False)
                            filePath = newFileName
                        End If

                    Else

                        ' File Doesn't exist, copy normally
                        ModShared.TryCopyFile(strFileName, WALLPAPER_DIRECTORY & "\" & FileName, False)
                        ' Without a clash, the file is copied under its own name and the wallpaper
                        ' points at the copy.
                        filePath = WALLPAPER_DIRECTORY & "\" & FileName

                    End If

                End If

            Else

                ' With copying off, the wallpaper points at the file in its original folder, so
                ' moving or deleting that file breaks the entry.
                filePath = strFileName

            End If

            ' A skipped file adds no node, and neither the source nor the existing file is
            ' changed.
            If Not skipCopy Then

                ' We are adding the wallpaper to the list of *wallpapers*, not to the list of *files*
                w = New Wallpaper(Path.GetFileName(filePath), filePath, position, s.WallpapersCheckedOnAdd, customOffsetX, customOffsetY, customWidth, customHeight, customBackColor)

                ' The node's text is the file name of the final path, so a renamed copy shows its
                ' new name in the tree.
                c.addWallpaper(w)
                ' Stays False when every file was skipped, so an add that changed nothing fires no
                ' events.
                listIsDirty = True

            End If


        Next

        ' Select the last added item
        If w IsNot Nothing Then trvWallpaper.SelectedNode = w

        ' If something was added
        If listIsDirty Then
            ' Fire List Dirty Event
            RaiseEvent ListIsDirty()
            ' Fire contentschanged event
            RaiseEvent ListContentsChanged()
        End If

        ' The preview is refreshed only when none is showing and the selection is a wallpaper, so
        ' a preview already on screen is left as it is.
        If picPreview.Image Is Nothing AndAlso trvWallpaper.SelectedNode IsNot Nothing AndAlso trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
            Me.RefreshPreview()
        End If

    End Sub

    ' Add a file to the list after a successful download
    Public Sub AddDownloadedFile(ByVal dFile As DownloadFile, ByVal pathToFile As String)
        ' Make sure the category listed in the file exists
        Dim c As Category = Nothing
        ' PathToSelf lists category names from the root down, and each step searches only the
        ' children of the category found the step before. Example: {"Nature", "Sea"} finds or
        ' creates the root category Nature, then Sea inside it, and c ends as Sea.
        Dim catList As TreeNodeCollection = Me.trvWallpaper.Nodes
        For i As Integer = 0 To dFile.PathToSelf.Count - 1
            c = Me.FindOrCreateCategoryByName(dFile.PathToSelf(i), catList, c)
            catList = c.Nodes
        Next

        ' An existing wallpaper is matched by its display text against the downloaded file name,
        ' so a wallpaper the user renamed is not found and the file is added again.
        Dim w As Wallpaper = Me.GetWallpaperByName(dFile.FileName, c)

        ' A match with different MD5 content is added as another node beside the old one.
        ' alwaysCopy True copies the temp file into the wallpaper directory, where the file-exists
        ' rule settles the clash with the older file of the same name.
        If w Is Nothing OrElse (Not ModShared.CalculateFileMD5(w.Filename).Equals(ModShared.CalculateFileMD5(pathToFile))) Then
            ' Add the wallpaper if it doesn't exist or if the existing version is different from the new version
            AddFiles(New String() {pathToFile}, c, True, dFile.Position, dFile.CustomOffsetX, dFile.CustomOffsetY, dFile.CustomWidth, dFile.CustomHeight, dFile.CustomBackColor.ToArgb)
        End If

    End Sub

    ' Get the first wallpaper in category c with the filename equal to strName
    Private Function GetWallpaperByName(ByVal strName As String, ByVal c As Category) As Wallpaper
        ' Category.Wallpapers holds only direct children of exact type Wallpaper, so subcategories
        ' are not searched, and the name comparison is case-sensitive.
        For Each w As Wallpaper In c.Wallpapers
            If w.Text.Equals(strName) Then Return w
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first child of exact type Category whose text equals strName (case-sensitive),
    ''' or creates one. currentCategory Nothing means this level is the root.
    ''' </summary>
    Private Function FindOrCreateCategoryByName(ByVal strName As String, ByVal tns As TreeNodeCollection, ByVal currentCategory As Category) As Category
        Dim c As Category = Nothing
        For Each tn As TreeNode In tns
            If tn.GetType Is GetType(Category) Then
                c = DirectCast(tn, Category)
                If c.Text.Equals(strName) Then Return c
            End If
        Next

        c = New Category(strName)
        If currentCategory Is Nothing Then
            ' A root category must go into cats and the tree together; RemoveCategory and the drag
            ' handlers keep the same pairing.
            cats.Add(c)
            trvWallpaper.Nodes.Add(c)
        Else
            currentCategory.addChildCategory(c)
        End If

        Return c

    End Function
#End Region

#Region " Removing Items "
    ' Remove (delete) List Items
    Private Sub btnRemoveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveFile.Click
        If Me.trvWallpaper.SelectedNode Is Nothing Then
            MessageBox.Show("Please select an item in the list first.", "Nothing selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If GetType(Category) Is Me.trvWallpaper.SelectedNode.GetType Then
                ' Category
                Dim c As Category = DirectCast(Me.trvWallpaper.SelectedNode, Category)
                ' The warning names subcategories because RemoveCategory passes every wallpaper
                ' found under c to lm.DeleteFile, not only the direct ones.
                If MessageBox.Show("Are you sure you wish to remove the selected category?" & vbNewLine & "All subcategories and wallpapers will also be removed!", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    RemoveCategory(c)
                End If

            ElseIf GetType(Wallpaper) Is Me.trvWallpaper.SelectedNode.GetType Then
                ' Wallpaper
                Dim w As Wallpaper = DirectCast(Me.trvWallpaper.SelectedNode, Wallpaper)
                If MessageBox.Show("Are you sure you wish to remove the selected wallpaper?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    RemoveWallpaper(w)
                End If
            End If

            ' Raised whether or not the user confirmed, so listeners re-read the selection either
            ' way.
            RaiseEvent SelectedNodeChanged()

        End If
    End Sub

    ''' <summary>
    ''' Each wallpaper that GetAllWallpapersInCategory returns for c goes to lm.DeleteFile and is
    ''' detached when that returns True. The first False stops the loop and leaves the category in
    ''' place, but wallpapers handled before it stay removed. That is why listIsDirty is tracked
    ''' apart from removeListContainsItems.
    ''' </summary>
    Private Sub RemoveCategory(ByVal c As Category)
        ' Select all wallpapers in this category and subcategories
        Dim removeListContainsItems As Boolean = True
        Dim listIsDirty As Boolean = False

        ' Attempting to delete all wallpapers
        For Each w As Wallpaper In ModShared.GetAllWallpapersInCategory(c, False)
            If Not lm.DeleteFile(w) Then
                ' Error deleting file 
                removeListContainsItems = False
                Exit For
            Else
                ' Delete file was successfull, removing from list
                w.Remove()
                listIsDirty = True
            End If
        Next

        ' The category is detached only when no DeleteFile call failed.
        If removeListContainsItems Then
            ' Unselected first, so the tree moves no selection onto the nodes that are gone.
            trvWallpaper.SelectedNode = Nothing
            ' Remove the category
            ' Check if this is a root level category
            If c.Parent Is Nothing Then
                ' Root level, remove it from the list and the treeview
                cats.Remove(c)
                ' A root category is removed from cats as well as from the tree, keeping the two
                ' in step.
                trvWallpaper.Nodes.Remove(c)
                listIsDirty = True
            Else
                ' Subcategory, will also remove the children
                c.Remove()
                listIsDirty = True
            End If
        Else
            MessageBox.Show("Error deleting files, category has not been removed from the list.", ModShared.PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Also true after a partial failure, since some wallpapers already left the list.
        If listIsDirty Then
            ' Fire List Dirty Event
            RaiseEvent ListIsDirty()
            ' Fire contentschanged event
            RaiseEvent ListContentsChanged()
        End If

    End Sub

    ''' <summary>
    ''' If this wallpaper is the selected one on preview, its image is released first so its file is
    ''' not locked when lm.DeleteFile runs. On failure the node stays in the list.
    ''' </summary>
    Private Sub RemoveWallpaper(ByVal w As Wallpaper)
        ' Check if we should dispose the picImage to allow eventual file deletion and file dir changes
        If trvWallpaper.SelectedNode Is w AndAlso picPreview.Image IsNot Nothing Then DisposePicImage()

        ' Attempt to delete the wallpaper
        If lm.DeleteFile(w) Then
            w.Remove()
            RaiseEvent ListIsDirty()
            ' Fire contentschanged event
            RaiseEvent ListContentsChanged()
        Else
            MessageBox.Show("Error deleting file, wallpaper has not been removed from the list.", ModShared.PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ' Release the preview image so the file is no longer locked
    Private Sub DisposePicImage()
        ' The image is detached from the PictureBox before Dispose so the control never paints a
        ' disposed image. The collection afterwards releases the file lock Image.FromFile may
        ' still hold.
        If picPreview.Image IsNot Nothing Then
            Dim img As Image = picPreview.Image
            picPreview.Image = Nothing
            img.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub
#End Region

#Region " Renaming Items "
    ' Rename list items
    Private Sub btnRenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRenameItem.Click
        If Me.trvWallpaper.SelectedNode Is Nothing Then
            MessageBox.Show("Please select an item in the list first.", "Nothing selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' InputBox returns an empty string on cancel, so cancel and an empty name both leave
            ' the item unchanged.
            Dim newName As String = InputBox("Please enter a new name.", PROGRAMNAME, Me.trvWallpaper.SelectedNode.Text)
            If newName.Length > 0 Then
                If GetType(Category) Is Me.trvWallpaper.SelectedNode.GetType Then
                    Dim c As Category = DirectCast(Me.trvWallpaper.SelectedNode, Category)
                    ' Typed as Category, this goes through its Shadows Text setter, which raises
                    ' the rename event only when the name really changes.
                    c.Text = newName
                Else
                    ' Any selected node that is not exactly a Category is cast to Wallpaper here.
                    Dim w As Wallpaper = DirectCast(Me.trvWallpaper.SelectedNode, Wallpaper)
                    w.Text = newName
                End If
            End If
        End If
    End Sub
#End Region

#Region " Adding Categories "
    Private Sub btnAddCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCategory.Click
        Dim catName As String = InputBox("Please enter the name of the category you wish to add", PROGRAMNAME, "New Category")
        If catName.Length > 0 Then
            Me.addCategory(catName)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The new category goes to the root when nothing is selected, or inside the selected category.
    ''' With a wallpaper selected, it goes into that wallpaper's parent category. An empty name
    ''' returns Nothing and changes nothing.
    ''' </summary>
    Private Function addCategory(ByVal catname As String) As Category
        Dim c As Category

        If catname.Length > 0 Then
            c = New Category(catname)
        Else
            Return Nothing
        End If

        If Me.trvWallpaper.SelectedNode Is Nothing Then
            ' Root level category addition
            Me.cats.Add(c)
            Me.trvWallpaper.Nodes.Add(c)
        Else
            If GetType(Category) Is Me.trvWallpaper.SelectedNode.GetType Then
                ' Subcategory
                Dim parentC As Category = DirectCast(Me.trvWallpaper.SelectedNode, Category)
                parentC.addChildCategory(c)
            Else
                ' Subcategory of the selected wallpaper's category
                Dim w As Wallpaper = DirectCast(Me.trvWallpaper.SelectedNode, Wallpaper)
                Dim parentC As Category = DirectCast(w.Parent, Category)
                parentC.addChildCategory(c)
            End If
        End If

        ' Only ListIsDirty is raised here; no wallpapers were added.
        RaiseEvent ListIsDirty()

        Return c
    End Function
#End Region

#Region " Up / Down "
    ' Move a listitem up or down
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If Me.trvWallpaper.SelectedNode Is Nothing Then
            Exit Sub
        Else
            Dim n As TreeNode = Me.trvWallpaper.SelectedNode
            ' PrevNode is Nothing for the first node of its level, so the top item stays put.
            Dim pn As TreeNode = n.PrevNode

            If pn Is Nothing Then Exit Sub

            If n.Parent Is Nothing Then
                ' Root list
                Dim tv As TreeView = n.TreeView
                Dim index As Integer = tv.Nodes.IndexOf(n)
                Dim previndex As Integer = tv.Nodes.IndexOf(pn)
                ' Removing pn shifts n down one place, so inserting pn at n's old index puts it
                ' right after n. Example: [A, B, C] with C selected gives index 2 and previndex 1;
                ' removing B leaves [A, C], and inserting B at 2 gives [A, C, B].
                tv.Nodes.Remove(pn)
                tv.Nodes.Insert(index, pn)
                ' cats mirrors the order of the root nodes, so its two entries are swapped at the
                ' same indices. The casts need every root node to be a Category.
                Me.cats(previndex) = DirectCast(n, Category)
                Me.cats(index) = DirectCast(pn, Category)
            Else
                ' Sublevel
                Dim p As TreeNode = n.Parent
                Dim index As Integer = p.Nodes.IndexOf(n)
                Dim previndex As Integer = p.Nodes.IndexOf(pn)
                p.Nodes.Remove(pn)
                p.Nodes.Insert(index, pn)
            End If

            RaiseEvent ListIsDirty()

        End If

    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If Me.trvWallpaper.SelectedNode Is Nothing Then
            Exit Sub
        Else
            Dim n As TreeNode = Me.trvWallpaper.SelectedNode
            ' NextNode is Nothing for the last node of its level, so the bottom item stays put.
            Dim nn As TreeNode = n.NextNode

            If nn Is Nothing Then Exit Sub

            If n.Parent Is Nothing Then
                ' Root list
                Dim tv As TreeView = n.TreeView
                Dim index As Integer = tv.Nodes.IndexOf(n)
                Dim nextindex As Integer = tv.Nodes.IndexOf(nn)
                tv.Nodes.Remove(nn)
                ' Example: [A, B, C] with A selected gives index 0 and nextindex 1; removing B
                ' leaves [A, C], and inserting B at 0 gives [B, A, C].
                tv.Nodes.Insert(index, nn)
                ' cats is swapped the same way as in btnUp_Click, to keep it matching the root
                ' node order.
                Me.cats(nextindex) = DirectCast(n, Category)
                Me.cats(index) = DirectCast(nn, Category)
            Else
                ' Sublevel
                Dim p As TreeNode = n.Parent
                Dim index As Integer = p.Nodes.IndexOf(n)
                Dim nextindex As Integer = p.Nodes.IndexOf(nn)
                p.Nodes.Remove(nn)
                p.Nodes.Insert(index, nn)
            End If

            RaiseEvent ListIsDirty()

        End If
    End Sub
#End Region

#End Region

    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        Dim dlg As New DlgRegister
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' After a successful registration, the window title and the tray icon text are both
            ' reset to PROGRAMNAME.
            Me.Text = PROGRAMNAME
            ntfRandomizer.Text = Me.Text
        End If
    End Sub

    Private Sub mnuCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCenter.Click
        ' The fixed positions pass zeros for the custom offset and size, clearing any custom
        ' rectangle.
        Me.setCurrentItemWallpaperPosition(enumWallpaperPosition.Center, 0, 0, 0, 0)
    End Sub

    Private Sub mnuTile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTile.Click
        Me.setCurrentItemWallpaperPosition(enumWallpaperPosition.Tile, 0, 0, 0, 0)
    End Sub

    Private Sub mnuStretch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStretch.Click
        Me.setCurrentItemWallpaperPosition(enumWallpaperPosition.Stretch, 0, 0, 0, 0)
    End Sub

    Private Sub mnuZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoom.Click
        Me.setCurrentItemWallpaperPosition(enumWallpaperPosition.Zoom, 0, 0, 0, 0)
    End Sub

#Region " Custom Sizes "
    Private Sub mnuCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustom.Click
        Dim ox As Integer = 0
        Dim oy As Integer = 0
        Dim w As Integer = 0
        Dim h As Integer = 0

        ' The dialog starts from the selected wallpaper's custom rectangle, or all zeros when no
        ' wallpaper is selected. In DlgCustom, a width or height of 0 means the picture's own
        ' size.
        If Me.trvWallpaper.SelectedNode IsNot Nothing Then
            If Me.trvWallpaper.SelectedNode.GetType Is GetType(Wallpaper) Then
                Dim wp As Wallpaper = CType(Me.trvWallpaper.SelectedNode, Wallpaper)
                ox = wp.CustomOffsetX
                oy = wp.CustomOffsetY
                w = wp.CustomWidth
                h = wp.CustomHeight
            End If
        End If

        Dim r As New Rectangle(ox, oy, w, h)
        Dim dc As New DlgCustom(r)
        dc.ShowDialog(Me)

        ' Custom is applied only on OK, and the rectangle is read before the dialog is disposed.
        If dc.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.setCurrentItemWallpaperPosition(enumWallpaperPosition.Custom, dc.ResultRectangle.X, dc.ResultRectangle.Y, dc.ResultRectangle.Width, dc.ResultRectangle.Height)
        End If
        dc.Dispose()

    End Sub
#End Region

#Region " Background Color Settings "
    Private Sub mnuBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackColor.Click
        Dim cd As New ColorDialog

        ' The colour dialog starts at the selected wallpaper's back colour; otherwise it keeps its
        ' own default.
        If Me.trvWallpaper.SelectedNode IsNot Nothing AndAlso GetType(Wallpaper) Is Me.trvWallpaper.SelectedNode.GetType Then
            cd.Color = DirectCast(Me.trvWallpaper.SelectedNode, Wallpaper).CustomBackColor
        End If

        If cd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.setCurrentItemBackColor(cd.Color)
        End If

    End Sub

    Private Sub mnuResetBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetBackColor.Click
        ' Reset stores NO_BACKCOLOR_VALUE, the same value AddFiles takes when no back colour is
        ' given.
        Me.setCurrentItemBackColor(Color.FromArgb(NO_BACKCOLOR_VALUE))
    End Sub

#End Region

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.ShutDown()
    End Sub

    Private Sub mnuAddCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCategory.Click
        ' Menu items forward to the buttons with PerformClick, so each action lives in one
        ' handler.
        Me.btnAddCategory.PerformClick()
    End Sub

    Private Sub mnuSetAsBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetAsBackground.Click
        Me.btnSetAsBackground.PerformClick()
    End Sub

    Private Sub mnuAddWallpaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWallpaper.Click
        Me.btnAddFile.PerformClick()
    End Sub

    Private Sub mnuRenameItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameItem.Click
        Me.btnRenameItem.PerformClick()
    End Sub

    Private Sub mnuRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveItem.Click
        Me.btnRemoveFile.PerformClick()
    End Sub

    Private Sub mnuToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToClipboard.Click
        If trvWallpaper.SelectedNode Is Nothing Then Exit Sub
        If trvWallpaper.SelectedNode.GetType IsNot GetType(Wallpaper) Then Exit Sub
        ' Places the file path as text; True keeps it on the clipboard after the program exits.
        Clipboard.SetDataObject(DirectCast(trvWallpaper.SelectedNode, Wallpaper).Filename, True)
    End Sub

    Private Sub mnuOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenFolder.Click
        If trvWallpaper.SelectedNode Is Nothing Then Exit Sub
        If trvWallpaper.SelectedNode.GetType IsNot GetType(Wallpaper) Then Exit Sub
        Dim file As String = DirectCast(trvWallpaper.SelectedNode, Wallpaper).Filename
        ' explorer /select opens the containing folder with the file highlighted, and the quotes
        ' keep paths with spaces in one argument.
        Shell("explorer /select,""" & file & """", AppWinStyle.NormalFocus, False)
    End Sub

    Private Sub ctmCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmCenter.Click
        ' The context menu items forward to the main menu items, which in turn share handlers with
        ' the buttons.
        mnuCenter.PerformClick()
    End Sub

    Private Sub ctmTile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmTile.Click
        mnuTile.PerformClick()
    End Sub

    Private Sub ctmStretch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmStretch.Click
        mnuStretch.PerformClick()
    End Sub

    Private Sub ctmZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmZoom.Click
        mnuZoom.PerformClick()
    End Sub

    Private Sub ctmCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmCustom.Click
        mnuCustom.PerformClick()
    End Sub

    Private Sub ctmSetAsBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmSetAsBackground.Click
        mnuSetAsBackground.PerformClick()
    End Sub

    Private Sub ctmBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmBackColor.Click
        mnuBackColor.PerformClick()
    End Sub

    Private Sub ctmResetBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmResetBackColor.Click
        mnuResetBackColor.PerformClick()
    End Sub

    Private Sub mnuMyLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMyLists.Click
        Dim dlg As New DlgLists
        dlg.ShowDialog(Me)
        ' The chosen list is opened only when the dialog returns OK.
        If dlg.DialogResult = DialogResult.OK Then OpenList(dlg.FileName)
    End Sub

    Private Sub mnuDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownload.Click
        Dim md5List As New List(Of String)
        ' With HideDownloaded on, the MD5 sums from DlgIndexFiles are handed to DlgDownload.
        ' Cancelling the indexing cancels the whole download.
        If Settings.getInstance.HideDownloaded Then
            Dim dlgIndex As New DlgIndexFiles
            dlgIndex.ShowDialog(Me)
            If dlgIndex.DialogResult = DialogResult.OK Then
                md5List = dlgIndex.MD5List
            Else
                ' Don't open the dialog if the user choosed to cancel
                Exit Sub
            End If
        End If

        ' Check if there's a new list available
        Dim bListIsOld As Boolean = False
        Dim strlocalList As String = ModShared.DLIST_FOLDER & "\" & ModShared.DLIST_FILENAME
        ' The local list's MD5 is compared with the one the server publishes. An unreachable
        ' server aborts, and a different sum marks the list as old. With no local list the server
        ' is not asked, and the list is downloaded straight away.
        If IO.File.Exists(strlocalList) Then
            Dim myMD5 As String = CalculateFileMD5(strlocalList)
            Dim listMD5 As String = ""
            Try
                listMD5 = ModShared.HTTPGetString(ModShared.DLIST_MD5_URL, Me.objInet)
            Catch ex As Exception
                ' Couldn't contact the server, cancel opening the dialog.
                MessageBox.Show("Could not contact the server, please make sure you are connected to the internet and try again.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            If Not myMD5.Equals(listMD5) Then
                bListIsOld = True
            End If

        Else
            bListIsOld = True
        End If

        ' If the list is old, download the list before opening the wallpaper download dialog
        If bListIsOld Then
            Dim dlgList As New DlgDownloadList
            ' DlgDownload opens only when the list was already current or was just saved.
            If Not dlgList.ShowDialog(Me) = DialogResult.OK Then
                ' Don't open the dialog if the user choosed to cancel
                Exit Sub
            End If
        End If

        Dim dlg As New DlgDownload(md5List)
        dlg.ShowDialog(Me)
    End Sub

    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        Dim dlg As New DlgSettings
        dlg.ShowDialog(Me)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim dlg As New DlgAbout
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            If dlg.DoRegister Then
                Me.mnuRegister.PerformClick()
            End If
        End If
    End Sub

    Private Sub mnuHelpHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpHelp.Click
        ' The help file is looked up in the folder the executable started from.
        Help.ShowHelp(Me, Application.StartupPath & "\BrireRix.chm")
    End Sub

    Private Sub mnuCheckForNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckForNewVersion.Click
        Me.CheckForNewVersion(True)
    End Sub

    ''' <summary>
    ''' The server gets this build's version, time stamp and size, and answers "YES" or "NO",
    ''' compared exactly. When showMsg is False, as from tmrNewVersion_Tick, the "NO" and
    ''' unexpected-answer messages are hidden, but a failed connection is still reported.
    ''' </summary>
    Private Sub CheckForNewVersion(Optional ByVal showMsg As Boolean = True)
        Try
            ' The version is URL-encoded since it may hold characters that are not allowed in a
            ' query; the time stamp and size are appended as they are.
            Dim strUrl As String = ModShared.NEW_VERSION_URL & "?fileversion=" & HttpUtility.UrlEncode(ModShared.MyFileVersion) & "&filedate=" & ModShared.MyFileTimeStamp & "&filesize=" & ModShared.MyFileSize
            Dim strResult As String = ModShared.HTTPGetString(strUrl, Me.objInet)

            If strResult.Equals("YES") Then
                ' Available, asking if we should start the download
                If MessageBox.Show("A new version of BrireRix is available!" & vbNewLine & "Would you like to download and install it now?", ModShared.PROGRAMNAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then Me.DownloadAndInstallNewVersion()
            ElseIf strResult.Equals("NO") AndAlso showMsg Then
                ' Not yet available, inform the user
                MessageBox.Show("You are using the latest version of BrireRix.", ModShared.PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf showMsg Then
                ' A strange result :s...
                MessageBox.Show("The server returned an unexpected answer, please try again later." & vbNewLine & "If this problem persists, please report it by sending an e-mail to support@deskpictures.example", ModShared.PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show("Could not connect to server, make sure you are connected to the internet and try again.", ModShared.PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub DownloadAndInstallNewVersion()
        Dim dlg As New DlgDownloadNewVersion
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The downloaded installer is started without waiting, then the program shuts down; on
            ' cancel it keeps running.
            Shell(ModShared.NEW_VERSION_TEMP_LOCATION, AppWinStyle.NormalFocus, False)
            Me.ShutDown()
        Else
            Exit Sub
        End If
    End Sub

#Region " Toolbar "
    Private Sub tlbTabs_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbTabs.ButtonClick
        ' Only push buttons act; the Tag string picks the menu item to click, and an unknown tag
        ' does nothing.
        If e.Button.Style = ToolBarButtonStyle.PushButton Then
            Dim tagText As String = e.Button.Tag
            Select Case tagText
                Case "mylists"
                    Me.mnuMyLists.PerformClick()
                Case "download"
                    Me.mnuDownload.PerformClick()
                Case "settings"
                    Me.mnuSettings.PerformClick()
                Case "about"
                    Me.mnuAbout.PerformClick()
                Case "help"
                    Me.mnuHelpHelp.PerformClick()
            End Select
        End If
    End Sub
#End Region

    '
    '   Popup the preview menu on right click.
    '
    Private Sub picPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPreview.MouseUp
        If e.Button = MouseButtons.Right Then
            ' The menu opens at the click point, given in picPreview's own client coordinates.
            Me.mnuPreview.Show(Me.picPreview, New Point(e.X, e.Y))
        End If
    End Sub
End Class
