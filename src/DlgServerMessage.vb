''' <summary>
''' Shows a message from the server; its [url href="..."]...[/url] tags become links that open in
''' the browser.
''' </summary>
Public Class DlgServerMessage

    Public Sub New(ByVal title As String, ByVal message As String)
        InitializeComponent()
        Text = title
        CompileLinkLabel(lblMessage, message)
    End Sub

    Private Sub lblMessage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMessage.LinkClicked
        Process.Start(New ProcessStartInfo(e.Link.LinkData.ToString))
    End Sub

End Class
