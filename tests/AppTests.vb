Imports System.CodeDom.Compiler
Imports System.IO
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.AppFramework.Settings
Imports XBDS
Imports Xunit
Imports FS = VellaZa.Suite.FileSystem.IO

''' <summary>
''' The framework's start-up and exit jobs as XBDS's Startup.Main uses them: single instance, portable
''' mode, settings kept across starts, plugins from the Plugins folder, the registered-plugin licence
''' question and a pending Restore.afb. In-process Apps keep their files in their own folder under the
''' user's application data; whole starts run XBDS.exe with their own HOME.
''' </summary>
Public Class AppTests
    Implements IDisposable

    ''' <summary>
    ''' The test run's output folder, holding XBDS.exe, its config and the dlls. The portable test
    ''' copies them from here, and in-process Apps use it as their application path.
    ''' </summary>
    Private ReadOnly bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Unique for each test-class instance, so every test gets its own data and home folders and
    ''' leaves none behind for the next.
    ''' </summary>
    Private ReadOnly appPathName As String = $"AppTests-{Guid.NewGuid():N}"
    ''' <summary>
    ''' In-process Apps keep their files here because NewApp passes appPathName as
    ''' overrideAppPathName. Tests put input files here before building an App.
    ''' </summary>
    Private ReadOnly data As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), appPathName)
    ''' <summary>
    ''' HOME for each XBDS.exe started by Start. Its .config subfolder takes the non-portable
    ''' settings, and the backup file is also written here.
    ''' </summary>
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), appPathName)
    Private ReadOnly started As New List(Of Process)

    ''' <summary>
    ''' Kills and waits for every started XBDS before deleting the folders, so no running program is
    ''' still writing into them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each program In started
            If Not program.HasExited Then program.Kill()
            program.WaitForExit()
        Next
        If Directory.Exists(data) Then Directory.Delete(data, True)
        If Directory.Exists(home) Then Directory.Delete(home, True)
    End Sub

    <Fact>
    Public Sub SecondStartExitsWhileTheFirstRunsUnlessNomutex()
        Start(bin)
        ' The Logs folder under the redirected config folder shows that the first instance has got
        ' far enough to own the single-instance check.
        Assert.True(WaitFor(Function() Directory.Exists(Path.Combine(home, ".config", "XBox Device Status", "Logs"))))

        Dim second = Start(bin)
        Dim withoutMutex = Start(bin, "nomutex")

        ' The second plain start must give up on its own within 30 seconds.
        Assert.True(second.WaitForExit(30000))
        ' The two seconds give the nomutex start time to quit if it were going to. It is still
        ' running, so it was not turned away by the first instance.
        Threading.Thread.Sleep(2000)
        Assert.False(withoutMutex.HasExited)
    End Sub

    <Fact>
    Public Sub StartedPortableKeepsItsFilesBesideTheProgram()
        ' Copying the program into the temporary home means the portable Settings folder is
        ' created there and deleted at Dispose, not inside the output folder.
        Dim program As String = Path.Combine(home, "program")
        Directory.CreateDirectory(program)
        For Each item In Directory.GetFiles(bin, "*.dll").Concat({Path.Combine(bin, "XBDS.exe"), Path.Combine(bin, "XBDS.exe.config")})
            File.Copy(item, Path.Combine(program, Path.GetFileName(item)))
        Next

        Start(program, "portable")

        Assert.True(WaitFor(Function() Directory.Exists(Path.Combine(program, "Settings", "Logs"))))
        ' The per-user folder a plain start would use must not appear.
        Assert.False(Directory.Exists(Path.Combine(home, ".config", "XBox Device Status")))
    End Sub

    <Fact>
    Public Sub SettingChangedAndSavedIsSetAfterARestart()
        ' As the Settings window's Save does; exit saves the same way.
        Using app = NewApp()
            Dim settings = app.Initialize(Of Types.Settings)()
            settings.Startup.StartMinimised = True
            Assert.True(app.Settings.Save())

            ' The window settings are written at every exit, also before any window has metrics.
            File.Delete(app.Locations.File.System)
            ' The file was deleted first, so its existence afterwards proves this call wrote it
            ' anew.
            app.Settings.System.Save(Of SystemSettings)(app.Locations.File.System)
            Assert.True(File.Exists(app.Locations.File.System))
        End Using

        ' A second App with the same appPathName reads what the first saved.
        Using app = NewApp()
            Assert.True(app.Initialize(Of Types.Settings)().Startup.StartMinimised)
        End Using
    End Sub

    <Fact>
    Public Sub NostatsKeepsNoStatistics()
        Directory.CreateDirectory(data)
        File.WriteAllText(Path.Combine(data, "Statistics.jso"), "{""LaunchCount"":3}")

        Using app = NewApp("nostats")
            app.Initialize(Of Types.Settings)()
            ' The count written beforehand comes back from Initialize as written.
            Assert.Equal(3, app.Statistics.LaunchCount)

            app.Statistics.Save(Of SystemSettings)(app.Locations.File.Statistics)
            ' With nostats, saving leaves no statistics file at the path the App reports.
            Assert.False(File.Exists(app.Locations.File.Statistics))
        End Using
    End Sub

    <Fact>
    Public Sub PluginInThePluginsFolderIsInitialisedWithTheHostAndKeepsItsSettings()
        BuildPlugin(Path.Combine(data, "Plugins"), "0F6C1B2A-5E1D-4C53-9A57-0D1E2F3A4B5C", "1.0")

        Using app = NewApp()
            ' As Startup.Main and Plugin.Handler.Initialize do.
            app.Settings.Application.EnablePlugins = ApplicationSettings.PluginModes.ScanInstantiate
            Dim host As New Plugin.Host(app)
            app.Initialize(Of Types.Settings)(host)
            ' Exactly one plugin must be found, the one built just above.
            Dim found = Assert.Single(app.Plugins.List)

            Assert.Equal(Plugins.PluginInitializationResults.OK, app.Plugins.Initialize(found))
            ' CObj turns the call to late binding, since the test has no compile-time type with
            ' the Host field of the compiled class. The plugin's Initialize stored the host it was
            ' given.
            Assert.Same(host, CObj(found.IPlugin).Host)
            ' Writes the settings with Starts raised to 1 by the plugin's Initialize.
            app.Plugins.SavePluginsSettings()
        End Using

        Using app = NewApp()
            app.Settings.Application.EnablePlugins = ApplicationSettings.PluginModes.ScanInstantiate
            app.Initialize(Of Types.Settings)(New Plugin.Host(app))
            ' This start never calls Plugins.Initialize, so Starts equals 1 only if the saved
            ' settings were read back.
            Assert.Equal(1, Assert.Single(app.Plugins.List).Settings.Starts)
        End Using

        ' Settings that cannot be read are neither replaced by the defaults nor saved over.
        Dim settingsFile As String = Path.Combine(data, "Plugins", "Settings", "0F6C1B2A-5E1D-4C53-9A57-0D1E2F3A4B5C.xml")
        ' An unterminated object that cannot be parsed.
        File.WriteAllText(settingsFile, "{""Starts"":")
        Using app = NewApp()
            app.Settings.Application.EnablePlugins = ApplicationSettings.PluginModes.ScanInstantiate
            app.Initialize(Of Types.Settings)(New Plugin.Host(app))
            app.Plugins.SavePluginsSettings()
        End Using
        Assert.Equal("{""Starts"":", File.ReadAllText(settingsFile))

        ' Scanned only, the plugin has no instance to tell of the shutdown.
        Using app = NewApp()
            app.Settings.Application.EnablePlugins = ApplicationSettings.PluginModes.Scan
            app.Initialize(Of Types.Settings)(New Plugin.Host(app))
            Assert.Null(Assert.Single(app.Plugins.List).IPlugin)
            ' The test passes as long as this returns without throwing for a plugin whose instance
            ' is Nothing.
            app.Plugins.NotifyOfShutdown()
        End Using
    End Sub

    <Fact>
    Public Sub OlderRegisteredPluginBringsTheLicenceQuestion()
        ' Built at version 1.5 into the Plugins folder that a non-portable start under this HOME
        ' uses.
        BuildPlugin(Path.Combine(home, ".config", "XBox Device Status", "Plugins"), "52A3DB46-AEC9-4E87-B12C-B3F4FFF70FF9", "1.5")

        Start(bin)

        ' Polls for up to a minute for a window whose title is exactly License Outdated.
        Assert.True(WaitFor(Function() WindowShown("License Outdated")))
    End Sub

    <Fact>
    Public Sub RestoreArchiveIsAppliedAtTheNextStart()
        ' As Backup & Restore packs the settings and leaves the archive in Updates.
        Dim backup As String = Path.Combine(home, "Settings.jso")
        ' Home must exist before the backup file is written into it.
        Directory.CreateDirectory(home)
        File.WriteAllText(backup, "{""Advanced"":{""RefreshTimer"":2500}}")
        Dim archive As New FS.File.Archive(Path.Combine(bin, "Tools", "7z.exe")) With {.Archiver = FS.File.Archive.ArchiveTypes.ArchiverNet, .MultiThreaded = True, .SolidArchive = True, .Filename = Path.Combine(data, "Updates", "Restore.afb")}
        archive.Items.Add(backup)
        ' The archive's target folder is created before Compress writes Restore.afb there.
        Directory.CreateDirectory(Path.Combine(data, "Updates"))
        Assert.True(archive.Compress().Successful)

        Using app = NewApp()
            ' RefreshTimer 2500 can only come from the restored Settings.jso, and the archive is
            ' gone once applied.
            Assert.Equal(2500, app.Initialize(Of Types.Settings)().Advanced.RefreshTimer)
            Assert.False(File.Exists(archive.Filename))
        End Using
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' An App as Startup.Main builds it, keeping its files under this test's folder name and finding
    ''' Tools\7z.exe beside the tests.
    ''' </summary>
    Private Function NewApp(ParamArray parameters() As String) As App
        ' nomutex always comes first, so in-process Apps never stop at the single-instance check.
        ' Callers add further parameters after it.
        Dim app As New App("XBox Device Status", "TESTS_APP", {"nomutex"}.Concat(parameters).ToArray(), overrideAppPathName:=appPathName)
        app.Exceptions.Handler = ExceptionsSettings.HandlingModes.None
        app.Locations.Path._application = bin
        Return app
    End Function

    Private Function Start(folder As String, ParamArray parameters() As String) As Process
        ' The parameters are joined with spaces and without quotes, so each one must be a single
        ' word.
        Dim info As New ProcessStartInfo("mono", $"""{Path.Combine(folder, "XBDS.exe")}"" {String.Join(" ", parameters)}") With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = home
        ' Both variables point under home, so a non-portable start's files land in home/.config
        ' and are removed at Dispose.
        info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, ".config")
        Dim program = Process.Start(info)
        ' Kept so that Dispose can kill it.
        started.Add(program)
        Return program
    End Function

    ''' <summary>
    ''' Compiles a small plugin class into Plugin.Test.dll in the given folder. Its Initialize keeps
    ''' the host it was given and counts the starts in its settings.
    ''' </summary>
    Private Sub BuildPlugin(folder As String, guid As String, version As String)
        ' The attribute carries the guid and version given. Initialize keeps the host and adds one
        ' to Starts in its Counter settings object.
        Dim source As String = "using System; using VellaZa.Suite.Core.AppFramework; using VellaZa.Suite.Core.AppFramework.Plugins;
public class Counter { public int Starts; }
[Plugin(PluginTypes.Standard, PluginEditors.None, """ & guid & """, ""Test"", """ & version & """, """", """", """", typeof(Counter))]
public class TestPlugin : IPlugin {
    public PluginHost Host;
    public PluginInitializationResults Initialize(App app, PluginHost host, Plugin plugin, object settings, object reserved) { Host = host; ((Counter)settings).Starts++; return PluginInitializationResults.OK; }
    public void ShuttingDown(object sender, EventArgs e) { }
}"
        Directory.CreateDirectory(folder)
        Using compiler As New Microsoft.CSharp.CSharpCodeProvider()
            ' Referencing VellaZa.Suite.Core.dll from the output folder lets the plugin bind to
            ' the same framework the tests load.
            Dim options As New CompilerParameters({"System.dll", Path.Combine(bin, "VellaZa.Suite.Core.dll")}, Path.Combine(folder, "Plugin.Test.dll"))
            ' Only errors fail the test; warnings are ignored.
            Assert.Empty(compiler.CompileAssemblyFromSource(options, source).Errors.Cast(Of CompilerError).Where(Function(e) Not e.IsWarning))
        End Using
    End Sub

    ''' <summary>
    ''' Checks every 250 ms and returns True as soon as the condition holds. It gives up with False
    ''' once more than 60 seconds have passed.
    ''' </summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until condition()
            If watch.Elapsed.TotalSeconds > 60 Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    Private Shared Function WindowShown(title As String) As Boolean
        ' xdotool search exits with 0 only when some window matches. The ^ and $ anchors make the
        ' title match whole.
        Using search = Process.Start(New ProcessStartInfo("xdotool", $"search --name ""^{title}$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            search.WaitForExit()
            Return search.ExitCode = 0
        End Using
    End Function

#End Region

End Class
