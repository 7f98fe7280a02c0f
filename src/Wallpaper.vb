' Represents one wallpaper as a checkable tree node. Its per-wallpaper data lives in a
' WallpaperInfo object kept in the node's Tag, and the properties read and write through that
' object. Changes to the name, position or back color raise EventNotifier events only when the
' value changes, except that assigning Custom always raises one. The stored filename swaps
' WALLPAPER_DIRECTORY for a placeholder token. Serialization goes through SerializeTreeNode, and
' the info constructor rebuilds the node from the "Text", "IsChecked" and "UserData" entries.
Imports System.ComponentModel
<Serializable()> _
Public Class Wallpaper
    Inherits System.Windows.Forms.TreeNode
    Implements System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' A serializable data holder for the Tag. It keeps the back color as an ARGB integer so the
    ''' whole object can be serialized as "UserData".
    ''' </summary>
    <Serializable()> _
    Friend Class WallpaperInfo
        Public filename As String
        Public position As Wallpaper.enumWallpaperPosition
        Public customOffsetX As Integer
        Public customOffsetY As Integer
        Public customWidth As Integer
        Public customHeight As Integer
        Public customBackColor As Integer
        Public Sub New(ByVal filename As String, ByVal position As enumWallpaperPosition, ByVal customOffsetX As Integer, ByVal customOffsetY As Integer, ByVal customWidth As Integer, ByVal customHeight As Integer, ByVal customBackColor As Integer)
            Me.filename = filename
            Me.position = position
            Me.customOffsetX = customOffsetX
            Me.customOffsetY = customOffsetY
            Me.customWidth = customWidth
            Me.customHeight = customHeight
            Me.customBackColor = customBackColor
        End Sub
    End Class

    ''' <summary>
    ''' Every property below relies on Tag holding a WallpaperInfo. Any other object in Tag makes
    ''' CType throw, and Nothing leads to a null reference on member access.
    ''' </summary>
    Private ReadOnly Property MyInfo() As WallpaperInfo
        Get
            Return CType(Me.Tag, WallpaperInfo)
        End Get
    End Property
    Public Property CustomBackColor() As Color
        Get
            Return Color.FromArgb(MyInfo.customBackColor)
        End Get
        Set(ByVal value As Color)
            ' Compares ARGB integers, so two Color values with the same channels count as equal
            ' even if one is a named color.
            If Not MyInfo.customBackColor.Equals(value.ToArgb) Then
                MyInfo.customBackColor = value.ToArgb
                EventNotifier.getInstance.RaiseEventWallpaperBackColorChanged(Me)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds a new Rectangle on each call. Changing the returned value does not update the stored
    ''' offsets or size.
    ''' </summary>
    Public ReadOnly Property CustomRectangle() As Rectangle
        Get
            Return New Rectangle(CustomOffsetX, CustomOffsetY, CustomWidth, CustomHeight)
        End Get
    End Property
    ''' <summary>
    ''' The offset and size setters store the value without raising any event.
    ''' </summary>
    Public Property CustomOffsetX() As Integer
        Get
            Return MyInfo.customOffsetX
        End Get
        Set(ByVal x As Integer)
            MyInfo.customOffsetX = x
        End Set
    End Property
    Public Property CustomOffsetY() As Integer
        Get
            Return MyInfo.customOffsetY
        End Get
        Set(ByVal y As Integer)
            MyInfo.customOffsetY = y
        End Set
    End Property
    Public Property CustomWidth() As Integer
        Get
            Return MyInfo.customWidth
        End Get
        Set(ByVal w As Integer)
            MyInfo.customWidth = w
        End Set
    End Property
    Public Property CustomHeight() As Integer
        Get
            Return MyInfo.customHeight
        End Get
        Set(ByVal h As Integer)
            MyInfo.customHeight = h
        End Set
    End Property
    Public Enum enumWallpaperPosition
        Center = 1
        Tile = 2
        Stretch = 3
        Zoom = 4
        Custom = 5
    End Enum
    ''' <summary>
    ''' Overloads only hides TreeNode.Text. An assignment made through a TreeNode-typed reference
    ''' skips the rename event.
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If Not Me.Text.Equals(value) Then
                MyBase.Text = value
                EventNotifier.getInstance.RaiseEventWallpaperNameChanged(Me)
            End If
        End Set
    End Property
    Public Property Filename() As String
        Get
            ' Expands the placeholder back to the current WALLPAPER_DIRECTORY. For example, a
            ' directory "D" turns a stored "<?wp?>\a.jpg" into "D\a.jpg".
            Return Replace(MyInfo.filename, "<?wp?>", WALLPAPER_DIRECTORY)
        End Get
        Set(ByVal value As String)
            ' Replace is case-sensitive by default, so a path spelling the directory with
            ' different letter case is stored unchanged.
            Dim s As String = Replace(value, WALLPAPER_DIRECTORY, "<?wp?>")
            If Not MyInfo.filename.Equals(s) Then MyInfo.filename = s
        End Set
    End Property
    Friend Property Position() As enumWallpaperPosition
        Get
            Return MyInfo.position
        End Get
        Set(ByVal value As enumWallpaperPosition)
            ' Custom always raises the event, even when the position is already Custom, so
            ' listeners hear about every Custom assignment.
            If Not MyInfo.position.Equals(value) OrElse value = enumWallpaperPosition.Custom Then
                MyInfo.position = value
                EventNotifier.getInstance.RaiseEventWallpaperPositionChanged(Me)
            End If
        End Set
    End Property

    Public Sub New(ByVal name As String, ByVal filename As String, ByVal pos As enumWallpaperPosition, ByVal checked As Boolean, ByVal customOffsetX As Integer, ByVal customOffsetY As Integer, ByVal customWidth As Integer, ByVal customHeight As Integer, ByVal customBackColor As Integer)
        MyBase.New(name)
        ImageIndex = 1
        SelectedImageIndex = 1
        ' Tag must be set before the Filename assignment below, because the Filename setter reads
        ' MyInfo.
        Me.Tag = New WallpaperInfo(filename, pos, customOffsetX, customOffsetY, customWidth, customHeight, customBackColor)
        Me.Checked = [checked]
        ' Assigns the filename again through the property so the placeholder substitution is
        ' applied; the WallpaperInfo constructor above stored it raw.
        Me.Filename = filename
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Chains to the main constructor with placeholder values, then replaces the checked state
        ' and the whole WallpaperInfo with the stored ones.
        Me.New(info.GetString("Text"), "", enumWallpaperPosition.Stretch, False, 0, 0, 0, 0, NO_BACKCOLOR_VALUE)

        Me.Checked = info.GetBoolean("IsChecked")
        ' The stored filename comes back still in its placeholder form, so it follows the current
        ' WALLPAPER_DIRECTORY.
        Me.Tag = CType(info.GetValue("UserData", GetType(WallpaperInfo)), WallpaperInfo)
    End Sub

    ''' <summary>
    ''' Writes what the deserialization constructor reads (Mono's TreeNode writes other names).
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        SerializeTreeNode(Me, info)
    End Sub

    ''' <summary>
    ''' Walks up the ancestors, starting at the parent, so a node is not its own child. If this
    ''' node's parent is A and A's parent is B, then IsChildOf(B) is True after two steps.
    ''' </summary>
    Public Function IsChildOf(ByVal node As TreeNode) As Boolean
        If node Is Nothing Then Return False
        Dim p As System.Windows.Forms.TreeNode = Me
        Do
            p = p.Parent
            ' For a root node, p becomes Nothing here, which cannot equal a non-Nothing node, so
            ' the loop ends and the function returns False.
            If p Is node Then Return True
        Loop Until p Is Nothing
        Return False
    End Function
End Class
