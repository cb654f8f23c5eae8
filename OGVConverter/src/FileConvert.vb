Imports System.IO
Imports System.Text.RegularExpressions

Public Class FileConvert

    Public Enum Status
        Converting
        Finished
        [Error]
        Canceled
    End Enum

    ''' <summary>
    ''' The target formats; a value's name in lower case is its file extension.
    ''' </summary>
    Public Enum Convert_Type
        AVI
        OGV
        WMV
        MP4
        MOV
    End Enum

    Public Property Cancel As Boolean
    Private _Index As Integer

    Public Event StatusChanged(ByVal Sender As FileConvert, ByVal Status As Status, ByVal Kbs As String)

    Public Sub New(ByVal i As Integer)
        _Index = i
    End Sub

    ''' <summary>
    ''' The format names, in Convert_Type order, e.g. "OGV Video".
    ''' </summary>
    Public Function GetAvailableFormats() As String()
        Return Array.ConvertAll([Enum].GetNames(GetType(Convert_Type)), Function(Name) String.Format("{0} Video", Name))
    End Function

    ''' <summary>
    ''' Converts InputFile with ffmpeg into OutputFolder as Type, overwriting. Blocks until ffmpeg
    ''' ends or Cancel is set; StatusChanged is raised from other threads.
    ''' </summary>
    Public Sub ConvertFile(ByVal InputFile As String, ByVal OutputFolder As String, ByVal Type As Convert_Type)
        Cancel = False
        Dim OutputFile As String = Path.Combine(OutputFolder, String.Format("{0}.{1}", Path.GetFileNameWithoutExtension(InputFile), Type.ToString.ToLower))
        Try
            Using FFmpeg As New Process
                With FFmpeg.StartInfo
                    .FileName = "ffmpeg"
                    .Arguments = String.Format("-nostdin -y -i ""{0}"" ""{1}""", InputFile, OutputFile)
                    .UseShellExecute = False
                    .CreateNoWindow = True
                    .RedirectStandardError = True
                End With
                AddHandler FFmpeg.ErrorDataReceived, AddressOf FFmpeg_ErrorDataReceived
                FFmpeg.Start()
                FFmpeg.BeginErrorReadLine()
                While Not FFmpeg.WaitForExit(100)
                    If Cancel Then
                        FFmpeg.Kill()
                        FFmpeg.WaitForExit()
                        RaiseEvent StatusChanged(Me, Status.Canceled, String.Empty)
                        Exit Sub
                    End If
                End While
                FFmpeg.WaitForExit()
                RaiseEvent StatusChanged(Me, If(FFmpeg.ExitCode = 0, Status.Finished, Status.Error), String.Empty)
            End Using
        Catch ex As Exception
            RaiseEvent StatusChanged(Me, Status.Error, String.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' ffmpeg's progress lines carry the current rate as "bitrate= 123.4kbits/s".
    ''' </summary>
    Private Sub FFmpeg_ErrorDataReceived(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        Dim Rate As Match = Regex.Match(If(e.Data, String.Empty), "bitrate=\s*(\S+)")
        If Rate.Success Then RaiseEvent StatusChanged(Me, Status.Converting, Rate.Groups(1).Value)
    End Sub

End Class
