Imports System.Windows.Forms
Imports Microsoft.Win32
Imports EternalDynamic
Imports System.Threading
Imports System.Web.HttpUtility

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' This is the SystemParametersInfo action that sets the desktop wallpaper. lpvParam carries
    ''' the image path and uParam is unused, so it is 0.
    ''' </summary>
    Private Const SPI_SETDESKWALLPAPER As Int32 = &H14
    ''' <summary>
    ''' This flag writes the new wallpaper to the user profile, so it is kept after logoff.
    ''' </summary>
    Private Const SPIF_UPDATEINIFILE As Int32 = &H1
    ''' <summary>
    ''' This flag broadcasts the setting change, so the desktop redraws straight away. Passed
    ''' together with SPIF_UPDATEINIFILE, fuWinIni is 3.
    ''' </summary>
    Private Const SPIF_SENDWININICHANGE As Int32 = &H2
    ''' <summary>
    ''' The "A" entry point takes the path as an ANSI string. The call returns nonzero on success
    ''' and zero on failure.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Int32, ByVal uParam As Int32, ByVal lpvParam As String, ByVal fuWinIni As Int32) As Int32

    'used during dragging
    Private Declare Function ScreenToClient Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Private currentImagePixelFormat As System.Drawing.Imaging.PixelFormat
    Private currentImageSize As Size

    Private WithEvents en As EventNotifier = EventNotifier.getInstance

#Region "Local Variables"

    Private s As Settings = Nothing

    'holds the entire data structure for the wallpaper lists
    Private lm As ListManager
    ''' <summary>
    ''' This starts False, so a fresh form reports nothing unsaved until an edit marks the list
    ''' dirty.
    ''' </summary>
    Private dirty As Boolean = False

    'the last wallpaper that was set
    Private lastWallpaper As Wallpaper = Nothing

    Private cats As Categories
    Private randomizeList As Wallpapers

    'one deselect after this treeview property changes has to happen
    Private dontUnselect As Boolean = False

    'until what form state was active before the form was minimised to systray
    Private windowStateBeforeSystray As FormWindowState = FormWindowState.Normal

    'at what time was the list saved last?
    Private lastSaveTime As Integer

    'are we in application startup process ? 
    Private atBootTime As Boolean = False

    'should we start in system tray ?
    Private startInSystray As Boolean = False

#End Region

    ''' <summary>
    ''' Registers the boot start: the Run value starts LAUNCH_PATH with -atboottime, and
    ''' InitApplication then decides with LaunchOnBoot whether a boot start goes on.
    ''' </summary>
    Private Sub RegisterBootStart()
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").SetValue(REGISTER_RUN_VALUE_NAME, """" & LAUNCH_PATH & """ -atboottime")
    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls declared below stay Nothing until InitializeComponent has run, so no control may be
    ''' used before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. On the finalizer path, when
        ' disposing is False, other objects may already be finalized and are not touched.
        If disposing Then
            ' components stays Nothing when the designer created no container-owned components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call always runs, whatever disposing is, so the window handle and the base
        ' form's resources are released on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlbLists As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbDownload As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbTabs As System.Windows.Forms.ToolBar
    Friend WithEvents grpToolbar As System.Windows.Forms.GroupBox
    Friend WithEvents pnlWallpapers As System.Windows.Forms.Panel
    Friend WithEvents pnlWallpapersLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlWallpapersRight As System.Windows.Forms.Panel
    Friend WithEvents grpWallpapers As System.Windows.Forms.GroupBox
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents grpWallpapersActions As System.Windows.Forms.GroupBox
    Friend WithEvents tlbSettings As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRemoveFile As System.Windows.Forms.Button
    Friend WithEvents btnAddFile As System.Windows.Forms.Button
    Friend WithEvents btnSetAsBackground As System.Windows.Forms.Button

#End Region


End Class
