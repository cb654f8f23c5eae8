Imports System.IO
Imports System.Net

Namespace Utility

    ''' <summary>
    ''' A small HTTP client over HttpWebRequest. A failed request doesn't throw: its HttpResponse
    ''' carries the exception in Error.
    ''' </summary>
    Public Class Http
        Implements IDisposable

        Public Enum Verb
            [GET]
        End Enum

        ''' <summary>
        ''' Html is set only after the whole body has been read, so on a failed request it stays
        ''' Nothing and Error holds the exception; callers test Error before reading Html.
        ''' </summary>
        Public Class HttpResponse
            Public Property Html As String
            Public Property [Error] As Exception
        End Class

        Public Property KeepAlive As Boolean = True
        Public Property Proxy As IWebProxy = WebRequest.DefaultWebProxy
        Public Property SendCookies As Boolean
        Public Property StoreCookies As Boolean
        Public Property Referer As String
        ''' <summary>
        ''' TimeOut is in milliseconds, as HttpWebRequest.Timeout expects, so the default 100000
        ''' allows 100 seconds.
        ''' </summary>
        Public Property TimeOut As Integer = 100000

        ''' <summary>
        ''' Cookies lives as long as this instance and is shared by all of its requests. Responses
        ''' fill it when StoreCookies is set, and it is copied into each request when SendCookies is
        ''' set.
        ''' </summary>
        Private Cookies As New CookieContainer

        ''' <summary>
        ''' Requests Url. Data and Headers are unused by a GET: the callers pass Nothing.
        ''' </summary>
        Public Function GetResponse(ByVal Method As Verb, ByVal Url As String, ByVal Data As String, ByVal Headers As String) As HttpResponse
            Dim Result As New HttpResponse
            Try
                Dim Request As HttpWebRequest = DirectCast(WebRequest.Create(Url), HttpWebRequest)
                With Request
                    .Method = Method.ToString
                    .KeepAlive = KeepAlive
                    .Proxy = Proxy
                    .Referer = Referer
                    .Timeout = TimeOut
                    ' Each request gets its own fresh container, so the stored Cookies change only
                    ' when StoreCookies copies a response's cookies into them.
                    .CookieContainer = New CookieContainer
                    If SendCookies Then .CookieContainer.Add(Cookies.GetCookies(.RequestUri))
                End With
                ' HttpWebRequest.GetResponse throws a WebException for an error status such as 500
                ' as well as for a refused connection, so both cases end in the Catch.
                Using Response As HttpWebResponse = DirectCast(Request.GetResponse(), HttpWebResponse)
                    If StoreCookies Then Cookies.Add(Response.Cookies)
                    Using Reader As New StreamReader(Response.GetResponseStream)
                        Result.Html = Reader.ReadToEnd
                    End Using
                End Using
            Catch ex As Exception
                Result.Error = ex
            End Try
            Return Result
        End Function

        ''' <summary>
        ''' Dispose releases nothing, because each response and reader is already closed by its own
        ''' Using block.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
