' Runs the lifetime of a Windows Forms application. The constructor parses parameters, builds the
' helpers and checks for a running copy, expiry and the signing token, and may show a splash form.
' Initialize logs the environment, wires handlers, sets up and creates the data folders, loads
' stored settings and scans plugins. Run shows the main form and runs the message loop. Exit saves
' state, releases the instance lock and either ends or restarts the process. Run refuses to start
' before Initialize, and Exit reads launch data that Run records.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Net.NetworkInformation
Imports System.Reflection
Imports System.Runtime
Imports System.Threading
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace AppFramework
	''' <summary>
	''' Opt-in JSON serialization leaves every member out unless it is marked for inclusion, and the
	''' fixed XmlType name keeps XML output independent of the namespace layout.
	''' </summary>
	<Newtonsoft.Json.JsonObject(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
	<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App")>
	Public Class App
		Implements IDisposable

#Region "Private Variables"
		''' <summary>
		''' Set by Initialize to the custom settings type T; it stays Nothing when the NullType
		''' sentinel is used, which turns off loading, returning and saving custom settings.
		''' </summary>
		Private customSettingsType As Type
		''' <summary>
		''' Becomes True only at the end of Initialize; Run throws while it is False.
		''' </summary>
		Private isInitialized As Boolean
		''' <summary>
		''' Tool forms are kept by reference so Exit can close the logging form if it is still open.
		''' </summary>
		Friend Property LoggingForm As Forms.Logging
		Friend Property ThemeEditorForm As Forms.Editors.ThemeEditor
		Friend Property LanguageEditorForm As Forms.Editors.LanguageEditor
		Private _pluginHost As Plugins.PluginHost
		''' <summary>
		''' WithEvents keeps tmrStartupTasks_Elapsed attached through its Handles clause when Run
		''' assigns a new timer here.
		''' </summary>
		Private WithEvents tmrStartupTasks As System.Timers.Timer
		Private WithEvents userIdleComponent As Forms.Controls.Components.UserIdle

		''' <summary>
		''' Single-instance lock state: mutexIsOurs is True only when this process created the named
		''' mutex and did not fail to lock the first byte of mutexFile; Exit releases both and
		''' Dispose disposes them.
		''' </summary>
		Private mutex As Mutex
		Private mutexIsOurs As Boolean
		Private mutexFile As FileStream
#End Region

#Region "Events"
		''' <summary>
		''' Fires when the user has been idle on keyboard and/or mouse input for the duration specified in Settings.Application.UserIdleEventInterval.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Public Event UserIdle(ByVal sender As Object, ByVal e As UserIdleEventArgs)
		''' <summary>
		''' Fires when the user has woken up from an idle state.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Public Event UserWakeUp(ByVal sender As Object, ByVal e As UserWakeUpEventArgs)
		''' <summary>
		''' This event precedes ApplicationExit and can be used to gracefully shut down running processes.
		''' </summary>
		''' <param name="sender">Always applies to the App instance itself.</param>
		''' <param name="e">Contains information about the shutdown in progress such as restarts, if one is about to occur.</param>
		''' <remarks>Salient feature: e.IsRestarting</remarks>
		Public Event ApplicationExiting(ByVal sender As Object, ByVal e As ApplicationExitingEventArgs)
		''' <summary>
		''' Fires when the application is exiting. For exiting notifications prior to the closing of MainForm, see ApplicationExiting.
		''' </summary>
		''' <param name="sender">Always applies to the App instance itself.</param>
		''' <param name="e">Contains information about the shutdown such as restarts and exit codes.</param>
		''' <remarks>Salient features: e.IsRestarting, e.ExitCode</remarks>
		Public Event ApplicationExit(ByVal sender As Object, ByVal e As ApplicationExitEventArgs)
		''' <summary>
		''' Fires when the network address or route has changed while the application is running; for network availability changed, see ApplicationNetworkAvailabilityChanged.
		''' </summary>
		''' <param name="sender">Always applies to the App instance itself.</param>
		''' <param name="e">Generic event argument with no information.</param>
		Public Event ApplicationNetworkAddressChanged(ByVal sender As Object, ByVal e As EventArgs)
		''' <summary>
		''' Fires when the network "availability" status has changed; namely if it has become available again or has been lost. For network address or route changes, see ApplicationNetworkAddressChanged.
		''' </summary>
		''' <param name="sender">Always applies to the App instance itself.</param>
		''' <param name="e">Generic event argument with no information.</param>
		Public Event ApplicationNetworkAvailabilityChanged(ByVal sender As Object, ByVal e As EventArgs)
		''' <summary>
		''' Fires when the application path variables have been setup (namely, this is an early trigger during the App initialisation process).
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks>Salient feature: e.PortableModeChanged</remarks>
		Public Event AppPathsSetup(ByVal sender As Object, ByVal e As AppPathsSetupEventArgs)
		''' <summary>
		''' Fires when the application's directory paths have been created.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks>Salient feature: e.IncludesCustom()</remarks>
		Public Event AppPathsCreated(ByVal sender As Object, ByVal e As AppPathsCreatedEventArgs)
		''' <summary>
		''' Fires when the MainForm is either minimised or restored to the desktop from the system tray.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks>Salient feature: e.IsMinimised.</remarks>
		Public Event MainForm_MinimisedToSystray(ByVal sender As Object, ByVal e As MainFormMinimisedToSystrayEventArgs)
		''' <summary>
		''' Notify-icon events, raised through the RaiseEvent_Systray_* methods below so that other
		''' framework classes can fire them on this App.
		''' </summary>
		Public Event Systray_Click(ByVal sender As Object, ByVal e As EventArgs)
		Public Event Systray_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
		Public Event Systray_MouseClick(ByVal sender As Object, e As MouseEventArgs)
		Public Event Systray_MouseDoubleClick(ByVal sender As Object, e As MouseEventArgs)
		Public Event Systray_MouseDown(ByVal sender As Object, e As MouseEventArgs)
		Public Event Systray_MouseMove(ByVal sender As Object, e As MouseEventArgs)
		Public Event Systray_MouseUp(ByVal sender As Object, e As MouseEventArgs)
		Public Event Systray_BalloonTipShown(ByVal sender As Object, e As EventArgs)
		Public Event Systray_BalloonTipClicked(ByVal sender As Object, e As EventArgs)
		Public Event Systray_BalloonTipClosed(ByVal sender As Object, e As EventArgs)
		Public Event Port_ReceivedMessage(ByVal e As Ports.ReceivedMessageEventArgs)
#End Region

#Region "Settings"
		''' <summary>
		''' These are created in the constructor. _statistics is replaced by the loaded copy in
		''' Initialize, so a reference taken from Statistics before then points at the discarded
		''' instance.
		''' </summary>
		Protected Friend _parameters As Parameters
		''' <summary>
		''' The App hook to application settings.
		''' </summary>
		''' <remarks></remarks>
		Protected Friend _settings As Settings.AppSettings
		Private _statistics As Settings.StatisticalSettings

		''' <summary>
		''' A collection of the parameters being passed to the application. Initialized by the default constructor.
		''' </summary>
		''' <value></value>
		''' <returns>A Parameters object instance.</returns>
		''' <remarks></remarks>
		Public ReadOnly Property Parameters As Parameters
			Get
				Return _parameters
			End Get
		End Property
		''' <summary>
		''' The application settings.
		''' </summary>
		''' <value></value>
		''' <returns>An AppSettings object instance.</returns>
		''' <remarks></remarks>
		Public ReadOnly Property Settings As Settings.AppSettings
			Get
				Return Me._settings
			End Get
		End Property
		Public ReadOnly Property Statistics As Settings.StatisticalSettings
			Get
				Return Me._statistics
			End Get
		End Property
#End Region

#Region "Classes"
		''' <summary>
		''' Started in Run once the main form is registered, and stopped in Exit before the instance
		''' lock is released.
		''' </summary>
		Private _ports As Ports
		Public ReadOnly Property Ports As Ports
			Get
				Return _ports
			End Get
		End Property

		Protected Friend _plugins As AppPlugins
		Protected Friend _languages As Languages.Languages
		Private _Exceptions As ExceptionsSettings
		Private _Updates As Updates.UpdateChecker
		Protected Friend _logging As Logging
		Private _Notifications As AppNotifications
		''' <summary>
		''' The application's main form.
		''' </summary>
		Private _mainForm As Form
		Private _splashForm As Form
		Private _forms As AppForms
		Private _systray As Systray

		Public ReadOnly Property PluginHost As Plugins.PluginHost
			Get
				Return _pluginHost
			End Get
		End Property
		Public ReadOnly Property Plugins As AppPlugins
			Get
				Return _plugins
			End Get
		End Property
		Public ReadOnly Property Languages As Languages.Languages
			Get
				Return _languages
			End Get
		End Property
		<CategoryAttribute(""),
		DescriptionAttribute(""),
		Browsable(True)>
		<Xml.Serialization.XmlIgnore()>
		<Newtonsoft.Json.JsonIgnore()>
		Public Property Exceptions As ExceptionsSettings
			Get
				Return _Exceptions
			End Get
			Set(value As ExceptionsSettings)
				_Exceptions = value
			End Set
		End Property
		<CategoryAttribute(""),
		DescriptionAttribute(""),
		Browsable(True)>
		<Xml.Serialization.XmlIgnore()>
		<Newtonsoft.Json.JsonIgnore()>
		Public Property Updates As Updates.UpdateChecker
			Get
				Return _Updates
			End Get
			Set(value As Updates.UpdateChecker)
				_Updates = value
			End Set
		End Property
		Public ReadOnly Property Logging As Logging
			Get
				Return _logging
			End Get
		End Property
		<CategoryAttribute(""),
		DescriptionAttribute(""),
		Browsable(True)>
		<Xml.Serialization.XmlIgnore()>
		<Newtonsoft.Json.JsonIgnore()>
		Public Property Notifications As AppNotifications
			Get
				Return _Notifications
			End Get
			Set(value As AppNotifications)
				_Notifications = value
			End Set
		End Property
		<Xml.Serialization.XmlIgnore>
		Public Property MainForm As Form
			Get
				Return _mainForm
			End Get
			Set(ByVal value As Form)
				' Set-once guard; Run writes _mainForm directly, so a form passed to Run replaces
				' one set here.
				If _mainForm IsNot Nothing Then Throw New InvalidOperationException($"The {NameOf(MainForm)} property cannot be set more than once.")
				_mainForm = value
			End Set
		End Property
		<Xml.Serialization.XmlIgnore>
		Public ReadOnly Property SplashForm As Form
			Get
				Return _splashForm
			End Get
		End Property
		Public ReadOnly Property Forms As AppForms
			Get
				Return _forms
			End Get
		End Property
		Public ReadOnly Property Systray As Systray
			Get
				Return _systray
			End Get
		End Property
#End Region

#Region "Public"
		''' <summary>
		''' Set once in the constructor; it names both the mutex and the lock file.
		''' </summary>
		Private _appId As String = ""
		Private _state As States = States.Uninitialised
		Friend _locations As Settings.LocationsSettings
		''' <summary>
		''' Friend fields let other framework classes read or set the flags without the SetupPaths
		''' and CreatePaths calls that the IsPortable setter makes.
		''' </summary>
		Friend _isPortable As Boolean
		Friend _neverSaveAnything As Boolean
		Private _Serializer As Serializers = Serializers.Json
#End Region

#Region "Constructors"
		Public Sub New(ByVal appName As String, ByVal appId As String, Optional ByVal parameters() As String = Nothing, Optional ByVal splashForm As Type = Nothing, Optional ByVal splashImage As Image = Nothing, Optional ByVal expiry? As Date = Nothing, Optional ByVal publicKeyToken As String = Nothing, Optional overrideAppPathName As String = Nothing)
			' Windows Forms accepts this only before any window exists, which is why it comes
			' first, ahead of the splash form.
			Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)

			' The helpers are built before anything below reads Settings or Locations; each
			' receives this App as its parent.
			_parameters = New Parameters(parameters)
			_settings = New Settings.AppSettings(Me)
			_statistics = New Settings.StatisticalSettings(Me)
			_Exceptions = New ExceptionsSettings(Me)
			' The shared exception helper gets its App before Initialize wires any handlers.
			ExceptionHandlers.Handlers.Core._parent = Me

			_Notifications = New AppNotifications(Me)
			_Updates = New Updates.UpdateChecker(Me)
			_languages = New Languages.Languages(Me)
			_plugins = New AppPlugins(Me)
			_logging = New Logging(Me)
			_systray = New Systray(Me)
			_ports = New Ports(Me)

			_locations = New Settings.LocationsSettings(Me)
			_forms = New AppForms(Me)

			Settings.Application._name = appName
			' With no override, the folder name is appName made legal for the file system;
			' SetupPaths later uses it for the AppData folder.
			Settings.Application._nameAppPath = If(overrideAppPathName.IsEmpty, appName.MakeFilesystemLegal(False), overrideAppPathName)
			_appId = appId

			Settings.About.Title = appName

			' Visual styles and text rendering must be chosen before the first window is created;
			' the basicui and nosetcompatiblefont parameters skip them.
			If Settings.Application.EnableVisualStyles AndAlso Me.Parameters.DoesNotContain("basicui") Then
				Application.EnableVisualStyles()
			End If
			If Me.Parameters.DoesNotContain("nosetcompatiblefont") Then
				Application.SetCompatibleTextRenderingDefault(Settings.Application.SetCompatibleFontRendering)
			End If
			If Me.Parameters.Contains("nostats") Then
				Me.Statistics.TrackStatistics = False
			End If
			' The portable marker and lock file sit beside the executable; IsPortableRequested
			' checks for the marker.
			Locations.Path._application = Application.StartupPath
			Locations.File._portable = Path.Combine(Locations.Path._application, "portable")
			Locations.File._lock = Path.Combine(Locations.Path._application, "lock")

			' Dispose removes this handler under the same parameter check, so adding and removing
			' stay matched.
			If Me.Parameters.DoesNotContain("noassemblyresolves") Then AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolve

			If Settings.Application.SingleInstance AndAlso Me.Parameters.DoesNotContain("nomutex") Then
				' The third argument receives whether this call created the mutex; AppId reads
				' _appId, which is why _appId is assigned above.
				mutex = New Mutex(True, AppId, mutexIsOurs)
				' Mono sees a named mutex only inside its own process, so a lock on a file named by
				' AppId in the user's application data folder is held as well. A second process
				' cannot take it while the first runs; a folder that cannot be written leaves the
				' decision to the mutex.
				If mutexIsOurs Then
					Try
						Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
						mutexFile = New FileStream(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), $"{AppId}.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
						mutexFile.Lock(0, 1)
					Catch ex As IOException When mutexFile IsNot Nothing
						mutexIsOurs = False
					Catch ex As Exception
					End Try
				End If
				' The checks below overwrite this state rather than combining with it: an expired
				' copy started twice ends as Expired, and a failed token check wins over both.
				If Not mutexIsOurs Then _state = States.AlreadyRunning
			End If
			' A Nothing expiry leaves HasValue False, so no expiry check applies.
			If expiry.HasValue AndAlso Date.Now > expiry Then _state = States.Expired
			If publicKeyToken.IsNotEmpty Then
				' GetExecutingAssembly is the assembly that holds this class; an unsigned one
				' gives an empty token, so any supplied token then leads to InvalidExecutable.
				Dim token = Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
				If token.IsEmpty OrElse token.ToBasicString <> publicKeyToken Then _state = States.InvalidExecutable
			End If

			If Me.Parameters.Contains("delay") Then
				' The value is in milliseconds: delay=2000 blocks this thread for two seconds with
				' State showing UserDelay, then the earlier state comes back. CInt throws on text
				' that is not a number.
				Dim delay = CInt(Me.Parameters.GetValue("delay", "0"))
				If delay > 0 Then
					Dim tempState = _state
					_state = States.UserDelay
					Thread.Sleep(delay)
					_state = tempState
				End If
			End If

			' The splash appears only on a clean start. Any failed check above leaves State other
			' than Uninitialised and suppresses it, as do the hidesplash and nosplash parameters.
			If Me.Parameters.DoesNotContain({"hidesplash", "nosplash"}) AndAlso splashForm IsNot Nothing AndAlso _state = States.Uninitialised Then
				_splashForm = CType(Activator.CreateInstance(splashForm), Form)
				' The image and title apply only to the built-in Splash type; any other form type
				' is shown as constructed.
				If splashImage IsNot Nothing AndAlso TypeOf _splashForm Is Forms.Splash Then
					DirectCast(_splashForm, Forms.Splash).graBackground.Image = splashImage
					DirectCast(_splashForm, Forms.Splash).graBackground.Title = appName
				End If
				_splashForm.Show()
			End If
		End Sub
