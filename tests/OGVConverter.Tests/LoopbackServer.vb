Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' An HttpListener on 127.0.0.1 that answers every request with the same status, type and body,
''' with its length or, when SendLength is False, chunked with none.
''' </summary>
Friend Class LoopbackServer
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly Listener As New HttpListener

    Public Sub New(ByVal StatusCode As Integer, ByVal ContentType As String, ByVal Body As Byte(), Optional ByVal SendLength As Boolean = True)
        ' An HttpListener prefix must end with a slash.
        Url = String.Format("http://127.0.0.1:{0}/", FreePort())
        Listener.Prefixes.Add(Url)
        Listener.Start()
        Dim Worker As New Threading.Thread(
            Sub()
                Try
                    ' GetContext blocks until a request arrives. Dispose closes the listener,
                    ' which makes GetContext throw, and the empty Catch then ends the thread.
                    While Listener.IsListening
                        Dim Context As HttpListenerContext = Listener.GetContext()
                        With Context.Response
                            .StatusCode = StatusCode
                            .ContentType = ContentType
                            If SendLength Then .ContentLength64 = Body.Length
                            .OutputStream.Write(Body, 0, Body.Length)
                            .Close()
                        End With
                    End While
                Catch ex As Exception
                End Try
            End Sub)
        ' A background thread still blocked in GetContext cannot keep the test process alive.
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Public Shared Function FreePort() As Integer
        ' Port 0 lets the OS pick a free loopback port. Stopping the probe leaves that port with
        ' nothing listening, ready for the listener or, in the tests, as an address that refuses
        ' connections.
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = DirectCast(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub

End Class
