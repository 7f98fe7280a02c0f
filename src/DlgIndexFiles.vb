' Computes an MD5 value for every file in the wallpaper folder the first time the form is shown,
' then closes with OK. A Cancel click stops early, and MD5List keeps the hashes gathered so far.
Imports System.IO

Public Class DlgIndexFiles

    Private lstMD5 As New List(Of String)

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Cancel_Button.Enabled = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub DlgIndexFiles_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so this flag limits hashing to the
        ' first time.
        Static firstActivation As Boolean = True
        If Not firstActivation Then
            Return
        End If
        firstActivation = False

        Dim filesList() As String = Directory.GetFiles(ModShared.WALLPAPER_DIRECTORY)

        For Each ff As String In filesList
            Me.lstMD5.Add(ModShared.CalculateFileMD5(ff))
            Application.DoEvents()
            If Me.DialogResult = DialogResult.Cancel Then
                Return
            End If
        Next

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Public ReadOnly Property MD5List() As List(Of String)
        Get
            Return Me.lstMD5
        End Get
    End Property

End Class
