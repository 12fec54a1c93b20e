Imports System.IO
Imports VellaZa.Suite.Core.AppFramework
Imports Xunit

''' <summary>
''' Rules of 001's framework that the start-up jobs rest on: the command line and the session log.
''' (Settings of a section kept across a save and load: AppTests.SettingChangedAndSavedIsSetAfterARestart.)
''' </summary>
Public Class CoreTests

    <Fact>
    Public Sub ParametersAreFoundUnderEachSpellingAndGiveTheirValue()
        ' Startup.Main and Forms/Main.vb ask for any one of several names; the Start-with-Windows
        ' entry passes "-minimise".
        For Each given In {"minimise", "-minimise", "--MINIMIZE", "/hidden", "Hide"}
            Dim parameters As New Parameters({"nopgo", given})
            Assert.True(parameters.Contains("minimize", "minimise", "hidden", "hide"), given)
            Assert.True(parameters.DoesNotContain("noeggs", "disableeggs"), given)
        Next

        Dim delayed As New Parameters({"-delay=2000", "portable"})
        Assert.Equal("2000", delayed.GetValue("delay", "0"))
        Assert.Equal("1500", New Parameters({"/Delay:1500"}).GetValue("delay", "0"))
        Assert.Equal("0", New Parameters({"delay"}).GetValue("delay", "0"))
        Assert.True(delayed.DoesNotContain("nomutex"))
    End Sub

    <Fact>
    Public Sub LogKeepsEntriesByLevelAndCategory()
        Dim app As New App("XBox Device Status", "TESTS_CORE", {"nomutex"})
        app.Logging.Add("Found plugins: -none-", Logging.Levels.Debug, "Plugins")
        app.Logging.Add("Error loading plugin", Logging.Levels.Fatal, "Plugins")
        app.Logging.Add("Pad 1 lost" & vbLf & "Pad 2 lost", Logging.Levels.Warning, "Devices")
        app.Logging.Add()

        ' The log window shows entries from a level up; the session log is written as Save does at exit.
        Dim shown As String = app.Logging.GetAsString(Logging.Levels.Warning)
        Assert.Contains("Fatal" & vbTab & "Plugins" & vbTab & "Error loading plugin", shown)
        Assert.DoesNotContain("-none-", shown)
        Dim file As String = Path.Combine(Path.GetTempPath(), $"CoreTests-{Guid.NewGuid():N}.log")
        Try
            Assert.True(app.Logging.Save(file))
            Dim loaded = Logging.Load(file)
            Assert.Equal({(Logging.Levels.Debug, "Plugins", "Found plugins: -none-"), (Logging.Levels.Fatal, "Plugins", "Error loading plugin"), (Logging.Levels.Warning, "Devices", "Pad 1 lost\nPad 2 lost")},
                         loaded.Select(Function(e) (e.Level, e.Category, e.Text)))
        Finally
            System.IO.File.Delete(file)
        End Try
    End Sub

End Class
