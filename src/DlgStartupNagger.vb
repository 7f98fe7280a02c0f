''' <summary>
''' Shows a trial reminder at startup: a countdown before OK becomes clickable, an expired notice,
''' or a rejection when the clock seems set back. Load compares now with the shared LastStartupTime
''' and FirstStartupTime, records this start and picks the path. The caller receives DialogResult No
''' after a clock rollback or an unregistered expiry. Closing stays blocked until OK or a successful
''' registration sets allowClose.
''' </summary>
Public Class DlgStartupNagger
    ''' <summary>
    ''' Read by the Closing handler; while False, the title-bar close button does nothing.
    ''' </summary>
    Dim allowClose As Boolean = False
    Dim waitSeconds As Integer = 5
    Dim hasRegistered As Boolean = False

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        allowClose = True
        Close()
    End Sub

    Private Sub DlgStartupNagger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        OK_Button.Enabled = False
        ' A recorded start later than now means the clock moved backwards; the dialog closes with
        ' No and stores no new time.
        If LastStartupTime > UnixTimestamp(Date.Now) Then
            MessageBox.Show("System clock has been set back!", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.No
            allowClose = True
            Close()
        Else
            Dim FirstStartupTime As Integer = Global.BrireRix.FirstStartupTime
            ' Zero means no first start was stored yet, so this launch begins the trial.
            If FirstStartupTime = 0 Then
                FirstStartupTime = UnixTimestamp(Date.Now)
                Global.BrireRix.FirstStartupTime = FirstStartupTime
            End If
            LastStartupTime = UnixTimestamp(Date.Now)
            Dim SecondsSinceStart As Integer = UnixTimestamp(Date.Now) - FirstStartupTime
            ' 2,592,000 seconds gives 30 days at first launch; 86,399 seconds left gives
            ' Ceiling(0.99999) = 1, so a partial day counts as whole.
            Dim SecondsLeft As Integer = 2592000 - SecondsSinceStart
            Dim DaysLeft As Integer = Math.Ceiling(SecondsLeft / (24 * 60 * 60))
            ' More than a day past the end, the ceiling goes negative, so it is clamped.
            If DaysLeft < 0 Then
                DaysLeft = 0
            End If
            Me.lblDaysLeft.Text = Replace(lblDaysLeft.Text, "#days#", DaysLeft)
            If DaysLeft > 0 Then
                Me.OK_Button.Text = "OK" & " (" & waitSeconds & ")"
                tmrNAG.Enabled = True
            Else
                Me.lblDaysLeft.Text = "Your Trial Period Has Expired!"
                Me.lblDaysLeft.ForeColor = Color.Red
                Me.OK_Button.Text = "Exit"
                Me.OK_Button.Enabled = True
                ' Swapping handlers lets Exit and the close box actually close the form.
                RemoveHandler Me.Closing, AddressOf DlgStartupNagger_Closing
                AddHandler Me.Closing, AddressOf DlgStartupNagger_Closing_Expired
            End If
        End If
    End Sub

    Private Sub DlgStartupNagger_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = Not allowClose
    End Sub

    Private Sub DlgStartupNagger_Closing_Expired(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Not hasRegistered Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

    Private Sub tmrNAG_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrNAG.Tick
        ' Static keeps the count between ticks; with 5 the button shows 4, 3, 2, 1, then plain OK.
        Static counter As Integer = waitSeconds
        counter -= 1
        If counter > 0 Then
            OK_Button.Text = "OK" & " (" & counter & ")"
        Else
            tmrNAG.Enabled = False
            OK_Button.Text = "OK"
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim dlgr As New DlgRegister
        If dlgr.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            allowClose = True
            hasRegistered = True
            Me.Close()
        End If
    End Sub

    Private Sub btnOrderNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderNow.Click
        System.Diagnostics.Process.Start(ORDER_NOW_URL)
    End Sub
End Class
