Imports System.Reflection
Imports System.Threading

''' <summary>Marks a test: a public Sub of a public class in this assembly.</summary>
<AttributeUsage(AttributeTargets.Method)>
Public Class TestAttribute
    Inherits Attribute
End Class

''' <summary>
''' Runs every test (or those whose "Class.Method" name holds one of the arguments) on this STA
''' thread, each from a clean start, and ends with "N passed, N failed".
''' </summary>
Public Module Runner
    Private Const TEST_SECONDS As Integer = 60
    Private passed As Integer = 0
    Private failed As Integer = 0
    Private current As String = ""
    Private started As DateTime

    <STAThread>
    Public Sub Main(ByVal args As String())
        Dim watchdog As New Thread(AddressOf Watch)
        watchdog.IsBackground = True
        watchdog.Start()
        For Each t As Type In GetType(Runner).Assembly.GetTypes().OrderBy(Function(x) x.Name)
            For Each m As MethodInfo In t.GetMethods().Where(Function(x) x.IsDefined(GetType(TestAttribute), False))
                Dim name As String = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) name.Contains(a)) Then Continue For
                current = name
                started = DateTime.Now
                Try
                    App.Reset()
                    m.Invoke(Activator.CreateInstance(t), Nothing)
                    Dialogs.CheckDone()
                    passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As Exception
                    failed += 1
                    Console.WriteLine("FAIL " & name & ": " & If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex).ToString())
                End Try
            Next
        Next
        App.Reset()
        Finish()
    End Sub

    Private Declare Sub ExitNow Lib "libc" Alias "_exit" (ByVal status As Integer)

    Private Sub Finish()
        For Each p As Process In App.Children.Where(Function(x) Not x.HasExited)
            p.Kill()
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Console.Out.Flush()
        ' _exit skips the finalizers, which on Mono lay out forms whose fonts are already gone
        ExitNow(If(failed = 0, 0, 1))
    End Sub

    ''' <summary>A test that hangs (a dialog nobody answers) ends the run instead of CI.</summary>
    Private Sub Watch()
        Do
            Thread.Sleep(1000)
            If current <> "" AndAlso (DateTime.Now - started).TotalSeconds > TEST_SECONDS Then
                failed += 1
                Console.WriteLine("FAIL " & current & ": no end after " & TEST_SECONDS & " s; open forms: " & Dialogs.Describe() & "; " & Dialogs.Problem())
                Finish()
            End If
        Loop
    End Sub

    Public Sub Check(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception("check failed: " & what)
    End Sub

    Public Sub Eq(ByVal expected As Object, ByVal actual As Object, ByVal what As String)
        If Not Object.Equals(expected, actual) Then Throw New Exception(String.Format("{0}: expected <{1}> but was <{2}>", what, expected, actual))
    End Sub
End Module
