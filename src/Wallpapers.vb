''' <summary>
''' Keeps Wallpaper nodes in a typed list built on CollectionBase. Adding, removing and indexing go
''' through List, so CollectionBase's change hooks run. Sorting goes directly through InnerList with
''' a comparer on the node text, ascending or descending.
''' </summary>
<Serializable()> _
Public Class Wallpapers
    Inherits CollectionBase

    Public Class WallpaperComparerName
        Implements Collections.IComparer
        Private mAsc As Boolean
        Public Sub New(ByVal asc As Boolean)
            mAsc = asc
        End Sub
        ''' <summary>
        ''' Descending order swaps the arguments rather than negating the result. String.CompareTo
        ''' uses the current culture's rules.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If mAsc Then
                Return CType(x, Wallpaper).Text.CompareTo(CType(y, Wallpaper).Text)
            Else
                Return CType(y, Wallpaper).Text.CompareTo(CType(x, Wallpaper).Text)
            End If
        End Function
    End Class

    Default Public Property Item(ByVal Index As Integer) As Wallpaper
        Get
            Return CType(List(Index), Wallpaper)
        End Get
        Set(ByVal Value As Wallpaper)
            list(Index) = Value
        End Set
    End Property
    Public Sub AddRange(ByVal ws As Wallpapers)
        For Each w As Wallpaper In ws
            Add(w)
        Next
    End Sub
    Public Function Add(ByVal Item As Wallpaper) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As Wallpaper)
        List.Remove(Item)
    End Sub
    Public Function Contains(ByVal Item As Wallpaper) As Boolean
        Return List.Contains(Item)
    End Function
    Public Function IndexOf(ByVal value As Wallpaper) As Integer
        Return list.IndexOf(value)
    End Function
    Public Sub SortByName(ByVal s_asc As Boolean)
        ' ArrayList.Sort is not stable, so wallpapers with equal names can end up in either order.
        InnerList.Sort(New WallpaperComparerName(s_asc))
    End Sub
End Class
