Imports System.IO
Imports System.Net

Public Class FileDownload
    Implements IDisposable

    Public Enum StatusID
        FAILED
        COMPLETED
        DOWNLOADING
        CANCELED
    End Enum

    ''' <summary>
    ''' When True, Download deletes any existing file at FullOutputPath before writing the new one.
    ''' </summary>
    Public Property AutoDelete As Boolean
    Public Property UserAgent As String = "Mozilla/5.0 (Windows NT 6.1; rv:26.0) Gecko/20100101 Firefox/26.0"
    Public Property Accept As String = "*/*"
    Public Property Referer As String = String.Empty
    Public Property OutputPath As String
    Public Property OutputFilename As String
    Public Property FullOutputPath As String
    Public Property OutputExt As String

    Public Property URL As String = String.Empty
    Public Property Proxy As String = String.Empty
    ''' <summary>
    ''' Download never reads this flag; only Active is checked between reads.
    ''' </summary>
    Public Property Pause As Boolean
    ''' <summary>
    ''' Download sets this flag to True once the response arrives and checks it after each chunk;
    ''' setting it to False from another thread cancels the transfer and deletes the partial file.
    ''' </summary>
    Public Property Active As Boolean
    Private _Index As Integer

    ''' <summary>
    ''' This is a public field, so callers can share or replace the container; Download puts a new
    ''' one in place if it has been set to Nothing.
    ''' </summary>
    Public Cookies As New CookieContainer

    Public ReadOnly Property Index As Integer
        Get
            Return _Index
        End Get
    End Property


    Public Event ProgressChanged(ByVal Sender As FileDownload, ByVal Value As Integer)
    Public Event Status(ByVal Sender As FileDownload, ByVal Id As StatusID)

    ''' <summary>
    ''' The index is fixed here and only exposed read-only through Index.
    ''' </summary>
    Public Sub New(ByVal i As Integer)
        _Index = i
    End Sub

    Public Function GetFileType(ByVal ContentType As String) As String
        ' The part before ";" is split on "/", the subtype is kept, and characters other than word
        ' characters, ".", "+" and "-" are removed; "application/octet-stream; charset=x" gives
        ' "octet-stream". A content type with no "/" throws here, and Download's general handler
        ' reports FAILED.
        Return Text.RegularExpressions.Regex.Replace(Split(Split(ContentType, ";")(0), "/")(1), "[^\w.+-]", "")
    End Function

    Public Sub Download()
        Dim Request As HttpWebRequest = DirectCast(WebRequest.Create(URL), HttpWebRequest)
        Dim ByteCount As Integer

        If IsNothing(Cookies) Then
            Cookies = New CookieContainer
        End If

        With Request
            .UserAgent = Me.UserAgent
            .Accept = Me.Accept
            .KeepAlive = False
            ' Clearing the proxy stops the default system proxy from being used; a proxy is set
            ' only when the Proxy string is non-empty.
            .Proxy = Nothing
            If Not String.IsNullOrEmpty(Proxy) Then .Proxy = New WebProxy(Proxy)
            .Method = "GET"
            ' A timeout of -1 lets the request wait without a time limit.
            .Timeout = -1
            .CookieContainer = Cookies
            .AllowAutoRedirect = True
            .AllowWriteStreamBuffering = True
        End With

        Try
            Using Response As HttpWebResponse = DirectCast(Request.GetResponse(), HttpWebResponse)

                OutputExt = GetFileType(Response.ContentType)
                ' The extension comes from the server's content type, not from the URL; "C:\App",
                ' "download.txt" and "octet-stream" give "C:\App\download.txt.octet-stream".
                FullOutputPath = String.Format("{0}\{1}.{2}", OutputPath, OutputFilename, OutputExt)
                If AutoDelete Then File.Delete(FullOutputPath)
                Dim Stream As Stream = Response.GetResponseStream

                If IsNothing(Response) Then
                    RaiseEvent Status(Me, StatusID.FAILED)
                    Exit Sub
                End If
                Active = True

                Using FStream As New FileStream(FullOutputPath, FileMode.Create)
                    ' ContentLength is -1 when the server sends no length; progress events are
                    ' then skipped, and the completion check at the end still passes.
                    Dim ContentLength As Integer = CInt(Response.ContentLength)
                    Dim BufferSize As Integer = 4096
                    ' VB array bounds are upper indexes, so this buffer holds 4097 bytes while
                    ' each read asks for at most 4096.
                    Dim BufferBytes(BufferSize) As Byte
                    RaiseEvent Status(Me, StatusID.DOWNLOADING)

                    Dim Canceled As Boolean = False
                    Dim BytesRead As Integer = 0

                    BytesRead = Stream.Read(BufferBytes, 0, BufferSize)
                    While BytesRead > 0
                        If Active = False Then
                            RaiseEvent ProgressChanged(Me, 0)
                            RaiseEvent Status(Me, StatusID.CANCELED)
                            Canceled = True
                            Exit While
                        End If

                        FStream.Write(BufferBytes, 0, BytesRead)
                        ByteCount += BytesRead
                        BytesRead = Stream.Read(BufferBytes, 0, BufferSize)
                        ' Progress is counted after the next read has been issued; with 2048 of
                        ' 8192 bytes written, 2048 / 8192 * 100 = 25.
                        If ContentLength > 0 Then RaiseEvent ProgressChanged(Me, CInt(ByteCount / ContentLength * 100))
                    End While
                    FStream.Close()
                    Response.Close()
                    ' COMPLETED is raised only if all announced bytes arrived; a shorter body
                    ' raises no final status.
                    If Not Canceled AndAlso ByteCount >= ContentLength Then RaiseEvent Status(Me, StatusID.COMPLETED)
                    If Canceled Then File.Delete(FullOutputPath)

                End Using

                Stream.Close()
                Stream.Dispose()
                Active = False
            End Using
        Catch ex As WebException
            Debug.Print(ex.ToString)
            Active = False
            RaiseEvent Status(Me, StatusID.FAILED)
        Catch ex As Exception
            Debug.Print(ex.Message)
            Active = False
            RaiseEvent Status(Me, StatusID.FAILED)
        End Try
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean
    ''' <summary>
    ''' No resources are held, so disposing only marks the object as disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
