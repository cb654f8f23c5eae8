Imports System.IO

Public Class Form1
    ''' <summary>
    ''' The body at this address must be the executable's URL; its file name, "download.txt", also
    ''' becomes the name of the downloaded file.
    ''' </summary>
    Dim Url As String = "http://updates.example/apps/ogvconverter/download.txt"

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A background thread keeps the form responsive during the blocking download and does not
        ' keep the process alive once the form closes.
        Dim DownloadThread As New Threading.Thread(AddressOf Me.DownloadFile)
        With DownloadThread
            .IsBackground = True
            .Priority = Threading.ThreadPriority.BelowNormal
            .Start()
        End With
    End Sub
    Private Delegate Sub _ProgressChanged(ByVal Sender As FileDownload, ByVal Progress As Integer)
    ''' <summary>
    ''' Download events are raised on the worker thread, so Invoke runs the handler again on the UI
    ''' thread; the worker waits until the update finishes.
    ''' </summary>
    Private Sub ProgressChanged(ByVal Sender As FileDownload, ByVal Progress As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New _ProgressChanged(AddressOf ProgressChanged), Sender, Progress)
        Else
            ProgressBar.Value = Progress
        End If
    End Sub

    Private Delegate Sub _StatusChanged(ByVal Sender As FileDownload, ByVal Status As FileDownload.StatusID)
    Private Sub StatusChanged(ByVal Sender As FileDownload, ByVal Status As FileDownload.StatusID)
        If Me.InvokeRequired Then
            Me.Invoke(New _StatusChanged(AddressOf StatusChanged), Sender, Status)
        Else
            ' CANCELED has no case here, so the label keeps its last text.
            Select Case Status
                Case FileDownload.StatusID.FAILED
                    lblStatus.Text = "Downloading the latest update has failed."
                Case FileDownload.StatusID.DOWNLOADING
                    lblStatus.Text = "Downloading the latest update..."
                Case FileDownload.StatusID.COMPLETED
                    lblStatus.Text = "Successfully downloaded the update."
                    ' The old executable is deleted first so that Rename can move the download
                    ' into its place; the new converter is then started and the updater exits.
                    Dim ConverterPath As String = String.Format("{0}/{1}.exe", Application.StartupPath, "OGV Converter")
                    If File.Exists(ConverterPath) Then File.Delete(ConverterPath)
                    Rename(Sender.FullOutputPath, ConverterPath)
                    Process.Start(ConverterPath)
                    Application.Exit()

            End Select

        End If
    End Sub

    ''' <summary>
    ''' The response body is returned only if it contains ".exe"; a request error shows a message
    ''' and exits, and any exception gives an empty string, which stops DownloadFile.
    ''' </summary>
    Private Function GetUrl() As String
        Try
            Using Http As New Utility.Http
                With Http
                    .KeepAlive = False
                    .Proxy = Nothing
                    .SendCookies = True
                    .StoreCookies = True
                    .TimeOut = 40000
                End With

                Dim Response As Utility.Http.HttpResponse = Http.GetResponse(Utility.Http.Verb.GET, Url, Nothing, Nothing)
                If Not IsNothing(Response.Error) Then
                    MessageBox.Show("Failed to establish a connection to the update server.", "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Application.Exit()
                    Return String.Empty
                End If
                If Response.Html.Contains(".exe") Then Return Response.Html

            End Using

        Catch ex As Exception

        End Try
        Return String.Empty
    End Function

    Private Sub DownloadFile()
        Dim Downloader As New FileDownload(0)
        With Downloader
            .Active = True
            .AutoDelete = True
            .URL = GetUrl()
            ' With no URL, the thread ends without raising any events, so the status label never
            ' changes.
            If String.IsNullOrEmpty(.URL) Then Exit Sub
            .OutputPath = Application.StartupPath
            .OutputFilename = Path.GetFileName(Url)
        End With
        ' Handlers are attached before Download starts, so they receive the first DOWNLOADING
        ' status.
        AddHandler Downloader.ProgressChanged, AddressOf ProgressChanged
        AddHandler Downloader.Status, AddressOf StatusChanged
        Downloader.Download()

    End Sub

End Class
