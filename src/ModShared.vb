Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports AxInetCtlsObjects
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Module ModShared
    Public Const DEFAULT_DRAWCALENDAR As Boolean = True
    Public Const DEFAULT_RANDOMIZE_TYPE As Settings.enumRandomize = Settings.enumRandomize.Minutes
    Public Const DEFAULT_SECONDS As Integer = 1800
    Public Const DEFAULT_PAUSE_RANDOMIZING As Boolean = False
    Public Const DEFAULT_DEFAULT_WALLPAPER_POSITION As Wallpaper.enumWallpaperPosition = Wallpaper.enumWallpaperPosition.Stretch
    Public Const DEFAULT_WALLPAPERS_CHECKED_ON_ADD As Boolean = True
    Public Const DEFAULT_FILE_EXISTS_RULE As Settings.enumFileExistsRule = Settings.enumFileExistsRule.Ask
    Public Const DEFAULT_LAUNCH_ON_BOOT As Boolean = True
    Public Const DEFAULT_COPY_WALLPAPER_ON_ADD As Boolean = True
    Public Const DEFAULT_DWN_SEPARATE_CATEGORIES As Boolean = False
    Public Const DEFAULT_DOWNLOAD_ALL As Boolean = False
    Public Const DEFAULT_PREVIEW_SIZE_MODE As Settings.enumPreviewSizeMode = Settings.enumPreviewSizeMode.ScreenPreview
    Public Const DEFAULT_AUTO_UPDATE As Boolean = True
    Public Const DEFAULT_HIDE_DOWNLOADED As Boolean = False
    Public Const DEFAULT_SHOW_STARTUP_TIPS As Boolean = True
    Public Const MIN_CALENDAR_HORIZONTAL As Integer = 0
    Public Const MAX_CALENDAR_HORIZONTAL As Integer = 1000
    Public Const DEFAULT_CALENDAR_HORIZONTAL As Integer = 994
    Public Const MIN_CALENDAR_VERTICAL As Integer = 0
    Public Const MAX_CALENDAR_VERTICAL As Integer = 1000
    Public Const DEFAULT_CALENDAR_VERTICAL As Integer = 7
    Public Const MIN_CALENDAR_ZOOM As Integer = 1
    Public Const MAX_CALENDAR_ZOOM As Integer = 3000
    Public Const DEFAULT_CALENDAR_ZOOM As Integer = 100
    Public Const TIME_MAX_VALUE As Integer = 1440
    Public Const MAX_TILE_LOOPS As Integer = 50000
    Public Const NO_BACKCOLOR_VALUE As Integer = 16777215
    Public ReadOnly ORDER_NOW_URL As String = "http://www.vendor.example/ordernow.php"
    Public ReadOnly REQUEST_LOGIN_URL As String = "http://www.vendor.example/members/requestlogin.php"
    Public ReadOnly CONFIRM_LOGIN_URL As String = "http://www.vendor.example/members/confirmlogin.php"
    Public ReadOnly DOWNLOAD_WALLPAPER_URL As String = "http://www.vendor.example/members/download.php"
    Public ReadOnly NEW_VERSION_URL As String = "http://www.vendor.example/members/newversion.php"
    Public ReadOnly DOWNLOAD_NEW_VERSION_URL As String = "http://www.vendor.example/download_installer.php"
    Public ReadOnly USER_AGENT As String = "BrireRix"
    Public ReadOnly SERVER_PREVIEW_FILENAME As String = "preview.jpg"
    Public ReadOnly DLIST_URL As String = "http://www.vendor.example/members/dlist.lst"
    Public ReadOnly DLIST_MD5_URL As String = "http://www.vendor.example/members/getlistmd5.php"
    Public ReadOnly SERVER_WALLPAPERSURL As String = "http://www.vendor.example/wallpapers"
    Public ReadOnly DLIST_FOLDER As String = Application.StartupPath
    Public ReadOnly DLIST_FILENAME As String = "dlist.lst"
    Public ReadOnly CALENDAR_PADDING As Integer = 7
    Public ReadOnly DEFAULT_CLIPBOARD_FILENAME As String = "Clipboard"
    Public ReadOnly MY_TEMP_FOLDER As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\BrireRix"
    Public ReadOnly NEW_VERSION_TEMP_LOCATION As String = MY_TEMP_FOLDER & "\BrireRixSetup.exe"
    Public ReadOnly TEMP_FILE_LOCATION As String = MY_TEMP_FOLDER & "\~temp"
    Public ReadOnly DRAGDROPFILENAME As String = "DragDrop.jpg"
    Public ReadOnly DEFAULT_LIST_NAME As String = "Default"
    Public ReadOnly LISTS_DIRECTORY As String = Application.StartupPath & "\Lists"
    Public ReadOnly REGISTER_RUN_VALUE_NAME As String = "BrireRix"
    Public ReadOnly LAUNCH_PATH As String = Application.StartupPath & "\BrireRix.exe"
    Public ReadOnly WALLPAPER_DIRECTORY As String = Application.StartupPath & "\Wallpapers"
    Public ReadOnly EXAMPLES_DIRECTORY As String = Application.StartupPath & "\Examples"
    Public ReadOnly EXAMPLES_COUNT As Integer = 5
    Public ReadOnly CFG_PATH As String = Application.StartupPath & "\BrireRix.cfg"
    Public ReadOnly PROGRAMNAME As String = "BrireRix"
    Public ReadOnly CURRENT_WALLPAPER_PATH As String = Application.StartupPath & "\CurrentWallpaper.bmp"
    Public ReadOnly SAVE_INTERVAL As Integer = 10000
    Public ReadOnly SAVE_DELAY As Integer = 1000
    Public ReadOnly FIRST_STARTUP_TIME_FILE_PATH As String = IO.Path.GetFullPath(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\fst.dat")
    Public ReadOnly LAST_STARTUP_TIME_FILE_PATH As String = IO.Path.GetFullPath(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\lst.dat")
    Public ReadOnly CHECK_FOR_NEW_VERSION_INTERVAL As Integer = 604800

    Public Delegate Function DownloadProgressDelegate(ByVal bytesDownloaded As Integer, ByVal totalBytes As Integer) As Boolean
    Public Function GetFirstAvailableFileName(ByVal path As String, Optional ByVal preservePath As Boolean = False) As String
        If Not File.Exists(path) Then
            If preservePath Then
                Return path
            Else
                Return IO.Path.GetFileName(path)
            End If
        Else
            Return GetNextAvailableFileName(path, preservePath)
        End If
    End Function

    Public Function GetNextAvailableFileName(ByVal path As String, Optional ByVal preservePath As Boolean = False) As String
        Dim ctr As Integer
        Dim ext As String
        Dim shortName As String = IO.Path.GetFileNameWithoutExtension(path)
        Dim dirName As String = IO.Path.GetDirectoryName(path)
        ext = IO.Path.GetExtension(path)
        Dim shortNameCandidate As String = ""


        ctr = 0
        Do
            ctr = ctr + 1
            shortNameCandidate = shortName & " (" & ctr & ")" & ext
        Loop While File.Exists(dirName & "\" & shortNameCandidate)

        If preservePath Then
            Return dirName & "\" & shortNameCandidate
        Else
            Return shortNameCandidate
        End If
    End Function
    Public Function GetPixelFormatString(ByVal pf As PixelFormat) As String
        Select Case pf
            Case System.Drawing.Imaging.PixelFormat.Format16bppArgb1555
                Return "16 bpp (alpha)"
            Case System.Drawing.Imaging.PixelFormat.Format16bppGrayScale
                Return "16 bpp grayscale"
            Case System.Drawing.Imaging.PixelFormat.Format16bppRgb555
                Return "16 bpp (1 bit unused)"
            Case System.Drawing.Imaging.PixelFormat.Format1bppIndexed
                Return "1 bpp - indexed"
            Case System.Drawing.Imaging.PixelFormat.Format24bppRgb
                Return "24 bpp"
            Case System.Drawing.Imaging.PixelFormat.Format32bppArgb
                Return "32 bpp (alpha)"
            Case System.Drawing.Imaging.PixelFormat.Format32bppPArgb
                Return "32 bpp (alpha, premultiplied)"
            Case System.Drawing.Imaging.PixelFormat.Format32bppRgb
                Return "32 bpp (8 bits unused)"
            Case System.Drawing.Imaging.PixelFormat.Format48bppRgb
                Return "48 bpp"
            Case System.Drawing.Imaging.PixelFormat.Format4bppIndexed
                Return "4 bpp - indexed"
            Case System.Drawing.Imaging.PixelFormat.Format64bppArgb
                Return "64 bpp (16 bits = alpha)"
            Case System.Drawing.Imaging.PixelFormat.Format64bppPArgb
                Return "64 bpp (alpha, premultiplied)"
            Case System.Drawing.Imaging.PixelFormat.Format8bppIndexed
                Return "8 bpp - indexed"
            Case System.Drawing.Imaging.PixelFormat.Gdi
                Return "Gdi Colors"
            Case System.Drawing.Imaging.PixelFormat.Indexed
                Return "Indexed"
            Case Else
                Return System.Enum.GetName(GetType(PixelFormat), pf)

        End Select
    End Function

    Public Function GetFilesize(ByVal path As String) As Long
        Return New FileInfo(path).Length
    End Function

    ''' <summary>Attempts to delete the specified file. If it fails for ANY reason the user is
    ''' presented with a dialog saying so. They can choose to retry the delete operation or cancel.</summary>
    ''' <param name="path">Full path of the file to delete</param>
    ''' <returns>True on operation success, False on failure</returns>
    ''' <remarks></remarks>
    Public Function TryDeleteFile(ByVal path As String) As Boolean
        Dim b As Boolean = False
        Do While Not b
            Try
                If File.Exists(path) Then
                    File.Delete(path)
                End If
                b = True
            Catch ex As Exception
                Dim res As System.Windows.Forms.DialogResult = MessageBox.Show("Failed to access file """ & path & """" & vbCrLf & _
                                               "Close any applications that might be using the file and click retry.", _
                                               PROGRAMNAME, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                If res = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End Try

        Loop
        Return True
    End Function

    ''' <summary>Attempts to move the specified file to the destination file. If it fails for ANY reason the 
    '''user is presented with a dialog saying so. They can choose to retry the move operation or cancel.</summary>
    ''' <param name="src">Full path to the file to move</param>
    ''' <param name="dest">Destionation (full path)</param>
    ''' <param name="overwrite">Indicates whether or not existing file should be overwritten</param>
    ''' <returns>True if the operation succeeded, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function TryMoveFile(ByVal src As String, ByVal dest As String, Optional ByVal overwrite As Boolean = False) As Boolean
        Dim b As Boolean = False
        Do While Not b
            Try
                My.Computer.FileSystem.MoveFile(src, dest, overwrite)
                b = True
            Catch ex As Exception
                Dim res As System.Windows.Forms.DialogResult = MessageBox.Show("Failed to access file(s) for moving/renaming " & vbCrLf & _
                                               """" & src & """" & vbCrLf & """" & dest & """" & vbCrLf & _
                                               "Close any applications that might be using the file and click retry.", _
                                               PROGRAMNAME, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                If res = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End Try

        Loop
        Return True
    End Function

    ''' <summary>Attempts to copy the specified file to the destination file. If it fails for ANY reason the 
    '''user is presented with a dialog saying so. They can choose to retry the copy operation or cancel.</summary>
    ''' <param name="src">Full path to the file to copy</param>
    ''' <param name="dest">Destionation (full path)</param>
    ''' <param name="overwrite">Indicates whether or not existing file should be overwritten</param>
    ''' <returns>True if the operation succeeded, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function TryCopyFile(ByVal src As String, ByVal dest As String, Optional ByVal overwrite As Boolean = False) As Boolean
        Dim b As Boolean = False
        Do While Not b
            Try
                File.Copy(src, dest, overwrite)
                b = True
            Catch ex As Exception
                Dim res As System.Windows.Forms.DialogResult = MessageBox.Show("Failed to access file(s) for copy " & vbCrLf & _
                                                   """" & src & """" & vbCrLf & """" & dest & """" & vbCrLf & _
                                                   "Close any applications that might be using the file and click retry.", _
                                                   PROGRAMNAME, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, _
                                                   MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                If res = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End Try

        Loop
        Return True
    End Function

    ''' <summary>Attempts to serialize the specified object to the specified file.
    ''' A Temp path is used to avoid any reading problems when the program terminates while serializing the object.</summary>
    ''' <param name="strTempPath">Path to a temporary file for serialization</param>
    ''' <param name="strCompletedPath">Path to which the serialized temp file is copied to when serialization is complete</param>
    ''' <param name="strOriginalPath">Path to the original file (before updating)</param>
    ''' <param name="obj">Object to serialize</param>
    ''' <returns>True if the serialize operation succeeded, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function TrySerialize(ByVal strTempPath As String, ByVal strCompletedPath As String, _
                          ByVal strOriginalPath As String, ByVal obj As Object) As Boolean
        Dim serializer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim fs As FileStream = Nothing
        Dim b As Boolean = False

        Do While Not b
            Try
                fs = New FileStream(strTempPath, FileMode.Create, FileAccess.Write, FileShare.Write)
                serializer.Serialize(fs, obj)
                fs.Flush()
                fs.Close()
                b = True
            Catch ex As Exception
                ' The temp file is let go, so a retry can open it again.
                If fs IsNot Nothing Then fs.Close()
                Dim res As System.Windows.Forms.DialogResult = MessageBox.Show("Failed to access file """ & strTempPath & """" & vbCrLf & _
                                               "Make sure the file is not opened by another application and click retry.", _
                                               PROGRAMNAME, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                If res = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End Try
        Loop

        If Not TryDeleteFile(strCompletedPath) Then
            Return False
        End If
        If Not TryMoveFile(strTempPath, strCompletedPath, False) Then
            Return False
        End If
        If Not TryDeleteFile(strOriginalPath) Then
            Return False
        End If
        If Not TryMoveFile(strCompletedPath, strOriginalPath, False) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>Return Temporary filename for the specified path</summary>
    ''' <param name="path">Original Path</param>
    ''' <returns>Temporary path</returns>
    ''' <remarks></remarks>
    Public Function GetTempFileNameFor(ByVal path As String) As String
        Dim shortPath As String = IO.Path.GetFileName(path)
        Dim dir As String = IO.Path.GetDirectoryName(path)
        Return dir & "\" & "~" & shortPath
    End Function
    ''' <summary>Writes a tree node under the names .NET's TreeNode uses, which the deserialization
    ''' constructors of Category, Wallpaper, DownloadCategory and DownloadWallpaper read.</summary>
    Public Sub SerializeTreeNode(ByVal node As TreeNode, ByVal info As System.Runtime.Serialization.SerializationInfo)
        info.AddValue("Text", node.Text)
        info.AddValue("IsChecked", node.Checked)
        info.AddValue("ChildCount", node.Nodes.Count)
        For i As Integer = 0 To node.Nodes.Count - 1
            info.AddValue("children" & i, node.Nodes(i), GetType(TreeNode))
        Next
        info.AddValue("UserData", node.Tag)
    End Sub
    ''' <summary>Return all wallpapers that are children/subchildren of given category</summary>
    ''' <param name="c">Category for wallpapers</param>
    ''' <param name="needsToBeChecked">If true returns only the checked wallpapers</param>
    ''' <returns>Suitable wallpapers</returns>
    ''' <remarks></remarks>
    Public Function GetAllWallpapersInCategory(ByVal c As Category, ByVal needsToBeChecked As Boolean) As Wallpapers
        Dim result As New Wallpapers
        Dim t As TreeNode
        For Each t In c.Nodes
            If t.GetType Is GetType(Category) Then
                Dim w As Wallpapers = GetAllWallpapersInCategory(CType(t, Category), needsToBeChecked)
                result.AddRange(w)
            End If
        Next
        For Each t In c.Nodes
            If t.GetType Is GetType(Wallpaper) Then
                If needsToBeChecked AndAlso t.Checked Then
                    'add
                ElseIf Not needsToBeChecked Then
                    'add
                Else
                    Continue For
                End If
                result.Add(CType(t, Wallpaper))
            End If
        Next
        Return result
    End Function
    ''' <summary>Posts and/or gets string data. Returns bytes. Also retrieves raw headers</summary>
    ''' <param name="url">Url to execute</param>
    ''' <param name="objInet">Instance of inet object to use for executing</param>
    ''' <param name="dProgressDelegate">Delegate for progress updates. Return true in delegate function for abort</param>
    ''' <param name="post">Defines whether or not we're executing post request</param>
    ''' <param name="inputdata">Data to post</param>
    ''' <returns>Retrieved byte data</returns>
    ''' <remarks></remarks>
    Public Function HTTPGetBytes(ByVal url As String, ByVal objInet As AxInet, Optional ByVal dProgressDelegate As DownloadProgressDelegate = Nothing, _
                                 Optional ByVal post As Boolean = False, Optional ByVal inputdata As String = "") As Byte()
        Dim bytesToRead As Integer = 1024
        Dim downloadSize As Integer
        Dim bytesRead As Byte()
        Dim result As Byte()
        Try
            bytesRead = Nothing
            result = Nothing
            Dim reqType As String = "GET"
            Dim contentType As String = ""
            If post Then
                reqType = "POST"
                contentType = vbCrLf & "Content-Type: application/x-www-form-urlencoded"
            Else
                inputdata = ""
            End If
            objInet.Execute(url, reqType, inputdata, "user-agent: " & USER_AGENT & contentType)
            While objInet.StillExecuting
                Application.DoEvents()
            End While
            If objInet.ResponseCode.Equals(12007) Then
                'throw error when site is not found
                Throw New Exception(objInet.ResponseInfo)
            End If
            downloadSize = -1
            If IsNumeric(objInet.GetHeader("Content-Length")) Then
                downloadSize = CInt(objInet.GetHeader("Content-Length"))
            End If
            bytesRead = objInet.GetChunk(bytesToRead, InetCtlsObjects.DataTypeConstants.icByteArray)
            While bytesRead.Length > 0
                Application.DoEvents()
                If result Is Nothing Then
                    result = bytesRead
                Else
                    Dim lenBefore As Integer = result.Length
                    ReDim Preserve result(result.Length + bytesRead.Length - 1)
                    bytesRead.CopyTo(result, lenBefore)
                End If
                If Not dProgressDelegate Is Nothing Then
                    ' INFO: Check for progress update and abort
                    Dim abort As Boolean = dProgressDelegate.Invoke(bytesRead.Length, downloadSize)
                    If abort Then
                        Return New Byte() {}
                    End If
                End If
                bytesRead = objInet.GetChunk(bytesToRead, InetCtlsObjects.DataTypeConstants.icByteArray)
            End While
            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>Downloads url through FrmMain.objInet into dest (TrySaveFile), showing the progress
    ''' on bar. Returns OK when saved, Cancel when isCancelled turns True, the server can't be
    ''' reached or the file can't be saved.</summary>
    Public Function DownloadToFile(ByVal url As String, ByVal dest As String, ByVal bar As ProgressBar, ByVal isCancelled As Func(Of Boolean)) As DialogResult
        Dim done As Integer = 0
        Dim data As Byte()
        Try
            data = HTTPGetBytes(url, FrmMain.objInet, Function(bytesDownloaded As Integer, totalBytes As Integer)
                                                          done += bytesDownloaded
                                                          If totalBytes > 0 Then
                                                              bar.Maximum = totalBytes
                                                              bar.Value = Math.Min(done, totalBytes)
                                                          End If
                                                          Return isCancelled()
                                                      End Function)
        Catch ex As Exception
            MessageBox.Show("Could not contact the server, please make sure you are connected to the internet and try again.", PROGRAMNAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel
        End Try
        If isCancelled() OrElse data Is Nothing OrElse Not TrySaveFile(data, dest, True) Then Return DialogResult.Cancel
        Return DialogResult.OK
    End Function
    ''' <summary>Posts and/or gets string data from specified url</summary>
    ''' <param name="url">Url to execute</param>
    ''' <param name="objInet">Instance of inet object to use for executing</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function HTTPGetString(ByVal url As String, ByVal objInet As AxInet) As String
        Try
            Dim sb As New StringBuilder
            Dim tmpString As String = ""
            objInet.Execute(url, "GET", "", "user-agent: " & USER_AGENT)
            While objInet.StillExecuting
                Application.DoEvents()
            End While
            If objInet.ResponseCode.Equals(12007) Then
                'throw error when site is not found
                Throw New Exception(objInet.ResponseInfo)
            End If
            tmpString &= CStr(objInet.GetChunk(1024, InetCtlsObjects.DataTypeConstants.icString))
            While tmpString.Length > 0
                sb.Append(tmpString)
                tmpString = ""
                tmpString &= CStr(objInet.GetChunk(1024, InetCtlsObjects.DataTypeConstants.icString))
            End While
            Return sb.ToString()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>Return proper file extension for picture format. If unknown picture
    '''format the return value empty string.</summary>
    ''' <param name="img">Image to process</param>
    ''' <returns>File extension</returns>
    ''' <remarks></remarks>
    Public Function GetImageExtension(ByVal img As Image) As String
        Try
            Dim tempExt As String = ""
            If img.RawFormat Is Nothing Then
                tempExt = ""
            ElseIf img.RawFormat.Equals(ImageFormat.Bmp) Then
                tempExt = ".bmp"
            ElseIf img.RawFormat.Equals(ImageFormat.Emf) Then
                tempExt = ".emf"
            ElseIf img.RawFormat.Equals(ImageFormat.Exif) Then
                tempExt = ".exif"
            ElseIf img.RawFormat.Equals(ImageFormat.Gif) Then
                tempExt = ".gif"
            ElseIf img.RawFormat.Equals(ImageFormat.Icon) Then
                tempExt = ".ico"
            ElseIf img.RawFormat.Equals(ImageFormat.Jpeg) Then
                tempExt = ".jpg"
            ElseIf img.RawFormat.Equals(ImageFormat.MemoryBmp) Then
                tempExt = ".bmp"
            ElseIf img.RawFormat.Equals(ImageFormat.Png) Then
                tempExt = ".png"
            ElseIf img.RawFormat.Equals(ImageFormat.Tiff) Then
                tempExt = ".tiff"
            ElseIf img.RawFormat.Equals(ImageFormat.Wmf) Then
                tempExt = ".wmf"
            End If
            Return tempExt
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>Calculates the md5 hash for the given string</summary>
    ''' <param name="input">String to calculate hash for</param>
    ''' <returns>MD5 hash</returns>
    ''' <remarks></remarks>
    Public Function CalculateMD5(ByVal input As String) As String
        Dim MD5cryptor As New MD5CryptoServiceProvider
        Dim result As Byte()
        Dim i As Integer
        result = MD5cryptor.ComputeHash(System.Text.Encoding.Default.GetBytes(input))
        Dim sb As New StringBuilder
        For i = 0 To result.Length - 1
            sb.Append(result(i).ToString("x2"))
        Next
        Return sb.ToString
    End Function
    ''' <summary>Calculates the md5 hash for the given file</summary>
    ''' <param name="filename">path to file to calculate hash for</param>
    ''' <returns>MD5 hash for given file</returns>
    ''' <remarks></remarks>
    Public Function CalculateFileMD5(ByVal filename As String) As String
        Dim MD5cryptor As New MD5CryptoServiceProvider
        Dim result As Byte()
        Dim i As Integer
        Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
            result = MD5cryptor.ComputeHash(fs)
        End Using
        Dim sb As New StringBuilder
        For i = 0 To result.Length - 1
            sb.Append(result(i).ToString("x2"))
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return sb.ToString
    End Function
    ''' <summary>Attempts to save byte data to the specified path. If it fails due to permission problems
    ''' or whatever the user is presented with a dialog saying so. He can select to retry the saving of the data
    ''' or abort.</summary>
    ''' <param name="allData">Bytes to save</param>
    ''' <param name="dest">Path to save to</param>
    ''' <param name="overwrite">Wether to overwrite the file that exists with the filename</param>
    ''' <returns>True if saving was successful, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function TrySaveFile(ByVal allData As Byte(), _
                        ByVal dest As String, _
                        Optional ByVal overwrite As Boolean = False) As Boolean
        If TEMP_FILE_LOCATION.Equals(dest) Then
            Return False
        End If
        Dim b As Boolean = False
        Do While Not b
            Try
                If Directory.Exists(MY_TEMP_FOLDER) Then
                    Directory.Delete(MY_TEMP_FOLDER, True)
                End If
                Directory.CreateDirectory(MY_TEMP_FOLDER)
                Using fstream As FileStream = File.Open(TEMP_FILE_LOCATION, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None)
                    fstream.Write(allData, 0, allData.Length)
                    fstream.Flush()
                End Using
                Return TryMoveFile(TEMP_FILE_LOCATION, dest, overwrite)
            Catch ex As Exception
                Dim res As System.Windows.Forms.DialogResult = MessageBox.Show("Failed to access file " & vbCrLf & _
                                                         """" & dest & """" & vbCrLf & _
                                                         "Close any applications that might be using the file and click retry.", _
                                                         PROGRAMNAME, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, _
                                                         MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                If res = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End Try
        Loop
    End Function
    ''' <summary>Return Bitmap to set for wallpaper depending on image, position and rectangle</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="pos">Posistion for use</param>
    ''' <param name="rect">Rectangle if position custom is used</param>
    ''' <param name="customBackColor">Custom backcolor for wallpaper</param>
    ''' <returns>Result Bitmap</returns>
    ''' <remarks></remarks>
    Public Function GetScreenBitmap(ByVal img As Image, ByVal pos As Wallpaper.enumWallpaperPosition, _
                                    ByVal rect As Rectangle, ByVal customBackColor As Color) As Bitmap
        Dim backColor As Color = SystemColors.Desktop
        If Not customBackColor.ToArgb.Equals(NO_BACKCOLOR_VALUE) Then
            backColor = customBackColor
        End If
        Dim resultImage As Bitmap
        Select Case pos
            Case Wallpaper.enumWallpaperPosition.Center
                resultImage = GetScreenBitmapCenter(img, backColor)
            Case Wallpaper.enumWallpaperPosition.Stretch
                resultImage = GetScreenBitmapStretch(img, backColor)
            Case Wallpaper.enumWallpaperPosition.Tile
                resultImage = GetScreenBitmapTile(img, backColor)
            Case Wallpaper.enumWallpaperPosition.Zoom
                resultImage = GetScreenBitmapZoom(img, backColor)
            Case Wallpaper.enumWallpaperPosition.Custom
                resultImage = GetScreenBitmapCustom(img, backColor, rect)
            Case Else
                Return Nothing
        End Select
        If resultImage IsNot Nothing Then
            AddCalendarImageIfSet(resultImage)
        End If
        Return resultImage
    End Function
    ''' <summary>Private helper sub for GetScreenBitmap</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="backColor">The background color</param>
    ''' <returns>The resulting bitmap</returns>
    ''' <remarks></remarks>
    Private Function GetScreenBitmapCenter(ByVal img As Image, ByVal backColor As Color) As Bitmap
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim imgAttr As New ImageAttributes
        imgAttr.SetWrapMode(WrapMode.Tile)
        Dim resultBmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(resultBmp)
        g.Clear(backColor)
        Dim left As Integer = CInt(Math.Round((screenWidth - img.Width) / 2, 0))
        Dim top As Integer = CInt(Math.Round((screenHeight - img.Height) / 2, 0))
        Dim destRect As New Rectangle(left, top, img.Width, img.Height)
        g.DrawImage(img, destRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttr)
        g.Dispose()
        Return resultBmp
    End Function
    Public Function GetThumbnailImageAbortFunction() As Boolean
        Return False
    End Function
    ''' <summary>Private helper sub for GetScreenBitmap</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="backColor">The background color</param>
    ''' <returns>The resulting bitmap</returns>
    ''' <remarks></remarks>
    Private Function GetScreenBitmapStretch(ByVal img As Image, ByVal backColor As Color) As Bitmap
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim resultBmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(resultBmp)
        Dim destRect As New Rectangle(0, 0, resultBmp.Width, resultBmp.Height)
        Dim imgAttr As New ImageAttributes
        imgAttr.SetWrapMode(WrapMode.Tile)
        g.Clear(backColor)
        g.DrawImage(img, destRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttr)
        g.Dispose()
        Return resultBmp
    End Function
    ''' <summary>Private helper sub for GetScreenBitmap</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="backColor">The background color</param>
    ''' <returns>The resulting bitmap</returns>
    ''' <remarks></remarks>
    Private Function GetScreenBitmapTile(ByVal img As Image, ByVal backColor As Color) As Bitmap
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim resultBmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(resultBmp)
        g.FillRectangle(New SolidBrush(backColor), 0, 0, screenWidth, screenHeight)
        Dim imgAttr As New ImageAttributes
        imgAttr.SetWrapMode(WrapMode.Tile)
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim stepsw As Integer = CInt(Math.Ceiling(screenWidth / img.Width))
        Dim stepsh As Integer = CInt(Math.Ceiling(screenHeight / img.Height))
        If Settings.getInstance.ShowWarnings AndAlso stepsh * stepsw > MAX_TILE_LOOPS Then
            If MessageBox.Show("You have chosen to tile a very small image." & vbCrLf & _
                               "This operation might take a long time." & vbCrLf & _
                               "Do you want to continue anyway?", PROGRAMNAME, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Return Nothing
            End If
        End If
        Do
            Do
                g.DrawImage(img, New Rectangle(x, y, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttr)
                x += img.Width
            Loop While x <= resultBmp.Width
            x = 0
            y += img.Height
        Loop While y <= resultBmp.Height
        g.Dispose()
        Return resultBmp
    End Function
    ''' <summary>Private helper sub for GetScreenBitmap</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="backColor">The background color</param>
    ''' <returns>The resulting bitmap</returns>
    ''' <remarks></remarks>
    Private Function GetScreenBitmapZoom(ByVal img As Image, ByVal backColor As Color) As Bitmap
        Dim newDrawWidth As Integer = 0
        Dim newDrawHeight As Integer = 0
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim screenRelation As Double = screenHeight / screenWidth
        Dim imgRelation As Double = img.Height / img.Width
        If imgRelation < screenRelation Then
            newDrawWidth = screenWidth
            newDrawHeight = CInt(Math.Round(newDrawWidth * imgRelation, 0))
        ElseIf imgRelation > screenRelation Then
            newDrawHeight = screenHeight
            newDrawWidth = CInt(Math.Round(newDrawHeight / imgRelation, 0))
        Else
            newDrawHeight = screenHeight
            newDrawWidth = screenWidth
        End If
        Dim left As Integer = CInt(Math.Round((screenWidth - newDrawWidth) / 2, 0))
        Dim top As Integer = CInt(Math.Round((screenHeight - newDrawHeight) / 2, 0))
        Dim resultBmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(resultBmp)
        g.Clear(backColor)
        Dim destRect As New Rectangle(left, top, newDrawWidth, newDrawHeight)
        Dim imgAttr As New ImageAttributes
        imgAttr.SetWrapMode(WrapMode.Tile)
        g.DrawImage(img, destRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttr)
        g.Dispose()
        Return resultBmp
    End Function
    ''' <summary>Private helper sub for GetScreenBitmap</summary>
    ''' <param name="img">image to use</param>
    ''' <param name="backColor">The background color</param>
    ''' <param name="rect">Custom rectangle</param>
    ''' <returns>The resulting bitmap</returns>
    ''' <remarks></remarks>
    Private Function GetScreenBitmapCustom(ByVal img As Image, ByVal backColor As Color, ByVal rect As Rectangle) As Bitmap
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim drawWidth As Integer = rect.Width
        Dim drawHeight As Integer = rect.Height
        If drawWidth <= 0 OrElse drawHeight <= 0 Then
            drawWidth = img.Width
            drawHeight = img.Height
        End If
        Dim resultBmp As New Bitmap(screenWidth, screenHeight)
        Dim g As Graphics = Graphics.FromImage(resultBmp)
        g.Clear(backColor)
        Dim destRect As New Rectangle(rect.X, rect.Y, drawWidth, drawHeight)
        Dim imgAttr As New ImageAttributes
        imgAttr.SetWrapMode(WrapMode.Tile)
        g.DrawImage(img, destRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttr)
        g.Dispose()
        Return resultBmp
    End Function
    Private Sub AddCalendarImageIfSet(ByVal img As Image)
        If Not Settings.getInstance.DrawCalendar Then
            Return
        End If
        Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim imgAttr As New ImageAttributes
        Dim newCalImg As Image = GetCalendarImage()
        Dim calZoomWidth As Integer = CInt(Math.Ceiling(newCalImg.Width / 100 * Settings.getInstance.CalendarZoom))
        Dim calZoomHeight As Integer = CInt(Math.Ceiling(newCalImg.Height / 100 * Settings.getInstance.CalendarZoom))
        Dim calPosX As Integer = CInt(Math.Ceiling((screenWidth - calZoomWidth) / 1000 * Settings.getInstance.CalendarHorizontal))
        Dim calPosY As Integer = CInt(Math.Ceiling((screenHeight - calZoomHeight) / 1000 * Settings.getInstance.CalendarVertical))
        Dim destRect As New Rectangle(calPosX, calPosY, calZoomWidth, calZoomHeight)
        Dim g As Graphics = Graphics.FromImage(img)
        g.DrawImage(newCalImg, destRect, 0, 0, newCalImg.Width, newCalImg.Height, GraphicsUnit.Pixel, imgAttr)
        g.Dispose()
        newCalImg.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>Helper function for GetCalendarImage</summary>
    ''' <param name="intMonth">month as number</param>
    ''' <returns>Month as string</returns>
    ''' <remarks></remarks>
    Private Function GetShortMonthString(ByVal intMonth As Integer) As String
        Select Case intMonth
            Case 1
                Return "Jan"
            Case 2
                Return "Feb"
            Case 3
                Return "Mar"
            Case 4
                Return "Apr"
            Case 5
                Return "May"
            Case 6
                Return "Jun"
            Case 7
                Return "Jul"
            Case 8
                Return "Aug"
            Case 9
                Return "Sep"
            Case 10
                Return "Oct"
            Case 11
                Return "Nov"
            Case 12
                Return "Dec"
            Case Else
                Return "?"
        End Select
    End Function
    ''' <summary>Helper function for GetCalendarImage</summary>
    ''' <param name="intDay">Day as number</param>
    ''' <returns>Day as string</returns>
    ''' <remarks></remarks>
    Private Function GetZeroPaddedDay(ByVal intDay As Integer) As String
        'gets the day (if below 10), as zero-padded string
        Dim strDay As String = CStr(intDay)
        If strDay.Length < 2 Then
            Return "0" & strDay
        Else
            Return strDay
        End If
    End Function
    ''' <summary>Returns a calendar image</summary>
    ''' <returns>Calendar image</returns>
    ''' <remarks></remarks>
    Public Function GetCalendarImage() As Image
        'Draws a calendar image
        'We need to draw months in english or it will draw "Dez.2005" in the wallpaper
        'if the os language is set to german
        'GetShortMonthString is used to fix this bug

        Dim m As Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("BrireRix.calendar.png")
        Dim b As Image = Image.FromStream(m)
        Dim fntCalM As Font = FrmMain.lblMonth.Font
        Dim fntCalD As Font = FrmMain.lblDay.Font

        Dim strDay As String = GetZeroPaddedDay(Date.Today.Day)
        Dim strMonth As String = GetShortMonthString(Date.Today.Month)

        Dim gMark As Graphics = Graphics.FromImage(b)
        ' do the text
        gMark.DrawString(strMonth, fntCalM, Brushes.White, 4, 12)
        gMark.DrawString(strDay, fntCalD, Brushes.Black, 3, 24)

        Return b
    End Function
    ''' <summary>Logs in. Returns status message. If it's an error it will be showed it in a dialog.
    ''' Mostly an error when the username doesn't exist or is expired</summary>
    ''' <param name="frmCaller"></param>
    ''' <param name="username"></param>
    ''' <param name="serial"></param>
    ''' <returns>If returnmsg starts with "EXPIRED" the response will tell you which serial you need to buy
    ''' to renew a user whose trial has expired. If returnmsg contains only "VALID" the serial is valid.</returns>
    ''' <remarks></remarks>
    Public Function TryLogin(ByVal frmCaller As Form, Optional ByVal username As String = "", Optional ByVal serial As String = "") As String
        Dim validation_hash As String
        Dim hash_serial As String
        Dim data As String
        Dim returnmsg As String
        Dim strMsgBox As DlgServerMessage

        If username.Length = 0 Then
            If Settings.getInstance.Username.Length > 0 Then
                username = Settings.getInstance.Username
            Else
                username = "trialuser"
            End If
        End If
        If serial.Length = 0 Then
            If Settings.getInstance.Serial.Length > 0 Then
                serial = Settings.getInstance.Serial
            Else
                serial = "trialuser"
            End If
        End If
        data = ""
        hash_serial = ""
        data = HTTPGetString(REQUEST_LOGIN_URL & "?u=" & HttpUtility.UrlEncode(username), FrmMain.objInet)
        'Requesting property if we get back an error
        If FrmMain.objInet.GetHeader("X_IS_ERROR").Length > 0 Then
            strMsgBox = New DlgServerMessage(FrmMain.objInet.GetHeader("X_IS_ERROR"), data)
            strMsgBox.ShowDialog(frmCaller)
            Return ""
        End If

        hash_serial = Mid(data, InStr(data, "=", CompareMethod.Binary) + 1)

        returnmsg = username & hash_serial & serial

        validation_hash = CalculateMD5(returnmsg)

        returnmsg = HTTPGetString(CONFIRM_LOGIN_URL & "?" & data & "&pf=" & validation_hash, FrmMain.objInet)

        If FrmMain.objInet.GetHeader("X_IS_ERROR").Length > 0 Then
            strMsgBox = New DlgServerMessage(FrmMain.objInet.GetHeader("X_IS_ERROR"), returnmsg)
            strMsgBox.ShowDialog(frmCaller)
            Return ""
        End If

        Return data
    End Function
    Private Function GetSW() As String
        'returns a static string
        Dim result As String = ""
        result &= "SERIAL_SALT_PLACEHOLDER"
        Return result
    End Function
    Private Function CalcS(ByVal un As String) As String
        Dim hugeMd5 = un & GetSW()
        Dim normalMd5 As String = CalculateMD5(hugeMd5)
        Dim result As String = normalMd5.Substring(0, 12)
        Return result
    End Function
    Public Function ChRegS(ByVal un As String, ByVal s As String) As Boolean
        Dim reversed As String = CalcS(un)
        Return s.ToUpper.Equals(reversed.ToUpper)
    End Function
    Public Function ChRegSStartUp(ByVal un As String, ByVal s As String) As Boolean
        Dim reversed As String = CalcS(un)

        Return s.ToUpper.Equals(reversed.ToUpper)
    End Function
    ''' <summary>Compiles tags like [url href="..."]...[/url] to links within the linklabel</summary>
    ''' <param name="lbl">Linklabel to compile content to</param>
    ''' <param name="strContent">Textual content to compile</param>
    ''' <remarks></remarks>
    Public Sub CompileLinkLabel(ByVal lbl As LinkLabel, ByVal strContent As String)
        Dim strUrl As String = ""
        Dim strContainedText As String = ""
        Dim strBeforeUrlTag As String = ""
        Dim strAfterUrlTag As String = ""
        Dim intFirstCharIndex As Integer = -1
        Dim intLength As Integer = -1
        Dim intTagStartIndex As Integer = -1
        Dim reg As Match = Nothing
        Dim lstLnks As New List(Of LinkLabel.Link)
        Do
            ' find first link tag in string
            reg = Regex.Match(strContent, "\[url href=""([^""]+)""\]((.(?!\[url))+)\[/url\]")
            If reg.Success Then
                strUrl = reg.Groups.Item(1).Value
                strContainedText = reg.Groups.Item(2).Value
                strBeforeUrlTag = strContent.Substring(0, reg.Index)
                strAfterUrlTag = strContent.Substring(reg.Index + reg.Length, strContent.Length - reg.Index - reg.Length)
                intFirstCharIndex = strBeforeUrlTag.Length
                strContent = strBeforeUrlTag & strContainedText & strAfterUrlTag
                lstLnks.Add(New LinkLabel.Link(intFirstCharIndex, strContainedText.Length, strUrl))
            End If
        Loop While reg.Success

        lbl.Links.Clear()
        lbl.Text = strContent
        For Each lnk As LinkLabel.Link In lstLnks
            lbl.Links.Add(lnk)
        Next
    End Sub
    Public Function UnixTimestamp(ByVal CalcDate As DateTime) As Integer
        ' we must first calculate the time difference between the calc date & Jan 1st 1970
        ' at midnight.
        Dim StartDate As New DateTime(1970, 1, 1, 0, 0, 0)
        Dim TS As TimeSpan = CalcDate.Subtract(StartDate).Duration()
        Dim Seconds As Integer
        ' parts of a second are ignored by this conversion. 
        ' if you'd like partial seconds included, change the return type
        ' to double
        Seconds = TS.Days * 24 * 60 * 60
        Seconds += TS.Hours * 60 * 60
        Seconds += TS.Minutes * 60
        Seconds += TS.Seconds
        Return Seconds
    End Function
    Public Property LastStartupTime() As Integer
        Get
            If File.Exists(LAST_STARTUP_TIME_FILE_PATH) Then
                Dim tmpstring As String = File.ReadAllText(LAST_STARTUP_TIME_FILE_PATH, Encoding.GetEncoding(1252))
                If IsNumeric(tmpstring) Then
                    Return CInt(tmpstring)
                Else
                    Return UnixTimestamp(Now)
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            File.WriteAllText(LAST_STARTUP_TIME_FILE_PATH, CStr(value))
        End Set
    End Property
    Public Property FirstStartupTime() As Integer
        Get
            If File.Exists(FIRST_STARTUP_TIME_FILE_PATH) Then
                Dim tmpstring As String = File.ReadAllText(FIRST_STARTUP_TIME_FILE_PATH, Encoding.GetEncoding(1252))
                If IsNumeric(tmpstring) Then
                    Return CInt(tmpstring)
                Else
                    Return 1
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            File.WriteAllText(FIRST_STARTUP_TIME_FILE_PATH, CStr(value))
        End Set
    End Property
    Public ReadOnly Property MyFileVersion() As String
        Get
            Dim v As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
            Return v.FileVersion
        End Get
    End Property
    Public ReadOnly Property MyFileDate() As Date
        Get
            Return File.GetLastWriteTimeUtc(Application.ExecutablePath)
        End Get
    End Property
    Public ReadOnly Property MyFileTimeStamp() As Integer
        Get
            Return UnixTimestamp(MyFileDate)
        End Get
    End Property

    Public ReadOnly Property MyFileSize() As Long
        Get
            Return GetFilesize(Application.ExecutablePath)
        End Get
    End Property
End Module
