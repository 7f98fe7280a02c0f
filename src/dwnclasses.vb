' Models a downloadable wallpaper list as a tree. DownloadCategory nodes hold child categories and
' DownloadWallpaper nodes. Each wallpaper keeps its settings and a table of DownloadFile entries,
' one per width and height, in a DownloadWallpaperInfo stored in the node's Tag. Files read their
' placement settings back through their owning wallpaper and build their own download URL and
' category path. Both node types serialize through SerializeTreeNode and rebuild from "Text",
' "UserData", "ChildCount" and the indexed "children" entries, while DownloadListBinder limits
' which types a stored list may contain. Selection uses each file's Checked flag, which
' CheckBestFile sets from a screen-fit ranking when nothing is checked yet.
Imports System.Runtime.Serialization
Imports System.Web

''' <summary>
''' Arguments for DownloadFile's default PaddedKey property: DimentionsFormated pads the size to
''' the width GetSizesString uses.
''' </summary>
Public Enum FieldNames
    DimentionsFormated = 9
End Enum

''' <summary>
''' Tree node for one wallpaper. All of its state except the node text lives in the
''' DownloadWallpaperInfo held in Tag and is reached through MyInfo, so putting any other object in
''' Tag makes those properties throw.
''' </summary>
<Serializable()> _
Public Class DownloadWallpaper
    Inherits TreeNode
    Implements System.Runtime.Serialization.ISerializable

    '*** FUNCTIONS
    Public Overrides Function Clone() As Object
        ' The copy gets a fresh info object built from the current settings, so its file table
        ' starts empty, its image is Nothing, and it has no child nodes.
        Return New DownloadWallpaper(Text, FolderName, Position, CustomOffsetX, CustomOffsetY, CustomWidth, CustomHeight, CustomBackColor.ToArgb)
    End Function

    Public ReadOnly Property GetFileCount() As Integer
        Get
            ' Counts every file, checked or not.
            Return MyInfo.downloadfiles.Count
        End Get
    End Property

    Public Sub CheckBestFile()
        ' Acts only when no file is checked yet, so files that are already checked stay as they
        ' are.
        If GetCheckedFiles.Count = 0 Then
            If Settings.getInstance.DwnDownloadAll Then
                For Each f As DownloadFile In MyInfo.downloadfiles.Values
                    f.Checked = True
                Next
            Else
                ' DownloadFileComparerBestSize ranks files first by how far their aspect ratio is
                ' from the primary screen's, then by the pixel-count difference. On a 1920x1080
                ' screen, 1280x720 (ratio gap 0) beats 1920x1200 (gap about 0.18), and 1920x1080
                ' beats 3840x2160 on the tie-break, 0 against 6220800. An empty table checks
                ' nothing.
                Dim files = GetFiles
                files.Sort(New DownloadFile.DownloadFileComparerBestSize())
                If files.Count > 0 Then
                    files(0).Checked = True
                End If
            End If
        End If
    End Sub

    Public Property CustomBackColor() As Color
        Get
            ' The colour is stored as an ARGB integer, so a named colour such as Color.Red comes
            ' back as an unnamed Color with the same value, which Equals does not treat as
            ' Color.Red.
            Return Color.FromArgb(MyInfo.customBackColor)
        End Get
        Set(ByVal value As Color)
            MyInfo.customBackColor = value.ToArgb
        End Set
    End Property

    Public ReadOnly Property CustomRectangle As Rectangle
        Get
            ' Built anew from the four stored fields on each read; Rectangle is a structure, so
            ' changing the returned value does not change the wallpaper.
            Return New Rectangle(CustomOffsetX, CustomOffsetY, CustomWidth, CustomHeight)
        End Get
    End Property

    Public Property CustomOffsetX() As Integer
        Get
            Return MyInfo.customOffsetX
        End Get
        Set(ByVal value As Integer)
            MyInfo.customOffsetX = value
        End Set
    End Property

    Public Property CustomOffsetY() As Integer
        Get
            Return MyInfo.customOffsetY
        End Get
        Set(ByVal value As Integer)
            MyInfo.customOffsetY = value
        End Set
    End Property

    Public Property CustomWidth() As Integer
        Get
            Return MyInfo.customWidth
        End Get
        Set(ByVal value As Integer)
            MyInfo.customWidth = value
        End Set
    End Property

    Public Property CustomHeight() As Integer
        Get
            Return MyInfo.customHeight
        End Get
        Set(ByVal value As Integer)
            MyInfo.customHeight = value
        End Set
    End Property

    Public ReadOnly Property GetCheckedFiles() As List(Of DownloadFile)
        Get
            ' Returns a new list on each call, ordered by width and then height, ascending; the
            ' list is empty when nothing is checked.
            Dim list As New List(Of DownloadFile)
            For Each f As DownloadFile In MyInfo.downloadfiles.Values
                If f.Checked Then list.Add(f)
            Next
            list.Sort(New DownloadFile.DownloadFileComparerSizes(True))
            Return list
        End Get
    End Property

    Public ReadOnly Property GetFiles() As List(Of DownloadFile)
        Get
            ' Unsorted: the order follows the Hashtable's enumeration, which is not insertion
            ' order, so callers sort the list themselves, as CheckBestFile does.
            Dim list As New List(Of DownloadFile)
            For Each f As DownloadFile In MyInfo.downloadfiles.Values
                list.Add(f)
            Next
            Return list
        End Get
    End Property

    Public ReadOnly Property GetAllFiles(Optional ByVal sortAscending As Boolean = True) As List(Of DownloadFile)
        Get
            Dim list As New List(Of DownloadFile)
            For Each f As DownloadFile In MyInfo.downloadfiles.Values
                list.Add(f)
            Next
            ' With sortAscending False, the widest file comes first and ties put the tallest
            ' first.
            list.Sort(New DownloadFile.DownloadFileComparerSizes(sortAscending))
            Return list
        End Get
    End Property

    Public Sub AddFile(ByVal file As DownloadFile)
        ' Keyed by the file's width-x-height Key, so adding a second file with the same dimensions
        ' throws ArgumentException from Hashtable.Add.
        MyInfo.downloadfiles.Add(file.Key, file)
    End Sub

    Public Sub RemoveFile(ByVal file As DownloadFile)
        ' Removal also goes by dimensions; Hashtable.Remove ignores a key that is not present.
        MyInfo.downloadfiles.Remove(file.Key)
    End Sub

    Public Sub New(ByVal name As String, ByVal foldername As String, ByVal pos As Wallpaper.enumWallpaperPosition, ByVal customOffsetX As Integer, ByVal customOffsetY As Integer, ByVal customWidth As Integer, ByVal customHeight As Integer, ByVal customBackColor As Integer)
        MyBase.New(name)

        ' Index into the TreeView's image list; the normal and selected states use the same icon.
        ImageIndex = 1
        SelectedImageIndex = 1

        Tag = New DownloadWallpaperInfo(foldername, pos, customOffsetX, customOffsetY, customWidth, customHeight, customBackColor)
    End Sub

    '*** DESERIALIZE
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Builds a node with placeholder settings, then the next line replaces the whole info
        ' object with the stored one, so the placeholder values never reach callers.
        MyClass.New(info.GetString("Text"), "", Wallpaper.enumWallpaperPosition.Stretch, 0, 0, 0, 0, NO_BACKCOLOR_VALUE)
        Tag = DirectCast(info.GetValue("UserData", GetType(DownloadWallpaperInfo)), DownloadWallpaperInfo)
    End Sub

    ''' <summary>
    ''' Writes what the deserialization constructor reads (Mono's TreeNode writes other names).
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        SerializeTreeNode(Me, info)
    End Sub

    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Assigns only on a real change. Because this is declared Overloads with the base
            ' signature, it hides TreeNode.Text only for code that holds a DownloadWallpaper
            ' reference.
            If Not MyBase.Text.Equals(value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    Public Property FolderName() As String
        Get
            ' The folder name is kept in the info's filename field; URL sends it as the d
            ' parameter.
            Return MyInfo.filename
        End Get
        Set(ByVal value As String)
            MyInfo.filename = value
        End Set
    End Property

    Default Public ReadOnly Property File(ByVal key As String) As DownloadFile
        Get
            ' Hashtable returns Nothing for an unknown key, so an unknown size gives Nothing
            ' rather than an exception; a Nothing key throws ArgumentNullException.
            Dim o As Object = MyInfo.downloadfiles(key)
            If o Is Nothing Then Return Nothing

            Return DirectCast(o, DownloadFile)
        End Get
    End Property

    Public Property Image() As Image
        Get
            Return MyInfo.img
        End Get
        Set(ByVal value As Image)
            MyInfo.img = value
        End Set
    End Property

    Friend Property Position() As Wallpaper.enumWallpaperPosition
        Get
            Return MyInfo.position
        End Get
        Set(ByVal value As Wallpaper.enumWallpaperPosition)
            If Not MyInfo.position.Equals(value) Then
                MyInfo.position = value
            End If
        End Set
    End Property

    Public ReadOnly Property GetSizesString As String
        Get
            'For Wallpaper Info gridview
            Dim s As String = ""
            ' With files 1920x1080 and 800x600, the result is "  800x600  1920x1080  ", smallest
            ' first and ending in two spaces.
            Dim list As New List(Of DownloadFile)
            For Each f As DownloadFile In MyInfo.downloadfiles.Values
                list.Add(f)
            Next
            list.Sort(New DownloadFile.DownloadFileComparerSizes(True))
            For i As Integer = 0 To list.Count - 1
                ' The indexer is PaddedKey(DimentionsFormated), which left-pads keys to nine
                ' characters, so "800x600" becomes "  800x600" and lines up with "1920x1080". Two
                ' spaces separate the entries.
                s &= list(i)(FieldNames.DimentionsFormated) & Space(2)
            Next
            Return s
        End Get
    End Property

    Private ReadOnly Property MyInfo As DownloadWallpaperInfo
        Get
            ' DirectCast throws InvalidCastException if Tag holds anything but a
            ' DownloadWallpaperInfo, and gives Nothing if Tag is Nothing, which then fails at the
            ' first member access.
            Return DirectCast(Tag, DownloadWallpaperInfo)
        End Get
    End Property

    ''' <summary>
    ''' Serializable so it can be stored as the node's UserData; because it is nested, its full type
    ''' name contains a plus sign, and DownloadListBinder matches that name.
    ''' </summary>
    <Serializable()> _
    Friend Class DownloadWallpaperInfo
        Public filename As String
        Public position As Wallpaper.enumWallpaperPosition
        Public customOffsetX As Integer
        Public customOffsetY As Integer
        Public customWidth As Integer
        Public customHeight As Integer
        Public customBackColor As Integer
        Public img As Image = Nothing
        ''' <summary>
        ''' Keys are DownloadFile.Key strings such as 1920x1080; values are DownloadFile objects.
        ''' </summary>
        Public downloadfiles As New Hashtable
        Public Sub New(ByVal filename As String, ByVal position As Wallpaper.enumWallpaperPosition, ByVal customOffsetX As Integer, ByVal customOffsetY As Integer, ByVal customWidth As Integer, ByVal customHeight As Integer, ByVal customBackColor As Integer)
            Me.filename = filename
            Me.position = position
            Me.customOffsetX = customOffsetX
            Me.customOffsetY = customOffsetY
            Me.customWidth = customWidth
            Me.customHeight = customHeight
            Me.customBackColor = customBackColor
        End Sub
    End Class

    Public Function IsChildOf(ByVal node As TreeNode) As Boolean
        If node Is Nothing Then Return False 'make sure node is something... the root node?

        'browse through parents, going up the tree
        Dim t As TreeNode = Me
        ' The walk starts at the parent, so a node never counts as its own ancestor. Past the
        ' root, t becomes Nothing and the loop ends with False; without the Nothing check above,
        ' that Nothing would match and return True.
        Do
            t = t.Parent 'start with this node's parent
            If t Is node Then Return True 'the given node is found, the answer is True.
        Loop While t IsNot Nothing 'continue until the top of the node tree is reached

        Return False
    End Function


