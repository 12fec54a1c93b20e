Imports System.Net
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports Newtonsoft.Json.Linq

Namespace AppFramework.Updates

	''' <summary>
	''' Asks the update server for the newest version of ApplicationId and its changelog, and shows
	''' the UpdateAvailable pop-up when that version is newer than the running one. What it finds,
	''' or why the check failed, goes to the application log under "Updates".
	''' The server answers GET {ServerUrl}{ApplicationId}/latest with a JSON object holding Version
	''' and Changelog. ServerUrl comes from the "updateserver=" command-line parameter.
	''' </summary>
	Public Class UpdateChecker

		<Flags>
		Public Enum CheckOptions
			None = 0
			EnableUpdates = 1
		End Enum

		''' <summary>
		''' The pop-up currently shown, if any; it clears this when it closes.
		''' </summary>
		Friend Shared UpdateForm As Forms.UpdateAvailable

		Private ReadOnly _app As App

		Public Sub New(ByVal app As App)
			_app = app
			ServerUrl = app.Parameters.GetValue("updateserver", "")
		End Sub

#Region "Properties"
		Public ReadOnly Property App As App
			Get
				Return _app
			End Get
		End Property

		Public Property Options As CheckOptions = CheckOptions.None
		Public Property ApplicationId As String = ""
		Public Property DownloadedFileName As String = ""
		Private ReadOnly Property ServerUrl As String = ""

		''' <summary>
		''' The version and changelog of the last answer from the server.
		''' </summary>
		Public ReadOnly Property ServerVersion As Version = New Version(0, 0)
		Public ReadOnly Property Changelog As String = ""
#End Region

#Region "Methods"
		''' <summary>
		''' The check the program runs once after start-up, with the options it was given added to Options.
		''' </summary>
		Public Sub CheckOnSchedule(ByVal options As CheckOptions)
			Check(options).Wait()
		End Sub

		''' <summary>
		''' Checks now; with EnableUpdates missing from Options nothing is asked.
		''' </summary>
		Public Async Function Check(Optional ByVal options As CheckOptions = CheckOptions.None) As Task
			If Not (Me.Options Or options).HasFlag(CheckOptions.EnableUpdates) Then
				_app.AddLogEntryIfEnabled("Update checks are disabled.", Logging.Levels.Verbose, "Updates")
				Return
			End If
			Try
				If ServerUrl.IsEmpty Then Throw New InvalidOperationException("no update server is set")
				Dim url = ServerUrl.TrimEnd("/"c) & "/" & Uri.EscapeDataString(ApplicationId) & "/latest"
				Dim answer As String
				Using client As New WebClient With {.Encoding = Text.Encoding.UTF8}
					answer = Await client.DownloadStringTaskAsync(url)
				End Using
				Dim json = JObject.Parse(answer)
				_ServerVersion = Version.Parse(CStr(json("Version")))
				_Changelog = If(CStr(json("Changelog")), "")
			Catch ex As Exception
				_app.AddLogEntryIfEnabled(String.Format("The update check failed: {0}", ex.Message), Logging.Levels.Warning, "Updates")
				Return
			End Try

			Dim running = My.Application.Info.Version
			If ServerVersion > running Then
				_app.AddLogEntryIfEnabled(String.Format("Version {0} is available (running {1}).", ServerVersion, running), Logging.Levels.Information, "Updates")
				ShowUpdateForm()
			Else
				_app.AddLogEntryIfEnabled(String.Format("No newer version was found (server {0}, running {1}).", ServerVersion, running), Logging.Levels.Information, "Updates")
			End If
		End Function

		''' <summary>
		''' Shows the pop-up on the main form's thread; the scheduled check runs on a pool thread.
		''' </summary>
		Private Sub ShowUpdateForm()
			Dim owner = _app.MainForm
			If owner IsNot Nothing AndAlso owner.IsHandleCreated AndAlso owner.InvokeRequired Then
				owner.Invoke(New Action(AddressOf ShowUpdateForm))
				Return
			End If
			If UpdateForm IsNot Nothing Then UpdateForm.Close()
			UpdateForm = New Forms.UpdateAvailable(Me)
			UpdateForm.Show()
		End Sub
#End Region

	End Class

End Namespace
