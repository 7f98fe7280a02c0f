''' <summary>
''' A dialog for browsing a tree of downloadable wallpapers, previewing them, choosing file sizes
''' and starting a download. On load, a binary-serialized category tree is read from a local file.
''' When the HideDownloaded setting is on, any wallpaper with a file whose MD5 is in the
''' constructor's list is pruned, along with categories left empty. Selecting a wallpaper fetches
''' its preview over HTTP, caches it on the node and builds one checkbox per file, and each checkbox
''' writes back to its DownloadFile. Download gathers the checked files of checked wallpapers, gets
''' a session id from TryLogin and passes both to a modal progress dialog.
''' </summary>
Public Class DlgDownload

    ''' <summary>
    ''' Session id from TryLogin in DownloadChecked; it stays empty until a login succeeds.
    ''' </summary>
    Private SID As String = ""
    ''' <summary>
    ''' True only while RefreshPreview waits on the synchronous preview request; BeforeSelect reads
    ''' it to cancel selection changes.
    ''' </summary>
    Private busyDownloading As Boolean = False

#Region "Declarations"
    ''' <summary>
    ''' When true, Load disposes the form instead of re-enabling it.
    ''' </summary>
    Private NotConnected As Boolean = False

    ''' <summary>
    ''' MD5 values of files to treat as already downloaded, set by the public constructor and read
    ''' by RemoveDownloaded.
    ''' </summary>
    Private lstMD5 As List(Of String)
#End Region
#Region "Functions"
    Private Sub InitList()


        Dim sListPath As String = DLIST_FOLDER & "\" & DLIST_FILENAME
        ' FileMode.Open throws if the list file does not exist.
        Using sIn As New IO.FileStream(sListPath, IO.FileMode.Open, IO.FileAccess.Read)
            LoadList(sIn)
        End Using
        ' Runs after LoadList so every wallpaper node is already in the tree.
        CheckBestFiles()
    End Sub

    Private Sub CheckBestFiles()
        For Each tn As TreeNode In trvWallpaper.Nodes
            HandleNode(tn)
        Next
    End Sub

    ''' <summary>
    ''' Visits children before the node itself; the exact-type comparison skips subclasses of
    ''' DownloadWallpaper.
    ''' </summary>
    Private Sub HandleNode(ByVal tn As TreeNode)
        For Each cNode As TreeNode In tn.Nodes
            HandleNode(cNode)
        Next


        If tn.GetType Is GetType(DownloadWallpaper) Then
            CType(tn, DownloadWallpaper).CheckBestFile()
        End If


    End Sub

    Private Sub LoadList(ByVal sIn As IO.Stream)

        Dim deserialise As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' The binder must be set before Deserialize so that type resolution goes through
        ' DownloadListBinder.
        deserialise.Binder = New DownloadListBinder

        Dim dcats As DownloadCategories = deserialise.Deserialize(sIn)
        ' The Using block in InitList disposes the stream again afterwards, which FileStream
        ' allows.
        sIn.Close()

        ' Pruning happens before the categories become tree nodes, so removed items are never
        ' shown.
        RemoveAllDownloaded(dcats)

        For Each dcat As DownloadCategory In dcats
            trvWallpaper.Nodes.Add(dcat)
        Next


    End Sub

#Region "Events"


    Private Sub trvWallpaper_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterCheck
        ' Setting a child's Checked raises AfterCheck again, so a check cascades through the whole
        ' subtree; nestCount tracks that depth and is reset to zero after an error.
        Static nestCount As Int32 = 0

        Try
            nestCount += 1

            For Each tn As TreeNode In e.Node.Nodes
                tn.Checked = e.Node.Checked
            Next

            nestCount -= 1

            If nestCount = 0 Then
            End If

        Catch ex As Exception
            MessageBox.Show("Unexpected error: " & ex.Message, PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            nestCount = 0
        End Try

    End Sub

    Private Sub trvWallpaper_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvWallpaper.BeforeSelect
        If busyDownloading Then
            e.Cancel = True
        End If
    End Sub

    Private Sub trvWallpaper_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvWallpaper.AfterSelect
        RefreshPreview()
    End Sub

    Private Sub RefreshPreview()

        With picPreview
            .Image = Nothing
            .BorderStyle = BorderStyle.None
        End With


        If trvWallpaper.SelectedNode Is Nothing Then Exit Sub

        If trvWallpaper.SelectedNode.GetType Is GetType(DownloadWallpaper) Then
            Dim cWallpaper As DownloadWallpaper = CType(trvWallpaper.SelectedNode, DownloadWallpaper)
            Dim img As Image = Nothing
            ' A cached image is reused, so a preview is downloaded again only if an earlier
            ' attempt failed.
            If cWallpaper.Image IsNot Nothing Then
                img = cWallpaper.Image
            Else
                busyDownloading = True
                ' The URL is server root / wallpaper folder / preview filename; the call blocks
                ' the UI thread until it returns.
                Dim bytes() As Byte = HTTPGetBytes(SERVER_WALLPAPERSURL & "/" & cWallpaper.FolderName & "/" & SERVER_PREVIEW_FILENAME, FrmMain.objInet, Nothing, False, "")
                busyDownloading = False

                Dim ms As New IO.MemoryStream(bytes)
                Try

                    img = Image.FromStream(ms)
                    ' Renders the decoded preview using the wallpaper's position, custom rectangle
                    ' and back colour, replacing the raw image.
                    img = GetScreenBitmap(img, cWallpaper.Position, cWallpaper.CustomRectangle, cWallpaper.CustomBackColor)
                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                    cWallpaper.Image = img
                Catch ex As Exception

                    MessageBox.Show("An error occured while trying to download the preview: " & ex.Message, PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Leaves the picture empty and leaves any size checkboxes already in the panel
                    ' untouched.
                    Exit Sub
                End Try

            End If


            picPreview.BorderStyle = BorderStyle.FixedSingle

            ' Computes the padding from the image before it is shown.
            setPnlPreviewPadding(img)

            picPreview.Image = img

            Me.DoCheckBoxes(cWallpaper)
        Else
            ClearCheckboxes()
        End If


    End Sub

    ''' <summary>
    ''' Lays out checkboxes in rows of three, 92 px apart from left 8, with rows 22 px apart from
    ''' top 2; for example, the fifth file (index 4) lands at left 100, top 24.
    ''' </summary>
    Private Sub DoCheckBoxes(ByVal curWallpaper As DownloadWallpaper)

        ClearCheckboxes()

        Dim cFiles As List(Of DownloadFile) = curWallpaper.GetAllFiles
        Dim cWidth As Integer = 92
        Dim firstLeft As Integer = 8
        Dim checkBoxLeft As Integer = firstLeft
        Dim checkBoxTop As Integer = 2
        Dim rowheight As Integer = 22

        Dim maxcolums As Integer = 3
        Dim curcolum As Integer = 0
        Dim cbFile As CheckBox
        For cf As Integer = 0 To cFiles.Count - 1

            If curcolum = maxcolums Then
                checkBoxLeft = firstLeft
                checkBoxTop += rowheight
                curcolum = 0
            End If

            cbFile = New CheckBox
            With cbFile
                .AutoSize = True
                .Left = checkBoxLeft
                .Top = checkBoxTop
                .Visible = True

                .Font = chkFont.Font
                ' Checked is set before the handler is attached, so the initial state does not
                ' write back to the file.
                .Checked = cFiles(cf).Checked
                .Text = cFiles(cf)(FieldNames.DimentionsFormated)
                ' The Tag links the checkbox to its DownloadFile for CheckBoxHandler.
                .Tag = cFiles(cf)
                AddHandler .CheckedChanged, AddressOf CheckBoxHandler
            End With
            pnlSizes.Controls.Add(cbFile)

            checkBoxLeft += cWidth
            curcolum += 1
        Next

    End Sub

    Private Sub ClearCheckboxes()
        ' Controls are copied first because removing them while enumerating pnlSizes.Controls
        ' would break the enumeration.
        Dim tmpList As New ArrayList
        For Each ctrl As Control In pnlSizes.Controls
            tmpList.Add(ctrl)
        Next

        For i As Integer = tmpList.Count - 1 To 0 Step -1
            Dim ctrl As Control = CType(tmpList(i), Control)
            ' Clearing the Tag drops the reference to the DownloadFile before disposal.
            ctrl.Tag = Nothing
            pnlSizes.Controls.Remove(ctrl)
            ctrl.Dispose()
        Next

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub

    Private Sub CheckBoxHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim cb As CheckBox = CType(sender, CheckBox)
        ' The Tag is Nothing for checkboxes that ClearCheckboxes has already detached.
        If cb.Tag IsNot Nothing Then
            CType(cb.Tag, DownloadFile).Checked = cb.Checked

        End If

    End Sub

    ''' <summary>
    ''' Pads pnlPreview so the image fits while keeping its aspect ratio, with any odd pixel going
    ''' to the left or top side.
    ''' </summary>
    Private Sub setPnlPreviewPadding(Optional ByVal img As Image = Nothing)
        If img Is Nothing Then
            img = picPreview.Image
        End If

        If img Is Nothing Then Exit Sub
        Dim panelRatio As Double = pnlPreview.Height / pnlPreview.Width
        Dim imgRatio As Double = img.Height / img.Width

        If imgRatio > panelRatio Then
            'scale according to height
            Dim newWidth As Integer = CInt(Math.Round((pnlPreview.Height / imgRatio), 0))
            Dim padWidth As Integer = pnlPreview.Width - newWidth
            Dim left As Integer = CInt(Math.Ceiling(padWidth / 2))
            Dim right As Integer = CInt(Math.Floor(padWidth / 2))
            pnlPreview.Padding = New Padding(left, 0, right, 0)
        Else
            'scale according to width
            Dim newHeight As Integer = CInt(Math.Round((pnlPreview.Width * imgRatio), 0))
            Dim padHeight As Integer = pnlPreview.Height - newHeight
            Dim top As Integer = CInt(Math.Ceiling(padHeight / 2))
            Dim bottom As Integer = CInt(Math.Floor(padHeight / 2))
            pnlPreview.Padding = New Padding(0, top, 0, bottom)

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Me.DownloadChecked()
    End Sub

#End Region

#End Region
#Region "Functions"
    Private Sub DownloadChecked()
        Dim checkedFiles As New List(Of DownloadFile)
        'Populate all files that have to be downloaded
        For Each tn As TreeNode In trvWallpaper.Nodes
            ' Walks every top-level node; only files of checked wallpapers are collected.
            checkedFiles.AddRange(Me.GetCheckedFiles(tn))
        Next

        If checkedFiles.Count = 0 Then
            MessageBox.Show("You have not checked any wallpapers.", PROGRAMNAME, MessageBoxButtons.OK)
            Exit Sub
        End If

        SID = TryLogin(Me, "", "")
        ' An empty SID means the login produced no session, so nothing is downloaded.
        If SID.Length = 0 Then
            Exit Sub
        End If

        Dim dlgProgress As New DlgDownloadProgress(checkedFiles, SID)
        ' Modal; the dialog is disposed once it closes.
        dlgProgress.ShowDialog(Me)
        dlgProgress.Dispose()

    End Sub

    ''' <summary>
    ''' Depth-first: collects the descendants' files, then the node's own checked files if it is
    ''' exactly a checked DownloadWallpaper.
    ''' </summary>
    Private Function GetCheckedFiles(ByVal tn As TreeNode) As List(Of DownloadFile)
        Dim lst As New List(Of DownloadFile)


        For Each tnSub As TreeNode In tn.Nodes
            lst.AddRange(GetCheckedFiles(tnSub))
        Next

        If tn.GetType Is GetType(DownloadWallpaper) Then
            Dim cWallpaper As DownloadWallpaper = CType(tn, DownloadWallpaper)
            If cWallpaper.Checked Then
                lst.AddRange(cWallpaper.GetCheckedFiles)
            End If
        End If

        Return lst
    End Function
#End Region

    Private Sub DlgDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form stays disabled while InitList loads the tree.
        Me.Enabled = False
        InitList()
        If NotConnected Then
            Me.Dispose(True)
        Else
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Private so that callers must use the constructor that supplies the MD5 list.
    ''' </summary>
    Private Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal lstMD5 As List(Of String))
        Me.New()

        ' Add any initialization after the InitializeComponent() call.
        Me.lstMD5 = lstMD5

    End Sub

    ''' <summary>
    ''' Removes the file node first, then removes its wallpaper once that wallpaper has no files
    ''' left; both steps apply only when HideDownloaded is set.
    ''' </summary>
    Public Sub DownloadedFile(ByVal cFile As DownloadFile)
        If Not Settings.getInstance.HideDownloaded Then Exit Sub
        cFile.Remove()

        If cFile.Wallpaper.GetFileCount = 0 Then
            cFile.Wallpaper.Remove()

        End If
    End Sub

    Private Sub RemoveAllDownloaded(ByVal dCats As DownloadCategories)
        If Not Settings.getInstance.HideDownloaded Then Exit Sub
        For Each dcat As DownloadCategory In dCats
            Me.RemoveDownloaded(dcat)
        Next


        ' Runs backwards so removals do not shift the indices still to be visited; only categories
        ' with no direct children are dropped.
        For i As Integer = dCats.Count - 1 To 0 Step -1
            If dCats(i).GetType Is GetType(DownloadCategory) Then
                If dCats(i).GetNodeCount(False) = 0 Then
                    dCats.Remove(dCats(i))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes three passes: remove matching wallpapers, recurse into subcategories, then drop
    ''' subcategories left empty. Recursing before the last pass lets a subcategory emptied by its
    ''' own pruning be removed here as well.
    ''' </summary>
    Private Sub RemoveDownloaded(ByVal cat As DownloadCategory)
        Dim hasDownloaded As Boolean = False
        'first walk through all the WallpaperNodes
        For i As Integer = cat.Nodes.Count - 1 To 0 Step -1
            Dim cWall As TreeNode = cat.Nodes(i)

            If cWall.GetType Is GetType(DownloadWallpaper) Then

                Dim cDWall As DownloadWallpaper = CType(cWall, DownloadWallpaper)

                ' Reset for each wallpaper; a single matching file is enough to remove the whole
                ' wallpaper.
                hasDownloaded = False
                For Each dl As DownloadFile In cDWall.GetAllFiles
                    If lstMD5.Contains(dl.MD5) Then
                        hasDownloaded = True
                        Exit For
                    End If
                Next
                If hasDownloaded Then
                    ' The reverse loop keeps RemoveAt from skipping the next node.
                    cat.Nodes.RemoveAt(i)
                End If
            End If

        Next
        For Each subCat As TreeNode In cat.Nodes
            If subCat.GetType Is GetType(DownloadCategory) Then
                RemoveDownloaded(CType(subCat, DownloadCategory))
            End If

        Next
        For i As Integer = cat.Nodes.Count - 1 To 0 Step -1
            If cat.Nodes(i).GetType Is GetType(DownloadCategory) Then
                ' GetNodeCount(False) counts direct children only.
                If cat.Nodes(i).GetNodeCount(False) = 0 Then
                    cat.Nodes.RemoveAt(i)
                End If

            End If
        Next


    End Sub
End Class
