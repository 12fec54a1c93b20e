Imports System.IO
Imports System.Reflection
Imports XBDS
Imports XBDS.Core
Imports Xunit

''' <summary>
''' The battery jobs (Core.Devices, the main window's display) in the running program, through the
''' controller stand-in (stubs/xinput), which answers from the state file these tests write.
''' </summary>
Public Class DevicesTests
    Inherits ProgramTests

    ''' <summary>
    ''' Each line of the pads file describes one filled slot by its zero-based slot number, and
    ''' every slot not listed counts as empty.
    ''' </summary>
    <Fact>
    Public Sub PadsAreNumberedAsPlayersSkippingEmptySlotsAndTheFirstIsShown()
        RunProgram(Sub(main)
                       File.WriteAllLines(padsFile, {"slot=0 battery=alkaline level=full", "slot=2 battery=nimh level=low headset=yes headset_battery=wired headset_level=full"})
                       PressRefresh(main)

                       ' The If turns a slot without a valid gamepad into 0, so {1, 0, 2, 0}
                       ' reads: slot 0 is player 1, slot 1 is empty, slot 2 is player 2 and slot 3
                       ' is empty. Player numbers count only filled slots and skip the empty one.
                       Assert.Equal({1, 0, 2, 0}, Devices.List.Values.Select(Function(d) If(d.IsGamepadValid, d.PlayerIndex, 0)))
                       ' DeviceIndexes.Three is slot 2 of the file, so it carries the nimh line
                       ' with its wired headset.
                       Assert.Equal(Types.Device.BatteryTypes.NiMH, Devices.List(Devices.DeviceIndexes.Three).GamepadBatteryType)
                       Assert.Equal(Types.Device.BatteryTypes.Wired, Devices.List(Devices.DeviceIndexes.Three).HeadsetBatteryType)
                       ' The list view column shows the battery type's full name, not the word
                       ' from the file.
                       Assert.Equal("Nickel–Metal Hydride", Devices.List(Devices.DeviceIndexes.Three).ListViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_TYPE).Text)
                       Assert.False(Devices.List(Devices.DeviceIndexes.One).HasHeadset)
                       ' With slot 0 filled, the main window shows player 1 after the first
                       ' refresh.
                       Assert.Same(Devices.List(Devices.DeviceIndexes.One), main.SelectedDevice)
                       Assert.Equal({"Gamepad", "Alkaline", "Full"}, {main.labDevice_Type.Text, main.labBattery_Type.Text, main.labBattery_Level.Text})
                       Assert.Equal(Startup.AppSettings.Advanced.Colour_BatteryFull, main.labBattery_Level.ForeColor)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LevelChangeAndDisconnectShowOnTheNextRefresh()
        ' The first refresh sets up the known state, so the second one only has to notice the
        ' changes.
        RunProgram(Sub(main)
                       File.WriteAllLines(padsFile, {"slot=0 battery=alkaline level=full", "slot=2 battery=nimh level=low"})
                       PressRefresh(main)

                       ' Only slot 0's level changes, and slot 0 stays the shown device, so the
                       ' level label must follow it.
                       File.WriteAllLines(padsFile, {"slot=0 battery=alkaline level=empty", "slot=2 battery=nimh level=low"})
                       PressRefresh(main)
                       Assert.Equal("Empty", main.labBattery_Level.Text)

                       ' The shown pad leaves: the next pad becomes player 1 and is shown.
                       File.WriteAllLines(padsFile, {"slot=2 battery=nimh level=low"})
                       PressRefresh(main)
                       ' Slot 0 keeps its entry in Devices.List after it leaves, marked
                       ' Disconnected rather than removed. Slot 2 moves up from player 2 to player
                       ' 1 and becomes the shown device.
                       Dim first = Devices.List(Devices.DeviceIndexes.One), third = Devices.List(Devices.DeviceIndexes.Three)
                       Assert.False(first.IsGamepadValid)
                       Assert.Equal(Types.Device.BatteryTypes.Disconnected, first.GamepadBatteryType)
                       Assert.Equal(1, third.PlayerIndex)
                       Assert.Same(third, main.SelectedDevice)
                       Assert.Equal({"Nickel–Metal Hydride", "Low"}, {main.labBattery_Type.Text, main.labBattery_Level.Text})

                       ' An empty file leaves no pads at all, so nothing is selected and the
                       ' device label shows its no-device text.
                       File.WriteAllText(padsFile, "")
                       PressRefresh(main)
                       Assert.Null(main.SelectedDevice)
                       Assert.Equal("- no device on this port -", main.labDevice_Type.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Mono keeps a native library once loaded, so the program runs in its own process without the
    ''' stand-in on LD_LIBRARY_PATH; xdotool looks for the dialog's window.
    ''' </summary>
    <Fact>
    Public Sub WithoutXInputTheFirstRefreshOpensTheXInputNotAvailableWindow()
        ' A throwaway home folder for the separate program process, deleted in the Finally once
        ' the process has ended.
        Dim home = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim info As New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XBDS.exe")}"" nomutex") With {.UseShellExecute = False}
        info.EnvironmentVariables.Remove("LD_LIBRARY_PATH")
        info.EnvironmentVariables("HOME") = home
        ' The state file is still handed over, so only the library's absence differs from the
        ' other tests.
        info.EnvironmentVariables("XBDS_XINPUT_STATE") = padsFile
        File.WriteAllLines(padsFile, {"slot=0 battery=alkaline level=full"})
        Using program = Process.Start(info)
            Try
                Dim found As Boolean, watch = Stopwatch.StartNew()
                ' Polls every half second for up to a minute, and stops early if the program
                ' exits; in that case found stays False and the assertion fails.
                Do Until found OrElse program.HasExited OrElse watch.Elapsed.TotalSeconds > 60
                    Threading.Thread.Sleep(500)
                    ' xdotool search exits with 0 only when a window's whole title matches the
                    ' anchored pattern.
                    Using search = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^xinput unavailable$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                        search.WaitForExit()
                        found = search.ExitCode = 0
                    End Using
                Loop
                Assert.True(found)
            Finally
                ' The process must have exited before its home folder is deleted.
                If Not program.HasExited Then program.Kill()
                program.WaitForExit()
                If Directory.Exists(home) Then Directory.Delete(home, True)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The REFRESH button in the main window's caption (F5).
    ''' </summary>
    Private Shared Sub PressRefresh(main As Forms.Main)
        ' Reads the private _refreshWindowButton field by reflection. If the field is renamed,
        ' GetField returns Nothing and this line throws.
        DirectCast(GetType(Forms.Main).GetField("_refreshWindowButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), VellaZa.Suite.Metro.Forms.Controls.WindowButtons.TextButton).PerformClick()
    End Sub

End Class
