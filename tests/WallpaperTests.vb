''' <summary>Job 7 (position and back colour), DlgCustom and DlgRegister.</summary>
Public Class WallpaperTests

    <Test>
    Public Sub PositionAndBackColourOnAWallpaperAndOnACategory()
        Dim f As FrmMain = Start()
        Dim examples As TreeNode = f.trvWallpaper.Nodes(0)
        Dim w As Wallpaper = CType(examples.Nodes(0), Wallpaper)
        f.trvWallpaper.SelectedNode = w
        ' On a single wallpaper the change applies at once, with no confirmation, and the menu and
        ' context-menu check marks both move to the new position.
        f.mnuTile.PerformClick()
        Check(f.mnuTile.Checked AndAlso f.ctmTile.Checked AndAlso Not f.mnuStretch.Checked, "check marks follow the wallpaper")
        f.mnuResetBackColor.PerformClick()
        Check(f.mnuResetBackColor.Checked AndAlso Not f.mnuBackColor.Checked, "default back colour")
        ' on a category, after its confirmation, every wallpaper below
        f.trvWallpaper.SelectedNode = examples
        ' On a category the change is confirmed first, and answering No must leave w still tiled
        ' from above.
        Dialogs.Expect(Press("No"))
        f.mnuZoom.PerformClick()
        Eq(Wallpaper.enumWallpaperPosition.Tile, Run(w, "get_Position"), "refused confirmation changes nothing")
        Dialogs.Expect(Press("Yes"))
        f.mnuZoom.PerformClick()
        Check(examples.Nodes.Cast(Of Wallpaper).All(Function(x) CType(Run(x, "get_Position"), Wallpaper.enumWallpaperPosition) = Wallpaper.enumWallpaperPosition.Zoom), "all zoomed")
        ' A category has no single position, so after the bulk change no position item is checked.
        Check(Not f.mnuZoom.Checked, "no check marks for a category")
        Dialogs.Expect(Press("Yes"))
        ' The back colour goes through setCurrentItemBackColor directly, skipping the colour
        ' dialog, but it still asks for the same category confirmation.
        Run(f, "setCurrentItemBackColor", Color.Navy)
        Check(examples.Nodes.Cast(Of Wallpaper).All(Function(x) x.CustomBackColor.ToArgb = Color.Navy.ToArgb), "all navy")
        f.trvWallpaper.SelectedNode = w
        ' Selecting w again shows its own values, which are now Zoom and the custom Navy colour.
        Check(f.mnuZoom.Checked AndAlso f.mnuBackColor.Checked, "check marks follow the selection")
    End Sub

    <Test>
    Public Sub CustomPositionFromDlgCustom()
        Dim f As FrmMain = Start()
        Dim w As Wallpaper = CType(f.trvWallpaper.Nodes(0).Nodes(0), Wallpaper)
        f.trvWallpaper.SelectedNode = w
        Dialogs.Expect(Press("Cancel"))
        f.mnuCustom.PerformClick()
        ' A freshly started example wallpaper is Stretch, and cancelling DlgCustom must keep that
        ' value.
        Eq(Wallpaper.enumWallpaperPosition.Stretch, Run(w, "get_Position"), "Cancel leaves it")
        Dialogs.Expect(Sub(d)
                           CType(d, DlgCustom).nudLeft.Value = 100
                           CType(d, DlgCustom).nudTop.Value = 50
                           CType(d, DlgCustom).nudWidth.Value = 400
                           ' A height of 0 is accepted and stored as it is, as the rectangle check
                           ' below shows.
                           CType(d, DlgCustom).nudHeight.Value = 0
                           Find(Of Button)(d, "OK").PerformClick()
                       End Sub)
        f.mnuCustom.PerformClick()
        Eq(Wallpaper.enumWallpaperPosition.Custom, Run(w, "get_Position"), "custom")
        Eq(New Rectangle(100, 50, 400, 0), w.CustomRectangle, "custom rectangle")
        Check(f.mnuCustom.Checked, "check mark")
        ' on a category, wallpapers in its subcategories get the same rectangle
        Dim inner As Wallpaper = CType(f.trvWallpaper.Nodes(0).Nodes(1), Wallpaper)
        ' This builds a subcategory by hand so that one example sits one level deeper than the
        ' category the change is applied to.
        Dim subCategory As Category = CType(Run(f, "addCategory", "Sub"), Category)
        inner.Remove()
        subCategory.addWallpaper(inner)
        f.trvWallpaper.SelectedNode = f.trvWallpaper.Nodes(0)
        Dialogs.Expect(Sub(d)
                           CType(d, DlgCustom).nudLeft.Value = 300
                           CType(d, DlgCustom).nudTop.Value = 200
                           CType(d, DlgCustom).nudWidth.Value = 320
                           CType(d, DlgCustom).nudHeight.Value = 240
                           Find(Of Button)(d, "OK").PerformClick()
                       End Sub, Press("Yes"))
        f.mnuCustom.PerformClick()
        ' inner lies in Sub, not directly under the selected category, so this shows that the
        ' rectangle reaches every level below.
        Eq(New Rectangle(300, 200, 320, 240), inner.CustomRectangle, "rectangle in the subcategory")
    End Sub

    <Test>
    Public Sub ARegistrationCodeATestTypesIsRefused()
        Dim f As FrmMain = Start()
        ' d queues a handler that fills DlgRegister with a user name and code and presses OK.
        Dim d = Sub(user As String, code As String) Dialogs.Expect(Sub(g)
                                                                       CType(g, DlgRegister).txtUsername.Text = user
                                                                       CType(g, DlgRegister).txtSerial.Text = code
                                                                       Find(Of Button)(g, "OK").PerformClick()
                                                                   End Sub)
        d("tester", "")
        Dialogs.Expect(Says("Please enter"))
        ' The register dialog is expected to reappear after each error, so each new attempt is
        ' queued right after the message it follows.
        d("tester", "0123456789AB")
        ' After the invalid-code message, Cancel closes the dialog that opens again, ending the
        ' registration.
        Dialogs.Expect(Says("Invalid Registration Code!"), Press("Cancel"))
        f.mnuRegister.PerformClick()
        ' Neither the stored user name nor the window title may change after the refused attempts.
        Eq("free", Settings.getInstance.Username, "settings unchanged")
        Eq("BrireRix", f.Text, "title unchanged")
    End Sub
End Class
