' Stand-in for Microsoft's Internet Transfer ActiveX control (AxInetCtlsObjects.AxInet), which
' can't be had here: the members the program calls, doing real HTTP through System.Net with the
' default proxy (Mono reads http_proxy).
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading

Namespace InetCtlsObjects
    Public Enum DataTypeConstants
        icString = 0
        icByteArray = 1
    End Enum
End Namespace

Namespace AxInetCtlsObjects
    Public Class AxInet
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>The error code the callers test for when a server can't be reached.</summary>
        Public Const ERROR_CANNOT_CONNECT As Integer = 12007

        Private mResponse As WebResponse
        Private mBody As Stream
        Private mExecuting As Boolean
        Private mResponseCode As Integer
        Private mResponseInfo As String = ""

        Public Sub New()
            ' Like the real control, it is not seen while the program runs.
            Visible = False
        End Sub

        ''' <summary>Kept for the designer, unused.</summary>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property StillExecuting As Boolean
            Get
                Return mExecuting
            End Get
        End Property

        Public ReadOnly Property ResponseCode As Integer
            Get
                Return mResponseCode
            End Get
        End Property

        Public ReadOnly Property ResponseInfo As String
            Get
                Return mResponseInfo
            End Get
        End Property

        ''' <summary>Starts the request; StillExecuting stays True until the response's headers are
        ''' in. requestHeaders holds "Name: value" lines.</summary>
        Public Sub Execute(ByVal url As String, ByVal operation As String, ByVal data As String, ByVal requestHeaders As String)
            Close()
            mResponseCode = 0
            mResponseInfo = ""
            mExecuting = True
            Dim worker As New Thread(Sub() Run(url, operation, data, requestHeaders))
            worker.IsBackground = True
            worker.Start()
        End Sub

        Private Sub Run(ByVal url As String, ByVal operation As String, ByVal data As String, ByVal requestHeaders As String)
            Try
                Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                req.Method = operation
                For Each line As String In requestHeaders.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim name As String = line.Substring(0, line.IndexOf(":"c)).Trim()
                    Dim value As String = line.Substring(line.IndexOf(":"c) + 1).Trim()
                    If name.Equals("user-agent", StringComparison.OrdinalIgnoreCase) Then
                        req.UserAgent = value
                    ElseIf name.Equals("content-type", StringComparison.OrdinalIgnoreCase) Then
                        req.ContentType = value
                    Else
                        req.Headers(name) = value
                    End If
                Next
                If operation = "POST" Then
                    Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(data)
                    req.ContentLength = bytes.Length
                    Using rs As Stream = req.GetRequestStream()
                        rs.Write(bytes, 0, bytes.Length)
                    End Using
                End If
                Try
                    mResponse = req.GetResponse()
                Catch ex As WebException When ex.Response IsNot Nothing
                    ' An HTTP error still has headers and a body to read.
                    mResponse = ex.Response
                End Try
                mBody = mResponse.GetResponseStream()
            Catch ex As Exception
                mResponseCode = ERROR_CANNOT_CONNECT
                mResponseInfo = ex.Message
            Finally
                mExecuting = False
            End Try
        End Sub

        ''' <summary>A response header's value, or "" when the response lacks it.</summary>
        Public Function GetHeader(ByVal name As String) As String
            If mResponse Is Nothing Then Return ""
            Dim value As String = mResponse.Headers(name)
            If value Is Nothing Then Return ""
            Return value
        End Function

        ''' <summary>The next part of the body, at most size bytes: a String for icString, a Byte()
        ''' for icByteArray; an empty one at the end.</summary>
        Public Function GetChunk(ByVal size As Integer, ByVal type As InetCtlsObjects.DataTypeConstants) As Object
            Dim buffer(size - 1) As Byte
            Dim count As Integer = 0
            If mBody IsNot Nothing Then count = mBody.Read(buffer, 0, size)
            ' At the end of the body the connection is let go; the headers stay readable.
            If count = 0 AndAlso mBody IsNot Nothing Then
                mBody.Close()
                mBody = Nothing
            End If
            ReDim Preserve buffer(count - 1)
            If type = InetCtlsObjects.DataTypeConstants.icString Then
                Return System.Text.Encoding.GetEncoding(28591).GetString(buffer)
            End If
            Return buffer
        End Function

        Private Sub Close()
            If mResponse IsNot Nothing Then mResponse.Close()
            mResponse = Nothing
            mBody = Nothing
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
