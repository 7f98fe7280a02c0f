' Keeps every saved wallpaper list in memory as a Categories object keyed by its file name, all
' loaded from LISTS_DIRECTORY when the single shared instance is first requested through
' getInstance. NewList, CloneList, RenameList and DeleteList change the list file on disk before
' touching the table, so a failed write, copy, move or delete leaves the table as it was. The
' current list is the name in Settings.LastFileName; OpenList, NewList and RenameList set it,
' while SaveCurrentList and DeleteList read it.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class ListManager
    Private Shared mInstance As ListManager = Nothing

    ''' <summary>
    ''' Maps a list's bare file name to its Categories; a missing key gives Nothing, which GetList
    ''' turns into an exception.
    ''' </summary>
    Private mLists As New Hashtable

    Private Function GetList(ByVal name As String) As Categories
        GetList = CType(mLists(name), Categories)
        If GetList Is Nothing Then
            Throw New Exception("Could not find wallpaper list """ & name & """ in memory.")
        End If
    End Function

    Public ReadOnly Property ListNames() As ArrayList
        Get
            ' A fresh copy of the keys, so callers can change it without touching the table; the
            ' order is the Hashtable's and is not sorted.
            Dim holder As New ArrayList
            For Each str As String In mLists.Keys
                holder.Add(str)
            Next
            Return holder
        End Get
    End Property

    Private s As Settings
    Private en As EventNotifier

    Private Sub New()
        s = Settings.getInstance
        en = EventNotifier.getInstance
        For Each filename As String In Directory.GetFiles(LISTS_DIRECTORY)
            ' Names containing "~" are skipped, which keeps the tilde files named by SaveFile from
            ' being loaded as lists.
            If Path.GetFileName(filename).IndexOf("~"c) = -1 Then
                Me.mLists.Add(Path.GetFileName(filename), OpenFile(filename))
            End If
        Next
    End Sub

    Private Function OpenFile(ByVal path As String) As Categories

        Dim bf As New BinaryFormatter
        Using fs As New FileStream(path, FileMode.Open)
            OpenFile = CType(bf.Deserialize(fs), Categories)
        End Using

    End Function

    Private Function SaveFile(ByVal c As Categories, ByVal path As String) As Boolean
        Dim tmpFile As String = GetTempFileNameFor(path)
        Dim tildeFile As String = tmpFile & "~"
        Return TrySerialize(tmpFile, tildeFile, path, c)
    End Function

    ''' <summary>
    ''' Searches all loaded lists, so a path shared by wallpapers in two different lists counts; the
    ''' wallpaper passed in is excluded by reference, not by name.
    ''' </summary>
    Private Function HasSameFileName(ByVal w As Wallpaper) As Boolean
        Dim c As Categories
        For Each c In mLists.Values
            Dim cc As Category
            For Each cc In c
                If HasSameFileName(cc, w) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Subcategories are searched first, then this category's own wallpapers; the Filename
    ''' comparison is exact and case-sensitive, so paths differing only in letter case count as
    ''' different.
    ''' </summary>
    Private Function HasSameFileName(ByVal cat As Category, ByVal wall As Wallpaper) As Boolean
        Dim temp As TreeNode
        For Each temp In cat.Nodes
            If temp.GetType Is GetType(Category) Then
                If HasSameFileName(CType(temp, Category), wall) Then
                    Return True
                End If
            End If
        Next

        For Each temp In cat.Nodes
            If temp.GetType Is GetType(Wallpaper) Then
                Dim wp As Wallpaper = CType(temp, Wallpaper)
                If wp IsNot wall AndAlso _
                   wp.Filename.Equals(wall.Filename) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Written to disk before it is registered, so a failed save returns Nothing and adds nothing.
    ''' A name already loaded returns Nothing before its file is touched.
    ''' </summary>
    Public Function NewList(ByVal name As String, Optional ByVal setAsCurrent As Boolean = True) As Categories
        If mLists.ContainsKey(name) Then Return Nothing
        Dim c As New Categories
        If Not SaveFile(c, LISTS_DIRECTORY & "\" & name) Then
            Return Nothing
        End If
        mLists.Add(name, c)
        If setAsCurrent Then
            s.LastFileName = name
        End If
        Return c
    End Function

    Public Function OpenList(ByVal name As String) As Categories
        OpenList = GetList(name)
        s.LastFileName = name
    End Function

    Public Function SaveCurrentList() As Boolean
        If s.LastFileName.Length = 0 Then
            Throw New Exception("SaveCurrentList failed, there is no current list defined.")
        End If

        Dim listFile As String = LISTS_DIRECTORY & "\" & s.LastFileName
        Dim c As Categories = GetList(s.LastFileName)

        Return SaveFile(c, listFile)
    End Function

    Public Function DeleteList(ByVal name As String) As Boolean
        ' The current list is refused, so another list must be opened before this one can be
        ' deleted.
        If s.LastFileName.Equals(name) Then
            Return False
        End If

        Dim c As Categories = GetList(name)

        'List of wallpapers to be removed
        Dim allWallpapers As New Wallpapers
        For Each ca As Category In c
            allWallpapers.AddRange(GetAllWallpapersInCategory(ca, False))
        Next

        ' Each wallpaper whose file is gone is removed from the tree, so after the first failure
        ' the saved list still holds only the wallpapers whose files remain.
        For Each w As Wallpaper In allWallpapers
            If Not DeleteFile(w) Then
                'force saving the list. If not, the already deleted files will still be in the list.
                SaveFile(c, LISTS_DIRECTORY & "\" & name)
                Return False
            Else
                w.Remove()
            End If
        Next

        If TryDeleteFile(LISTS_DIRECTORY & "\" & name) Then
            mLists.Remove(name)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function CloneList(ByVal name As String, ByVal newname As String) As Boolean
        ' The copy is read back from disk, so the clone gets its own nodes rather than sharing
        ' them with the original.
        If TryCopyFile(LISTS_DIRECTORY & "\" & name, LISTS_DIRECTORY & "\" & newname, False) Then
            mLists.Add(newname, OpenFile(LISTS_DIRECTORY & "\" & newname))
            Return True
        End If
        Return False
    End Function

    Public Function RenameList(ByVal oldName As String, ByVal newName As String) As Boolean
        ' Only after the file moves is the same Categories object re-keyed, and the current name
        ' follows it if it was the current list.
        If TryMoveFile(LISTS_DIRECTORY & "\" & oldName, LISTS_DIRECTORY & "\" & newName, False) Then
            Dim tmp As Object = mLists(oldName)
            mLists.Remove(oldName)
            mLists.Add(newName, tmp)
            If s.LastFileName.Equals(oldName) Then
                s.LastFileName = newName
            End If
            en.RaiseEventListIsRenamed(oldName, newName)
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared ReadOnly Property getInstance() As ListManager
        Get
            ' Created on first access, when the constructor reads every list file in the
            ' directory.
            If mInstance Is Nothing Then
                mInstance = New ListManager()
            End If
            Return mInstance
        End Get
    End Property

    Public ReadOnly Property ListCount() As Integer
        Get
            Return mLists.Count
        End Get
    End Property

    Public Function DeleteFile(ByVal w As Wallpaper) As Boolean
        ' A file still named by another wallpaper in any list is kept, and True is returned as if
        ' it had been deleted.
        If HasSameFileName(w) Then
            Return True
        Else
            Return TryDeleteFile(w.Filename)
        End If
    End Function

End Class
