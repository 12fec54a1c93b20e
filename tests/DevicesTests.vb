Imports System.IO
Imports System.Reflection
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Metro
Imports XBDS
Imports XBDS.Core
Imports Xunit

''' <summary>
''' The battery jobs (Core.Devices, the main window's display) through the controller stand-in
''' (stubs/xinput), which answers from the state file these tests write. Needs a display and the
''' stand-in's folder on LD_LIBRARY_PATH.
''' </summary>
Public Class DevicesTests
    Implements IDisposable

    Private ReadOnly stateFile As String = Path.GetTempFileName()
    Private ReadOnly oldSettings As Types.Settings = Startup.AppSettings
    Private ReadOnly oldMain As Forms.Main = Common.Forms.Main
    Private ReadOnly oldAccent As Color = MetroBackend.ActiveTheme.Colors.Accent

    ''' <summary>
    ''' What Startup.Main sets up before Core.Devices.Initialize: the App, default settings and the
    ''' main form.
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("XBDS_XINPUT_STATE", stateFile)
        If Startup.App Is Nothing Then GetType(Startup).GetProperty("_app", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New App("XBox Device Status", "XBDS_TESTS", {"nomutex", "nostats"}))
        GetType(Startup).GetField("_AppSettings", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New Types.Settings())
        Common.Forms._main = New Forms.Main()
        Devices.Initialize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Common.Forms._main.Dispose()
        Common.Forms._main = oldMain
        GetType(Startup).GetField("_AppSettings", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, oldSettings)
        MetroBackend.ActiveTheme.FinishAnimation()
        MetroBackend.ActiveTheme.Colors.Accent = oldAccent
        Environment.SetEnvironmentVariable("XBDS_XINPUT_STATE", Nothing)
        File.Delete(stateFile)
    End Sub

    <Fact>
    Public Sub PadsAreNumberedAsPlayersSkippingEmptySlotsAndTheFirstIsShown()
        File.WriteAllLines(stateFile, {"slot=0 battery=alkaline level=full", "slot=2 battery=nimh level=low headset=yes headset_battery=wired headset_level=full"})

        Devices.UpdateBatteries()

        Assert.Equal({1, 0, 2, 0}, Devices.List.Values.Select(Function(d) If(d.IsGamepadValid, d.PlayerIndex, 0)))
        Assert.Equal(Types.Device.BatteryTypes.NiMH, Devices.List(Devices.DeviceIndexes.Three).GamepadBatteryType)
        Assert.Equal(Types.Device.BatteryTypes.Wired, Devices.List(Devices.DeviceIndexes.Three).HeadsetBatteryType)
        Assert.False(Devices.List(Devices.DeviceIndexes.One).HasHeadset)
        With Common.Forms.Main
            Assert.Same(Devices.List(Devices.DeviceIndexes.One), .SelectedDevice)
            Assert.Equal({"Gamepad", "Alkaline", "Full"}, {.labDevice_Type.Text, .labBattery_Type.Text, .labBattery_Level.Text})
            Assert.Equal(Startup.AppSettings.Advanced.Colour_BatteryFull, .labBattery_Level.ForeColor)
        End With
    End Sub

    <Fact>
    Public Sub LevelChangeAndDisconnectShowOnTheNextRefresh()
        File.WriteAllLines(stateFile, {"slot=0 battery=alkaline level=full", "slot=2 battery=nimh level=low"})
        Devices.UpdateBatteries()

        File.WriteAllLines(stateFile, {"slot=0 battery=alkaline level=empty", "slot=2 battery=nimh level=low"})
        Devices.UpdateBatteries()
        Assert.Equal("Empty", Common.Forms.Main.labBattery_Level.Text)

        ' The shown pad leaves: the next pad becomes player 1 and is shown.
        File.WriteAllLines(stateFile, {"slot=2 battery=nimh level=low"})
        Devices.UpdateBatteries()
        Dim first = Devices.List(Devices.DeviceIndexes.One), third = Devices.List(Devices.DeviceIndexes.Three)
        Assert.False(first.IsGamepadValid)
        Assert.Equal(Types.Device.BatteryTypes.Disconnected, first.GamepadBatteryType)
        Assert.Equal(1, third.PlayerIndex)
        Assert.Same(third, Common.Forms.Main.SelectedDevice)
        Assert.Equal({"Nickel–Metal Hydride", "Low"}, {Common.Forms.Main.labBattery_Type.Text, Common.Forms.Main.labBattery_Level.Text})

        File.WriteAllText(stateFile, "")
        Devices.UpdateBatteries()
        Assert.Null(Common.Forms.Main.SelectedDevice)
        Assert.Equal("- no device on this port -", Common.Forms.Main.labDevice_Type.Text)
    End Sub

    ''' <summary>
    ''' Mono keeps a native library once loaded, so the program runs in its own process without the
    ''' stand-in on LD_LIBRARY_PATH; xdotool looks for the dialog's window.
    ''' </summary>
    <Fact>
    Public Sub WithoutXInputTheFirstRefreshOpensTheXInputNotAvailableWindow()
        Dim home = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim info As New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XBDS.exe")}"" nomutex") With {.UseShellExecute = False}
        info.EnvironmentVariables.Remove("LD_LIBRARY_PATH")
        info.EnvironmentVariables("HOME") = home
        info.EnvironmentVariables("XBDS_XINPUT_STATE") = stateFile
        File.WriteAllLines(stateFile, {"slot=0 battery=alkaline level=full"})
        Using program = Process.Start(info)
            Try
                Dim found As Boolean, watch = Stopwatch.StartNew()
                Do Until found OrElse program.HasExited OrElse watch.Elapsed.TotalSeconds > 60
                    Threading.Thread.Sleep(500)
                    Using search = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^xinput unavailable$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                        search.WaitForExit()
                        found = search.ExitCode = 0
                    End Using
                Loop
                Assert.True(found)
            Finally
                If Not program.HasExited Then program.Kill()
                program.WaitForExit()
                If Directory.Exists(home) Then Directory.Delete(home, True)
            End Try
        End Using
    End Sub

End Class
