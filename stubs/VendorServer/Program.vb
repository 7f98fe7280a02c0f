' Stand-in for the vendor's web server (www.vendor.example): serves BrireRix its download list,
' wallpapers, version check and installer, reached through http_proxy=http://127.0.0.1:<port>.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography

Module Program
    Private Const PREVIEW_FILENAME As String = "preview.jpg"
    Private Const LOGIN_REFUSED_BODY As String = "Signing in is not available here. [url href=""http://www.vendor.example/ordernow.php""]Order now[/url]"
    Private Const MAX_LINE_LENGTH As Integer = 16384

    Private mVersion As Version
    Private mInstallerExe As String
    Private mList As Byte()
    Private mListMD5 As String
    ''' <summary>Folder name ("Nature/Sea/Waves") to the path of its preview.jpg.</summary>
    Private mPreviews As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Folder name & "|" & file name to the path of that size file.</summary>
    Private mFiles As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private mLogLock As New Object

    ''' <summary>One answer: status line text, content type, body and an optional X_IS_ERROR.</summary>
    Private Class Reply
        Public Status As String = "200 OK"
        Public ContentType As String = "application/octet-stream"
        Public Body As Byte() = New Byte() {}
        Public IsError As String = ""
    End Class

    ''' <summary>mono VendorServer.exe &lt;port&gt; &lt;version&gt; &lt;wallpapersDir&gt; &lt;installerExe&gt;</summary>
    Sub Main(ByVal args As String())
        If args.Length <> 4 Then
            Console.Error.WriteLine("usage: mono VendorServer.exe <port> <version> <wallpapersDir> <installerExe>")
            Environment.Exit(2)
        End If
        mVersion = New Version(args(1))
        mInstallerExe = Path.GetFullPath(args(3))
        mList = BuildList(Path.GetFullPath(args(2)))
        mListMD5 = Md5Hex(mList)

        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Log("listening on 127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Sub Log(ByVal line As String)
        SyncLock mLogLock
            Console.WriteLine(line)
            Console.Out.Flush()
        End SyncLock
    End Sub

#Region "Download list"

    ''' <summary>The DownloadCategories for the folders under root, serialized with BinaryFormatter.
    ''' Also fills mPreviews and mFiles.</summary>
    Private Function BuildList(ByVal root As String) As Byte()
        Dim cats As New DownloadCategories
        For Each dir As String In SortedDirectories(root)
            Dim name As String = Path.GetFileName(dir)
            Dim cat As New DownloadCategory(name)
            FillCategory(cat, dir, name)
            cats.Add(cat)
        Next
        Using ms As New MemoryStream
            Dim formatter As New BinaryFormatter
            formatter.Serialize(ms, cats)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>Adds the subfolders of dir to cat: those holding a preview.jpg as wallpapers, the
    ''' others as subcategories. folderName is dir relative to the root, with "/".</summary>
    Private Sub FillCategory(ByVal cat As DownloadCategory, ByVal dir As String, ByVal folderName As String)
        For Each subDir As String In SortedDirectories(dir)
            Dim name As String = Path.GetFileName(subDir)
            If File.Exists(Path.Combine(subDir, PREVIEW_FILENAME)) Then
                cat.addDownloadWallpaper(MakeWallpaper(name, subDir, folderName & "/" & name))
            Else
                Dim child As New DownloadCategory(name)
                FillCategory(child, subDir, folderName & "/" & name)
                cat.addChildDownloadCategory(child)
            End If
        Next
    End Sub

    ''' <summary>A wallpaper with one DownloadFile per .jpg in dir other than preview.jpg.</summary>
    Private Function MakeWallpaper(ByVal name As String, ByVal dir As String, ByVal folderName As String) As DownloadWallpaper
        Dim wp As New DownloadWallpaper(name, folderName, Wallpaper.enumWallpaperPosition.Stretch, 0, 0, 0, 0, &HFFFFFF)
        Dim files As String() = Directory.GetFiles(dir, "*.jpg")
        Array.Sort(files, StringComparer.Ordinal)
        For Each f As String In files
            Dim fileName As String = Path.GetFileName(f)
            If fileName.Equals(PREVIEW_FILENAME, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim bytes As Byte() = File.ReadAllBytes(f)
            Dim width, height As Integer
            Using ms As New MemoryStream(bytes), img As Image = Image.FromStream(ms)
                width = img.Width
                height = img.Height
            End Using
            wp.AddFile(New DownloadFile(wp, fileName, width, height, bytes.Length, Md5Hex(bytes)))
            mFiles(folderName & "|" & fileName) = f
        Next
        mPreviews(folderName) = Path.Combine(dir, PREVIEW_FILENAME)
        Return wp
    End Function

    Private Function SortedDirectories(ByVal dir As String) As String()
        Dim dirs As String() = Directory.GetDirectories(dir)
        Array.Sort(dirs, StringComparer.Ordinal)
        Return dirs
    End Function

    Private Function Md5Hex(ByVal data As Byte()) As String
        Dim sb As New StringBuilder
        Using md5 As MD5 = MD5.Create()
            For Each b As Byte In md5.ComputeHash(data)
                sb.Append(b.ToString("x2"))
            Next
        End Using
        Return sb.ToString()
    End Function

#End Region

#Region "HTTP"

    ''' <summary>Reads one request, answers it and closes the connection. Errors are logged and
    ''' end only this connection.</summary>
    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                stream.ReadTimeout = 10000
                Dim requestLine As String = ReadLine(stream)
                If String.IsNullOrEmpty(requestLine) Then Exit Sub

                ' Skip the headers, and any body the request has.
                Dim contentLength As Integer = 0
                Dim header As String = ReadLine(stream)
                While Not String.IsNullOrEmpty(header)
                    Dim colon As Integer = header.IndexOf(":"c)
                    If colon > 0 AndAlso header.Substring(0, colon).Trim().Equals("Content-Length", StringComparison.OrdinalIgnoreCase) Then
                        Integer.TryParse(header.Substring(colon + 1).Trim(), contentLength)
                    End If
                    header = ReadLine(stream)
                End While
                Dim buffer(4095) As Byte
                While contentLength > 0
                    Dim count As Integer = stream.Read(buffer, 0, Math.Min(buffer.Length, contentLength))
                    If count <= 0 Then Exit While
                    contentLength -= count
                End While

                Dim parts As String() = requestLine.Split(" "c)
                Dim r As Reply
                If parts.Length <> 3 OrElse Not parts(2).StartsWith("HTTP/", StringComparison.OrdinalIgnoreCase) Then
                    r = TextReply("400 Bad Request", "Bad request.")
                Else
                    r = Answer(parts(1))
                End If
                Log(requestLine & " -> " & r.Status & " (" & r.Body.Length & " bytes)")
                Send(stream, r, parts(0).Equals("HEAD", StringComparison.OrdinalIgnoreCase))
                client.Client.Shutdown(SocketShutdown.Send)
            End Using
        Catch ex As Exception
            Log("error: " & ex.GetType().Name & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>One line without its CR LF, Nothing at the end of the stream.</summary>
    Private Function ReadLine(ByVal stream As Stream) As String
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then
                If bytes.Count = 0 Then Return Nothing
                Exit Do
            End If
            If b = 10 Then Exit Do
            bytes.Add(CByte(b))
            If bytes.Count > MAX_LINE_LENGTH Then Throw New IOException("line too long")
        Loop
        Return Encoding.GetEncoding(28591).GetString(bytes.ToArray()).TrimEnd(ChrW(13))
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal r As Reply, ByVal headOnly As Boolean)
        Dim sb As New StringBuilder
        sb.Append("HTTP/1.1 " & r.Status & vbCrLf)
        sb.Append("Content-Type: " & r.ContentType & vbCrLf)
        sb.Append("Content-Length: " & r.Body.Length & vbCrLf)
        If r.IsError.Length > 0 Then sb.Append("X_IS_ERROR: " & r.IsError & vbCrLf)
        sb.Append("Connection: close" & vbCrLf & vbCrLf)
        Dim head As Byte() = Encoding.ASCII.GetBytes(sb.ToString())
        stream.Write(head, 0, head.Length)
        If Not headOnly Then stream.Write(r.Body, 0, r.Body.Length)
        stream.Flush()
    End Sub

    ''' <summary>The answer for a request target, absolute ("http://host/path?query") or just
    ''' "/path?query".</summary>
    Private Function Answer(ByVal target As String) As Reply
        Dim scheme As Integer = target.IndexOf("://")
        If scheme >= 0 Then
            Dim slash As Integer = target.IndexOf("/"c, scheme + 3)
            target = If(slash < 0, "/", target.Substring(slash))
        End If
        Dim q As Integer = target.IndexOf("?"c)
        Dim urlPath As String = Uri.UnescapeDataString(If(q < 0, target, target.Substring(0, q)))
        Dim query = HttpUtility.ParseQueryString(If(q < 0, "", target.Substring(q + 1)))

        Select Case urlPath.ToLowerInvariant()
            Case "/members/dlist.lst"
                Return New Reply With {.Body = mList}
            Case "/members/getlistmd5.php"
                Return TextReply("200 OK", mListMD5)
            Case "/members/download.php"
                Dim folderName As String = query("d")
                Dim fileName As String = query("f")
                If folderName Is Nothing OrElse fileName Is Nothing OrElse fileName.IndexOfAny(New Char() {"/"c, "\"c}) >= 0 Then Return NotFound()
                Return FileReply(folderName & "|" & fileName, mFiles)
            Case "/members/requestlogin.php", "/members/confirmlogin.php"
                Dim r As Reply = TextReply("200 OK", LOGIN_REFUSED_BODY)
                r.IsError = "Sign-in refused"
                Return r
            Case "/members/newversion.php"
                Dim theirs As Version = Nothing
                Dim newer As Boolean = Not Version.TryParse(query("fileversion"), theirs) OrElse mVersion > theirs
                Return TextReply("200 OK", If(newer, "YES", "NO"))
            Case "/download_installer.php"
                If Not File.Exists(mInstallerExe) Then Return NotFound()
                Return New Reply With {.Body = File.ReadAllBytes(mInstallerExe)}
        End Select

        Dim prefix As String = "/wallpapers/"
        Dim suffix As String = "/" & PREVIEW_FILENAME
        If urlPath.Length > prefix.Length + suffix.Length AndAlso urlPath.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) AndAlso urlPath.EndsWith(suffix, StringComparison.OrdinalIgnoreCase) Then
            Return FileReply(urlPath.Substring(prefix.Length, urlPath.Length - prefix.Length - suffix.Length), mPreviews)
        End If
        Return NotFound()
    End Function

    ''' <summary>The file known under key in files, or 404.</summary>
    Private Function FileReply(ByVal key As String, ByVal files As Dictionary(Of String, String)) As Reply
        Dim filePath As String = Nothing
        If Not files.TryGetValue(key, filePath) OrElse Not File.Exists(filePath) Then Return NotFound()
        Return New Reply With {.Body = File.ReadAllBytes(filePath)}
    End Function

    Private Function TextReply(ByVal status As String, ByVal text As String) As Reply
        Return New Reply With {.Status = status, .ContentType = "text/plain", .Body = Encoding.UTF8.GetBytes(text)}
    End Function

    Private Function NotFound() As Reply
        Return TextReply("404 Not Found", "Not found.")
    End Function

#End Region

End Module
