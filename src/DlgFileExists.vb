' Modal dialog shown when a file already exists. It previews the existing and incoming images side
' by side, and each button stores a chosen action, plus a new name for rename, in fields the
' caller reads through Result and RenameTo after closing. The constructor loads both previews
' through loadImage, which falls back to a text message sized by GetFontSize when an image can't
' be loaded. Each button that closes the dialog first calls DisposeImages to free both previews.
Option Strict On
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing

Public Class DlgFileExists

    ''' <summary>
    ''' Values start at 1, so zero is not a member of this enum.
    ''' </summary>
    Public Enum EnumFileExistsAction
        Skip = 1
        Overwrite
        Rename
        AutoRename
        AutoOverwrite
        AutoSkip
    End Enum

    ''' <summary>
    ''' Skip is the default, so a dialog closed without pressing any button reports Skip.
    ''' </summary>
    Private mResult As EnumFileExistsAction = EnumFileExistsAction.Skip
    ''' <summary>
    ''' Holds the existing file's name from the constructor and is replaced only when the rename
    ''' dialog returns OK.
    ''' </summary>
    Private mRenameTo As String = ""
    Private mFilename As String = ""
    Private mOldFile As String = ""
    Private mNewFile As String = ""
    Private mOldFolder As String = ""


    Public ReadOnly Property Result() As EnumFileExistsAction
        Get
            Return Me.mResult
        End Get
    End Property

    Public ReadOnly Property RenameTo() As String
        Get
            Return Me.mRenameTo
        End Get
    End Property


    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only oldFile feeds the title, the default rename name and the folder. newFile is used just
    ''' for its preview.
    ''' </summary>
    Public Sub New(ByVal oldFile As String, ByVal newFile As String)
        Me.New()

        Me.mFilename = Path.GetFileName(oldFile)
        Me.mRenameTo = Me.mFilename
        Me.mOldFile = oldFile
        Me.mNewFile = newFile
        Me.mOldFolder = Path.GetDirectoryName(oldFile)

        Me.Text = "A file with the name """ & Me.mFilename & """ already exists, what do you want to do?"

        Me.loadImage(oldFile, Me.picOld)
        Me.loadImage(newFile, Me.picNew)

    End Sub

    ''' <summary>
    ''' Shrinks one side of the picture box so it keeps the image's aspect ratio, then shifts the
    ''' box so it stays centred in its original area. For a 200x100 box and a 400x100 image,
    ''' maxRatio is 0.5 and currentRatio is 0.25, so the height becomes 50 and Top moves down by 25.
    ''' </summary>
    Private Sub loadImage(ByVal filename As String, ByVal pic As PictureBox)

        Try

            Dim newImg As Image = Image.FromFile(Path.GetFullPath(filename))

            Dim maxWidth As Integer = pic.Width
            Dim maxHeight As Integer = pic.Height

            Dim left As Integer = pic.Left
            Dim top As Integer = pic.Top

            Dim maxRatio As Double = maxHeight / maxWidth
            Dim currentRatio As Double = newImg.Height / newImg.Width

            If currentRatio < maxRatio Then
                'width greater then height
                pic.Height = CType(Math.Round(pic.Width * currentRatio, 0), Integer)
            ElseIf currentRatio > maxRatio Then
                'width less then height
                pic.Width = CType(Math.Round(pic.Height / currentRatio, 0), Integer)
            Else
                'equal
            End If

            pic.Left = CType(Math.Round((maxWidth - pic.Width) / 2, 2), Integer) + left
            pic.Top = CType(Math.Round((maxHeight - pic.Height) / 2, 2), Integer) + top
            pic.Image = newImg

        Catch ex As System.Exception

            ' Any failure to load the image ends up here. The box keeps its size and shows the
            ' error label's text instead, drawn as large as fits and centred.
            Dim b As New Bitmap(pic.Width, pic.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(b)

            Dim tekst As String = Me.lblErrorMessage.Text

            Dim fam As FontFamily = Me.lblErrorMessage.Font.FontFamily
            Dim fs As FontStyle = Me.lblErrorMessage.Font.Style

            ' One pixel is left free on each side so the text doesn't touch the edges.
            Dim grootte As TextSizes = GetFontSize(tekst, pic.Width - 2, pic.Height - 2, fam, fs, g)
            Dim font As New Font(fam, grootte.fontSize, fs)

            Dim x As Single = (b.Width - grootte.textWidth) / 2
            Dim y As Single = (b.Height - grootte.textHeight) / 2
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.DrawString(tekst, font, System.Drawing.Brushes.Black, x, y)
            font.Dispose()
            g.Dispose()

            pic.Image = b

        End Try

    End Sub

    Private Structure TextSizes
        Dim fontSize As Single
        Dim textWidth As Single
        Dim textHeight As Single
    End Structure

    ''' <summary>
    ''' Tries font sizes 100, 99, 98 and so on, one point at a time. It returns the first size whose
    ''' measured text fits within both limits, along with that measured size so the caller can
    ''' centre the text.
    ''' </summary>
    Private Function GetFontSize(ByVal tekst As String, ByVal availableWidth As Integer, ByVal availableHeight As Integer, ByVal family As FontFamily, ByVal fstyle As FontStyle, ByVal g As Graphics) As TextSizes
        Dim fontsize As Single = 101.0!
        Dim textSize As New SizeF
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim b As Boolean = True
        Do While b
            fontsize = fontsize - 1
            Using f As New Font(family, fontsize, fstyle)
                textSize = g.MeasureString(tekst, f)
            End Using
            If textSize.Width <= availableWidth AndAlso textSize.Height <= availableHeight Then
                b = False
            End If
        Loop

        GetFontSize.fontSize = fontsize
        GetFontSize.textWidth = textSize.Width
        GetFontSize.textHeight = textSize.Height
    End Function

    ''' <summary>
    ''' Image.FromFile keeps the source file locked until the image is disposed, so both previews
    ''' are released here to let the caller overwrite or rename the files. The images are detached
    ''' from the boxes first so nothing paints a disposed image.
    ''' </summary>
    Private Sub DisposeImages()
        Dim tmp As Image = Me.picOld.Image
        Me.picOld.Image = Nothing
        Dim tmp2 As Image = Me.picNew.Image
        Me.picNew.Image = Nothing

        tmp.Dispose()
        tmp2.Dispose()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' If the name dialog is cancelled, this dialog stays open so another action can be chosen.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Dim nextAvail As String = GetNextAvailableFileName(Me.mOldFile, False)

        ' The suggested name, folder and extension are all taken from the existing file.
        Dim frm As New DlgNewFileName(nextAvail, Path.GetDirectoryName(Me.mOldFile), Path.GetExtension(Me.mOldFile), Nothing, Nothing, True)
        Dim d As DialogResult = frm.ShowDialog(Me)
        If d = DialogResult.OK Then
            Me.mRenameTo = frm.FileName
            Me.mResult = EnumFileExistsAction.Rename
            Me.DisposeImages()
            Me.Close()
        End If
    End Sub

    Private Sub btnOverwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOverwrite.Click
        Me.mResult = EnumFileExistsAction.Overwrite
        Me.DisposeImages()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.mResult = EnumFileExistsAction.Skip
        Me.DisposeImages()
        Me.Close()
    End Sub

    Private Sub btnAutoRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoRename.Click
        Me.mResult = EnumFileExistsAction.AutoRename
        Me.DisposeImages()
        Me.Close()
    End Sub

    Private Sub btnAutoOverwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoOverwrite.Click
        Me.mResult = EnumFileExistsAction.AutoOverwrite
        Me.DisposeImages()
        Me.Close()
    End Sub

    Private Sub btnAutoSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoSkip.Click
        Me.mResult = EnumFileExistsAction.AutoSkip
        Me.DisposeImages()
        Me.Close()
    End Sub
End Class
