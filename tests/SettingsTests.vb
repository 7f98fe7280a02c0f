''' <summary>Job 13: DlgSettings.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' Forgetting the singleton makes getInstance load the stored values, which proves that OK
    ''' persisted them.
    ''' </summary>
    Private Function Reloaded() As Settings
        Forget(GetType(Settings))
        Return Settings.getInstance
    End Function

    <Test>
    Public Sub OkStoresEveryOption()
        Dim f As FrmMain = Start()
        Dialogs.Expect(Sub(d)
                           Dim g As DlgSettings = CType(d, DlgSettings)
                           ' The earlier preview image is kept so the test can check that it is
                           ' disposed once the preview is redrawn.
                           Dim shown As Image = g.picCalendar.Image
                           g.radioRandomizeDont.Checked = True
                           ' 90 with the unit at index 1, minutes, must be stored as 90 × 60 =
                           ' 5400 seconds.
                           g.dudTime.Text = "90"
                           g.cboTime.SelectedIndex = 1
                           g.dudCalendarHorizontal.Text = "500"
                           g.dudCalendarVertical.Text = "600"
                           g.dudCalendarZoom.Text = "150"
                           Check(g.picCalendar.Image IsNot Nothing, "calendar preview drawn")
                           ' Reading Width from a disposed Image throws ArgumentException. If it
                           ' doesn't, the plain Exception escapes the catch and fails the test.
                           Try
                               Dim w As Integer = shown.Width
                               Throw New Exception("the previous calendar preview is not disposed")
                           Catch ex As ArgumentException
                           End Try
                           g.chkPauseRandomizing.Checked = True
                           g.cmbOptionsPosition.SelectedItem = Wallpaper.enumWallpaperPosition.Tile
                           g.radioUnchecked.Checked = True
                           g.radioFileExistsRename.Checked = True
                           g.chkOnWindowsStartup.Checked = False
                           g.chkCopyWallpapers.Checked = False
                           g.radioFullSize.Checked = True
                           ' Unchecking this box must turn DrawCalendar off, as checked below.
                           g.chkAddDate.Checked = False
                           g.chkSeparateCategory.Checked = True
                           g.chkDownloadAllSizes.Checked = True
                           g.chkAutoUpdate.Checked = False
                           g.chkHideDownloaded.Checked = True
                           g.btnOk.PerformClick()
                       End Sub)
        f.mnuSettings.PerformClick()
        Dim s As Settings = Reloaded()
        Eq(Settings.enumRandomize.Dont, s.RandomizeType, "randomize type")
        Eq(5400, s.Seconds, "90 minutes in seconds")
        Eq(500, s.CalendarHorizontal, "calendar horizontal")
        Eq(600, s.CalendarVertical, "calendar vertical")
        Eq(150, s.CalendarZoom, "calendar zoom")
        Check(s.PauseRandomizing, "pause")
        Eq(Wallpaper.enumWallpaperPosition.Tile, s.DefaultPosition, "default position")
        Check(Not s.WallpapersCheckedOnAdd, "unchecked on add")
        Eq(Settings.enumFileExistsRule.Rename, s.FileExistsRule, "file exists rule")
        Check(Not s.LaunchOnBoot AndAlso Not s.CopyWallpaperOnAdd AndAlso Not s.DrawCalendar AndAlso Not s.AutoUpdate, "check boxes off")
        Eq(Settings.enumPreviewSizeMode.FullSize, s.PreviewSizeMode, "preview mode")
        Check(s.DwnSeparateCategories AndAlso s.DwnDownloadAll AndAlso s.HideDownloaded, "check boxes on")
        ' shown again as 90 minutes
        Dialogs.Expect(Sub(d)
                           ' The stored 5400 seconds must be shown again as 90 in minutes.
                           Eq(90, CType(d, DlgSettings).dudTime.SelectedItem, "interval shown")
                           Eq(1, CType(d, DlgSettings).cboTime.SelectedIndex, "in minutes")
                           Find(Of Button)(d, "Cancel").PerformClick()
                       End Sub)
        f.mnuSettings.PerformClick()
    End Sub

    <Test>
    Public Sub TheNumberFieldsTakeNumbersInRangeAndRestoreDefaultsResetsAll()
        Dim f As FrmMain = Start()
        Dim s As Settings = Settings.getInstance
        ' Non-default values are set first so that the restore is visible after reloading.
        s.RandomizeType = Settings.enumRandomize.AtStartup
        s.Seconds = 60
        s.DrawCalendar = False
        s.FileExistsRule = Settings.enumFileExistsRule.Skip
        s.CalendarZoom = 50
        Dialogs.Expect(Sub(d)
                           Dim g As DlgSettings = CType(d, DlgSettings)
                           ' Each pair is a typed text and what the field shows afterwards. Text
                           ' that is not a number becomes 1, 0 is raised to 1, and 5000 is capped
                           ' at 1440.
                           For Each typed As String() In {New String() {"x", "1"}, New String() {"0", "1"}, New String() {"5000", "1440"}}
                               g.dudTime.Text = typed(0)
                               Eq(typed(1), g.dudTime.Text, "interval typed as " & typed(0))
                           Next
                           g.dudCalendarZoom.Text = "0"
                           ' Zoom has a lower bound of 1, like the interval.
                           Eq("1", g.dudCalendarZoom.Text, "zoom at least 1")
                           ' The defaults are restored before OK, so what is stored is the
                           ' defaults and not the typed values.
                           g.btnRestoreDefaults.PerformClick()
                           g.btnOk.PerformClick()
                       End Sub)
        f.mnuSettings.PerformClick()
        s = Reloaded()
        Eq(Settings.enumRandomize.Minutes, s.RandomizeType, "default randomize type")
        Eq(DEFAULT_SECONDS, s.Seconds, "default interval")
        Check(s.DrawCalendar, "calendar back on")
        Eq(DEFAULT_FILE_EXISTS_RULE, s.FileExistsRule, "default rule")
        Eq(DEFAULT_CALENDAR_ZOOM, s.CalendarZoom, "default zoom")
    End Sub
End Class
