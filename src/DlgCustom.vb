''' <summary>
''' Asks where the picture is drawn on the screen: left, top, width and height. A width or height
''' of 0 means the picture's own size.
''' </summary>
Public Class DlgCustom

    Private mResultRectangle As Rectangle

    Public ReadOnly Property ResultRectangle() As Rectangle
        Get
            Return mResultRectangle
        End Get
    End Property

    Public Sub New(ByVal r As Rectangle)
        InitializeComponent()
        mResultRectangle = r
        nudLeft.Value = r.X
        nudTop.Value = r.Y
        nudWidth.Value = r.Width
        nudHeight.Value = r.Height
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        mResultRectangle = New Rectangle(CInt(nudLeft.Value), CInt(nudTop.Value), CInt(nudWidth.Value), CInt(nudHeight.Value))
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
