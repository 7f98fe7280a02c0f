' Message dialog whose OK button closes it. On load, the link label's entire text becomes a single
' link to ORDER_NOW_URL, and clicking it starts a process with that address.
Imports System.Windows.Forms
Imports System.Diagnostics

Public Class DlgNagMessage

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub linkOrderNow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkOrderNow.LinkClicked
        Process.Start(New ProcessStartInfo(e.Link.LinkData.ToString()))
    End Sub

    Private Sub DlgNagMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first prevents duplicate links if the form is loaded again.
        linkOrderNow.Links.Clear()
        linkOrderNow.Links.Add(0, linkOrderNow.Text.Length, ORDER_NOW_URL)
    End Sub
End Class
