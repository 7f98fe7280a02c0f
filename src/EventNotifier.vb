''' <summary>
''' Holds one shared EventNotifier so parts of the program can announce changes without referencing
''' each other: wallpaper colour, position and name, category names, randomizer pause, interval and
''' type, preview size mode, list renames and the calendar setting. Visual Basic events can only be
''' raised inside the class that declares them. Each event therefore has a public RaiseEvent method
''' that other code calls, and listeners attach handlers to the instance returned by getInstance.
''' </summary>
Public Class EventNotifier

    ''' <summary>
    ''' Because the constructor is private, getInstance is the only way to get an instance, so the
    ''' code that raises events and the code that listens share one object.
    ''' </summary>
    Private Sub New() 'Singleton
    End Sub

    Private Shared mInstance As EventNotifier
    Public Shared ReadOnly Property getInstance As EventNotifier
        Get
            ' The instance is created on first access, and every later call returns that same
            ' object.
            If mInstance Is Nothing Then
                mInstance = New EventNotifier
            End If
            Return mInstance
        End Get
    End Property

    Public Event WallpaperBackColorChanged(ByVal w As Wallpaper)
    Public Event WallpaperPositionChanged(ByVal w As Wallpaper)
    Public Event WallpaperNameChanged(ByVal w As Wallpaper)
    Public Event CategoryNameChanged(ByVal c As Category)
    Public Event PauseRandomizerChanged(ByVal paused As Boolean)
    Public Event RandomizeIntervalChanged(ByVal seconds As Integer)
    Public Event RandomizeTypeChanged(ByVal rType As Settings.enumRandomize)
    Public Event PreviewSizeModeChanged(ByVal previewSizeMode As Settings.enumPreviewSizeMode)
    Public Event ListIsRenamed(ByVal oldname As String, ByVal newname As String)
    Public Event DrawCalendarSettingChanged()

    ''' <summary>
    ''' Handlers run synchronously, in the order they were attached, before this method returns; if
    ''' no handler is attached, RaiseEvent does nothing.
    ''' </summary>
    Public Sub RaiseEventWallpaperBackColorChanged(ByVal w As Wallpaper)
        RaiseEvent WallpaperBackColorChanged(w)
    End Sub

    Public Sub RaiseEventWallpaperPositionChanged(ByVal w As Wallpaper)
        RaiseEvent WallpaperPositionChanged(w)
    End Sub

    Public Sub RaiseEventWallpaperNameChanged(ByVal w As Wallpaper)
        RaiseEvent WallpaperNameChanged(w)
    End Sub

    Public Sub RaiseEventCategoryNameChanged(ByVal c As Category)
        RaiseEvent CategoryNameChanged(c)
    End Sub


    Public Sub RaiseEventPauseRandomizerChanged(ByVal paused As Boolean)
        RaiseEvent PauseRandomizerChanged(paused)
    End Sub

    Public Sub RaiseEventRandomizeIntervalChanged(ByVal seconds As Integer)
        RaiseEvent RandomizeIntervalChanged(seconds)
    End Sub

    Public Sub RaiseEventRandomizeTypeChanged(ByVal rType As Settings.enumRandomize)
        RaiseEvent RandomizeTypeChanged(rType)
    End Sub

    Public Sub RaiseEventPreviewSizeModeChanged(ByVal previewSizeMode As Settings.enumPreviewSizeMode)
        RaiseEvent PreviewSizeModeChanged(previewSizeMode)
    End Sub

    Public Sub RaiseEventListIsRenamed(ByVal oldname As String, ByVal newname As String)
        RaiseEvent ListIsRenamed(oldname, newname)
    End Sub

    Public Sub RaiseEventDrawCalendarSettingChanged()
        RaiseEvent DrawCalendarSettingChanged()
    End Sub

End Class
