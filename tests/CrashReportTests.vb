Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports Xunit
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers

''' <summary>
''' The crash dialog's report: the MantisBT handler builds it and sends it through the MantisSharp
''' stand-in to the tracker stand-in (stubs/tracker), which the program reaches through its
''' submissionurl= and submissiontoken= command-line settings.
''' </summary>
Public Class CrashReportTests

    <Fact>
    Public Sub ReportListsTheExceptionAndSendingCreatesAnIssueWithItsLink()
        Dim port = StandIn.FreePort()
        Dim data = Path.GetTempFileName()
        Using tracker As New StandIn("Tracker.exe", $"--port {port} --token test-token --data ""{data}"" --project ""Pad Device Status""")
            Dim app = NewApp(port)
            app.Logging.Add("Pad 2 disconnected.", Logging.Levels.Information, "Devices")
            Core.AppException = Thrown("The pad state could not be read.", New IOException("The pad file is locked."))

            Dim list As New VellaZa.Suite.Controls.ListView()
            MantisBT.BuildReport(list)
            Assert.Contains(list.Items.Cast(Of ListViewItem), Function(i) i.Text = "Error" AndAlso i.SubItems(1).Text = "The pad state could not be read.")

            ' "send report" with a comment and the log included, as the crash dialog does it.
            Dim result = UiThread.RunUntilDone(Function() MantisBT.BuildAndSendMantisReport(True, "It happened after unplugging pad 2.")).Result

            Assert.True(result.Success, result.ErrorMessage)
            Assert.Equal($"http://127.0.0.1:{port}/view.php?id=1", result.ReportUrl)
            Dim issue = JObject.Parse(File.ReadAllLines(data).Single())
            Assert.Equal("`Exception`: The pad state could not be read.", CStr(issue("summary")))
            Dim description = CStr(issue("description"))
            Assert.Contains("* The pad state could not be read.", description)
            Assert.Contains("* The pad file is locked.", description)
            Assert.Contains("> It happened after unplugging pad 2.", description)
            Assert.Contains("Pad 2 disconnected.", description)
        End Using
        File.Delete(data)
    End Sub

    <Fact>
    Public Sub SendingWithTheTrackerStoppedSaysItCannotBeContacted()
        NewApp(StandIn.FreePort())
        Core.AppException = Thrown("The pad state could not be read.")

        Dim result = UiThread.RunUntilDone(Function() MantisBT.BuildAndSendMantisReport(False, Nothing)).Result

        Assert.False(result.Success)
        Assert.StartsWith("There was a problem contacting the submission server.", result.ErrorMessage)
    End Sub

    ''' <summary>
    ''' The App as XBDS's Startup.Main builds it, pointed at the tracker stand-in on the command line.
    ''' </summary>
    Private Shared Function NewApp(port As Integer) As App
        Dim app As New App("XBox Device Status", "TESTS_CRASHREPORT", {"nomutex", $"submissionurl=http://127.0.0.1:{port}/", "submissiontoken=test-token"})
        app.Exceptions.OverriddenProjectName = "Pad Device Status"
        Return app
    End Function

    Private Shared Function Thrown(message As String, Optional inner As Exception = Nothing) As Exception
        Try
            Throw New InvalidOperationException(message, inner)
        Catch ex As Exception
            Return ex
        End Try
    End Function

End Class

''' <summary>
''' Starts work on this thread as a UI thread that awaits it (the crash dialog's "send report", the
''' menu's F4) and runs the message loop until it ends.
''' </summary>
Friend Module UiThread
    Friend Function RunUntilDone(Of T As Task)(start As Func(Of T)) As T
        Dim previous = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Try
            Dim work = start()
            Dim deadline = Date.Now.AddSeconds(30)
            While Not work.IsCompleted AndAlso Date.Now < deadline
                Application.DoEvents()
                Thread.Sleep(10)
            End While
            If Not work.IsCompleted Then Throw New TimeoutException()
            Return work
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Function
End Module

''' <summary>
''' Starts a stand-in server from the test output folder, waits until it listens, and stops it when disposed.
''' </summary>
Friend NotInheritable Class StandIn
    Implements IDisposable

    Private ReadOnly _server As Process

    Friend Sub New(exe As String, arguments As String)
        _server = Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe)}"" {arguments}") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim line = _server.StandardOutput.ReadLine()
        If line Is Nothing OrElse Not line.Contains("listening") Then
            Dispose()
            Throw New InvalidOperationException($"{exe} did not start: {line}")
        End If
    End Sub

    Friend Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = DirectCast(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.WaitForExit()
        _server.Dispose()
    End Sub

End Class
