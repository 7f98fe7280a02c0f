#Region "Custom Collections"
''' <summary>
''' Collection of Category Objects
''' </summary>
<Serializable()> _
Public Class Categories
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Indexes straight into the underlying list, so an index outside 0 to Count - 1 throws just as
    ''' the list does; the setter replaces the item in place.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As Category
        Get
            Return CType(List(Index), Category)
        End Get
        Set(ByVal Value As Category)
            List(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the position the category was stored at, which is the Count from before the call.
    ''' </summary>
    Public Function Add(ByVal Item As Category) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As Category)
        List.Remove(Item)
    End Sub
    Public Function Contains(ByVal Item As Category) As Boolean
        Return List.Contains(Item)
    End Function
    Public Function IndexOf(ByVal value As Category) As Integer
        Return MyBase.List.IndexOf(value)
    End Function
    ''' <summary>
    ''' Sorts InnerList rather than List, so CollectionBase's OnSet and OnValidate hooks are not run
    ''' during the sort; the order comes from String.CompareTo on Text, which is culture-sensitive.
    ''' </summary>
    Public Sub SortByName(ByVal s_asc As Boolean)
        Me.InnerList.Sort(New CategoryComparerName(s_asc))
    End Sub
    ''' <summary>
    ''' Descending order swaps the arguments instead of negating the result. For "Art" and "Sea",
    ''' ascending gives a negative value, so Art comes first; descending compares "Sea" to "Art",
    ''' gets a positive value, and puts Sea first. Every item must be a Category, or the casts
    ''' throw.
    ''' </summary>
    Public Class CategoryComparerName
        Implements IComparer
        Dim mAsc As Boolean
        Public Sub New(ByVal asc As Boolean)
            mAsc = asc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If mAsc Then
                Return CType(x, Category).Text.CompareTo(CType(y, Category).Text)
            Else
                Return CType(y, Category).Text.CompareTo(CType(x, Category).Text)
            End If
        End Function
    End Class
End Class

<Serializable()> _
Public Class Category
    Inherits TreeNode 'basically the name of the category :)
    Implements System.Runtime.Serialization.ISerializable
    ''' <summary>
    ''' Collects only direct children whose runtime type is exactly Wallpaper, because GetType Is
    ''' would not match a subclass; child categories and their wallpapers are skipped. Each call
    ''' builds a fresh collection, so changing it leaves the tree as it was.
    ''' </summary>
    Public ReadOnly Property Wallpapers() As Wallpapers
        Get
            Dim tmp As New Wallpapers

            For Each n As TreeNode In Nodes
                If n.GetType Is GetType(Wallpaper) Then
                    tmp.Add(n)
                End If
            Next
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shadows, not Overrides: the event fires only when Text is set through a Category-typed
    ''' reference, and a TreeNode variable changes the name silently; assigning the same name raises
    ''' nothing.
    ''' </summary>
    Public Shadows Property Text() As String
        Set(ByVal value As String)
            If Not MyBase.Text.Equals(value) Then
                MyBase.Text = value
                EventNotifier.getInstance.RaiseEventCategoryNameChanged(Me)

            End If
        End Set
        Get
            Return MyBase.Text
        End Get
    End Property

    ''' <summary>
    ''' Writes what the deserialization constructor reads (Mono's TreeNode writes other names).
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        SerializeTreeNode(Me, info)
    End Sub

    ''' <summary>
    ''' Both add methods append to Nodes, and the node's type is what Wallpapers and the
    ''' deserialization constructor later tell apart.
    ''' </summary>
    Public Sub addChildCategory(ByVal cat As Category)
        Nodes.Add(cat)
    End Sub

    Public Sub addWallpaper(ByVal wp As Wallpaper)
        Nodes.Add(wp)
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    ''' <summary>
    ''' Rebuilds the node from the keys GetObjectData writes: Text, IsChecked, ChildCount, then
    ''' children0 to childrenN-1 in order.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Me.New(info.GetString("Text"))
        Me.Checked = info.GetBoolean("IsChecked")

        If info.GetInt32("ChildCount") > 0 Then
            For i As Integer = 0 To info.GetInt32("ChildCount") - 1
                ' Each child comes back through its own deserialization constructor, so a whole
                ' subtree is restored recursively before it is attached here.
                Dim tn As TreeNode = CType(info.GetValue("children" & i, GetType(TreeNode)), TreeNode)

                Dim tn_tag As Object = tn.Tag
                ' A child whose Tag is a WallpaperInfo is added as a Wallpaper; any other child
                ' must be a Category, or the cast throws and deserialization fails.
                If Not tn_tag Is Nothing AndAlso tn_tag.GetType Is GetType(Wallpaper.WallpaperInfo) Then
                    Me.Nodes.Add(CType(tn, Wallpaper))
                Else
                    Me.Nodes.Add(CType(tn, Category))
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Walks the Parent chain, so any ancestor counts, not just the direct parent, and the node
    ''' itself never does. For Waves under Sea under Nature, Waves.IsChildOf(Nature) is True;
    ''' Nature.IsChildOf(Waves) reaches Nothing after one step and gives False.
    ''' </summary>
    Public Function IsChildOf(ByVal node As TreeNode) As Boolean
        If node Is Nothing Then Return False

        Dim tn As TreeNode = Me
        Do
            tn = tn.Parent
            If tn Is node Then
                Return True
            End If
        Loop Until tn Is Nothing

        Return False
    End Function
End Class
#End Region
