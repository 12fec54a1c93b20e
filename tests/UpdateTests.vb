Imports System.IO
Imports Xunit
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.AppFramework.Updates

''' <summary>
''' The update check (F4 and the scheduled check after start-up) against the update-server stand-in
''' (stubs/update-server), which the program reaches through its updateserver= command-line setting.
''' </summary>
Public Class UpdateTests

    <Fact>
    Public Sub NewerVersionShowsThePopUpAndItsChangelog()
        Using server As New UpdateServer()
            Dim app = server.NewApp()
            server.Answer("99.1", "Pads show their battery level in the tray.")

            UiThread.RunUntilDone(Function() app.Updates.Check()).Wait()

            Dim popUp = UpdateChecker.UpdateForm
            Assert.NotNull(popUp)
            Assert.Equal(New Version(99, 1), app.Updates.ServerVersion)
            ' A click on the pop-up closes it and shows the changelog as a dialog.
            ProgramTests.WhenShown(Sub() ProgramTests.Invoke(popUp.labBody, "OnClick", EventArgs.Empty),
                                   Sub(w)
                                       Assert.Equal("Pads show their battery level in the tray.", DirectCast(w, Updates.Forms.Changelog).txtChangelog.Text)
                                       w.Close()
                                   End Sub)
            Assert.Null(UpdateChecker.UpdateForm)
        End Using
    End Sub

    <Fact>
    Public Sub RunningVersionShowsNothingAndLogsIt()
        Using server As New UpdateServer()
            Dim app = server.NewApp()
            ' The running version as the checker reads it (My.Application.Info of the entry assembly).
            Dim running = New ApplicationServices.AssemblyInfo(If(Reflection.Assembly.GetEntryAssembly(), GetType(App).Assembly)).Version
            server.Answer(running.ToString(), "")

            UiThread.RunUntilDone(Function() app.Updates.Check()).Wait()

            Assert.Null(UpdateChecker.UpdateForm)
            Assert.StartsWith("No newer version was found", app.Logging.Entries.Last().Text)
        End Using
    End Sub

    <Fact>
    Public Sub UnreachableServerLogsTheFailureOnTheScheduledCheck()
        Dim app As New App("XBox Device Status", "TESTS_UPDATES", {"nomutex", $"updateserver=http://127.0.0.1:{StandIn.FreePort()}/"})
        app.Updates.Options = UpdateChecker.CheckOptions.EnableUpdates
        app.Updates.ApplicationId = "xboxdevicestatus"

        ' As App's start-up timer does, on a thread-pool thread.
        Task.Run(Sub() app.Updates.CheckOnSchedule(UpdateChecker.CheckOptions.None)).Wait()

        Assert.Null(UpdateChecker.UpdateForm)
        Assert.StartsWith("The update check failed", app.Logging.Entries.Last().Text)
    End Sub

    ''' <summary>
    ''' The update-server stand-in answering from a file the test writes.
    ''' </summary>
    Private NotInheritable Class UpdateServer
        Implements IDisposable

        Private ReadOnly _port As Integer = StandIn.FreePort()
        Private ReadOnly _file As String = Path.GetTempFileName()
        Private ReadOnly _server As StandIn

        Public Sub New()
            Answer("0.1", "")
            _server = New StandIn("UpdateServer.exe", $"--port {_port} --file ""{_file}""")
        End Sub

        ''' <summary>
        ''' The App as XBDS's Startup.Main sets it up, pointed at this server on the command line.
        ''' </summary>
        Public Function NewApp() As App
            Dim app As New App("XBox Device Status", "TESTS_UPDATES", {"nomutex", $"updateserver=http://127.0.0.1:{_port}/"})
            app.Updates.Options = UpdateChecker.CheckOptions.EnableUpdates
            app.Updates.ApplicationId = "xboxdevicestatus"
            Return app
        End Function

        Public Sub Answer(version As String, changelog As String)
            IO.File.WriteAllText(_file, New Newtonsoft.Json.Linq.JObject From {{"ApplicationId", "xboxdevicestatus"}, {"Version", version}, {"Changelog", changelog}}.ToString())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _server.Dispose()
            IO.File.Delete(_file)
        End Sub
    End Class

End Class
