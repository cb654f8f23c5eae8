' Lets the user pick a video file and an output folder, choose a target format, and run the
' conversion on a background thread through one shared FileConvert instance. Browsing for the
' input rebuilds the format list from the converter's formats, and the selection sets ConvertType.
' Clicking Convert copies the inputs and starts the worker. The converter reports progress through
' StatusChanged, whose handler marshals back to the UI thread to update the label and the Convert
' and Cancel buttons.
Imports System.IO, System.ComponentModel

Public Class frmMain

#Region "Declarations"
    Private ReadOnly MediaFilter As String = "Video files|*.avi;*.ogv;*.wmv;*.mp4;*.mov"
    ''' <summary>
    ''' The single converter used by both starting and canceling. WithEvents lets
    ''' Convert_StatusChanged handle its StatusChanged event.
    ''' </summary>
    Public WithEvents Convert As New FileConvert(0)
    ''' <summary>
    ''' Starts as AVI, but the Load handler selects the OGV item, so the value is replaced before
    ''' the first conversion.
    ''' </summary>
    Private ConvertType As FileConvert.Convert_Type = FileConvert.Convert_Type.AVI
#End Region

    Public Sub New()
        InitializeComponent()
        ' Wired here by hand because tsbConvert_Click has no Handles clause.
        AddHandler tsbConvert.Click, AddressOf tsbConvert_Click
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Returns the chosen path, or String.Empty on cancel, on an empty name or on any exception, so
    ''' callers only need an IsNullOrEmpty check.
    ''' </summary>
    Private Function GetFile() As String
        Try
            Using Dialog As New OpenFileDialog
                With Dialog
                    .Title = "Select the file you wish to convert."
                    .Filter = MediaFilter
                    .DefaultExt = ".avi"
                    .CheckFileExists = True
                    .CheckPathExists = True
                    If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        If Not String.IsNullOrEmpty(.FileName) Then
                            Return .FileName
                        End If
                    End If
                End With
            End Using
        Catch ex As Exception

        End Try
        Return String.Empty
    End Function

    Private Sub btnBrowseInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseInput.Click
        Dim FilePath As String = GetFile()
        If Not String.IsNullOrEmpty(FilePath) Then
            txtInputFile.Text = FilePath
            Dim Ext As String = Path.GetExtension(FilePath)
            ' The extension includes the dot, e.g. ".ogv", in any case. Non-Ogg input gets only
            ' the OGV target; Ogg input gets every other format.
            If Not Ext.ToLower.Contains("ogv") Then
                PopulateFormats(True)
            Else
                PopulateFormats(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Populates the comboBox with all formats.
    ''' </summary>
    ''' <param name="OnlyOGV">True if we only want the OGV option. For converting to OGV.</param>
    Private Sub PopulateFormats(ByVal OnlyOGV As Boolean)

        ' Rebuilds the list from scratch. Entries containing "Original Format" are always dropped.
        ' With OnlyOGV set, only entries containing "OGV" are kept.
        cmbConvertFormat.Items.Clear()
        For Each Format As String In Convert.GetAvailableFormats
            If Format.Contains("Original Format") Then
                Continue For
            End If
            If OnlyOGV Then
                If Not Format.Contains("OGV") Then
                    Continue For
                End If
            End If

            cmbConvertFormat.Items.Add(Format)
        Next

    End Sub

    Private Sub btnBrowseOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseOutput.Click
        Try
            Using Dialog As New FolderBrowserDialog
                With Dialog
                    .ShowNewFolderButton = True
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        If Not String.IsNullOrEmpty(.SelectedPath) Then
                            txtOutputFolder.Text = .SelectedPath
                        End If
                    End If
                End With
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Convert_StatusChanged(ByVal Sender As FileConvert, ByVal Status As FileConvert.Status, ByVal Kbs As String) Handles Convert.StatusChanged

        ' StatusChanged is raised on the worker thread started in tsbConvert_Click, and WinForms
        ' controls may only be touched from their creating thread. So the call is re-posted to the
        ' UI thread through the matching delegate with the same arguments.
        If Me.InvokeRequired Then
            Invoke(New _Convert_StatusChanged(AddressOf Convert_StatusChanged), Sender, Status, Kbs)
        Else

            ' Converting locks Convert and unlocks Cancel. Every other handled status reverses
            ' that, so the buttons only change state here.
            Select Case Status
                Case FileConvert.Status.Converting
                    tsbConvert.Enabled = False
                    tsbCancel.Enabled = True
                    lblStatus.Text = String.Format("Converting... {0}", Kbs)
                Case FileConvert.Status.Finished
                    lblStatus.Text = "Successfully converted your file."
                    tsbConvert.Enabled = True
                    tsbCancel.Enabled = False
                Case FileConvert.Status.[Error]
                    lblStatus.Text = "Failed to convert your file."
                    tsbConvert.Enabled = True
                    tsbCancel.Enabled = False
                Case FileConvert.Status.Canceled
                    lblStatus.Text = "Your conversion has been canceled."
                    tsbConvert.Enabled = True
                    tsbCancel.Enabled = False
            End Select

        End If

    End Sub

    Private Sub tsbOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOutput.Click
        If Not String.IsNullOrEmpty(txtOutputFolder.Text) Then
            ' Passing a folder path to Process.Start opens it in the shell's default folder
            ' viewer.
            Process.Start(txtOutputFolder.Text)
        End If
    End Sub

    Private Sub cmbConvertFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConvertFormat.SelectedIndexChanged
        If cmbConvertFormat.SelectedItem.Contains("OGV") Then
            ConvertType = FileConvert.Convert_Type.OGV
        Else
            ' The combo index is cast straight to the enum, so the list order must line up with
            ' the enum's numeric values. For example, index 2 becomes the Convert_Type whose value
            ' is 2.
            ConvertType = CType(cmbConvertFormat.SelectedIndex, FileConvert.Convert_Type)
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Selecting index 0 fires SelectedIndexChanged, which sets ConvertType to OGV before any
        ' file is browsed.
        cmbConvertFormat.Items.Add("OGV Video")
        cmbConvertFormat.SelectedIndex = 0
    End Sub

#End Region


    Private Sub tsbSettings_Click(sender As Object, e As EventArgs) Handles tsbSettings.Click
        With frmSettings
            .Main = Me
            .Show()
        End With
    End Sub

    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        ' Only sets the converter's Cancel property. The buttons are reset by the status handler,
        ' not here.
        Convert.Cancel = True
    End Sub

    Private Sub tsbConvert_Click(sender As Object, e As EventArgs)
        ' Both paths are required, and a missing one makes the click do nothing.
        If String.IsNullOrEmpty(txtInputFile.Text) OrElse String.IsNullOrEmpty(txtOutputFolder.Text) Then Exit Sub
        ' Copied into locals on the UI thread so the worker never reads the controls.
        Dim InputFile As String = txtInputFile.Text, OutputFolder As String = txtOutputFolder.Text, Type As FileConvert.Convert_Type = ConvertType
        Dim ConvertThread As New Threading.Thread(Sub() Convert.ConvertFile(InputFile, OutputFolder, Type))
        With ConvertThread
            ' A background thread does not keep the process alive once the form closes.
            .IsBackground = True
            .Start()
        End With
    End Sub

    ''' <summary>
    ''' Has the same signature as Convert_StatusChanged so Invoke can re-enter it on the UI thread.
    ''' </summary>
    Private Delegate Sub _Convert_StatusChanged(ByVal Sender As FileConvert, ByVal Status As FileConvert.Status, ByVal Kbs As String)
End Class
