Imports System.IO
Imports System.Text
Imports OGV_Converter.Utility

Public Class UpdateTests

    <Fact>
    Public Sub HttpReturnsTheBody()
        ' The body is sent with its length, so Html must equal "v.2.0" exactly.
        Using Server As New LoopbackServer(200, "text/plain", Encoding.UTF8.GetBytes("v.2.0")), Client As New Http
            Dim Response As Http.HttpResponse = Client.GetResponse(Http.Verb.GET, Server.Url, Nothing, Nothing)
            Assert.Null(Response.Error)
            Assert.Equal("v.2.0", Response.Html)
        End Using
    End Sub

    <Fact>
    Public Sub HttpSetsErrorWithoutThrowing()
        Using Client As New Http
            ' A port just released by FreePort has no listener, so this request is refused.
            Dim Refused As String = String.Format("http://127.0.0.1:{0}/", LoopbackServer.FreePort())
            Assert.NotNull(Client.GetResponse(Http.Verb.GET, Refused, Nothing, Nothing).Error)
            Using Server As New LoopbackServer(500, "text/plain", Encoding.UTF8.GetBytes("v.2.0"))
                ' A 500 reply also ends in Error, because HttpWebRequest throws for error
                ' statuses.
                Assert.NotNull(Client.GetResponse(Http.Verb.GET, Server.Url, Nothing, Nothing).Error)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CheckOffersAnUpdateOnlyForAnotherVersion()
        Dim Current As New OGV_Converter.UpdateCheck
        ' Serving CurrentVersion back shows that a version equal to the current one is not offered
        ' as an update.
        Using Server As New LoopbackServer(200, "text/plain", Encoding.UTF8.GetBytes(Current.CurrentVersion))
            Current.LinkToVersionUrl = Server.Url
            Current.Check()
            Assert.False(Current.UpdateAvailable)
        End Using
        Dim Other As New OGV_Converter.UpdateCheck
        ' A different version, here v.9.9, is offered and exposed unchanged as LatestVersion.
        Using Server As New LoopbackServer(200, "text/plain", Encoding.UTF8.GetBytes("v.9.9"))
            Other.LinkToVersionUrl = Server.Url
            Other.Check()
            Assert.True(Other.UpdateAvailable)
            Assert.Equal("v.9.9", Other.LatestVersion)
        End Using
    End Sub

    Private Function NewDownload(ByVal Url As String, ByVal Folder As String, ByVal Statuses As List(Of Updater.FileDownload.StatusID)) As Updater.FileDownload
        ' The Status handler appends every StatusID in the order it is raised, so tests can
        ' compare the whole sequence.
        NewDownload = New Updater.FileDownload(0) With {.Active = True, .AutoDelete = True, .URL = Url, .OutputPath = Folder, .OutputFilename = "download.txt"}
        AddHandler NewDownload.Status, Sub(Sender, Id) Statuses.Add(Id)
    End Function

    <Fact>
    Public Sub DownloadSavesTheServedBytes()
        Dim Bytes As Byte() = {77, 90, 0, 1, 2, 3}
        Dim Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim Statuses As New List(Of Updater.FileDownload.StatusID)
        Using Server As New LoopbackServer(200, "application/x-msdos-program; charset=binary", Bytes)
            NewDownload(Server.Url, Folder, Statuses).Download()
            Assert.Contains(Updater.FileDownload.StatusID.COMPLETED, Statuses)
            ' The saved name gains the content type's subtype as a second extension. With
            ' "application/x-msdos-program; charset=binary", the file is
            ' download.txt.x-msdos-program, so the parameter after the semicolon is dropped.
            Assert.Equal(Bytes, File.ReadAllBytes(Path.Combine(Folder, "download.txt.x-msdos-program")))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadReportsACancelOrAFailureAlone()
        Dim Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim Statuses As New List(Of Updater.FileDownload.StatusID)
        ' The response is sent chunked with no length.
        Using Server As New LoopbackServer(200, "application/x-msdos-program", {77, 90, 0, 1}, False)
            Dim Download As Updater.FileDownload = NewDownload(Server.Url, Folder, Statuses)
            ' Handlers run in the order they were added, so the status is recorded first. This
            ' handler then clears Active on the first DOWNLOADING report, which the download
            ' treats as a cancel.
            AddHandler Download.Status, Sub(Sender, Id) If Id = Updater.FileDownload.StatusID.DOWNLOADING Then Sender.Active = False
            Download.Download()
            ' Exactly DOWNLOADING then CANCELED: no COMPLETED or FAILED follows the cancel, and
            ' the folder is left empty.
            Assert.Equal("DOWNLOADING CANCELED", String.Join(" ", Statuses))
            Assert.Empty(Directory.GetFiles(Folder))
        End Using
        Statuses.Clear()
        ' The list is cleared and the folder reused. A refused connection reports FAILED on its
        ' own and leaves Active False.
        Dim Refused As Updater.FileDownload = NewDownload(String.Format("http://127.0.0.1:{0}/", LoopbackServer.FreePort()), Folder, Statuses)
        Refused.Download()
        Assert.Equal("FAILED", String.Join(" ", Statuses))
        Assert.False(Refused.Active)
    End Sub

End Class