#End Region

#Region "Properties"
		<Xml.Serialization.XmlIgnore()>
		Public ReadOnly Property AppId As String
			Get
				Return _appId
			End Get
		End Property
		<CategoryAttribute(""),
		DefaultValueAttribute(GetType(States), "Uninitialised"),
		DescriptionAttribute(""),
		Browsable(True)>
		<Xml.Serialization.XmlIgnore()>
		Public Property State As States
			Get
				Return _state
			End Get
			Set(ByVal value As States)
				_state = value
			End Set
		End Property
		<Xml.Serialization.XmlIgnore()>
		Public ReadOnly Property Locations As Settings.LocationsSettings
			Get
				Return _locations
			End Get
		End Property
		<CategoryAttribute(""),
		DefaultValueAttribute(False),
		DescriptionAttribute(""),
		Browsable(True)>
		Public Property IsPortable As Boolean
			Get
				Return _isPortable
			End Get
			Set(value As Boolean)
				_isPortable = value
				' Passing True keeps the flag just set instead of re-reading the parameters and
				' marker file, and the folders for the new mode are then created. Nothing here
				' moves existing files.
				SetupPaths(True)
				CreatePaths()
			End Set
		End Property
		<CategoryAttribute(""),
		DefaultValueAttribute(False),
		DescriptionAttribute(""),
		Browsable(True)>
		Public Property NeverSaveAnything As Boolean
			Get
				Return _neverSaveAnything
			End Get
			Set(value As Boolean)
				' When True, CreatePaths, CreatePathsCustom, PerformPGO, PerformRestores,
				' PerformLocationCleanUp and the saves in Exit all skip their work.
				_neverSaveAnything = value
			End Set
		End Property
		<CategoryAttribute(""),
		DefaultValueAttribute(GetType(Serializers), "Json"),
		DescriptionAttribute(""),
		Browsable(True)>
		Public Property Serializer As Serializers
			Get
				Return _Serializer
			End Get
			Set(value As Serializers)
				' SetupPaths reads this for file extensions and the loaders in Initialize read it,
				' so it has to be chosen before Initialize to affect those files.
				_Serializer = value
			End Set
		End Property
