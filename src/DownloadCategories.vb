' Keeps a typed, serializable list of DownloadCategory objects on top of CollectionBase, whose
' List and InnerList hold the items. Typed members cast to and from Object on their way through
' the base list. SortByName reorders the items in place by Text using the nested comparer.
Imports System.Collections

<Serializable()> _
Public Class DownloadCategories
    Inherits CollectionBase

    Public Class DownloadCategoryComparerName
        Implements IComparer
        Private mAsc As Boolean

        Public Sub New(ByVal asc As Boolean)
            mAsc = asc
        End Sub

        ''' <summary>
        ''' Descending order comes from swapping the arguments; any item that is not a
        ''' DownloadCategory makes the cast throw.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            If mAsc Then
                Return CType(x, DownloadCategory).Text.CompareTo(CType(y, DownloadCategory).Text)
            Else
                Return CType(y, DownloadCategory).Text.CompareTo(CType(x, DownloadCategory).Text)
            End If
        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Default Public Property Item(ByVal Index As Integer) As DownloadCategory
        Get
            Return CType(List.Item(Index), DownloadCategory)
        End Get
        Set(ByVal Value As DownloadCategory)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As DownloadCategory) As Integer
        Return List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As DownloadCategory)
        ' CollectionBase's list throws ArgumentException when the item is not present.
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As DownloadCategory) As Boolean
        Return List.Contains(Item)
    End Function

    Public Function IndexOf(ByVal value As DownloadCategory) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub SortByName(ByVal s_asc As Boolean)
        ' Sorts InnerList directly, so CollectionBase's change hooks are not raised.
        InnerList.Sort(New DownloadCategoryComparerName(s_asc))
    End Sub
End Class
