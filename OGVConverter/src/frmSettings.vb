Imports System.IO

Public Class frmSettings

    ''' <summary>
    ''' Main must be set before an accepted update, because that path calls Main.Close and would
    ''' throw on Nothing.
    ''' </summary>
    Public Property Main As frmMain
    Private ReadOnly VersionUrl As String = "http://updates.example/apps/ogvconverter/version.txt"

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = String.Format("Current version: {0}", New UpdateCheck().CurrentVersion)
    End Sub

    Private Sub btnCheckUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckUpdates.Click
        ' Each click builds a new checker, so no earlier result carries over to this check.
        Dim Update As New UpdateCheck With {.LinkToVersionUrl = VersionUrl}
        Update.Check()
        If Update.UpdateAvailable Then
            If MessageBox.Show(String.Format("Version {0} is available. Would you like to update now?", Update.LatestVersion), "Update Available", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The updater is looked for beside the running executable rather than in the
                ' working directory, and it is started before the main form is closed.
                Process.Start(Path.Combine(Application.StartupPath, "Updater.exe"))
                Main.Close()
            End If
        ElseIf Not IsNothing(Update.LatestVersion) Then
            ' A failed check has already told the user and exited, leaving LatestVersion Nothing.
            MessageBox.Show("You are using the latest version.", "No Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
