Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports VellaZa.Suite.Metro
Imports XBDS
Imports Xunit

''' <summary>
''' Runs the program through its own entry point (Startup.Main) with a settings folder and a
''' controller state file of its own; the scenario runs once the main window shows and closes it
''' afterwards. Browser and file launches go to an xdg-open on PATH that writes down what it was
''' given. Needs a display and the stand-ins' folder on LD_LIBRARY_PATH.
''' </summary>
Public MustInherit Class ProgramTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly configFolder As String = Path.Combine(folder, "XBox Device Status")
    Protected ReadOnly launched As String = Path.Combine(folder, "launched.txt")
    Protected ReadOnly padsFile As String = Path.Combine(folder, "pads.txt")
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly oldApp As Object = AppProperty.GetValue(Nothing)
    Private ReadOnly oldSettings As Types.Settings = Startup.AppSettings
    Private ReadOnly oldMain As Forms.Main = Common.Forms.Main
    Private ReadOnly oldHost As Plugin.Host = Plugin.Handler._host
    Private ReadOnly oldAccent As Color = MetroBackend.ActiveTheme.Colors.Accent

    Private Shared ReadOnly AppProperty As PropertyInfo = GetType(Startup).GetProperty("_app", BindingFlags.NonPublic Or BindingFlags.Static)
    Private Shared ReadOnly SettingsField As FieldInfo = GetType(Startup).GetField("_AppSettings", BindingFlags.NonPublic Or BindingFlags.Static)

    Public Sub New()
        ' Mono keeps one marshalling control for all WindowsFormsSynchronizationContexts, made on the
        ' thread that first uses the class: here, the tests' own thread, not a program thread that ends.
        WindowsFormsSynchronizationContext.AutoInstall = True
        Directory.CreateDirectory(configFolder)
        File.WriteAllText(Path.Combine(folder, "xdg-open"), $"#!/bin/sh{vbLf}echo ""$1"" >> ""{launched}""{vbLf}")
        Process.Start("chmod", $"+x ""{Path.Combine(folder, "xdg-open")}""").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        Environment.SetEnvironmentVariable("XBDS_XINPUT_STATE", padsFile)
        File.WriteAllText(padsFile, "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppProperty.SetValue(Nothing, oldApp)
        SettingsField.SetValue(Nothing, oldSettings)
        Common.Forms._main = oldMain
        Plugin.Handler._host = oldHost
        MetroBackend.ActiveTheme.FinishAnimation()
        MetroBackend.ActiveTheme.Colors.Accent = oldAccent
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        Environment.SetEnvironmentVariable("XBDS_XINPUT_STATE", Nothing)
        Directory.Delete(folder, True)
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Runs Startup.Main as the program starts, on a thread of its own: the program ends with
    ''' Application.Exit, which ends every later message loop of its thread. Unless firstLaunch,
    ''' the statistics say the program ran before, so no first-launch question comes up. A scenario
    ''' that fails, or leaves a window open, closes every window so the program ends, and its
    ''' failure is thrown here.
    ''' </summary>
    Protected Sub RunProgram(scenario As Action(Of Forms.Main), Optional firstLaunch As Boolean = False)
        If Not firstLaunch Then File.WriteAllText(Path.Combine(configFolder, "Statistics.jso"), "{""LaunchCount"":1}")
        Dim failure As Exception = Nothing, ran As Boolean
        Dim program As New Threading.Thread(
            Sub()
                Using start As New Timer With {.Interval = 100}, watchdog As New Timer With {.Interval = 60000}
                    AddHandler start.Tick, Sub()
                                               Dim main = Common.Forms.Main
                                               If main Is Nothing OrElse Not main.Visible Then Return
                                               start.Stop()
                                               ran = True
                                               Try
                                                   scenario(main)
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                               main.Close()
                                           End Sub
                    AddHandler watchdog.Tick, Sub()
                                                  watchdog.Stop()
                                                  failure = New TimeoutException("The scenario did not finish.")
                                                  For Each window In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                                                      window.Close()
                                                  Next
                                              End Sub
                    start.Start()
                    watchdog.Start()
                    Try
                        Startup.Main({"nomutex"})
                    Catch ex As Exception
                        failure = ex
                    End Try
                End Using
            End Sub)
        program.SetApartmentState(Threading.ApartmentState.STA)
        program.Start()
        program.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(ran, "The main window never showed.")
    End Sub

    ''' <summary>
    ''' Does open, which shows a window (a modal one need not return until it closes), and hands the
    ''' window to act once it is visible. Returns the window.
    ''' </summary>
    Friend Shared Function WhenShown(open As Action, act As Action(Of Form)) As Form
        Dim known = Application.OpenForms.Cast(Of Form).ToList()
        Dim shown As Form = Nothing, failure As Exception = Nothing
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim window = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso Not known.Contains(f))
                                       If window Is Nothing Then Return
                                       timer.Stop()
                                       shown = window
                                       Try
                                           act(window)
                                       Catch ex As Exception
                                           failure = ex
                                           window.Close()
                                       End Try
                                   End Sub
            timer.Start()
            open()
            PumpUntil(Function() shown IsNot Nothing)
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        Return shown
    End Function

    Friend Shared Sub PumpUntil(done As Func(Of Boolean))
        Dim deadline = Date.Now.AddSeconds(20)
        While Not done() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Friend Shared Sub Invoke(target As Control, method As String, e As EventArgs)
        Dim found As MethodInfo = Nothing, type = target.GetType()
        While found Is Nothing
            found = type.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            type = type.BaseType
        End While
        found.Invoke(target, {e})
    End Sub

#End Region

End Class
