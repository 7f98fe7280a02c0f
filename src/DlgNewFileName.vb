Imports System.IO

''' <summary>
''' Asks for a file name in a directory. OK refuses an empty name, a character a file name can't
''' hold or invalidChars lists, a name invalidNames lists and, when checkExists is set, a name
''' already taken in the directory; the dialog then stays open.
''' </summary>
Public Class DlgNewFileName

    ''' <summary>
    ''' Characters no file name may hold on Windows, where the code joins paths with "\".
    ''' </summary>
    Private Const INVALID_FILE_NAME_CHARS As String = "\/:*?""<>|"

    Private mFileName As String = ""
    Private mDirectory As String
    Private mExtension As String
    Private mInvalidChars As ArrayList
    Private mInvalidNames As ArrayList
    Private mCheckExists As Boolean

    ''' <summary>
    ''' The chosen name without the directory, with the extension added when it was typed
    ''' without it.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return mFileName
        End Get
    End Property

    ''' <param name="invalidChars">Characters refused besides those no file name can hold, or Nothing</param>
    ''' <param name="invalidNames">Names refused, or Nothing</param>
    Public Sub New(ByVal fileName As String, ByVal directory As String, ByVal extension As String, ByVal invalidChars As ArrayList, ByVal invalidNames As ArrayList, ByVal checkExists As Boolean)
        InitializeComponent()
        mDirectory = directory
        mExtension = extension
        mInvalidChars = If(invalidChars, New ArrayList)
        mInvalidNames = If(invalidNames, New ArrayList)
        mCheckExists = checkExists
        txtFileName.Text = Path.GetFileName(fileName)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim name As String = txtFileName.Text.Trim()
        If name.Length = 0 Then
            MessageBox.Show("Please enter a name.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        For Each c As Char In name
            If INVALID_FILE_NAME_CHARS.IndexOf(c) >= 0 OrElse Array.IndexOf(Path.GetInvalidFileNameChars(), c) >= 0 OrElse mInvalidChars.Contains(c) Then
                MessageBox.Show("A name can't contain the character """ & c & """.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next
        If Not name.EndsWith(mExtension, StringComparison.OrdinalIgnoreCase) Then name &= mExtension
        If mInvalidNames.Contains(name) Then
            MessageBox.Show("The name """ & name & """ can't be used.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If mCheckExists AndAlso File.Exists(mDirectory & "\" & name) Then
            MessageBox.Show("The name """ & name & """ is already taken.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        mFileName = name
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
