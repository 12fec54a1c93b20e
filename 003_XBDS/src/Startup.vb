' Entry point: builds the App, configures plugins, updates, error reporting, locations and the
' About box, then runs the main form until it closes. Order in Main matters. The plugin host must
' exist before App.Initialize, which loads settings. The main form must exist before plugin and
' tray initialization, which both dereference it. Disposal comes only after App.Run returns. The
' tray double-click reaches ToggleMainWindow through the WithEvents App field. Setup_BackupRestore
' and ToggleMainWindow are Friend helpers that Main itself does not call.
Imports System.IO
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.AppFramework.AppForms
Imports VellaZa.Suite.Core.AppFramework.Plugins
Imports VellaZa.Suite.Core.AppFramework.Settings
Imports VellaZa.Suite.Core.AppFramework.Updates
Imports VellaZa.Suite.Core.ExtensionMethods

<XmlType("PadStatus.Startup")>
Public Class Startup


  ''' <summary>
  ''' Passed to the update checker as App.Updates.ApplicationId.
  ''' </summary>
  Friend Const APPLICATION_IDENTIFIER As String = "xboxdevicestatus"


#Region " Constructors "
#End Region

#Region " Properties "

  ''' <summary>
  ''' WithEvents so the Handles clause on _app_Systray_DoubleClick attaches to this instance's tray
  ''' event.
  ''' </summary>
  Private Shared WithEvents _app As App

  Friend Shared ReadOnly Property App As App
    Get
      Return _app
    End Get
  End Property


  ''' <summary>
  ''' Backing field is assigned from App.Initialize in Main; Nothing before that, yet
  ''' Systray.SetImage reads it.
  ''' </summary>
  Friend Shared ReadOnly Property AppSettings As Types.Settings

  Friend Shared ReadOnly Property AppReleaseDate As Date = #11/20/2018#

  ''' <summary>
  ''' Handed to the App constructor as the expiry argument; left as Nothing here.
  ''' </summary>
  Friend Shared ReadOnly Property AppExpiryDate As Date? = Nothing