#End Region

#Region "Public Methods"
		Public Overloads Function Initialize(Of T)(ByVal pluginHost As Plugins.PluginHost) As T
			' The sentinel is recognised by its simple type name; any other T becomes the custom
			' settings type to load and return.
			If GetType(T).Name <> "NullType" Then customSettingsType = GetType(T)
			If pluginHost IsNot Nothing Then _pluginHost = pluginHost

			' Each header line is written only when logging is enabled; the last call adds an
			' entry with no text as a separator.
			AddLogEntryIfEnabled($"{Settings.Application.Name} v{Application.ProductVersion}", VellaZa.Suite.Core.AppFramework.Logging.Levels.Information, "Startup")
			AddLogEntryIfEnabled($"    OS: {My.Computer.Info.OSFullName} {My.Computer.Info.OSVersion} ({My.Computer.Info.OSPlatform}; x" & If(Environment.Is64BitOperatingSystem, "64", "86") & "). CPUs: " & Environment.ProcessorCount.ToString & ".", Logging.Levels.Information, "Startup")
			AddLogEntryIfEnabled("    Memory: " & My.Computer.Info.AvailablePhysicalMemory.ToFormattedFilesize(Nothing, "%size%%unit%") & " of " & My.Computer.Info.TotalPhysicalMemory.ToFormattedFilesize(Nothing, "%size%%unit%") & " free.", Logging.Levels.Information, "Startup")
			AddLogEntryIfEnabled($"    UI Culture: {My.Computer.Info.InstalledUICulture.DisplayName}", Logging.Levels.Information, "Startup")
			AddLogEntryIfEnabled(Nothing, Logging.Levels.Information)

			' Order matters: paths must be set before folders are created, PGO needs its folder,
			' restores unpack into ApplicationData, and the loads below read file paths set by
			' SetupPaths.
			SetupExceptionHandler()
			SetupEvents()
			SetupPaths()
			CreatePaths()

			PerformPGO()
			PerformRestores()

			If _locations.SaveLocationsInRegistry Then Locations.CreateLocationRegistryKeys(False)

			If _settings.Application.EnableLanguages Then _languages.Setup()

			' A Nothing result falls back to default system settings; a loaded copy is re-attached
			' to this App through _parent.
			Settings.System = VellaZa.Suite.Core.AppFramework.Settings.SystemSettings.Load(Me, Locations.File.System, Serializer)
			If Settings.System IsNot Nothing Then
				Settings.System._parent = Me
			Else
				Settings.System = New Settings.SystemSettings(Me)
			End If
			' TrackStatistics is not stored, so the value set before this call (e.g. by "nostats")
			' is carried over to the loaded statistics.
			Dim trackStatistics As Boolean = _statistics.TrackStatistics
			_statistics = VellaZa.Suite.Core.AppFramework.Settings.StatisticalSettings.Load(Locations.File.Statistics, Serializer)
			If _statistics IsNot Nothing Then
				_statistics._parent = Me
			Else
				_statistics = New Settings.StatisticalSettings(Me)
			End If
			_statistics.TrackStatistics = trackStatistics

			If customSettingsType IsNot Nothing Then
				' If nothing is loaded, a new instance of the custom type is made with its
				' parameterless constructor, and _isCustomFromDisk records that it did not come
				' from disk.
				Settings.Custom = VellaZa.Suite.Core.AppFramework.Settings.AppSettings.Load(Of T)(Me)
				Try
					Me.Settings._isCustomFromDisk = Settings.Custom IsNot Nothing
					If Settings.Custom Is Nothing Then Settings.Custom = Activator.CreateInstance(customSettingsType)
				Catch ex As Exception
					Throw ex
				End Try
			End If

			' Plugins are updated before the scan, so the scan sees the updated files.
			If _settings.Application.EnablePlugins <> VellaZa.Suite.Core.AppFramework.Settings.ApplicationSettings.PluginModes.Disabled Then
				_plugins.UpdatePlugins()
				_plugins.ScanPlugins()
			End If

			' State becomes Ready here and replaces any failure state set by the constructor, so a
			' caller must read State before Initialize to see those checks.
			_state = States.Ready
			isInitialized = True

			If customSettingsType IsNot Nothing Then
				' Returns the loaded or new custom settings; with NullType it returns Nothing.
				Return Settings.Custom
			Else
				Return Nothing
			End If
		End Function
		''' <summary>
		''' Convenience overloads: one without a plugin host, and one without custom settings that
		''' uses the NullType sentinel.
		''' </summary>
		Public Overloads Function Initialize(Of T)() As T
			Return Initialize(Of T)(Nothing)
		End Function
		Public Overloads Sub Initialize()
			Initialize(Of NullType)(Nothing)
		End Sub
		Public Overloads Function Run(Optional ByVal mainForm As Form = Nothing, Optional ByVal mainFormOptions As AppForms.RegisterFormOptions = AppForms.RegisterFormOptions.Auto) As Integer
			' Preconditions: Initialize has finished, and a form passed in has not been disposed.
			If Not isInitialized Then Throw New InvalidOperationException($"The Initialize() method needs to be called before Run().")
			If mainForm IsNot Nothing AndAlso mainForm.IsDisposed Then Throw New InvalidOperationException($"{NameOf(mainForm)} is disposed.")

			' Custom folders are created here rather than in Initialize, so entries added to
			' Locations.Path.Custom after Initialize are included.
			CreatePathsCustom()

			If mainForm IsNot Nothing Then _mainForm = mainForm
			_state = States.Running

			' Registering the main form closes the splash and hooks FormClosing; the systray only
			' takes the form when hiding to the tray on minimise is enabled.
			If Me.MainForm IsNot Nothing Then
				Forms.Register(Me.MainForm, mainFormOptions)
				If _splashForm IsNot Nothing AndAlso Not _splashForm.IsDisposed Then _splashForm.Close()
				AddHandler Me.MainForm.FormClosing, AddressOf MainForm_Closing

				If _systray.HideToSystrayOnMinimise Then _systray.SetMainForm(_mainForm)
			End If

			Ports.Start()

			' Exit computes the run time from _lastLaunched, so the duration statistics depend on
			' these two lines having run.
			_statistics._launchCount += 1
			_statistics._lastLaunched = Date.Now

			' TaskDelay is in milliseconds. The timer fires on a thread-pool thread, and its
			' handler stops it on the first tick, so the update check runs once.
			If Settings.Startup.TaskDelay > 0 Then
				tmrStartupTasks = New System.Timers.Timer(Settings.Startup.TaskDelay)
				tmrStartupTasks.Start()
			End If

			' Blocks until the message loop ends, for example when the main form closes; with no
			' main form, the loop runs until Application.Exit is called. Exit then performs the
			' shutdown, and its exit code is returned.
			Application.Run(Me.MainForm)

			Return [Exit]()
		End Function
		Public Overloads Function [Exit]() As Integer
			' Stopping the timer first keeps a pending update check from starting during shutdown.
			If tmrStartupTasks IsNot Nothing Then tmrStartupTasks.Stop()
			If MainForm IsNot Nothing AndAlso MainForm.InvokeRequired Then
				' When called off the UI thread, the work is marshalled to the main form's thread
				' and its result is returned.
				Return CInt(MainForm.Invoke(Function() [Exit]()))
			Else
				' Let any plugins handle exiting before we do.
				Plugins.NotifyOfShutdown()
				' Plugins and subscribers are told before anything is saved; IsRestarting reflects
				' RestartRequired, which Restart sets.
				RaiseEvent ApplicationExiting(Me, New ApplicationExitingEventArgs(_settings.System.RestartRequired))


				' A run launched 30 minutes before this point gives a last duration of 30 minutes,
				' which is added to the running total.
				_statistics._lastExited = Date.Now
				_statistics._lastDuration = Date.Now - _statistics._lastLaunched.Value
				_statistics._totalDuration += _statistics._lastDuration
				' Plugin settings are skipped when saving is off or when the plugin mode excludes
				' settings.
				If Not _neverSaveAnything AndAlso _settings.Application.EnablePlugins <> VellaZa.Suite.Core.AppFramework.Settings.ApplicationSettings.PluginModes.ScanInstantiateInitializeNoSettings Then Plugins.SavePluginsSettings()

				Ports.Stop()

				If MainForm IsNot Nothing Then
					RemoveHandler MainForm.FormClosing, AddressOf MainForm_Closing
					' The FormClosing hook added in Run is removed, and the systray is left with
					' no form.
					_systray.SetMainForm(Nothing)
				End If
				If LoggingForm IsNot Nothing AndAlso Not LoggingForm.IsDisposed Then LoggingForm.Close()

				' Lastly, check if we are to save app settings.
				If customSettingsType IsNot Nothing AndAlso Not _neverSaveAnything AndAlso Settings.SaveSettings Then Settings.Save()

				If Not _neverSaveAnything Then
					Settings.System.Save(Of Settings.SystemSettings)(Locations.File.System)
					Statistics.Save(Of Settings.SystemSettings)(Locations.File.Statistics)
					Plugins.Save()
					PerformLocationCleanUp()
					' The log is written only when logging is enabled and has entries. Cleaning
					' old log files, below, runs even when saving is off.
					If Settings.Logging.EnableLogging Then If Logging.Entries.Count > 0 Then Logging.Save()
				End If

				Settings.Logging.CleanLogFiles()

				' ReleaseMutex throws when the calling thread does not own the mutex; the Try
				' absorbs that, and the lock file is closed in the same block.
				Try
					If mutex IsNot Nothing AndAlso mutexIsOurs Then
						mutex.ReleaseMutex()
						mutexFile?.Dispose()
						mutexIsOurs = False
					End If
				Catch ex As Exception
				End Try

				' Raised after all saves, carrying the current Environment.ExitCode.
				RaiseEvent ApplicationExit(Me, New ApplicationExitEventArgs(_settings.System.RestartRequired, Environment.ExitCode))

				If Application.OpenForms IsNot Nothing AndAlso Application.OpenForms.Count > 0 Then
					' Walks backwards because closing a form removes it from OpenForms, which
					' would shift the indices of the forms still to visit.
					For i = Application.OpenForms.Count - 1 To 0 Step -1
						If Application.OpenForms.Item(i) IsNot Nothing AndAlso Not Application.OpenForms.Item(i).IsDisposed Then
							Try
								Application.OpenForms.Item(i).Close()
							Catch ex As Exception
							End Try
						End If
					Next i
				End If
				' Application.Restart ends this process and starts a new one with the same
				' arguments; otherwise the message loops are told to end.
				If Me.Settings.System.RestartRequired Then
					Try
						Application.Restart()
					Catch ex As Exception
					End Try
				Else
					Try
						Application.[Exit]()
					Catch ex As Exception
					End Try
				End If

				Return Environment.ExitCode
			End If
		End Function
		Public Sub SplashStatus(ByVal text As String)
			' Status text reaches only the built-in Splash type; with no splash, or another form
			' type, the call does nothing.
			If _splashForm IsNot Nothing Then If TypeOf _splashForm Is Forms.Splash Then DirectCast(_splashForm, Forms.Splash).SplashText(text)
		End Sub
		Public Function Message(ByVal text As String, Optional ByVal caption As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information, Optional tabEncodeString As String = "\t\") As DialogResult
			If text Is Nothing Then Throw New ArgumentNullException(NameOf(text), $"The {NameOf(text)} parameter cannot be null (Nothing in Visual Basic).")

			' Makes three substitutions: the tab token becomes a tab, {app} becomes the
			' application name, and each | becomes a line break. For an app named Notes,
			' "Saved.|Restart {app}?" shows "Saved." and "Restart Notes?" on two lines. A Nothing
			' caption uses the application name.
			text = text.Replace(tabEncodeString, vbTab)
			text = text.Replace("{app}", Me.Settings.Application.Name)
			Return MessageBox.Show(text.Replace("|", vbNewLine), If(caption Is Nothing, Me.Settings.Application.Name, caption), buttons, icon)
		End Function
		Public Sub Restart()
			' Restart works through shutdown. Closing the main form ends Application.Run inside
			' Run, which calls Exit, and Exit sees RestartRequired and calls Application.Restart.
			If _mainForm Is Nothing Then Throw New ArgumentNullException(NameOf(MainForm), $"{NameOf(MainForm)} needs to be set to the application's main form.")
			Me.Settings.System.RestartRequired = True
			If Not MainForm.IsDisposed Then MainForm.Close()
		End Sub
#End Region

#Region "Private Methods"
		Friend Function IsPortableRequested() As Boolean
			' Portable mode is requested by the portable or local parameter, or by a file named
			' portable beside the executable; Item1 of the returned tuple is the existence flag.
			Return Parameters.Contains("portable") OrElse Parameters.Contains("local") OrElse Locations.File.Portable.ExistsOnDisk().Item1
		End Function

		Friend Sub SetupPaths(Optional isPortableModeChange As Boolean = False)
			' A mode change keeps the flag its caller set.
			If Not isPortableModeChange Then _isPortable = IsPortableRequested()
			If Not isPortableModeChange AndAlso _isPortable Then AddLogEntryIfEnabled("Portable mode is enabled.", Logging.Levels.Debug, "Startup")

			' NameAppPath, set in the constructor, takes priority over the display name; the
			' result is made legal again here since it may have come from the override.
			Dim safePathName As String = If(Settings.Application.NameAppPath.IsNotEmpty, Settings.Application.NameAppPath, Settings.Application.Name).MakeFilesystemLegal(False)
			' Installed mode keeps data in the user's roaming AppData under a folder named after
			' the app; portable mode keeps it in a Settings folder beside the executable.
			If Not IsPortable Then
				Locations.Path._applicationData = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), safePathName)
			Else
				Locations.Path._applicationData = Path.Combine(Locations.Path.Application, "Settings")
			End If

			Locations.Path._pgo = Path.Combine(Locations.Path.ApplicationData, "PGO")
			' The plugins folder keeps a value already set; every other folder is rebuilt under
			' ApplicationData on each call.
			If Locations.Path.Plugins.IsEmpty Then Locations.Path._plugins = Path.Combine(Locations.Path.ApplicationData, "Plugins")
			Locations.Path._logs = Path.Combine(Locations.Path.ApplicationData, "Logs")
			Locations.Path._pluginSettings = Path.Combine(Locations.Path.Plugins, "Settings")
			Locations.Path._updates = Path.Combine(Locations.Path.ApplicationData, "Updates")
			Locations.Path._updatesTemp = $"{Locations.Path._updates}-Temp"
			Locations.Path._themes = Path.Combine(Locations.Path.ApplicationData, "Themes")
			Locations.Path._languages = Path.Combine(Locations.Path.ApplicationData, "Languages")

			' File names get the serializer's extension and an optional prefix: PrependFilenames
			' set to Beta with Json gives Beta-Settings.jso, and Xml with no prefix gives
			' Settings.xml.
			Dim ext As String = If(Serializer = Serializers.Json, ".jso", ".xml")
			Dim prepend As String = If(Settings.PrependFilenames.IsEmpty, "", $"{Settings.PrependFilenames}-")
			Locations.File._application = Path.Combine(Locations.Path.Application, $"{Process.GetCurrentProcess().ProcessName}.exe")
			Locations.File._settings = Path.Combine(Locations.Path.ApplicationData, $"{prepend}Settings{ext}")
			Locations.File._system = Path.Combine(Locations.Path.ApplicationData, $"{prepend}System{ext}")
			Locations.File._statistics = Path.Combine(Locations.Path.ApplicationData, $"{prepend}Statistics{ext}")
			Locations.File._license = Path.Combine(Locations.Path.ApplicationData, $"{prepend}License{ext}")
			Locations.File._plugins = Path.Combine(Locations.Path.ApplicationData, $"{prepend}Plugins{ext}")
			Locations.File._restarting = Path.Combine(Locations.Path.ApplicationData, $"{prepend}IsRestarting.txt")
			' Log file names follow year-month-day at hour-minute-second, with a 24-hour hour and
			' every field except the year padded to two digits.
			Dim logFilename As String = $"{Date.Now.Year.ToString}-{Date.Now.Month.ToString("00")}-{Date.Now.Day.ToString("00")} at {Date.Now.ToString("HH")}-{Date.Now.Minute.ToString("00")}-{Date.Now.Second.ToString("00")}.log"
			Locations.File._log = Path.Combine(Locations.Path.Logs, logFilename)

			' A profile name set earlier is kept; otherwise Default.pgo is used.
			If Locations.File.PGO.IsEmpty Then Locations.File.PGO = "Default.pgo"

			Dim toolsPath As String = Path.Combine(Locations.Path.Application, "Tools")
			' The Tools folder and its 7z.exe are recorded only when present; PerformRestores uses
			' that archiver path.
			If toolsPath.DirectoryExistsOnDisk.Item1 Then
				Locations.Path._tools = toolsPath

				Dim file7z As String = Path.Combine(Locations.Path.Tools, "7z.exe")
				If file7z.ExistsOnDisk.Item1 Then Locations.File._archiver = file7z
			End If

			' Adds the plugins folder to the probe list that AppDomain_AssemblyResolve walks.
			Locations.Path.AssemblyResolves.Add(Locations.Path.Plugins)

			' PortableModeChanged is True only when called from the IsPortable setter.
			RaiseEvent AppPathsSetup(Me, New AppPathsSetupEventArgs(isPortableModeChange))
		End Sub
		Private Sub SetupExceptionHandler()
			' Each of the three modes wires both the UI-thread and the AppDomain
			' unhandled-exception events; any other mode wires neither.
			If Exceptions.Handler = ExceptionsSettings.HandlingModes.MantisBT Then
				AddHandler Application.ThreadException, AddressOf ExceptionHandlers.Handlers.MantisBT.CatchException
				AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf ExceptionHandlers.Handlers.MantisBT.CatchDomainException
				AddLogEntryIfEnabled("Exception handler has been initialised to use MantisBT.", Logging.Levels.Debug, "Startup")
			ElseIf Exceptions.Handler = ExceptionsSettings.HandlingModes.CaptureWithNoReporting Then
				AddHandler Application.ThreadException, AddressOf ExceptionHandlers.Handlers.Viewer.CatchException
				AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf ExceptionHandlers.Handlers.Viewer.CatchDomainException
				AddLogEntryIfEnabled("Exception handler has been initialised with user-viewing only.", Logging.Levels.Debug, "Startup")
			ElseIf Exceptions.Handler = ExceptionsSettings.HandlingModes.CaptureToLog Then
				AddHandler Application.ThreadException, AddressOf ExceptionHandlers.Handlers.Log.CatchException
				AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf ExceptionHandlers.Handlers.Log.CatchDomainException
				AddLogEntryIfEnabled("Exception handler has been initialised with logging only.", Logging.Levels.Debug, "Startup")
			End If
			' First-chance notifications arrive for every thrown exception, including ones caught
			' later; the handler gets this App through _parent before the hook is added.
			If Exceptions.CatchFirstChanceExceptions Then
				ExceptionHandlers.Handlers.Core._parent = Me
				AddHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf ExceptionHandlers.Handlers.Core.CatchFirstChanceException
				AddLogEntryIfEnabled("The catching of FirstChanceExceptions has been enabled and will be redirected to the log, but ultimately ignored otherwise.", Logging.Levels.Debug, "Startup")
			End If
		End Sub
		Private Sub SetupEvents()
			' An interval of zero or less leaves the idle component unset, so UserIdle and
			' UserWakeUp never fire.
			If Settings.Application.UserIdleEventInterval > 0 Then
				userIdleComponent = New Forms.Controls.Components.UserIdle With {.Interval = Settings.Application.UserIdleEventInterval}
				userIdleComponent.Enabled = True
			End If
			' These are static events, which keep this App reachable until Dispose removes the
			' handlers; eventsEnabled records that they were added.
			If Settings.Application.EnableEvents Then
				AddHandler Application.ApplicationExit, AddressOf Application_Exit
				AddHandler NetworkChange.NetworkAddressChanged, AddressOf Application_NetworkAddressChanged
				AddHandler NetworkChange.NetworkAvailabilityChanged, AddressOf Application_NetworkAvailabilityChanged
				eventsEnabled = True
			End If

		End Sub
		Private Sub CreatePaths()
			' The result for ApplicationData decides whether the other folders are attempted; for
			' each later folder, a False result flag adds its path to failed. Optional folders
			' follow their feature switches.
			If Not _neverSaveAnything Then
				Dim failed As New Collection(Of String)
				Dim result As Boolean
				If StringExtensions.CreateDirectory(Locations.Path.ApplicationData, result) Then
					If Not result Then failed.Add(Locations.Path.ApplicationData)
					If Settings.Startup.EnablePGO Then
						StringExtensions.CreateDirectory(Locations.Path.PGO, result)
						If Not result Then failed.Add(Locations.Path.PGO)
					End If
					If Settings.Application.EnableTheming Then
						StringExtensions.CreateDirectory(Locations.Path.Themes, result)
						If Not result Then failed.Add(Locations.Path.Themes)
					End If
					If Settings.Application.EnableLanguages Then
						StringExtensions.CreateDirectory(Locations.Path.Languages, result)
						If Not result Then failed.Add(Locations.Path.Languages)
					End If
					If _settings.Application.EnablePlugins <> VellaZa.Suite.Core.AppFramework.Settings.ApplicationSettings.PluginModes.Disabled Then
						StringExtensions.CreateDirectory(Locations.Path.Plugins, result)
						If Not result Then failed.Add(Locations.Path.Plugins)
						StringExtensions.CreateDirectory(Locations.Path.PluginSettings, result)
						If Not result Then failed.Add(Locations.Path.PluginSettings)
					End If
					StringExtensions.CreateDirectory(Locations.Path.Updates, result)
					If Not result Then failed.Add(Locations.Path.Updates)
					StringExtensions.CreateDirectory(Locations.Path.Logs, result)
					If Not result Then failed.Add(Locations.Path.Logs)

					' Raised even when failed is empty, with IncludesCustom False.
					RaiseEvent AppPathsCreated(Me, New AppPathsCreatedEventArgs(False, failed))
				Else
					AddLogEntryIfEnabled("There was an error creating the AppData path.", Logging.Levels.Fatal, "Startup")
					_logging._hasStartupErrors = True
				End If
			End If
		End Sub
		Public Sub CreatePathsCustom()
			If Not _neverSaveAnything Then
				Dim failed As New Collection(Of String)
				Dim result As Boolean

				For Each path In _locations.Path.Custom
					' Unlike CreatePaths, every custom folder is attempted regardless of earlier
					' ones, and AppPathsCreated is raised only when some fail.
					If StringExtensions.CreateDirectory(path.Value, result) Then
						If Not result Then failed.Add(path.Value)
					Else
						AddLogEntryIfEnabled($"Error creating custom path {path.Key}: {path.Value}", Logging.Levels.Fatal, "Startup")
						_logging._hasStartupErrors = True
					End If
				Next
				If failed.Count > 0 Then RaiseEvent AppPathsCreated(Me, New AppPathsCreatedEventArgs(True, failed))
			End If
		End Sub
		Private Sub PerformPGO()
			If Not _neverSaveAnything Then
				' The checks run in order, so a disabled setting is reported before a nopgo
				' parameter or an empty path is considered.
				If Not Settings.Startup.EnablePGO Then
					AddLogEntryIfEnabled("PGO has been disabled via settings.", Logging.Levels.Debug, "Startup")
				ElseIf Parameters.Contains("nopgo") Then
					AddLogEntryIfEnabled("PGO has been disabled via a startup parameter.", Logging.Levels.Debug, "Startup")
				ElseIf Locations.Path.PGO.IsEmpty OrElse Locations.File.PGO.IsEmpty Then
					AddLogEntryIfEnabled("PGO path or profile is empty.", Logging.Levels.Warning, "Startup")
				Else
					Try
						' The profile file shares the filename prefix used by the settings files;
						' the root must be set before StartProfile records JIT activity there.
						Dim pgoFile As String = If(_settings.PrependFilenames.IsEmpty, Locations.File.PGO, $"{_settings.PrependFilenames}-{Locations.File.PGO}")
						ProfileOptimization.SetProfileRoot(Locations.Path.PGO)
						ProfileOptimization.StartProfile(pgoFile)
					Catch ex As Exception
						AddLogEntryIfEnabled($"Error during PGO profile initialisation: {ex.Message}", Logging.Levels.Debug, "Startup")
						_logging._hasStartupErrors = True
					End Try
				End If
			End If
		End Sub
		Private Sub PerformRestores()
			If Not _neverSaveAnything Then
				' A Restore.afb archive left in the Updates folder is unpacked over
				' ApplicationData at startup and deleted on success, so it is applied once.
				Dim archiveFilename As String = Path.Combine(Locations.Path.Updates, "Restore.afb")
				If VellaZa.Suite.FileSystem.IO.File.Exists(archiveFilename).Item1 Then
					AddLogEntryIfEnabled("A restoration file has been found; restoring.", Logging.Levels.Information, "Startup")

					Dim Archive As New VellaZa.Suite.FileSystem.IO.File.Archive(Locations.File.Archiver) With {.Archiver = VellaZa.Suite.FileSystem.IO.File.Archive.ArchiveTypes.SevenZip, .MultiThreaded = True}
					Archive.DecompressionDestination = Locations.Path.ApplicationData
					Archive.Filename = archiveFilename

					If Archive.Decompress Then
						AddLogEntryIfEnabled("Restoration file has been successfully restored.", Logging.Levels.Information, "Startup")
						If Not archiveFilename.DeleteFromDisk(False).Item1 Then AddLogEntryIfEnabled("Error deleting Updates\Restore.afb; until it is manually deleted, it will keep getting restored. Please delete it manually.", Logging.Levels.Fatal, "Startup")
					Else
						AddLogEntryIfEnabled("There was an error restoring the restoration file.", Logging.Levels.Fatal, "Startup")
						AddLogEntryIfEnabled($"  Error: {Archive.OutputStandardAsLine}", Logging.Levels.Fatal, "Startup")
					End If
				End If
			End If
		End Sub
		Private Sub PerformLocationCleanUp()
			If Not _neverSaveAnything Then
				' A nonzero count converts to True.
				If Locations.CleanUps.Count Then
					AddLogEntryIfEnabled($"Performing location cleanup on {Locations.CleanUps.Count.ToString("N0")} item(s).", Logging.Levels.Debug, "Startup")
					For Each cleanup In Locations.CleanUps
						' Directories are deleted only if they exist, file entries go straight to
						' the delete helper, and other entry types are passed over.
						If cleanup._type = VellaZa.Suite.Core.AppFramework.Settings.LocationsSettings.CleanUpEntry.CleanUpEntryTypes.Directory Then
							If cleanup._path.DirectoryExistsOnDisk().Item1 Then StringExtensions.DeleteDirectoryFromDisk(cleanup._path, False, False)
						ElseIf cleanup._type = VellaZa.Suite.Core.AppFramework.Settings.LocationsSettings.CleanUpEntry.CleanUpEntryTypes.File Then
							StringExtensions.DeleteFromDisk(cleanup._path, False)
						End If
					Next
				End If
			End If
		End Sub
		Friend Overloads Function AddLogEntryIfEnabled(ByVal text As String, Optional ByVal level As VellaZa.Suite.Core.AppFramework.Logging.Levels = Logging.Levels.Debug, Optional ByVal category As String = Nothing) As Logging.Entry
			' Returns Nothing while logging is off, so callers must not assume an entry comes
			' back.
			If Not Settings.Logging.EnableLogging Then
				Return Nothing
			Else
				Return Logging.Add(text, level, category)
			End If
		End Function
		Friend Overloads Function AddLogEntryIfEnabled() As Logging.Entry
			If Not Settings.Logging.EnableLogging Then
				Return Nothing
			Else
				Return Logging.Add("", Logging.Levels.Information, "")
			End If
		End Function
