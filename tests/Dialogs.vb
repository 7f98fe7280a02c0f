''' <summary>
''' Answers the modal dialogs and message boxes a test expects, in order, from a timer that ticks
''' inside their modal loops. A dialog nobody expected is recorded, closed, and fails the test.
''' </summary>
Public Module Dialogs
    Private ReadOnly handlers As New Queue(Of Action(Of Form))
    Private ReadOnly seen As New List(Of Form)
    ''' <summary>
    ''' Every dialog answered stays reachable: Mono's Form finalizer detaches the form from its
    ''' owner and lays the owner out, which crashes once the owner's fonts are finalized.
    ''' </summary>
    Private ReadOnly kept As New List(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}
    Private unexpected As String = Nothing

    ''' <summary>"title|text" of every dialog answered, newest last.</summary>
    Public ReadOnly Log As New List(Of String)

    Private ReadOnly passing As New Dictionary(Of Action(Of Form), System.Type)

    ''' <summary>
    ''' Lets a dialog of this type that closes by itself (a download) run; one that came and went
    ''' between two ticks is passed over.
    ''' </summary>
    Public Function Passes(Of T As Form)() As Action(Of Form)
        Dim a As Action(Of Form) = Sub(f)
                                   End Sub
        passing(a) = GetType(T)
        Return a
    End Function

    Public Sub Expect(ByVal ParamArray answers() As Action(Of Form))
        For Each a As Action(Of Form) In answers
            handlers.Enqueue(a)
        Next
        timer.Start()
    End Sub

    Public Sub Clear()
        handlers.Clear()
        seen.Clear()
        Log.Clear()
        unexpected = Nothing
        timer.Start()
    End Sub

    Public Function Problem() As String
        Return unexpected
    End Function

    Public Sub CheckDone()
        If unexpected IsNot Nothing Then Throw New Exception("unexpected dialog: " & unexpected)
        If handlers.Any(Function(h) Not passing.ContainsKey(h)) Then Throw New Exception("expected dialog(s) never came")
    End Sub

    ''' <summary>The text a message box shows, or a form's title.</summary>
    Public Function TextOf(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return f.Text
    End Function

    Public Function Describe() As String
        Return String.Join("; ", Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.GetType().Name & " " & f.Text & "|" & TextOf(f)))
    End Function

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        seen.RemoveAll(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso f.Modal AndAlso Not seen.Contains(f) Then
                seen.Add(f)
                kept.Add(f)
                Log.Add(f.Text & "|" & TextOf(f))
                Do While handlers.Count > 0 AndAlso passing.ContainsKey(handlers.Peek()) AndAlso passing(handlers.Peek()) IsNot f.GetType()
                    handlers.Dequeue()
                Loop
                If handlers.Count = 0 Then
                    If unexpected Is Nothing Then unexpected = f.GetType().Name & " " & f.Text & "|" & TextOf(f)
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Else
                    Dim h As Action(Of Form) = handlers.Dequeue()
                    f.BeginInvoke(New MethodInvoker(Sub()
                                                        Try
                                                            h(f)
                                                            ' a dialog that stays open (a refused entry) is answered again
                                                            If f.DialogResult = DialogResult.None AndAlso Not passing.ContainsKey(h) Then seen.Remove(f)
                                                        Catch ex As Exception
                                                            unexpected = "answering " & f.Text & ": " & ex.ToString()
                                                        End Try
                                                    End Sub))
                End If
                Exit Sub
            End If
        Next
    End Sub

    Public Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal text As String = Nothing) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (text Is Nothing OrElse c.Text.Replace("&", "") = text) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the button with this caption.</summary>
    Public Function Press(ByVal caption As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, caption).PerformClick()
    End Function

    ''' <summary>Types the text in the dialog's first text box, then clicks the button.</summary>
    Public Function Enter(ByVal text As String, Optional ByVal caption As String = "OK") As Action(Of Form)
        Return Sub(f)
                   Find(Of TextBox)(f).Text = text
                   Find(Of Button)(f, caption).PerformClick()
               End Sub
    End Function

    ''' <summary>Chooses these files in Mono's file dialog and clicks Open.</summary>
    Public Function Choose(ByVal ParamArray paths() As String) As Action(Of Form)
        Return Sub(f)
                   Dim names As String = String.Join(" ", paths.Select(Function(p) """" & IO.Path.GetFullPath(p) & """"))
                   If paths.Length = 1 Then names = IO.Path.GetFullPath(paths(0))
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = names
                   Find(Of Button)(f, "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>Checks the dialog's message, then clicks the button.</summary>
    Public Function Says(ByVal part As String, Optional ByVal caption As String = "OK") As Action(Of Form)
        Return Sub(f)
                   If Not TextOf(f).Contains(part) AndAlso unexpected Is Nothing Then unexpected = "wanted """ & part & """, got " & f.Text & "|" & TextOf(f)
                   Find(Of Button)(f, caption).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Runs a message loop (message filters and posted events included, which Mono's DoEvents
    ''' leaves out) until the condition holds, or fails after the time given.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String, Optional ByVal seconds As Integer = 20)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Dim ctx As New ApplicationContext
        Dim poll As New Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  If condition() OrElse DateTime.Now > until Then ctx.ExitThread()
                              End Sub
        poll.Start()
        ' a quit posted by Application.Exit ends a loop early: run another
        Do
            Application.Run(ctx)
        Loop Until condition() OrElse DateTime.Now > until
        poll.Dispose()
        If Not condition() Then Throw New Exception("timed out waiting for " & what & "; open forms: " & Describe())
    End Sub
End Module
