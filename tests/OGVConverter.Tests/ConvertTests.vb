Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports OGV_Converter

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmMain as a user does, on clips that ffmpeg makes from its own test sources.
''' </summary>
Public Class ConvertTests

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test writes its clips and outputs into a
    ''' separate new temp folder.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function MakeClip(ByVal Name As String, ByVal Seconds As Integer, ByVal Size As String) As String
        Dim Clip As String = Path.Combine(Folder, Name)
        ' The lavfi testsrc picture and sine tone both last Seconds, and the extension of Name
        ' picks the container. For example, long.avi for 20 seconds at 25 fps holds 500 frames.
        Dim Arguments As String = String.Format("-nostdin -v error -y -f lavfi -i testsrc=duration={0}:size={1}:rate=25 -f lavfi -i sine=duration={0} ""{2}""", Seconds, Size, Clip)
        Using FFmpeg As Process = Process.Start(New ProcessStartInfo("ffmpeg", Arguments) With {.UseShellExecute = False})
            FFmpeg.WaitForExit()
        End Using
        Return Clip
    End Function

    ''' <summary>
    ''' Show runs the form's Load before the two paths are filled in.
    ''' </summary>
    Private Function ShowForm(ByVal InputFile As String) As frmMain
        Dim Form As New frmMain
        Form.Show()
        Form.txtInputFile.Text = InputFile
        Form.txtOutputFolder.Text = Folder
        Return Form
    End Function

    ''' <summary>
    ''' Pumps the message loop so the status label can update while ffmpeg runs, polling every 20 ms
    ''' until Done accepts the text or 60 seconds pass. It returns whatever text is showing at that
    ''' point, so a timeout fails the next assertion instead of hanging.
    ''' </summary>
    Private Function AwaitStatus(ByVal Form As frmMain, ByVal Done As Func(Of String, Boolean)) As String
        Dim Deadline As Date = Now.AddSeconds(60)
        While Not Done(Form.lblStatus.Text) AndAlso Now < Deadline
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return Form.lblStatus.Text
    End Function

    <Fact>
    Public Sub ConvertsToOgv()
        Using Form As frmMain = ShowForm(MakeClip("clip.avi", 1, "160x120"))
            Form.tsbConvert.PerformClick()
            ' Both the success and the failure message end in "file.", so the wait stops on either
            ' outcome and Equal tells them apart.
            Assert.Equal("Successfully converted your file.", AwaitStatus(Form, Function(Status) Status.EndsWith("file.")))
            ' An Ogg stream begins with the capture pattern OggS.
            Assert.Equal("OggS", File.ReadAllText(Path.Combine(Folder, "clip.ogv")).Substring(0, 4))
        End Using
    End Sub

    <Fact>
    Public Sub OgvInputConvertsToTheFormatAtTheListPosition()
        Using Form As frmMain = ShowForm(MakeClip("clip.ogv", 1, "160x120"))
            ' PopulateFormats is private, so reflection calls it. After the call with False, the
            ' list holds all five names in Convert_Type order, OGV included even though the input
            ' is OGV.
            GetType(frmMain).GetMethod("PopulateFormats", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {False})
            Assert.Equal({"AVI Video", "OGV Video", "WMV Video", "MP4 Video", "MOV Video"}, Form.cmbConvertFormat.Items.Cast(Of String))
            ' Index 3 is MP4 in that order, so the output is clip.mp4.
            Form.cmbConvertFormat.SelectedIndex = 3
            Form.tsbConvert.PerformClick()
            Assert.Equal("Successfully converted your file.", AwaitStatus(Form, Function(Status) Status.EndsWith("file.")))
            ' An MP4 file opens with an ftyp box, whose type occupies bytes 4 to 7 after a 4-byte
            ' size.
            Assert.Equal("ftyp", File.ReadAllText(Path.Combine(Folder, "clip.mp4")).Substring(4, 4))
        End Using
    End Sub

    <Fact>
    Public Sub InputThatIsNotAVideoFails()
        Dim NotAVideo As String = Path.Combine(Folder, "notes.avi")
        ' Plain text under a video extension makes ffmpeg end with a nonzero exit code.
        File.WriteAllText(NotAVideo, "not a video")
        Using Form As frmMain = ShowForm(NotAVideo)
            Form.tsbConvert.PerformClick()
            Assert.Equal("Failed to convert your file.", AwaitStatus(Form, Function(Status) Status.EndsWith("file.")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsTheConversion()
        ' Twenty seconds at 640x480 keeps ffmpeg busy long enough for Cancel to arrive while it is
        ' still converting.
        Using Form As frmMain = ShowForm(MakeClip("long.avi", 20, "640x480"))
            Form.tsbConvert.PerformClick()
            Assert.StartsWith("Converting...", AwaitStatus(Form, Function(Status) Status.StartsWith("Converting...")))
            Form.tsbCancel.PerformClick()
            Assert.Equal("Your conversion has been canceled.", AwaitStatus(Form, Function(Status) Status.EndsWith("canceled.")))
            ' After a cancel the toolbar returns to its idle state, with Convert enabled and
            ' Cancel disabled.
            Assert.True(Form.tsbConvert.Enabled)
            Assert.False(Form.tsbCancel.Enabled)
        End Using
    End Sub

End Class
