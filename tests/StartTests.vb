''' <summary>Job 1 (start) and job 2 (the first list).</summary>
Public Class StartTests

    <Test>
    Public Sub TheShippedFreeSerialIsRefused()
        ' The test depends on ChRegSStartUp rejecting the user "free" with this serial, so the
        ' start-up below must reach the invalid-code message.
        Check(Not ChRegSStartUp("free", "D05830E38C70"), "the shipped serial passes ChRegSStartUp")
        Dim f As FrmMain = BrireRix.My.MyProject.Forms.FrmMain
        ' The reply to the message is queued before InitApplication runs, because the message box
        ' is shown during that call.
        Dialogs.Expect(Says("Invalid Registration Code!"))
        Run(f, "InitApplication", f, EventArgs.Empty)
        Check(IO.Directory.Exists(WALLPAPER_DIRECTORY) AndAlso IO.Directory.Exists(LISTS_DIRECTORY), "Wallpapers\ and Lists\ made")
        Check(f.IsDisposed, "the form is closed")
        ' An empty Lists folder shows that the registration check stopped start-up after the
        ' folders were made but before any list was created or loaded.
        Check(IO.Directory.GetFiles(LISTS_DIRECTORY).Length = 0, "no list loaded behind the check")
        ' The quoted launch path followed by -atboottime under the current user's Run key makes
        ' Windows start the program at logon with that switch.
        Eq("""" & LAUNCH_PATH & """ -atboottime", My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue(REGISTER_RUN_VALUE_NAME), "Run value")
    End Sub

    <Test>
    Public Sub FirstStartGivesTheDefaultListWithTheExamples()
        Dim f As FrmMain = Start()
        Eq("Default", Settings.getInstance.LastFileName, "current list")
        Dim cat As TreeNode = f.trvWallpaper.Nodes(0)
        Eq("Example Wallpapers", cat.Text, "category")
        Eq(5, cat.Nodes.Count, "examples")
        For i As Integer = 1 To 5
            Check(IO.File.Exists(WALLPAPER_DIRECTORY & "\example" & i & ".jpg"), "example" & i & " copied")
            ' Node i - 1 holds file i, so node 0 is example1.jpg and node 4 is example5.jpg, each
            ' pointing at its copy in the Wallpapers folder.
            Eq(WALLPAPER_DIRECTORY & "\example" & i & ".jpg", CType(cat.Nodes(i - 1), Wallpaper).Filename, "file of example" & i)
        Next
        Check(IO.File.Exists(LISTS_DIRECTORY & "\Default"), "list saved")
    End Sub
End Class
