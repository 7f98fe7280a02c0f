Imports System.Reflection

''' <summary>
''' Starts the program's own form (My.Forms.FrmMain) as InitApplication does, its registration check
''' left out, and reaches its private members.
''' </summary>
Public Module App
    Private Const ANY As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Processes a test started, ended when the run ends.</summary>
    Public ReadOnly Children As New List(Of Process)

    ''' <summary>The program's folder: Application.StartupPath of this test program.</summary>
    Public ReadOnly Dir As String = Application.StartupPath

    ''' <summary>Closes every form and forgets the singletons and the files of the last test.</summary>
    Public Sub Reset()
        Dialogs.Clear()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf f Is IMessageFilter Then Application.RemoveMessageFilter(CType(f, IMessageFilter))
            f.Dispose()
        Next
        BrireRix.My.MyProject.Forms.FrmMain = Nothing
        ' a quit that Application.Exit posted ends this loop, not the next test's dialogs
        WaitFor(Function() True, "the message queue")
        Forget(GetType(Settings), GetType(ListManager), GetType(EventNotifier))
        For Each d As String In {WALLPAPER_DIRECTORY, LISTS_DIRECTORY, MY_TEMP_FOLDER}
            If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
        Next
        For Each f As String In IO.Directory.GetFiles(Dir, "*BrireRix.cfg*").Concat({CURRENT_WALLPAPER_PATH, Dir & "\" & DLIST_FILENAME, Dir & "\standin.log"})
            IO.File.Delete(f)
        Next
        Environment.SetEnvironmentVariable("STANDIN_LOG", Dir & "/standin.log")
    End Sub

    ''' <summary>Drops these singletons, so the next getInstance reads them from disk again.</summary>
    Public Sub Forget(ByVal ParamArray singletons() As System.Type)
        For Each t As System.Type In singletons
            t.GetField("mInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
    End Sub

    ''' <summary>What the stand-ins in stubs/ reported during this test.</summary>
    Public Function StandInLog() As String
        If Not IO.File.Exists(Dir & "/standin.log") Then Return ""
        Return IO.File.ReadAllText(Dir & "/standin.log")
    End Function

    ''' <summary>
    ''' InitApplication taken off Load and its steps done in its place, in Load, all but the
    ''' registration check; then the form is shown. Tips at start are turned off unless asked for.
    ''' </summary>
    Public Function Start(Optional ByVal systray As Boolean = False, Optional ByVal atBoot As Boolean = False, Optional ByVal tips As Boolean = False) As FrmMain
        Dim f As FrmMain = BrireRix.My.MyProject.Forms.FrmMain
        GetType(Form).GetEvent("Load").RemoveEventHandler(f, [Delegate].CreateDelegate(GetType(EventHandler), f, GetType(FrmMain).GetMethod("InitApplication", ANY)))
        AddHandler f.Load, Sub(sender, e) AfterTheCheck(f, systray, atBoot, tips)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>What InitApplication does after the registration check.</summary>
    Private Sub AfterTheCheck(ByVal f As FrmMain, ByVal systray As Boolean, ByVal atBoot As Boolean, ByVal tips As Boolean)
        IO.Directory.CreateDirectory(WALLPAPER_DIRECTORY)
        IO.Directory.CreateDirectory(LISTS_DIRECTORY)
        Check(CBool(Run(f, "ProcessTempFiles")), "ProcessTempFiles")
        Run(f, "ProcessParameters")
        Run(f, "RegisterBootStart")
        SetField(f, "startInSystray", systray)
        SetField(f, "atBootTime", atBoot)
        Dim s As Settings = Settings.getInstance
        SetField(f, "s", s)
        If s.Username.Length = 0 Then
            s.Username = "free"
            s.Serial = "D05830E38C70"
        End If
        If Not tips Then s.ShowStartupTips = False
        f.tsPause.Checked = s.PauseRandomizing
        f.ntfRandomizer.Text = f.Text
        SetField(f, "lm", ListManager.getInstance)
        If systray Then
            f.ShowInTaskbar = False
            f.WindowState = FormWindowState.Minimized
        End If
        Run(f, "setPreviewSizeMode")
        Check(CBool(Run(f, "LoadInitialList")), "LoadInitialList")
        Run(f, "FrmMain_ListChanged")
        SetField(f, "randomizeList", Run(f, "getAllWallpapers", True))
        Run(f, "SetRandomizeTimerInterval")
        s.LastRandomizeTimestamp = UnixTimestamp(Date.Now)
        f.tmrRandomize.Enabled = s.RandomizerIsEnabled
        f.grpWallpapers.AllowDrop = True
        Application.AddMessageFilter(f)
        If atBoot AndAlso Not s.PauseRandomizing AndAlso s.RandomizeType = Settings.enumRandomize.AtStartup Then Run(f, "randomizeNow")
    End Sub

    ''' <summary>Calls a member by name, private ones too; overloads are told apart by their count of arguments.</summary>
    Public Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethods(ANY).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, ANY).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, ANY).SetValue(target, value)
    End Sub

    ''' <summary>A small picture of one colour, saved where the test says.</summary>
    Public Function MakePicture(ByVal path As String, ByVal c As Color, Optional ByVal width As Integer = 64, Optional ByVal height As Integer = 48) As String
        Using b As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(c)
            End Using
            b.Save(IO.Path.GetFullPath(path), Imaging.ImageFormat.Jpeg)
        End Using
        Return path
    End Function

    ''' <summary>Runs xdotool: real key presses and clicks through the X server, so ModifierKeys is real too.</summary>
    Public Sub Xdotool(ByVal args As String)
        Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>Presses key in the active form while the modifiers ("ctrl+alt", or "") are held, until done.</summary>
    Public Sub Keys(ByVal f As Form, ByVal modifiers As String, ByVal key As String, ByVal done As Func(Of Boolean), ByVal what As String)
        f.Activate()
        WaitFor(Function() Form.ActiveForm Is f, "the window active")
        If modifiers <> "" Then Xdotool("keydown " & modifiers)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(300)
        WaitFor(Function() DateTime.Now > until, "the modifiers")
        Xdotool("key " & key)
        Try
            WaitFor(done, what)
        Finally
            If modifiers <> "" Then Xdotool("keyup " & modifiers)
        End Try
    End Sub

    ''' <summary>The middle of a node's text, in screen coordinates.</summary>
    Public Function ScreenPoint(ByVal n As TreeNode) As Point
        Return n.TreeView.PointToScreen(New Point(n.Bounds.X + n.Bounds.Width \ 2, n.Bounds.Y + n.Bounds.Height \ 2))
    End Function

    ''' <summary>A real click on the middle of a node's text.</summary>
    Public Sub ClickNode(ByVal n As TreeNode)
        Dim p As Point = ScreenPoint(n)
        Xdotool(String.Format("mousemove {0} {1} click 1", p.X, p.Y))
    End Sub

    ''' <summary>The tree node with this text, searched depth first.</summary>
    Public Function Node(ByVal f As FrmMain, ByVal text As String) As TreeNode
        Return AllNodes(f.trvWallpaper.Nodes).First(Function(n) n.Text = text)
    End Function

    Public Function AllNodes(ByVal nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim all As New List(Of TreeNode)
        For Each n As TreeNode In nodes
            all.Add(n)
            all.AddRange(AllNodes(n.Nodes))
        Next
        Return all
    End Function
End Module
