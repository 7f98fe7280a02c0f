''' <summary>
''' Jobs 14 and 15 against the vendor's stand-in (stubs/VendorServer), which each test starts on
''' the port of the http_proxy the run sets; with no server there, each job ends in its message.
''' </summary>
Public Class DownloadTests

    ''' <summary>
    ''' Starts the server process on the port named by http_proxy and blocks until it prints a line
    ''' beginning with "listening on". Dispose kills the process and waits for it to exit, so each
    ''' Using block owns exactly one running server.
    ''' </summary>
    Private Class VendorServer
        Implements IDisposable
        ''' <summary>
        ''' The server process. It is also added to Children, which lets it be found and killed if a
        ''' test ends without reaching Dispose.
        ''' </summary>
        Private p As Process
        ''' <summary>
        ''' Written by the output-reading callback on another thread and polled by WaitFor in the
        ''' constructor.
        ''' </summary>
        Private listening As Boolean = False

        Public Sub New(ByVal version As String)
            Dim stubs As String = Environment.GetEnvironmentVariable("STUBS")
            ' The port comes from the http_proxy variable, so the program's web requests reach
            ' this process. If the variable is unset or is not a URI, the constructor throws
            ' before any process starts.
            Dim port As Integer = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
            ' The arguments are the port, the version to report, the wallpapers folder and the
            ' installer path, all under STUBS. The paths are quoted so spaces in them survive.
            ' UseShellExecute must be False for standard output to be redirected.
            p = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}/VendorServer/bin/Debug/net48/VendorServer.exe"" {1} {2} ""{0}/VendorServer/wallpapers"" ""{0}/Installer/bin/Debug/net48/Installer.exe""", stubs, port, version)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Children.Add(p)
            ' e.Data is Nothing once the output stream ends, so it is checked before StartsWith.
            ' Asynchronous reading only begins at BeginOutputReadLine, so no line printed before
            ' this handler is attached is lost.
            AddHandler p.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith("listening on") Then listening = True
            p.BeginOutputReadLine()
            WaitFor(Function() listening, "the vendor's stand-in")
        End Sub

        ''' <summary>
        ''' Kill is followed by WaitForExit so the port is released before a later Using block
        ''' starts another server on it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            p.Kill()
            p.WaitForExit()
        End Sub
    End Class

    ''' <summary>
    ''' AllNodes flattens the tree, so categories and their wallpapers come out in tree order as one
    ''' comma-joined string, e.g. "Cities,Night,…".
    ''' </summary>
    Private Function Names(ByVal d As DlgDownload) As String
        Return String.Join(",", AllNodes(d.trvWallpaper.Nodes).Select(Function(n) n.Text))
    End Function

    ''' <summary>
    ''' First throws if no node has this text, and CType throws if the match is not a
    ''' DownloadWallpaper. Setting SelectedNode runs the dialog's selection handling, which fills in
    ''' the preview and the size boxes.
    ''' </summary>
    Private Function SelectWallpaper(ByVal d As DlgDownload, ByVal name As String) As DownloadWallpaper
        Dim w As DownloadWallpaper = CType(AllNodes(d.trvWallpaper.Nodes).First(Function(n) n.Text = name), DownloadWallpaper)
        d.trvWallpaper.SelectedNode = w
        Return w
    End Function

    <Test>
    Public Sub TheListIsFetchedAndShownWithPreviewsAndTheBestSize()
        Using server As New VendorServer("1.0.0.0")
            Dim f As FrmMain = Start()
            ' The handlers are queued before the menu click because the dialogs are modal:
            ' PerformClick only returns once they close. The list progress dialog is let through
            ' first, then the download dialog is handled.
            Dialogs.Expect(Passes(Of DlgDownloadList)(), Sub(g)
                                       Dim d As DlgDownload = CType(g, DlgDownload)
                                       Eq("Cities,Night,Nature,Forest,Sea,Waves", Names(d), "the stand-in's categories")
                                       Check(d.Visible AndAlso Not d.objInet.Visible, "the Inet control is not seen")
                                       SelectWallpaper(d, "Waves")
                                       Check(d.picPreview.Image IsNot Nothing, "preview downloaded")
                                       Dim sizes = d.pnlSizes.Controls.OfType(Of CheckBox)()
                                       ' The texts are compared verbatim. Each is right-aligned to
                                       ' nine characters, so "800x600" gets two leading spaces and
                                       ' "1024x768" one.
                                       Eq("  800x600, 1024x768,1280x1024", String.Join(",", sizes.Select(Function(c) c.Text)), "sizes")
                                       ' Single throws unless exactly one box is checked. Here
                                       ' that box must be the 1280x1024 one, which matches the
                                       ' screen.
                                       Eq("1280x1024", sizes.Single(Function(c) c.Checked).Text, "the size that fits the screen checked")
                                       ' Cancelling closes the dialog, which lets the PerformClick
                                       ' below return.
                                       d.btnCancel.PerformClick()
                                   End Sub)
            f.mnuDownload.PerformClick()
            ' Log(0) is the first dialog recorded, which proves the list was fetched before
            ' anything else was shown.
            Check(Dialogs.Log(0).StartsWith("Downloading Wallpaper List"), "the list fetched first")
            Check(IO.File.Exists(DLIST_FOLDER & "\" & DLIST_FILENAME), "list saved")
        End Using
        ' a list that holds any other type is refused, not built
        Dim cats As New DownloadCategories
        ' A Uri in Tag is a type the list loader must not accept.
        cats.Add(New DownloadCategory("Cities") With {.Tag = New Uri(ORDER_NOW_URL)})
        Dim ms As New IO.MemoryStream
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Serialize(ms, cats)
        ' The stream is rewound so LoadList reads from the first byte.
        ms.Position = 0
        Try
            Run(New DlgDownload(New List(Of String)), "LoadList", ms)
            ' This is reached only if LoadList returned normally. A plain Exception is not caught
            ' by the SerializationException clause below, so the test fails.
            Throw New Exception("a list holding a Uri was loaded")
        Catch ex As Runtime.Serialization.SerializationException
        End Try
    End Sub

    <Test>
    Public Sub HideDownloadedLeavesOutWallpapersAlreadyThere()
        ' A copy of the 800x600 Waves picture is placed under another name, so that with
        ' HideDownloaded on, the dialog drops Waves. Sea is then left empty and is dropped too,
        ' compared with the full list in the first test.
        IO.Directory.CreateDirectory(WALLPAPER_DIRECTORY)
        IO.File.Copy(Environment.GetEnvironmentVariable("STUBS") & "/VendorServer/wallpapers/Nature/Sea/Waves/waves_800x600.jpg", WALLPAPER_DIRECTORY & "\waves.jpg")
        Settings.getInstance.HideDownloaded = True
        Using server As New VendorServer("1.0.0.0")
            Dim f As FrmMain = Start()
            ' The queue order requires the indexing dialog to appear before the list progress
            ' dialog.
            Dialogs.Expect(Passes(Of DlgIndexFiles)(), Passes(Of DlgDownloadList)(), Sub(g)
                                               Eq("Cities,Night,Nature,Forest", Names(CType(g, DlgDownload)), "Waves and its empty category left out")
                                               CType(g, DlgDownload).btnCancel.PerformClick()
                                           End Sub)
            f.mnuDownload.PerformClick()
        End Using
    End Sub

    <Test>
    Public Sub DownloadAsksForSignInAndTheDownloadedFilesJoinTheList()
        Using server As New VendorServer("1.0.0.0")
            Dim f As FrmMain = Start()
            Dialogs.Expect(Passes(Of DlgDownloadList)(), Sub(g)
                                       Dim d As DlgDownload = CType(g, DlgDownload)
                                       Dim w As DownloadWallpaper = SelectWallpaper(d, "Night")
                                       w.Checked = True
                                       ' Queued inside the handler, before btnDownload is clicked,
                                       ' because the sign-in message is modal on top of the
                                       ' download dialog.
                                       Dialogs.Expect(Sub(m)
                                                          Eq("Sign-in refused", m.Text, "title")
                                                          Dim lbl As LinkLabel = CType(m, DlgServerMessage).lblMessage
                                                          Eq("Signing in is not available here. Order now", lbl.Text, "message")
                                                          ' The message's link target must be ORDER_NOW_URL,
                                                          ' taken from the link markup that CompileLinkLabel
                                                          ' turns into links.
                                                          Eq(ORDER_NOW_URL, lbl.Links(0).LinkData, "its link")
                                                          Find(Of Button)(m, "OK").PerformClick()
                                                      End Sub)
                                       d.btnDownload.PerformClick()
                                       ' behind the sign-in, with a session the test gives
                                       Dialogs.Expect(Passes(Of DlgDownloadProgress)())
                                       ' The progress dialog is built directly with the checked
                                       ' files and a session string, which skips the sign-in that
                                       ' was refused above. ShowDialog blocks until it finishes
                                       ' and must return OK.
                                       Eq(DialogResult.OK, New DlgDownloadProgress(w.GetCheckedFiles, "sid=test").ShowDialog(d), "downloaded")
                                       d.btnCancel.PerformClick()
                                   End Sub)
            f.mnuDownload.PerformClick()
            ' Node looks the file up in the main form's tree once the download dialog has closed.
            Dim added As Wallpaper = CType(Node(f, "night_1280x1024.jpg"), Wallpaper)
            Eq("Cities", added.Parent.Text, "under its category")
            Eq(WALLPAPER_DIRECTORY & "\night_1280x1024.jpg", added.Filename, "copied into Wallpapers\")
            ' Matching MD5 hashes show the copied file has the same bytes as the served one.
            Eq(CalculateFileMD5(Environment.GetEnvironmentVariable("STUBS") & "/VendorServer/wallpapers/Cities/Night/night_1280x1024.jpg"), CalculateFileMD5(added.Filename), "the file itself")
        End Using
    End Sub

    <Test>
    Public Sub CheckForNewVersionRunsTheInstallerOrSaysItIsTheLatest()
        Dim f As FrmMain = Start()
        Using server As New VendorServer("0.0.0.1")
            Dialogs.Expect(Says("latest version"))
            f.mnuCheckForNewVersion.PerformClick()
        End Using
        Using server As New VendorServer("99.0.0.0")
            ' The offer is answered Yes, then the new-version download dialog is let through.
            Dialogs.Expect(Says("A new version", "Yes"), Passes(Of DlgDownloadNewVersion)())
            f.mnuCheckForNewVersion.PerformClick()
            ' The installer is a separate process, so the test polls its log rather than waiting
            ' on the form.
            WaitFor(Function() StandInLog().Contains("installer stand-in ran"), "the installer")
            Check(f.IsDisposed OrElse Not f.Visible, "the program closed")
        End Using
    End Sub

    <Test>
    Public Sub WithNoServerEachJobEndsInItsMessage()
        Dim f As FrmMain = Start()
        Dialogs.Expect(Passes(Of DlgDownloadList)(), Says("Could not contact the server"))
        f.mnuDownload.PerformClick()
        ' A failed fetch must not leave a list file behind.
        Check(Not IO.File.Exists(DLIST_FOLDER & "\" & DLIST_FILENAME), "no list")
        ' With a list file present, the second attempt expects only the error message.
        IO.File.WriteAllText(DLIST_FOLDER & "\" & DLIST_FILENAME, "old list")
        Dialogs.Expect(Says("Could not contact the server"))
        f.mnuDownload.PerformClick()
        ' The version check has its own wording, "Could not connect".
        Dialogs.Expect(Says("Could not connect to server"))
        f.mnuCheckForNewVersion.PerformClick()
        Dialogs.Expect(Passes(Of DlgDownloadNewVersion)(), Says("Could not contact the server"))
        ' Shown on its own, the new-version download must end in Cancel after its error.
        Eq(DialogResult.Cancel, New DlgDownloadNewVersion().ShowDialog(f), "installer download")
    End Sub
End Class
