''' <summary>
''' Takes a user name and a registration code. A pair that ModShared.ChRegS accepts is stored in
''' the settings and the dialog returns OK; anything else gets a message and the dialog stays.
''' </summary>
Public Class DlgRegister

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim username As String = txtUsername.Text.Trim()
        Dim serial As String = txtSerial.Text.Trim()
        If username.Length = 0 OrElse serial.Length = 0 Then
            MessageBox.Show("Please enter your user name and registration code.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If Not ChRegS(username, serial) Then
            MessageBox.Show("Invalid Registration Code!", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim s As Settings = Settings.getInstance
        s.Username = username
        s.Serial = serial
        s.SaveToDisk()
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
