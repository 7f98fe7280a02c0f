''' <summary>
''' Downloads the checked files with the session added to their URLs. Each one is saved under its
''' own name in the temporary folder and handed to FrmMain.AddDownloadedFile, then to the owning
''' DlgDownload.
''' </summary>
Public Class DlgDownloadProgress

    Private cancelled As Boolean = False
    Private mFiles As List(Of DownloadFile)
    Private mSID As String

    Public Sub New(ByVal files As List(Of DownloadFile), ByVal SID As String)
        InitializeComponent()
        mFiles = files
        mSID = SID
    End Sub

    Private Sub DlgDownloadProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        For i As Integer = 0 To mFiles.Count - 1
            Dim f As DownloadFile = mFiles(i)
            Dim tmpFile As String = MY_TEMP_FOLDER & "\" & f.FileName
            lblStatus.Text = "Downloading " & f.FileName & " (" & (i + 1) & " of " & mFiles.Count & ")"
            If DownloadToFile(f.URL & "&" & mSID, tmpFile, pbDownload, Function() cancelled) = Windows.Forms.DialogResult.Cancel Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
            FrmMain.AddDownloadedFile(f, tmpFile)
            CType(Owner, DlgDownload).DownloadedFile(f)
        Next
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        cancelled = True
    End Sub

End Class
