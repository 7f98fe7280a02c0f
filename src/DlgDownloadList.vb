''' <summary>
''' Downloads the wallpaper list and saves it as DLIST_FOLDER\DLIST_FILENAME; OK when saved.
''' </summary>
Public Class DlgDownloadList

    Private cancelled As Boolean = False

    Private Sub DlgDownloadList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblStatus.Text = "Downloading the wallpaper list..."
        DialogResult = DownloadToFile(DLIST_URL, DLIST_FOLDER & "\" & DLIST_FILENAME, pbDownload, Function() cancelled)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        cancelled = True
    End Sub

End Class