#End Region

#Region "Private Event Methods"
		''' <summary>
		''' RaiseEvent can only be used inside the declaring class, so these Protected Friend
		''' wrappers let the systray and other framework classes raise App's events.
		''' </summary>
		Protected Friend Sub RaiseEvent_MainForm_MinimisedToSystray(sender As Object, e As MainFormMinimisedToSystrayEventArgs)
			RaiseEvent MainForm_MinimisedToSystray(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_Click(sender As Object, e As EventArgs)
			RaiseEvent Systray_Click(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_DoubleClick(sender As Object, e As EventArgs)
			RaiseEvent Systray_DoubleClick(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_MouseClick(sender As Object, e As MouseEventArgs)
			RaiseEvent Systray_MouseClick(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_MouseDoubleClick(sender As Object, e As MouseEventArgs)
			RaiseEvent Systray_MouseDoubleClick(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_Mousedown(sender As Object, e As MouseEventArgs)
			RaiseEvent Systray_MouseDown(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_Mousemove(sender As Object, e As MouseEventArgs)
			RaiseEvent Systray_MouseMove(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_MouseUp(sender As Object, e As MouseEventArgs)
			RaiseEvent Systray_MouseUp(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_BalloonTipShown(sender As Object, e As EventArgs)
			RaiseEvent Systray_BalloonTipShown(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_BalloonTipClicked(sender As Object, e As EventArgs)
			RaiseEvent Systray_BalloonTipClicked(sender, e)
		End Sub
		Protected Friend Sub RaiseEvent_Systray_BalloonTipClosed(sender As Object, e As EventArgs)
			RaiseEvent Systray_BalloonTipClosed(sender, e)
		End Sub
#End Region

#Region "Event Methods"
		Private Function AppDomain_AssemblyResolve(ByVal sender As Object, ByVal e As System.ResolveEventArgs) As Reflection.Assembly
			' Satellite resource lookups are declined at once, as is every request when no probe
			' folders are registered; returning Nothing lets the runtime report the failure as
			' usual.
			If e.Name.Contains(".resources,") OrElse Locations.Path.AssemblyResolves.Count = 0 Then Return Nothing

			Dim libname As String = $"{If(e.Name.Contains(", "), e.Name.Substring(0, e.Name.IndexOf(","c)), e.Name)}.dll"
			' Folders are tried in order, and the first existing file that loads is returned; a
			' load error is logged and the next folder is tried.
			For Each path In Locations.Path.AssemblyResolves
				Dim libpath As String = IO.Path.Combine(path, libname)
				If libpath.ExistsOnDisk.Item1 Then
					Try
						Return Assembly.LoadFrom(libpath)
					Catch ex As Exception
						Logging.Add($"Error loaded resolved assembly {libpath}; error: {ex.Message}", Logging.Levels.Fatal, "App.AppDomain_AssemblyResolve")
					End Try
				End If
			Next

			Return Nothing
		End Function
		Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)

		End Sub
		''' <summary>
		''' The idle events pass the idle component as sender, whereas the network handlers below
		''' substitute this App.
		''' </summary>
		Private Sub systemIdleComponent_UserIdle(sender As Object, e As EventArgs) Handles userIdleComponent.UserIdle
			RaiseEvent UserIdle(sender, New UserIdleEventArgs)
		End Sub
		Private Sub systemIdleComponent_UserWakeUp(sender As Object, e As EventArgs) Handles userIdleComponent.UserWakeUp
			RaiseEvent UserWakeUp(sender, New UserWakeUpEventArgs)
		End Sub
		Private Sub Application_Exit(sender As Object, e As EventArgs)
			' Fires when Windows Forms ends the application; Exit also raises ApplicationExit
			' itself, so with events enabled, subscribers can receive it from both paths.
			RaiseEvent ApplicationExit(Me, New ApplicationExitEventArgs(_settings.System.RestartRequired, Environment.ExitCode))
		End Sub
		Private Sub Application_NetworkAddressChanged(sender As Object, e As EventArgs)
			RaiseEvent ApplicationNetworkAddressChanged(Me, e)
		End Sub
		Private Sub Application_NetworkAvailabilityChanged(sender As Object, e As EventArgs)
			RaiseEvent ApplicationNetworkAvailabilityChanged(Me, e)
		End Sub
		Private Sub tmrStartupTasks_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles tmrStartupTasks.Elapsed
			' Stopped first because a System.Timers.Timer repeats by default.
			tmrStartupTasks.Stop()
			Me.Updates.CheckOnSchedule(VellaZa.Suite.Core.AppFramework.Updates.UpdateChecker.CheckOptions.None)
		End Sub
#End Region

#Region "Public Classes"
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.UserIdleEventArgs")>
		Public Class UserIdleEventArgs
			Inherits EventArgs
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.UserWakeUpEventArgs")>
		Public Class UserWakeUpEventArgs
			Inherits EventArgs
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.AppPathsSetupEventArgs")>
		Public Class AppPathsSetupEventArgs
			Inherits EventArgs
			Private _portableModeChanged As Boolean
			Public Sub New(ByVal portableModeChanged As Boolean)
				MyBase.New()
				_portableModeChanged = portableModeChanged
			End Sub
			''' <summary>
			''' Returns if the portable mode was only just triggered (true) or state (false).
			''' </summary>
			''' <value></value>
			''' <returns></returns>
			''' <remarks></remarks>
			Public ReadOnly Property PortableModeChanged As Boolean
				Get
					Return _portableModeChanged
				End Get
			End Property
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.AppPathsCreatedEventArgs")>
		Public Class AppPathsCreatedEventArgs
			Inherits EventArgs
			Private _includesCustom As Boolean
			Private _paths As Collection(Of String)
			Public Sub New(ByVal includesCustom As Boolean, ByVal paths As Collection(Of String))
				MyBase.New()
				_includesCustom = includesCustom
				' A Nothing or empty list is replaced by a new empty one, so Paths and Contains
				' never see Nothing.
				If paths IsNot Nothing AndAlso paths.Count > 0 Then
					_paths = paths
				Else
					_paths = New Collection(Of String)
				End If
			End Sub
			Public Sub New()
				MyBase.New()
				_paths = New Collection(Of String)
			End Sub
			''' <summary>
			''' Returns if the paths include the custom paths (true) or only the standard ones (false).
			''' </summary>
			''' <value></value>
			''' <returns></returns>
			''' <remarks></remarks>
			Public ReadOnly Property IncludesCustom As Boolean
				Get
					Return _includesCustom
				End Get
			End Property
			Public ReadOnly Property Paths As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
				Get
					' Wraps the same list rather than copying it.
					Return New ObjectModel.ReadOnlyCollection(Of String)(_paths)
				End Get
			End Property
			''' <summary>
			''' An exact match with VB's = operator, so case handling follows the project's Option
			''' Compare setting.
			''' </summary>
			Public Function Contains(ByVal path As String) As Boolean
				For Each item In _paths
					If item = path Then Return True
				Next
				Return False
			End Function
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.MainFormMinimisedToSystrayEventArgs")>
		Public Class MainFormMinimisedToSystrayEventArgs
			Inherits EventArgs
			Private _isMinimised As Boolean
			Public Sub New(ByVal isMinimised As Boolean)
				MyBase.New()
				_isMinimised = isMinimised
			End Sub
			Public Sub New()
				MyBase.New()
			End Sub
			Public ReadOnly Property IsMinimised As Boolean
				Get
					Return _isMinimised
				End Get
			End Property
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.ApplicationExitingEventArgs")>
		Public Class ApplicationExitingEventArgs
			Inherits EventArgs
			Private _isRestarting As Boolean
			Public Sub New(ByVal isRestarting As Boolean)
				MyBase.New()
				_isRestarting = isRestarting
			End Sub
			Public Sub New()
				MyBase.New()
			End Sub
			Public ReadOnly Property IsRestarting As Boolean
				Get
					Return _isRestarting
				End Get
			End Property
		End Class
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.ApplicationExitEventArgs")>
		Public Class ApplicationExitEventArgs
			Inherits EventArgs
			Private _isRestarting As Boolean
			Private _exitCode As Integer
			Public Sub New(ByVal isRestarting As Boolean, ByVal exitCode As Integer)
				MyBase.New()
				_isRestarting = isRestarting
				_exitCode = exitCode
			End Sub
			Public Sub New()
				MyBase.New()
			End Sub
			Public ReadOnly Property IsRestarting As Boolean
				Get
					Return _isRestarting
				End Get
			End Property
			Public ReadOnly Property ExitCode As Integer
				Get
					Return _exitCode
				End Get
			End Property
		End Class
#End Region

#Region "Public Enums"
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.States")>
		Public Enum States
			''' <summary>
			''' The values are separate bits, but the code assigns one state at a time rather than
			''' combining them.
			''' </summary>
			Uninitialised = 0
			Ready = 1
			Running = 2
			AlreadyRunning = 4
			Expired = 8
			''' <summary>
			''' The application is starting with a delay (Parameters:Key="delay").
			''' </summary>
			UserDelay = 16
			''' <summary>
			''' The application's executable did not pass the public key token test.
			''' </summary>
			InvalidExecutable = 256
		End Enum
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.Serializers")>
		Public Enum Serializers
			''' <summary>
			''' Xml is 0 and Json is 1. The App default is Json.
			''' </summary>
			Xml
			Json
		End Enum
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.App.NullType")>
		Private Class NullType
		End Class
#End Region

#Region "IDisposable"
		Private disposedValue As Boolean
		''' <summary>
		''' Set by SetupEvents, so Dispose removes the static event handlers only when they were
		''' added.
		''' </summary>
		Private eventsEnabled As Boolean
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		Protected Overridable Sub Dispose(disposing As Boolean)
			' Only the disposing path releases resources; disposedValue is set either way, so a
			' second call does nothing.
			If Not Me.disposedValue Then
				If disposing Then
					If eventsEnabled Then
						RemoveHandler Application.ApplicationExit, AddressOf Application_Exit
						RemoveHandler NetworkChange.NetworkAddressChanged, AddressOf Application_NetworkAddressChanged
						RemoveHandler NetworkChange.NetworkAvailabilityChanged, AddressOf Application_NetworkAvailabilityChanged
						eventsEnabled = False
					End If
					If Parameters.DoesNotContain("noassemblyresolves") Then RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolve
					If userIdleComponent IsNot Nothing Then
						userIdleComponent.Enabled = False
						userIdleComponent.Dispose()
					End If
					' Disposing the mutex does not release it, since Exit does that; the startup
					' timer is only stopped here.
					Me.Systray.Dispose()
					If mutex IsNot Nothing Then mutex.Dispose()
					mutexFile?.Dispose()
					If tmrStartupTasks IsNot Nothing Then tmrStartupTasks.Stop()
				End If
			End If
			Me.disposedValue = True
		End Sub
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		Public Sub Dispose() Implements IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region

	End Class

End Namespace
