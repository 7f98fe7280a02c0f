' Stand-in for an outside open-image dialog (EternalDynamic.OpenImageDialog): it lets the user
' choose several image files with Mono's OpenFileDialog. It shows no preview, so it never raises
' NeedRepaintPreview.
Imports System.ComponentModel
Imports System.Drawing

Namespace EternalDynamic
    Public Class PreviewEventArgs
        Inherits EventArgs
        Public Property Path As String
        Public Property Preview As Image
    End Class

    Public Class OpenImageDialog
        Inherits Component

        Public Event NeedRepaintPreview(ByVal sender As Object, ByVal args As PreviewEventArgs)

        Public Property Filter As String = ""
        Public Property RestoreDirectory As Boolean
        Private mFileNames As String() = New String() {}

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property FileNames As String()
            Get
                Return mFileNames
            End Get
        End Property

        Public Function ShowDialog() As DialogResult
            Using dlg As New OpenFileDialog
                dlg.Multiselect = True
                dlg.Filter = Filter
                dlg.RestoreDirectory = RestoreDirectory
                Dim result As DialogResult = dlg.ShowDialog()
                If result = DialogResult.OK Then mFileNames = dlg.FileNames
                Return result
            End Using
        End Function
    End Class
End Namespace