#End Region
#Region " Event Handlers "

  <STAThread>
  Public Shared Sub Main(ByVal args As String())
    _app = New App("XBox Device Status", "BQS_XBOXDEVICESTATUS",
                                               args, Nothing, Nothing, AppExpiryDate, Nothing, Nothing)
    ' The App constructor can flag an exit, and returning here skips all setup and App.Run.
    If App.State.ShouldExit Then Return

    ' App.Initialize scans and instantiates the plugins; Plugin.Handler.Initialize initialises them
    ' once the host holds the main form.
    App.Settings.Application.EnablePlugins = ApplicationSettings.PluginModes.ScanInstantiate

    App.Updates.Options = UpdateChecker.CheckOptions.EnableUpdates
    App.Updates.ApplicationId = APPLICATION_IDENTIFIER
    App.Updates.DownloadedFileName = "XBox Device Status.exe"

    App.Exceptions.OverriddenProjectName = "Pad Device Status"

    ' Must precede App.Initialize, which receives the host, and Plugin.Handler.Initialize, which
    ' reads it.
    Plugin.Handler._host = New Plugin.Host(App)

    ' Fills the read-only AppSettings; code after this line may read settings.
    _appSettings = App.Initialize(Of Types.Settings)(Plugin.Handler._host)
    ' Any one of these launch parameters is enough to turn the easter eggs off.
    Common.Features.DisableEasterEggs = App.Parameters.Contains("noeggs", "disableeggs", "eggyfarts", "eggytrumps", "rickgrimesisegg")
    Setup_Locations()
    ' Must exist before Plugin.Handler.Initialize and Systray.Initialize, both of which use
    ' Common.Forms.Main.
    Common.Forms._main = New Forms.Main()

    Plugin.Handler.Initialize()
    Systray.Initialize()
    Setup_About()

    Core.Devices.Initialize()

    ' This blocks until the main form closes. The disposal calls below run only after that.
    ' The main window's location is kept in System.jso, so later launches open where it was left.
    App.Run(Common.Forms.Main, RegisterFormOptions.Theming Or RegisterFormOptions.MetricsLocation)

    ' Plugins are released before the App they were hosted in.
    Plugin.Handler.Dispose()
    App.Dispose()
  End Sub

  Private Shared Sub Setup_Locations()
    ' Setup_About later looks up the "Application" web key added here, so this runs first.
    App.Locations.File.Custom.Add("Application-Changelog", Path.Combine(App.Locations.Path.Application, "Changelog.txt"))
    App.Locations.Web.Custom.Add("Application", "http://publisher.example/xbox-device-status")
    App.Locations.Web.Custom.Add("Application-Comparisons", "http://publisher.example/xbox-device-status/comparisons")
  End Sub

  Private Shared Sub Setup_About()
    App.Settings.About.ReleaseDate = AppReleaseDate
    ' Throws or misses if Setup_Locations has not added the "Application" key yet.
    App.Settings.About.AddLink("XBDS Website", App.Locations.Web.Custom("Application"), "")
    App.Settings.About.AddLink("XBDS Forum", "http://software.author.example/?id=xboxdevicestatus&view=forum", "")
    App.Settings.About.AddLink("XBDS Project Tracker", "http://tracker.author.example/view_all_bug_page.php", "")
    App.Settings.About.AddLink("Author's Website", "http://www.author.example/", "")
    App.Settings.About.AddLink("Author's Software 1", "http://publisher.example/", "")
    App.Settings.About.AddLink("Author's Software 2", "http://software.author.example/", "")
    App.Settings.About.AddLink("Author's Twitter", "https://twitter.com/ExampleAuthor", "")
  End Sub

  ''' <summary>
  ''' Clears and rebuilds the backup list on each call. Files are offered only if present on disk,
  ''' and folders only if they hold at least one file, so the entries reflect disk state at call
  ''' time.
  ''' </summary>
  Friend Shared Sub Setup_BackupRestore()
    With App.Settings.BackupRestore
      .Locations.Clear()
      ' Only the first tuple element of ExistsOnDisk decides whether the file is listed.
      If App.Locations.File.Statistics.ExistsOnDisk.Item1 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Configuration", My.Resources.chart_pie2, "Statistics", "Application statistics (times launched, etc).", App.Locations.File.Statistics))
      End If
      If App.Locations.File.Settings.ExistsOnDisk.Item1 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Configuration", My.Resources.preferences, "Settings", "Main application settings.", App.Locations.File.Settings))
      End If
      If App.Locations.File.System.ExistsOnDisk.Item1 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Configuration", My.Resources.window_size, "Window Metrics", "Application window locations and dimensions.", App.Locations.File.System))
      End If
      If App.Locations.File.Log.ExistsOnDisk.Item1 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Configuration", My.Resources.history2, "Log", "Previous session's log.", App.Locations.File.Log))
      End If

      ' An empty folder is left out; a folder with one or more files is added as a whole.
      If VellaZa.Suite.FileSystem.IO.Directory.GetFileCount(App.Locations.Path.Plugins) > 0 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Plugins", My.Resources.components, "Plugins", "Installed plugins.", App.Locations.Path.Plugins))
      End If
      If VellaZa.Suite.FileSystem.IO.Directory.GetFileCount(App.Locations.Path.Languages) > 0 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Metadata", My.Resources.components, "Languages", "Installed languages.", App.Locations.Path.Languages))
      End If
      If VellaZa.Suite.FileSystem.IO.Directory.GetFileCount(App.Locations.Path.Themes) > 0 Then
        .Locations.Add(New BackupRestoreSettings.LocationFile("Metadata", My.Resources.components, "Themes", "Installed themes.", App.Locations.Path.Themes))
      End If
    End With
  End Sub

  Private Shared Sub _app_Systray_DoubleClick(sender As Object, e As EventArgs) Handles _app.Systray_DoubleClick
    ToggleMainWindow()
  End Sub

  Friend Shared Sub ToggleMainWindow()
    ' Does nothing for the Unknown edition, matching Systray, which leaves the tray unset then.
    If Not Common.Features.Edition = Common.Features.Editions.Unknown Then
      App.Systray.ToggleWindow(-16, -39)
      ' A minimized window offers "Show", and any other state offers "Hide".
      Common.Forms.Main.ctxSystray_ToggleWindow.Text = If(Common.Forms.Main.WindowState = FormWindowState.Minimized, "Show &Window", "Hide &Window")
    End If
  End Sub

#End Region
#Region " Methods "

#End Region

End Class
