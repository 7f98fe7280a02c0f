''' <summary>
''' Holds the user's preferences as one shared instance. The first read of getInstance loads it from
''' CFG_PATH by binary deserialization, or builds it from the DEFAULT_ constants when that file is
''' absent. Callers read and write its properties, and the setters fall into three groups. Some
''' write the whole object to disk at once through SaveToDisk. Some raise a change event on
''' EventNotifier so listeners can react. The rest only update their field, which stays unsaved
''' until something calls SaveToDisk.
''' </summary>
<Serializable()> _
Public Class Settings

    Private Shared mInstance As Settings
    ''' <summary>
    ''' Lazily creates the shared instance on first access. If Deserialize throws on a damaged file,
    ''' the exception propagates and mInstance stays Nothing, so the next access tries the file
    ''' again.
    ''' </summary>
    Public Shared ReadOnly Property getInstance() As Settings
        Get
            If mInstance Is Nothing Then
                If System.IO.File.Exists(CFG_PATH) Then
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    ' Using closes the file even when Deserialize throws, so a failed load does
                    ' not leave CFG_PATH held open.
                    Using stream_ As New System.IO.FileStream(CFG_PATH, System.IO.FileMode.Open)
                        mInstance = CType(formatter.Deserialize(stream_), Settings)
                    End Using
                Else
                    ' With no file, the field initializers supply the defaults. Nothing is written
                    ' to disk until a saving setter or SaveToDisk runs.
                    mInstance = New Settings
                End If
            End If
            Return mInstance
        End Get
    End Property

    ''' <summary>
    ''' Every enum here starts at 1, so a zero value matches no member. Enum fields are restored by
    ''' casting stored integers, so renumbering a member changes the meaning of settings already on
    ''' disk.
    ''' </summary>
    Public Enum enumFileExistsRule
        Ask = 1
        [Skip] = 2
        Rename = 3
        Overwrite = 4
    End Enum
    Public Enum enumRandomize
        [Minutes] = 1
        AtStartup = 2
        Dont = 3
    End Enum
    Public Enum enumPreviewSizeMode
        FullSize = 1
        MaintainSizeRatio = 2
        StretchImage = 3
        ScreenPreview = 4
    End Enum

    Private mDrawCalendar As Boolean = DEFAULT_DRAWCALENDAR
    Private mRandomizeType As enumRandomize = DEFAULT_RANDOMIZE_TYPE
    Private mSeconds As Integer = DEFAULT_SECONDS
    Private mLastFileName As String = ""
    Private mPauseRandomizing As Boolean = DEFAULT_PAUSE_RANDOMIZING
    Private mPosition As Wallpaper.enumWallpaperPosition = DEFAULT_DEFAULT_WALLPAPER_POSITION
    Private mWallpapersCheckedOnAdd As Boolean = DEFAULT_WALLPAPERS_CHECKED_ON_ADD
    Private mUsername As String = ""
    Private mSerial As String = ""
    Private mFileExistsRule As enumFileExistsRule = DEFAULT_FILE_EXISTS_RULE
    Private mLaunchOnBoot As Boolean = DEFAULT_LAUNCH_ON_BOOT
    Private mCopyWallpaperOnAdd As Boolean = DEFAULT_COPY_WALLPAPER_ON_ADD
    Private mPreviewSizeMode As enumPreviewSizeMode = DEFAULT_PREVIEW_SIZE_MODE
    Private mDwnSeparateCategories As Boolean = DEFAULT_DWN_SEPARATE_CATEGORIES
    Private mDwnDownloadAll As Boolean = DEFAULT_DOWNLOAD_ALL
    ''' <summary>
    ''' Zero until something assigns it; no default constant is used for it.
    ''' </summary>
    Private mLastRandomizeTimestamp As Integer = 0
    Private mCalendarHorizontal As Integer = DEFAULT_CALENDAR_HORIZONTAL
    Private mCalendarVertical As Integer = DEFAULT_CALENDAR_VERTICAL
    Private mCalendarZoom As Integer = DEFAULT_CALENDAR_ZOOM
    Private mShowWarnings As Boolean = True
    Private mAutoUpdate As Boolean = DEFAULT_AUTO_UPDATE
    ''' <summary>
    ''' A newly created Settings records its own creation time here rather than zero. Deserialized
    ''' instances overwrite it with the stored value.
    ''' </summary>
    Private mLastCheckForNewVersion As Integer = UnixTimestamp(Date.Now)
    Private mHideDownloaded As Boolean = DEFAULT_HIDE_DOWNLOADED
    Private mShowStartupTips As Boolean = DEFAULT_SHOW_STARTUP_TIPS

    Public Property ShowStartupTips() As Boolean
        Get
            Return mShowStartupTips
        End Get
        Set(ByVal value As Boolean)
            ' Returning early on an unchanged value avoids a needless disk write.
            If mShowStartupTips = value Then Exit Property
            mShowStartupTips = value
            SaveToDisk()
        End Set
    End Property
    ''' <summary>
    ''' Stores the value only. It is not persisted until SaveToDisk runs for another reason.
    ''' </summary>
    Public Property HideDownloaded() As Boolean
        Get
            Return mHideDownloaded
        End Get
        Set(ByVal value As Boolean)
            mHideDownloaded = value
        End Set
    End Property
    Public Property LastCheckForNewVersion() As Integer
        Get
            Return mLastCheckForNewVersion
        End Get
        Set(ByVal value As Integer)
            mLastCheckForNewVersion = value
        End Set
    End Property
    Public Property AutoUpdate() As Boolean
        Get
            Return mAutoUpdate
        End Get
        Set(ByVal value As Boolean)
            mAutoUpdate = value
        End Set
    End Property
    Public Property ShowWarnings() As Boolean
        Get
            Return mShowWarnings
        End Get
        Set(ByVal value As Boolean)
            If Not mShowWarnings.Equals(value) Then
                mShowWarnings = value
                SaveToDisk()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check: any integer is accepted. The calendar event fires only when the value
    ''' differs, so setting the same number twice notifies once.
    ''' </summary>
    Public Property CalendarHorizontal() As Integer
        Get
            Return mCalendarHorizontal
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(mCalendarHorizontal) Then
                mCalendarHorizontal = value
                EventNotifier.getInstance.RaiseEventDrawCalendarSettingChanged()
            End If
        End Set
    End Property
    Public Property CalendarZoom() As Integer
        Get
            Return mCalendarZoom
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(mCalendarZoom) Then
                mCalendarZoom = value
                EventNotifier.getInstance.RaiseEventDrawCalendarSettingChanged()
            End If
        End Set
    End Property
    Public Property CalendarVertical() As Integer
        Get
            Return mCalendarVertical
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(mCalendarVertical) Then
                mCalendarVertical = value
                EventNotifier.getInstance.RaiseEventDrawCalendarSettingChanged()
            End If
        End Set
    End Property
    Public Property LastRandomizeTimestamp() As Integer
        Get
            Return mLastRandomizeTimestamp
        End Get
        Set(ByVal value As Integer)
            mLastRandomizeTimestamp = value
        End Set
    End Property

    Public Property DwnSeparateCategories() As Boolean
        Get
            Return mDwnSeparateCategories
        End Get
        Set(ByVal value As Boolean)
            mDwnSeparateCategories = value
        End Set
    End Property
    Public Property DwnDownloadAll() As Boolean
        Get
            Return mDwnDownloadAll
        End Get
        Set(ByVal value As Boolean)
            mDwnDownloadAll = value
        End Set
    End Property
    Public Property DrawCalendar() As Boolean
        Get
            Return mDrawCalendar
        End Get
        Set(ByVal value As Boolean)
            If Not mDrawCalendar.Equals(value) Then
                mDrawCalendar = value
                EventNotifier.getInstance.RaiseEventDrawCalendarSettingChanged()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The event carries the new mode, so handlers need not read the setting back.
    ''' </summary>
    Public Property PreviewSizeMode() As enumPreviewSizeMode
        Get
            Return mPreviewSizeMode
        End Get
        Set(ByVal value As enumPreviewSizeMode)
            If Not mPreviewSizeMode.Equals(value) Then
                mPreviewSizeMode = value
                EventNotifier.getInstance.RaiseEventPreviewSizeModeChanged(mPreviewSizeMode)
            End If
        End Set
    End Property
    Public Property CopyWallpaperOnAdd() As Boolean
        Get
            Return mCopyWallpaperOnAdd
        End Get
        Set(ByVal value As Boolean)
            mCopyWallpaperOnAdd = value
        End Set
    End Property
    Public Property LaunchOnBoot() As Boolean
        Get
            Return mLaunchOnBoot
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the other saving setters, this one writes to disk on every assignment, even
            ' when the value is unchanged.
            mLaunchOnBoot = value
            SaveToDisk()
        End Set
    End Property
    Public Property FileExistsRule() As enumFileExistsRule
        Get
            Return mFileExistsRule
        End Get
        Set(ByVal value As enumFileExistsRule)
            mFileExistsRule = value
        End Set
    End Property
    Public Property Username() As String
        Get
            Return mUsername
        End Get
        Set(ByVal value As String)
            mUsername = value
        End Set
    End Property
    Public Property Serial() As String
        Get
            Return mSerial
        End Get
        Set(ByVal value As String)
            mSerial = value
        End Set
    End Property

    Public Property WallpapersCheckedOnAdd() As Boolean
        Get
            Return mWallpapersCheckedOnAdd
        End Get
        Set(ByVal value As Boolean)
            ' Compares before assigning but raises no event and saves nothing.
            If Not mWallpapersCheckedOnAdd.Equals(value) Then
                mWallpapersCheckedOnAdd = value
            End If
        End Set
    End Property
    Public Property DefaultPosition() As Wallpaper.enumWallpaperPosition
        Get
            Return mPosition
        End Get
        Set(ByVal value As Wallpaper.enumWallpaperPosition)
            If Not mPosition.Equals(value) Then
                mPosition = value
            End If
        End Set
    End Property
    Public Property PauseRandomizing() As Boolean
        Get
            Return mPauseRandomizing
        End Get
        Set(ByVal value As Boolean)
            If Not mPauseRandomizing.Equals(value) Then
                mPauseRandomizing = value
                ' The event passes the new paused state to listeners.
                EventNotifier.getInstance.RaiseEventPauseRandomizerChanged(mPauseRandomizing)
            End If
        End Set
    End Property
    Public ReadOnly Property RandomizerIsEnabled() As Boolean
        Get
            ' True only when not paused and the type is Minutes. For example, PauseRandomizing
            ' False with AtStartup gives False, and True with Minutes also gives False.
            Return Not PauseRandomizing AndAlso RandomizeType.Equals(enumRandomize.Minutes)
        End Get
    End Property
    Public Property Seconds() As Integer
        Get
            Return mSeconds
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are dropped silently. Setting 0 keeps the previous interval and
            ' raises no event.
            If value >= 1 Then
                If Not mSeconds.Equals(value) Then
                    mSeconds = value
                    EventNotifier.getInstance.RaiseEventRandomizeIntervalChanged(mSeconds)
                End If
            End If
        End Set
    End Property
    Public Property RandomizeType() As enumRandomize
        Get
            Return mRandomizeType
        End Get
        Set(ByVal value As enumRandomize)
            If Not mRandomizeType.Equals(value) Then
                mRandomizeType = value
                ' Raised only on an actual change, and it carries the new type.
                EventNotifier.getInstance.RaiseEventRandomizeTypeChanged(mRandomizeType)
            End If
        End Set
    End Property
    Public Property LastFileName() As String
        Get
            Return mLastFileName
        End Get
        Set(ByVal value As String)
            ' Each change is saved immediately, so the stored file always holds the latest name
            ' assigned here.
            If Not mLastFileName.Equals(value) Then
                mLastFileName = value
                SaveToDisk()
            End If
        End Set
    End Property
    Public ReadOnly Property IsOpenedFile() As Boolean
        Get
            ' Any non-empty LastFileName counts as an opened file.
            Return Not LastFileName.Equals("")
        End Get
    End Property
    ''' <summary>
    ''' Private, so outside code obtains instances only through getInstance or the deserialization
    ''' constructor.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Sub SaveToDisk()
        ' The settings are written through a temporary name derived from CFG_PATH, with a backup
        ' name that is that temporary name plus "~".
        Dim tempfile As String = GetTempFileNameFor(CFG_PATH)
        Dim backup As String = tempfile + "~"
        ' If TrySerialize reports failure, the whole application exits, so any saving setter can
        ' end the program.
        If Not TrySerialize(tempfile, backup, CFG_PATH, Me) Then System.Windows.Forms.Application.Exit()
    End Sub
    ''' <summary>
    ''' Reads one entry per field, keyed by the field's own name. GetInt32, GetString and GetBoolean
    ''' throw when an entry is missing, so every key read here must exist in the stored data.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        'Deserialize
        MyBase.New()
        Me.mLastRandomizeTimestamp = info.GetInt32("mLastRandomizeTimestamp")
        Me.mLastCheckForNewVersion = info.GetInt32("mLastCheckForNewVersion")
        ' Enum fields come back as plain integers and are cast, matching the numbering rule noted
        ' on the enums.
        Me.mRandomizeType = CType(info.GetInt32("mRandomizeType"), enumRandomize)
        Me.mSeconds = info.GetInt32("mSeconds")
        Me.mLastFileName = info.GetString("mLastFileName")
        Me.mPauseRandomizing = info.GetBoolean("mPauseRandomizing")
        Me.mPosition = CType(info.GetInt32("mPosition"), Wallpaper.enumWallpaperPosition)
        Me.mWallpapersCheckedOnAdd = info.GetBoolean("mWallpapersCheckedOnAdd")
        Me.mUsername = info.GetString("mUsername")
        Me.mSerial = info.GetString("mSerial")
        Me.mLaunchOnBoot = info.GetBoolean("mLaunchOnBoot")
        Me.mCopyWallpaperOnAdd = info.GetBoolean("mCopyWallpaperOnAdd")
        Me.mDrawCalendar = info.GetBoolean("mDrawCalendar")
        Me.mDwnSeparateCategories = info.GetBoolean("mDwnSeparateCategories")
        Me.mDwnDownloadAll = info.GetBoolean("mDwnDownloadAll")
        Me.mCalendarVertical = info.GetInt32("mCalendarVertical")
        Me.mCalendarHorizontal = info.GetInt32("mCalendarHorizontal")
        Me.mCalendarZoom = info.GetInt32("mCalendarZoom")
        Me.mShowWarnings = info.GetBoolean("mShowWarnings")
        Me.mAutoUpdate = info.GetBoolean("mAutoUpdate")
        Me.mHideDownloaded = info.GetBoolean("mHideDownloaded")
        Me.mShowStartupTips = info.GetBoolean("mShowStartupTips")
    End Sub
End Class
