''' <summary>
''' Shows and edits the application's settings held in the shared Settings instance, loading them
''' into the controls when the dialog is built and copying them back and saving them to disk when OK
''' is clicked. The time spinner and three calendar spinners share key, focus and text handlers that
''' keep digits only, fill blanks and clamp each spinner to its own range. Any change to a calendar
''' spinner redraws a preview: a screen-shaped bitmap with a black box where the calendar would sit.
''' Restore defaults only resets the controls, so nothing is stored until OK is clicked.
''' </summary>
Public Class DlgSettings

    ''' <summary>
    ''' Declared WithEvents so en_PauseRandomizerChanged can subscribe through Handles and follow
    ''' pause changes made elsewhere while the dialog is open.
    ''' </summary>
    Private WithEvents en As EventNotifier = EventNotifier.getInstance
    ''' <summary>
    ''' Shared settings object; InitSettings reads from it, and only btnOk_Click writes to it and
    ''' saves it.
    ''' </summary>
    Private s As Settings = Settings.getInstance

    ''' <summary>
    ''' InitSettings must run after InitializeComponent, because it fills and selects controls that
    ''' only exist once the designer code has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitSettings()

    End Sub

    ' # Initialize our form
    Private Sub InitSettings()

        ' Items go in from the maximum down to the minimum, so the spinner lists its highest value
        ' first. Items are Integers, so later SelectedItem assignments must also pass Integers for
        ' the match to work.
        Dim calendarHorizontal As Integer = MAX_CALENDAR_HORIZONTAL
        Do
            Me.dudCalendarHorizontal.Items.Add(calendarHorizontal)
            calendarHorizontal -= 1
        Loop Until calendarHorizontal < MIN_CALENDAR_HORIZONTAL

        Dim calendarVertical As Integer = MAX_CALENDAR_VERTICAL
        Do
            Me.dudCalendarVertical.Items.Add(calendarVertical)
            calendarVertical -= 1
        Loop Until calendarVertical < MIN_CALENDAR_VERTICAL

        Dim calendarSize As Integer = MAX_CALENDAR_ZOOM
        Do
            Me.dudCalendarZoom.Items.Add(calendarSize)
            calendarSize -= 1
        Loop Until calendarSize < MIN_CALENDAR_ZOOM

        ' # Set up the Selection Incrementer
        Dim numItems As Integer = TIME_MAX_VALUE
        ' The time spinner holds TIME_MAX_VALUE down to 1; cboTime chooses the unit those numbers
        ' are counted in.
        Do
            Me.dudTime.Items.Add(numItems)
            numItems -= 1
        Loop Until numItems < 1

        ' # Which **Radio** button should be checked?
        Select Case s.RandomizeType
            ' If RandomizeType matches none of these cases, no radio starts out checked.
            Case Settings.enumRandomize.AtStartup
                Me.radioRandomizeStartup.Checked = True
            Case Settings.enumRandomize.Dont
                Me.radioRandomizeDont.Checked = True
            Case Settings.enumRandomize.Minutes
                Me.radioRandomizeMinutes.Checked = True
        End Select

        ' # Which number should be checked?
        If s.Seconds Mod 86400 = 0 Then ' Is it evenly divisible by days?
            ' Shows the stored seconds in the largest unit that divides it exactly. For example
            ' 7200 fails the day test but passes the hour test, giving 2 with hours; 90 passes
            ' none, giving 90 with seconds. The division is exact here because the Mod test passed
            ' first. cboTime indexes 0 to 3 mean seconds, minutes, hours and days, the same order
            ' btnOk_Click converts back from.
            Me.dudTime.SelectedItem = CInt(s.Seconds / 86400) ' Yes, yes it is.
            Me.cboTime.SelectedIndex = 3 ' Set the days option.
        ElseIf s.Seconds Mod 3600 = 0 Then ' Is it evenly divisible by hours?
            Me.dudTime.SelectedItem = CInt(s.Seconds / 3600) ' Yes, yes it is.
            Me.cboTime.SelectedIndex = 2 ' Set the hours option.
        ElseIf s.Seconds Mod 60 = 0 Then ' Is it evenly divisible by minutes?
            Me.dudTime.SelectedItem = CInt(s.Seconds / 60) ' # Yes, yes it is.
            Me.cboTime.SelectedIndex = 1 ' Set the minutes option.
        Else
            ' # Guess not, it must be seconds.
            Me.dudTime.SelectedItem = s.Seconds
            Me.cboTime.SelectedIndex = 0
        End If

        ' Each stored calendar value is selected only if it is one of the Integers added above,
        ' which lie between that spinner's MIN and MAX.
        Me.dudCalendarHorizontal.SelectedItem = s.CalendarHorizontal
        Me.dudCalendarVertical.SelectedItem = s.CalendarVertical
        Me.dudCalendarZoom.SelectedItem = s.CalendarZoom


        Me.chkPauseRandomizing.Checked = s.PauseRandomizing


        ' # Set up our wallpaper positions
        For Each value As Wallpaper.enumWallpaperPosition In [Enum].GetValues(GetType(Wallpaper.enumWallpaperPosition))
            Me.cmbOptionsPosition.Items.Add(value)
        Next
        Me.cmbOptionsPosition.SelectedItem = s.DefaultPosition


        ' # Adding wallpapers
        Me.radioChecked.Checked = s.WallpapersCheckedOnAdd
        ' Both radios are set explicitly so exactly one is checked whatever the saved flag is.
        Me.radioUnchecked.Checked = Not s.WallpapersCheckedOnAdd


        ' # File exists rules
        Me.radioFileExistsAsk.Checked = (s.FileExistsRule = Settings.enumFileExistsRule.Ask)
        ' Each radio is checked only when it equals the stored rule, so exactly one is checked for
        ' any of the four rules.
        Me.radioFileExistsSkip.Checked = (s.FileExistsRule = Settings.enumFileExistsRule.Skip)
        Me.radioFileExistsRename.Checked = (s.FileExistsRule = Settings.enumFileExistsRule.Rename)
        Me.radioFileExistsOverwrite.Checked = (s.FileExistsRule = Settings.enumFileExistsRule.Overwrite)


        ' # Other options
        Me.chkOnWindowsStartup.Checked = s.LaunchOnBoot
        Me.chkCopyWallpapers.Checked = s.CopyWallpaperOnAdd

        ' # Preveiw
        Me.radioMaintainSizeRatio.Checked = (s.PreviewSizeMode = Settings.enumPreviewSizeMode.MaintainSizeRatio)
        Me.radioFullSize.Checked = (s.PreviewSizeMode = Settings.enumPreviewSizeMode.FullSize)
        Me.radioStretchImage.Checked = (s.PreviewSizeMode = Settings.enumPreviewSizeMode.StretchImage)
        Me.radioScreenPreview.Checked = (s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview)


        Me.chkAddDate.Checked = s.DrawCalendar

        ' # Downloading wallpapers
        Me.chkSeparateCategory.Checked = s.DwnSeparateCategories
        Me.chkDownloadAllSizes.Checked = s.DwnDownloadAll

        ' # Checking for updates
        Me.chkAutoUpdate.Checked = s.AutoUpdate

        ' # Hide downloaded
        Me.chkHideDownloaded.Checked = s.HideDownloaded

    End Sub

    ' # Someone had changed the paused setting.
    Private Sub en_PauseRandomizerChanged(ByVal paused As Boolean) Handles en.PauseRandomizerChanged
        ' Only updates the checkbox; the setting itself is not written again unless OK is clicked.
        Me.chkPauseRandomizing.Checked = paused
    End Sub

    ''' <summary>
    ''' Copies every control back into s, then saves once at the end.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' # Whats the randomize setting?
        If Me.radioRandomizeStartup.Checked Then s.RandomizeType = Settings.enumRandomize.AtStartup
        ' When no radio is checked, RandomizeType keeps its old value. The file-exists and preview
        ' groups below work the same way.
        If Me.radioRandomizeMinutes.Checked Then s.RandomizeType = Settings.enumRandomize.Minutes
        If Me.radioRandomizeDont.Checked Then s.RandomizeType = Settings.enumRandomize.Dont

        ' Pushes the typed text into SelectedItem before it is read. CInt relies on the key, focus
        ' and text handlers having left digits in the box.
        Me.dudTime.SelectedItem = CInt(Me.dudTime.Text)

        ' Converts back to seconds. For example 2 with hours gives 2 * 3600 = 7200, which
        ' InitSettings shows again as 2 hours. If no unit is selected (index -1), Seconds is left
        ' unchanged.
        If Me.cboTime.SelectedIndex = 0 Then ' seconds
            ' # How many seconds?
            s.Seconds = CInt(Me.dudTime.SelectedItem)
        ElseIf Me.cboTime.SelectedIndex = 1 Then ' minutes
            ' # Convert to seconds.
            s.Seconds = CInt(Me.dudTime.SelectedItem) * 60
        ElseIf Me.cboTime.SelectedIndex = 2 Then ' hours
            ' # Convert to seconds.
            s.Seconds = CInt(Me.dudTime.SelectedItem) * 3600
        ElseIf Me.cboTime.SelectedIndex = 3 Then ' days
            ' # Convert to seconds.
            s.Seconds = CInt(Me.dudTime.SelectedItem) * 86400
        End If

        ' Same text-to-selection sync for the calendar spinners, done before their values are
        ' stored.
        Me.dudCalendarHorizontal.SelectedItem = CInt(Me.dudCalendarHorizontal.Text)
        Me.dudCalendarVertical.SelectedItem = CInt(Me.dudCalendarVertical.Text)
        Me.dudCalendarZoom.SelectedItem = CInt(Me.dudCalendarZoom.Text)


        s.CalendarHorizontal = CInt(Me.dudCalendarHorizontal.SelectedItem)
        s.CalendarVertical = CInt(Me.dudCalendarVertical.SelectedItem)
        s.CalendarZoom = CInt(Me.dudCalendarZoom.SelectedItem)

        ' # Do we pause randomizing?
        s.PauseRandomizing = Me.chkPauseRandomizing.Checked


        ' # What positions will be default?
        s.DefaultPosition = CType(Me.cmbOptionsPosition.SelectedItem, Wallpaper.enumWallpaperPosition)


        ' # Are the wallpapers checked on add?
        s.WallpapersCheckedOnAdd = Me.radioChecked.Checked

        ' # File exists rules
        If Me.radioFileExistsAsk.Checked Then s.FileExistsRule = Settings.enumFileExistsRule.Ask
        If Me.radioFileExistsSkip.Checked Then s.FileExistsRule = Settings.enumFileExistsRule.Skip
        If Me.radioFileExistsRename.Checked Then s.FileExistsRule = Settings.enumFileExistsRule.Rename
        If Me.radioFileExistsOverwrite.Checked Then s.FileExistsRule = Settings.enumFileExistsRule.Overwrite


        ' # Other options
        s.LaunchOnBoot = Me.chkOnWindowsStartup.Checked
        s.CopyWallpaperOnAdd = Me.chkCopyWallpapers.Checked

        ' # Preview
        If Me.radioMaintainSizeRatio.Checked Then s.PreviewSizeMode = Settings.enumPreviewSizeMode.MaintainSizeRatio
        If Me.radioFullSize.Checked Then s.PreviewSizeMode = Settings.enumPreviewSizeMode.FullSize
        If Me.radioStretchImage.Checked Then s.PreviewSizeMode = Settings.enumPreviewSizeMode.StretchImage
        If Me.radioScreenPreview.Checked Then s.PreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview

        s.DrawCalendar = Me.chkAddDate.Checked

        ' # Downloading wallpapers
        s.DwnSeparateCategories = Me.chkSeparateCategory.Checked
        s.DwnDownloadAll = Me.chkDownloadAllSizes.Checked

        ' # Checking for updates
        s.AutoUpdate = Me.chkAutoUpdate.Checked

        ' # Hide downloaded wallpapers
        s.HideDownloaded = Me.chkHideDownloaded.Checked


        ' Writing to disk is the last step, so the saved file holds all the values copied above.
        s.SaveToDisk()

    End Sub

    ''' <summary>
    ''' Shared by all four spinners. Any key that IsNumeric rejects, except Backspace, is swallowed
    ''' by setting Handled, so letters never reach the text.
    ''' </summary>
    Private Sub dud_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dudTime.KeyPress, dudCalendarHorizontal.KeyPress, dudCalendarVertical.KeyPress, dudCalendarZoom.KeyPress
        ' # Only allow number input, not letters.
        If Not (IsNumeric(e.KeyChar) OrElse e.KeyChar.Equals(ChrW(Keys.Back))) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An emptied spinner gets "1" when it loses focus. Setting Text raises dud_TextChanged, which
    ''' then moves that 1 into the spinner's own range.
    ''' </summary>
    Private Sub dud_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dudTime.LostFocus, dudCalendarHorizontal.LostFocus, dudCalendarVertical.LostFocus, dudCalendarZoom.LostFocus
        ' # If we lose the focus and nothing is entered, fill in a 1
        Dim dud As DomainUpDown = CType(sender, DomainUpDown)
        If dud.Text.Length = 0 Then dud.Text = "1"
    End Sub

    ''' <summary>
    ''' Keeps each spinner's text within the range that belongs to that control. Setting dud.Text
    ''' inside this handler raises it again; on that second pass the value is in range, so it only
    ''' updates the selection.
    ''' </summary>
    Private Sub dud_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dudTime.TextChanged, dudCalendarHorizontal.TextChanged, dudCalendarVertical.TextChanged, dudCalendarZoom.TextChanged

        Dim dud As DomainUpDown = CType(sender, DomainUpDown)

        ' These zeros are used only for a control that matches none of the four branches. Each
        ' spinner wired to this handler matches one of them.
        Dim minValue As Integer = 0
        Dim maxValue As Integer = 0
        Dim defaultValue As Integer = 0

        ' Example: typing 0 in dudTime is below its minimum of 1, so the text becomes "1" and the
        ' handler beeps.
        If dud Is dudTime Then
            minValue = 1
            maxValue = TIME_MAX_VALUE
            defaultValue = 1
        ElseIf dud Is dudCalendarHorizontal Then ' Special case
            minValue = MIN_CALENDAR_HORIZONTAL
            maxValue = MAX_CALENDAR_HORIZONTAL
            defaultValue = DEFAULT_CALENDAR_HORIZONTAL
        ElseIf dud Is dudCalendarVertical Then ' Special case
            minValue = MIN_CALENDAR_VERTICAL
            maxValue = MAX_CALENDAR_VERTICAL
            defaultValue = DEFAULT_CALENDAR_VERTICAL
        ElseIf dud Is dudCalendarZoom Then ' Special case
            minValue = MIN_CALENDAR_ZOOM
            maxValue = MAX_CALENDAR_ZOOM
            defaultValue = DEFAULT_CALENDAR_ZOOM
        End If

        ' # Clear -- do nothing
        If dud.Text.Length = 0 Then Return

        ' Text that is not a number goes back to the control's default. A number outside the range
        ' is pulled to the nearest limit, with a beep.
        If IsNumeric(dud.Text) Then
            If CDbl(dud.Text) < minValue Then
                dud.Text = CStr(minValue)
                Beep()
            End If
            If CDbl(dud.Text) > maxValue Then
                dud.Text = CStr(maxValue)
                Beep()
            End If
        Else
            ' # Reset to default
            dud.Text = CStr(defaultValue)
        End If
        ' Moving the number into SelectedItem is what raises dudCalendar_SelectedItemChanged for
        ' the calendar spinners.
        If dud.Text.Length > 0 Then dud.SelectedItem = CInt(dud.Text)

    End Sub

    Private Sub dudCalendar_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dudCalendarVertical.SelectedItemChanged, dudCalendarHorizontal.SelectedItemChanged, dudCalendarZoom.SelectedItemChanged
        ' Any change to horizontal, vertical or zoom redraws the preview at once.
        RedrawCalendar()
    End Sub

    ''' <summary>
    ''' The preview bitmap is the size of the primary screen. The calendar box is scaled to the zoom
    ''' percentage and placed along the free space in thousandths. For example, on a 1920-wide
    ''' screen with a 200-wide calendar image and zoom 150, the box is 300 wide; horizontal 500 puts
    ''' its left edge at Ceiling(1620 / 1000 * 500) = 810. So 0 sits at the left or top edge and
    ''' 1000 at the right or bottom edge.
    ''' </summary>
    Private Sub RedrawCalendar()

        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim bmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' get calendar image
        Dim img As Image = GetCalendarImage()

        ' resize
        Dim calendarWidth As Integer = Math.Ceiling(img.Width / 100 * CInt(dudCalendarZoom.SelectedItem))
        Dim calendarHeight As Integer = Math.Ceiling(img.Height / 100 * CInt(dudCalendarZoom.SelectedItem))
        ' Only the image's size is needed, so it is disposed as soon as the dimensions are taken.
        img.Dispose()

        Dim calendarLeft As Integer = Math.Ceiling((screenWidth - calendarWidth) / 1000 * CInt(dudCalendarHorizontal.SelectedItem))

        Dim calendarTop As Integer = Math.Ceiling((screenHeight - calendarHeight) / 1000 * CInt(dudCalendarVertical.SelectedItem))

        ' draw it
        Dim calendarPosition As New Rectangle(calendarLeft, calendarTop, calendarWidth, calendarHeight)

        ' Only the calendar's box is painted; the rest of the new bitmap keeps its initial
        ' transparent pixels.
        g.FillRectangle(Brushes.Black, calendarPosition)
        g.Dispose()

        ' The previous preview is a full-screen bitmap of its own.
        If picCalendar.Image IsNot Nothing Then picCalendar.Image.Dispose()
        picCalendar.Image = bmp
    End Sub

    ''' <summary>
    ''' Widens the preview panel so its shape matches the primary screen. For example, a 1920x1080
    ''' screen gives a ratio of about 1.78, so a panel 90 high becomes 160 wide.
    ''' </summary>
    Private Sub DlgSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height


        Dim ratio As Double = screenWidth / screenHeight

        pnlCalendarLeft.Width = Math.Ceiling(pnlCalendarLeft.Height * ratio)

    End Sub

    ''' <summary>
    ''' Resets only the controls; the defaults are stored only if OK is clicked afterwards. Setting
    ''' the calendar spinners here also redraws the preview.
    ''' </summary>
    Private Sub btnCalendarDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefaults.Click

        ' Radio buttons
        radioRandomizeStartup.Checked = DEFAULT_RANDOMIZE_TYPE.Equals([Settings].enumRandomize.AtStartup)
        radioRandomizeDont.Checked = DEFAULT_RANDOMIZE_TYPE.Equals([Settings].enumRandomize.Dont)
        radioRandomizeMinutes.Checked = DEFAULT_RANDOMIZE_TYPE.Equals([Settings].enumRandomize.Minutes)

        ' minutes
        dudTime.SelectedItem = 30
        cboTime.SelectedIndex = 1

        chkPauseRandomizing.Checked = DEFAULT_PAUSE_RANDOMIZING
        cmbOptionsPosition.SelectedItem = DEFAULT_DEFAULT_WALLPAPER_POSITION
        radioChecked.Checked = DEFAULT_WALLPAPERS_CHECKED_ON_ADD
        radioUnchecked.Checked = False
        ' The preview and file-exists groups are set directly here rather than from DEFAULT_
        ' constants: Screen preview and Ask end up checked.
        radioMaintainSizeRatio.Checked = False
        radioFullSize.Checked = False
        radioStretchImage.Checked = False
        radioScreenPreview.Checked = True
        radioFileExistsAsk.Checked = True
        radioFileExistsSkip.Checked = False
        radioFileExistsRename.Checked = False
        radioFileExistsOverwrite.Checked = False
        chkSeparateCategory.Checked = DEFAULT_DWN_SEPARATE_CATEGORIES
        chkDownloadAllSizes.Checked = DEFAULT_DOWNLOAD_ALL
        chkOnWindowsStartup.Checked = DEFAULT_LAUNCH_ON_BOOT
        chkCopyWallpapers.Checked = DEFAULT_COPY_WALLPAPER_ON_ADD
        chkAddDate.Checked = DEFAULT_DRAWCALENDAR
        dudCalendarHorizontal.SelectedItem = DEFAULT_CALENDAR_HORIZONTAL
        dudCalendarVertical.SelectedItem = DEFAULT_CALENDAR_VERTICAL
        dudCalendarZoom.SelectedItem = DEFAULT_CALENDAR_ZOOM
        chkAutoUpdate.Checked = DEFAULT_AUTO_UPDATE
        chkHideDownloaded.Checked = DEFAULT_HIDE_DOWNLOADED

    End Sub
End Class
