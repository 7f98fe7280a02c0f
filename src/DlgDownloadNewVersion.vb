''' <summary>
''' Downloads the installer of the new version into NEW_VERSION_TEMP_LOCATION; OK when saved.
''' </summary>
Public Class DlgDownloadNewVersion

    Private cancelled As Boolean = False

    Private Sub DlgDownloadNewVersion_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblStatus.Text = "Downloading the new version..."
        DialogResult = DownloadToFile(DOWNLOAD_NEW_VERSION_URL, NEW_VERSION_TEMP_LOCATION, pbDownload, Function() cancelled)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        cancelled = True
    End Sub

End Class
