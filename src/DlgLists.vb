''' <summary>
''' Dialog for managing named lists through the shared ListManager: each button handler validates
''' the selection, asks DlgNewFileName for a name where one is needed, calls ListManager, and on
''' success calls RefreshList to rebind the sorted names and select the affected list. Open and
''' double-click put the chosen name in FileName and close with an OK result. Cancel closes with a
''' Cancel result. The constructor fills the list once the designer controls exist.
''' </summary>
Public Class DlgLists
    Dim s As Settings = Settings.getInstance
    Dim lm As ListManager = ListManager.getInstance

    ''' <summary>
    ''' Sorted copy bound as the ListBox DataSource; it is replaced on every refresh.
    ''' </summary>
    Dim listNames As ArrayList = Nothing
    ''' <summary>
    ''' Stays empty unless Open succeeds, so callers should read FileName only after an OK result.
    ''' </summary>
    Dim mFileName As String = ""
    ReadOnly Property FileName() As String
        Get
            Return mFileName
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub


    ''' <summary>
    ''' An empty selectedItem leaves whatever selection the rebinding produces.
    ''' </summary>
    Private Sub RefreshList(Optional ByVal selectedItem As String = "")
        listNames = lm.ListNames
        listNames.Sort()
        lstLists.DataSource = listNames
        If selectedItem.Length > 0 Then
            ' Clearing first means only the named list ends up selected, rather than being added
            ' to the selection that came from binding.
            lstLists.SelectedItem = Nothing
            lstLists.SelectedItem = selectedItem
        End If

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim newListName As String = GetFirstAvailableFileName(LISTS_DIRECTORY & "\" & DEFAULT_LIST_NAME, False)
        Dim dlg As New DlgNewFileName(newListName, LISTS_DIRECTORY, "", New ArrayList(New Char() {"~"c}), Nothing, True)
        dlg.ShowDialog(Me)
        If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
            ' NewList returns Nothing when creation fails, and then the list is left as it was.
            If Not lm.NewList(dlg.FileName, False) Is Nothing Then
                RefreshList(dlg.FileName)
            End If
        End If
        dlg.Dispose()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim changes As Boolean = False
        For Each item As String In lstLists.SelectedItems
            ' The list named by the settings' LastFileName is skipped with a warning, once for
            ' each time it is met. The others are deleted, and the ListBox is rebound only after
            ' the loop.
            If Not item.Equals(s.LastFileName) Then
                changes = True
                lm.DeleteList(item)
            Else
                MessageBox.Show("Cannot delete the current wallpaper list!", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Next
        If changes Then
            RefreshList("")
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Open, Clone and Rename each act on exactly one list, so any other count is rejected
        ' before anything changes.
        If lstLists.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select exactly one item in the list.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        mFileName = lstLists.SelectedItem
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClone.Click
        If lstLists.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select exactly one item in the list.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim selectedItem As String = lstLists.SelectedItem
        ' The suggested clone name is derived from the selected list's path, and the user can edit
        ' it in the dialog.
        Dim newListName As String = GetNextAvailableFileName(LISTS_DIRECTORY & "\" & selectedItem, False)
        Dim dlg As New DlgNewFileName(newListName, LISTS_DIRECTORY, "", New ArrayList(New Char() {"~"c}), Nothing, True)
        dlg.ShowDialog(Me)
        If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
            ' CloneList reports success as a Boolean, and only a successful clone refreshes and
            ' selects the new name.
            If lm.CloneList(selectedItem, dlg.FileName) Then
                RefreshList(dlg.FileName)
            End If
        End If
        dlg.Dispose()
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If lstLists.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select exactly one item in the list.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim selectedItem As String = lstLists.SelectedItem
        ' Rename starts from the current name, so the user edits it in place.
        Dim newListName As String = selectedItem
        Dim dlg As New DlgNewFileName(newListName, LISTS_DIRECTORY, "", New ArrayList(New Char() {"~"c}), Nothing, True)
        dlg.ShowDialog(Me)
        If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
            If lm.RenameList(selectedItem, dlg.FileName) Then
                RefreshList(dlg.FileName)
            End If
        End If
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' With one item selected, double-clicking reuses the Open handler. Otherwise it does nothing,
    ''' so no warning appears.
    ''' </summary>
    Private Sub lstLists_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLists.DoubleClick
        If lstLists.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        btnOpen.PerformClick()
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RefreshList()
    End Sub
End Class