End Class

''' <summary>
''' Tree node for a category; its only state is its text and its child nodes, which may be
''' categories or wallpapers.
''' </summary>
<Serializable()> _
Public Class DownloadCategory
    Inherits TreeNode
    Implements System.Runtime.Serialization.ISerializable

    '*** FUNCTIONS
    Public Sub addChildDownloadCategory(ByVal cat As DownloadCategory)
        Nodes.Add(cat)
    End Sub

    Public Sub addDownloadWallpaper(ByVal wp As DownloadWallpaper)
        Nodes.Add(wp)
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    '*** DESERIALIZE
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyClass.New(info.GetString("Text"))
        ' Children are read in index order, so the rebuilt order matches the stored order.
        If info.GetInt32("ChildCount") > 0 Then
            For i As Integer = 0 To info.GetInt32("ChildCount") - 1
                Dim node As TreeNode = DirectCast(info.GetValue("children" & i, GetType(TreeNode)), TreeNode)
                ' A child whose Tag is a DownloadWallpaperInfo becomes a wallpaper. Every other
                ' child, including one with no Tag, is cast to DownloadCategory, which throws
                ' InvalidCastException for any other TreeNode type.
                If node.Tag IsNot Nothing AndAlso node.Tag.GetType() Is GetType(DownloadWallpaper.DownloadWallpaperInfo) Then
                    Nodes.Add(DirectCast(node, DownloadWallpaper))
                Else
                    Nodes.Add(DirectCast(node, DownloadCategory))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes what the deserialization constructor reads (Mono's TreeNode writes other names).
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        SerializeTreeNode(Me, info)
    End Sub

    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If Not MyBase.Text.Equals(value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    Public Function IsChildOf(ByVal node As TreeNode) As Boolean
        If node Is Nothing Then Return False 'make sure node is something... the root node?

        'browse through parents, going up the tree
        Dim t As TreeNode = Me
        ' Same upward walk as DownloadWallpaper.IsChildOf, with the same reason for the Nothing
        ' check.
        Do
            t = t.Parent 'start with this node's parent
            If t Is node Then Return True 'the given node is found, the answer is True.
        Loop While t IsNot Nothing 'continue until the top of the node tree is reached

        Return False
    End Function

    Public Sub SortByName()
        ' Exchange sort: after pass i, position i holds the text StrComp ranks lowest among the
        ' remaining nodes. For B, C, A the first pass swaps B and A (A, C, B) and the second swaps
        ' C and B (A, B, C). Comparisons grow with the square of the child count.
        For i As Integer = 0 To Nodes.Count - 2
            For j As Integer = i + 1 To Nodes.Count - 1
                If StrComp(Nodes(i).Text, Nodes(j).Text) > 0 Then
                    Dim temp As TreeNode = Nodes(i)
                    Nodes(i) = Nodes(j)
                    Nodes(j) = temp
                End If
            Next
        Next
    End Sub

End Class

''' <summary>
''' One downloadable size of a wallpaper. Placement settings are not stored here but read from the
''' owning wallpaper, so they follow later changes to it.
''' </summary>
<Serializable()> _
Public Class DownloadFile

    '*** FUNCTIONS
    Public Sub New(ByVal wallpaper As DownloadWallpaper, ByVal filename As String, ByVal width As Integer, ByVal height As Integer, ByVal filesize As Integer, ByVal md5 As String)
        mWallpaper = wallpaper
        mFileName = filename
        mWidth = width
        mHeight = height
        mFileSize = filesize
        mMD5 = md5
    End Sub

    Public ReadOnly Property Wallpaper As DownloadWallpaper
        Get
            Return mWallpaper
        End Get
    End Property

    Public ReadOnly Property CustomBackColor() As Color
        Get
            Return mWallpaper.CustomBackColor
        End Get
    End Property

    Public ReadOnly Property CustomOffsetX() As Integer
        Get
            Return mWallpaper.CustomOffsetX
        End Get
    End Property

    Public ReadOnly Property CustomOffsetY() As Integer
        Get
            Return mWallpaper.CustomOffsetY
        End Get
    End Property

    Public ReadOnly Property CustomWidth() As Integer
        Get
            Return mWallpaper.CustomWidth
        End Get
    End Property

    Public ReadOnly Property CustomHeight() As Integer
        Get
            Return mWallpaper.CustomHeight
        End Get
    End Property

    Public ReadOnly Property Position() As Wallpaper.enumWallpaperPosition
        Get
            Return mWallpaper.Position
        End Get
    End Property

    Public ReadOnly Property PathToSelf() As List(Of String)
        Get
            Dim list As New List(Of String)
            ' Walks up to the root and then reverses, so the root comes first. For wallpaper Waves
            ' under Sea under Nature, the result is Nature, Sea, Waves with DwnSeparateCategories
            ' on, and Nature, Sea with it off.
            Dim n As TreeNode = mWallpaper
            While n IsNot Nothing
                If n IsNot mWallpaper OrElse Settings.getInstance.DwnSeparateCategories Then
                    list.Add(n.Text)
                End If
                n = n.Parent
            End While
            list.Reverse()
            Return list
        End Get
    End Property

    Public ReadOnly Property URL() As String
        Get
            ' Both values are URL-encoded, so spaces and ampersands in names do not break the
            ' query string.
            Return DOWNLOAD_WALLPAPER_URL & "?d=" & HttpUtility.UrlEncode(mWallpaper.FolderName) & "&f=" & HttpUtility.UrlEncode(FileName)
        End Get
    End Property

    Public ReadOnly Property GetProportions As Double
        Get
            ' Absolute gap between this file's aspect ratio and the primary screen's. The /
            ' operator divides in floating point, so a zero height with a nonzero width gives
            ' infinity rather than an exception, and such a file sorts last.
            Return Math.Abs((Width / Height) - (Screen.PrimaryScreen.Bounds.Width / Screen.PrimaryScreen.Bounds.Height))
        End Get
    End Property

    Public ReadOnly Property GetPixelDifference As Integer
        Get
            ' Difference in total pixels from the primary screen; DownloadFileComparerBestSize
            ' uses it to break aspect-ratio ties.
            Return Math.Abs((Width * Height) - (Screen.PrimaryScreen.Bounds.Width * Screen.PrimaryScreen.Bounds.Height))
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            ' For example, width 1920 and height 1080 give 1920x1080.
            Return mWidth & "x" & mHeight
        End Get
    End Property

    Default Public ReadOnly Property PaddedKey(ByVal strLength As Integer) As String
        Get
            Dim k As String = mWidth & "x" & mHeight
            ' Pads on the left with spaces only; a key already at or over strLength, such as the
            ' ten-character 10240x4320 against 9, comes back unchanged.
            If k.Length < strLength Then k = Space(strLength - k.Length) & k
            Return k
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return mFileName
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return mWidth
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return mHeight
        End Get
    End Property

    Public ReadOnly Property FileSize() As Integer
        Get
            Return mFileSize
        End Get
    End Property

    Public ReadOnly Property MD5() As String
        Get
            Return mMD5
        End Get
    End Property

    Public Property [Checked]() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal value As Boolean)
            mChecked = value
        End Set
    End Property

    Public Sub Remove()
        ' Removes this file by Key from the owner's table; the file keeps its own reference to the
        ' wallpaper.
        mWallpaper.RemoveFile(Me)
    End Sub

    '*** VARIABLES
    Dim mWallpaper As DownloadWallpaper = Nothing
    Dim mFileName As String = ""
    Dim mWidth As Integer = 0
    Dim mHeight As Integer = 0
    Dim mFileSize As Integer = 0
    Dim mMD5 As String = ""
    Dim mChecked As Boolean = False

    ''' <summary>
    ''' Orders by width, then by height; for descending order it swaps x and y rather than negating
    ''' the result.
    ''' </summary>
    Public Class DownloadFileComparerSizes
        Implements IComparer(Of DownloadFile)

        Private mAsc As Boolean

        Public Sub New(ByVal asc As Boolean)
            mAsc = asc
        End Sub

        Public Function Compare(ByVal x As DownloadFile, ByVal y As DownloadFile) As Integer Implements IComparer(Of DownloadFile).Compare
            If mAsc Then
                Dim res As Integer = x.Width.CompareTo(y.Width)
                If res = 0 Then
                    Return x.Height.CompareTo(y.Height)
                Else
                    Return res
                End If
            Else
                Dim res As Integer = y.Width.CompareTo(x.Width)
                If res = 0 Then
                    Return y.Height.CompareTo(x.Height)
                Else
                    Return res
                End If
            End If
        End Function
    End Class

    Public Class DownloadFileComparerBestSize
        Implements IComparer(Of DownloadFile)

        Public Function Compare(ByVal x As DownloadFile, ByVal y As DownloadFile) As Integer Implements IComparer(Of DownloadFile).Compare
            Dim res As Integer = x.GetProportions.CompareTo(y.GetProportions)
            If res = 0 Then
                Return x.GetPixelDifference.CompareTo(y.GetPixelDifference)
            Else
                Return res
            End If
        End Function
    End Class

End Class

''' <summary>
''' Lets the download list build only the types a download list is made of (Image is the declared
''' type of a wallpaper's empty picture field); any other type stops the load.
''' </summary>
Friend Class DownloadListBinder
    Inherits SerializationBinder

    Private Shared ReadOnly allowed As System.Type() = {GetType(DownloadCategories), GetType(ArrayList), GetType(DownloadCategory), GetType(DownloadWallpaper), GetType(DownloadWallpaper.DownloadWallpaperInfo), GetType(Wallpaper.enumWallpaperPosition), GetType(Hashtable), GetType(DownloadFile), GetType(Image)}

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As System.Type
        For Each t As System.Type In allowed
            ' Only the full type name is compared; the assembly name passed in is ignored.
            If t.FullName.Equals(typeName) Then Return t
        Next
        Throw New SerializationException("The download list holds a type it may not: " & typeName)
    End Function
End Class
