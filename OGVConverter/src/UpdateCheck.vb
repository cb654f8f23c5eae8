' Fetches a version string from a remote server and compares it with the running application's
' product version. Callers set LinkToVersionUrl, optionally CustomReferer and VersionFormat, call
' Check, then read LatestVersion and UpdateAvailable, which only Check writes.
Imports System.Web

Public Class UpdateCheck

	Public Property LinkToVersionUrl() As String
	Public Property LinkToDownloadUrl() As String
	Public Property CustomReferer As String = "http://updatecheck.example"
	''' <summary>
	''' Check requires only that the response body contain this text somewhere; its position does
	''' not matter.
	''' </summary>
	Public Property VersionFormat As String = "v."

	Private _AppCurrentVersion As String = Application.ProductVersion
	Private _LatestVersion As String
	Private _LatestDownloadUrl As String
	Private _UpdateAvailable As Boolean

	Public ReadOnly Property CurrentVersion() As String
		Get
			Return _AppCurrentVersion
		End Get
	End Property

	Public ReadOnly Property LatestVersion() As String
		Get
			Return _LatestVersion
		End Get
	End Property

	Public ReadOnly Property LatestDownloadUrl() As String
		Get
			Return _LatestDownloadUrl
		End Get
	End Property

	Public ReadOnly Property UpdateAvailable() As Boolean
		Get
			Return _UpdateAvailable
		End Get
	End Property

	Public Sub Check()
		Try
			Using Client As New Utility.Http
				With Client
					.KeepAlive = False
					.Proxy = Nothing
					.SendCookies = True
					.StoreCookies = True
					.Referer = CustomReferer
				End With
				Dim VersionCheck As Utility.Http.HttpResponse = Client.GetResponse(Utility.Http.Verb.GET, LinkToVersionUrl, Nothing, Nothing)
				If (Not IsNothing(VersionCheck.Error)) Then
					MessageBox.Show("There was a problem while connecting to the update server.", "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
					' A failed request or a missing version marker closes the whole application
					' instead of leaving UpdateAvailable false.
					Application.Exit()
					Exit Sub
				End If
				If (Not VersionCheck.Html.Contains(VersionFormat)) Then
					MessageBox.Show("Unable to find a valid version format.", "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Application.Exit()
					Exit Sub
				End If
				' The entire response body becomes the latest version, so the server must return
				' only the version text.
				_LatestVersion = VersionCheck.Html
				' This is an exact string comparison: any textual difference, newer or older,
				' counts as an update.
				If (CurrentVersion <> _LatestVersion) Then
					_UpdateAvailable = True
				Else
					_UpdateAvailable = False
				End If
			End Using
		Catch ex As Exception

		End Try
	End Sub

End Class
