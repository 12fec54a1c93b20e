Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports Newtonsoft.Json

Namespace AppFramework
	''' <summary>
	''' JSON serialization is opt-in, so JSON output holds only members marked JsonProperty, which
	''' here is List alone. XmlIgnore keeps Parent out of XML output.
	''' </summary>
	<ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
	<JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
	Public NotInheritable Class AppPlugins

		''' <summary>
		''' This is the owning App. Every setting, path, logger and serializer choice below is
		''' reached through it, so an instance built with the parameterless constructor needs it
		''' assigned before Save, Initialize or ScanPlugins runs.
		''' </summary>
		Protected Friend _parent As App

		Public Sub New(ByVal app As App)
			_parent = app
		End Sub

		''' <summary>
		''' This is the constructor the XML and JSON loaders use. Load returns such an object with
		''' _parent still unset.
		''' </summary>
		Public Sub New()
		End Sub

		<Xml.Serialization.XmlIgnore>
		Friend ReadOnly Property Parent() As App
			Get
				Return _parent
			End Get
		End Property

		Private _Signature As String = ""
		<ComponentModel.Category("Behavior")>
		<ComponentModel.DefaultValue("")>
		<ComponentModel.Description("")>
		<ComponentModel.Browsable(True)>
		Public Property Signature As String
			Get
				Return _Signature
			End Get
			Set(ByVal value As String)
				_Signature = value
			End Set
		End Property

		''' <summary>
		''' ScanPlugins clears and rebuilds this list from disk. Callers outside the assembly reach
		''' it only through the read-only List.
		''' </summary>
		Protected Friend _list As New List(Of Plugins.Plugin)
		<ComponentModel.Category("Behavior")>
		<ComponentModel.Description("")>
		<ComponentModel.Browsable(True)>
		<JsonProperty>
		Public ReadOnly Property List() As ObjectModel.ReadOnlyCollection(Of Plugins.Plugin)
			Get
				' Each read wraps _list in a new read-only view rather than a copy. Callers cannot
				' add or remove items, but they see later rescans through the same view.
				Return New ObjectModel.ReadOnlyCollection(Of Plugins.Plugin)(_list)
			End Get
		End Property
		<ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
		<ComponentModel.Browsable(False)>
		Public Function ShouldSerializeList() As Boolean
			' This follows the ShouldSerialize naming pattern that serializers honour, so an empty
			' plugin list is left out of the saved file.
			Return List.IsNotEmpty
		End Function

		''' <summary>
		''' This returns Nothing when plugins are disabled, so callers must allow for a missing
		''' result. Otherwise the file is read with the format matching app.Serializer, and any
		''' other serializer value throws.
		''' </summary>
		Friend Shared Function Load(ByVal app As App, ByVal fileName As String) As AppPlugins
			If app._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.Disabled Then Return Nothing
			If app.Serializer = App.Serializers.Xml Then
				Return FileSystem.IO.File.Xml.Load(Of AppPlugins)(fileName)
			ElseIf app.Serializer = App.Serializers.Json Then
				Return FileSystem.IO.File.Serializer.LoadJson(Of AppPlugins)(fileName, FileSystem.IO.File.Serializer.SerializerOptions.None)
			Else
				Throw New ArgumentOutOfRangeException("Serializer", String.Format("The serializer parameter is not of a supported type: {0}", app.Serializer.ToString))
			End If
		End Function

		Friend Sub Save()
			If _parent.NeverSaveAnything Then Exit Sub
			' The empty check runs before the disabled check, so an empty list deletes the plugins
			' file even when plugins are disabled. A disabled app with a non-empty list leaves the
			' existing file untouched.
			If List.Count = 0 Then
				_parent.Locations.File.Plugins.DeleteFromDisk(False)
				Exit Sub
			End If
			If _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.Disabled Then Exit Sub

			If _parent.Serializer = App.Serializers.Xml Then
				FileSystem.IO.File.Xml.Save(Me, _parent.Locations.File.Plugins)
				Exit Sub
			ElseIf _parent.Serializer = App.Serializers.Json Then
				FileSystem.IO.File.Serializer.SaveJson(Me, _parent.Locations.File.Plugins, FileSystem.IO.File.Serializer.SerializerOptions.Indented)
				Exit Sub
			Else
				Throw New ArgumentOutOfRangeException("Serializer", String.Format("The serializer parameter is not of a supported type: {0}", Parent.Serializer.ToString))
			End If

		End Sub

		''' <summary>
		''' This passes the plugin its own settings object and the parent's plugin host. ScanPlugins
		''' sets plugin.IPlugin only in the instantiate modes, so it must be set before this call.
		''' </summary>
		Public Function Initialize(ByVal plugin As Plugins.Plugin) As Plugins.PluginInitializationResults
			Return plugin.IPlugin.Initialize(_parent, _parent.PluginHost, plugin, plugin._settings, Nothing)
		End Function

		''' <summary>
		''' Guids are compared exactly and case-sensitively, unlike in GetPluginByGuid. A plugin
		''' already at OK is never run again, so repeated calls retry only failures. With no
		''' arguments, every listed plugin qualifies.
		''' </summary>
		Public Sub Initialize(ByVal ParamArray ignoreGuids As String())
			Dim cont As Boolean
			For Each plug As Plugins.Plugin In _list
				cont = False
				For Each s As String In ignoreGuids
					If s = plug.Guid Then
						cont = True
						Exit For
					End If
				Next
				If cont Then Continue For
				If plug.InitializationResult <> Plugins.PluginInitializationResults.OK Then
					plug._initializationResult = Initialize(plug)
					_parent.Logging.Add(String.Format("{0} initialised {1}.", plug.Name, plug._initializationResult.ToString), Logging.Levels.Verbose, "Plugins")
				End If
			Next
		End Sub

		''' <summary>
		''' This is the inverse filter of the overload above: only plugins whose Guid is listed are
		''' considered. It uses the same exact comparison and the same skip of plugins already at
		''' OK. Passing no Guids initializes nothing.
		''' </summary>
		Public Sub InitializeByGuid(ByVal ParamArray guids As String())
			Dim found As Boolean
			For Each plug As Plugins.Plugin In _list
				found = False
				For Each s As String In guids
					If s = plug.Guid Then
						found = True
						Exit For
					End If
				Next
				If Not found Then Continue For
				If plug.InitializationResult <> Plugins.PluginInitializationResults.OK Then
					plug._initializationResult = Initialize(plug)
					_parent.Logging.Add(String.Format("{0} initialised {1}.", plug.Name, plug._initializationResult.ToString), Logging.Levels.Verbose, "Plugins")
				End If
			Next
		End Sub

		Public Function GetPluginByIPlugin(ByVal iplugin As Plugins.IPlugin) As Plugins.Plugin
			For Each plug As Plugins.Plugin In _list
				' The match is by reference identity, so only the exact instance created during
				' the scan finds its entry.
				If plug.IPlugin Is iplugin Then Return plug
			Next
			Return Nothing
		End Function

		Friend Sub ScanPlugins()
			' Clearing first means a disabled or aborted scan leaves an empty list rather than
			' stale entries from an earlier scan.
			_list.Clear()
			If _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.Disabled Then Exit Sub
			If Not _parent.Locations.Path.Plugins.DirectoryExistsOnDisk.Item1 Then
				_parent.Logging.Add(String.Format("Plugin support is set to {0} but the Plugins directory does not exist.", _parent._settings.Application.EnablePlugins.ToString), Logging.Levels.Verbose, "Plugins")
				_parent.Logging._hasStartupErrors = True
				Exit Sub
			End If
			Dim flist As FileSystem.IO.Directory.FileItems
			Try
				' File names must start with one of four prefixes and end in .dll. For example,
				' "Plugin.Reports.dll" and "Pack.A.B.dll" match but "Reports.dll" does not.
				' Subdirectories are searched as well.
				flist = FileSystem.IO.Directory.GetFiles(_parent.Locations.Path.Plugins, New FileSystem.IO.Directory.SearchOptions("^(Pack|Plugin|Method|Modifier)\..+\.dll$", IO.SearchOption.AllDirectories))
			Catch ex As Exception
				_parent.Logging.Add(String.Format("Error scanning Plugins directory: {0}", ex.Message), Logging.Levels.Warning, "Plugins")
				_parent.Logging._hasStartupErrors = True
				Exit Sub
			End Try
			If flist.Items.Count = 0 Then
				_parent.Logging.Add(String.Format("Plugins directory exists but is empty. Plugin support is set to {0}.", _parent._settings.Application.EnablePlugins.ToString), Logging.Levels.Verbose, "Plugins")
				_parent.Logging._hasStartupErrors = True
				Exit Sub
			End If
			Dim assemblies As New List(Of Reflection.Assembly)
			For Each file As FileSystem.IO.Directory.FileItems.FileItem In flist.Items
				' Files such as "Plugin.X.XmlSerializers.dll" also fit the pattern, so they are
				' excluded by name before loading.
				If file.FileName.Contains("XmlSerializers.dll") Then Continue For
				Try
					' A file that fails to load is logged and skipped, and the remaining files
					' still load.
					assemblies.Add(Reflection.Assembly.LoadFile(file.PathAndFilename))
				Catch ex As Exception
					_parent.Logging.Add(String.Format("Error loading plugin ({0}): {1}", file.FileName, ex.Message), Logging.Levels.Fatal, "Plugins")
					_parent.Logging._hasStartupErrors = True
				End Try
			Next
			If assemblies.Count = 0 Then Exit Sub
			Dim types As New List(Of Type)
			For Each asm In assemblies
				Try
					' When GetTypes throws, that assembly contributes no types at all. Only its
					' first loader exception is logged.
					types.AddRange(asm.GetTypes())
				Catch ex As Reflection.ReflectionTypeLoadException
					If ex.LoaderExceptions.Length > 0 Then
						_parent.Logging.Add(String.Format("Error getting types from assembly ({0}): {1}", IO.Path.GetFileName(asm.Location), ex.LoaderExceptions(0).Message), Logging.Levels.Fatal, "Plugins")
					Else
						_parent.Logging.Add(String.Format("Error getting types from assembly ({0}). LoaderExceptions is empty, so no further information is available.", IO.Path.GetFileName(asm.Location)), Logging.Levels.Fatal, "Plugins")
					End If
					_parent.Logging._hasStartupErrors = True
				Catch ex As Exception
					_parent.Logging.Add(String.Format("Error getting types from assembly ({0}). General error: {1}", IO.Path.GetFileName(asm.Location), ex.Message), Logging.Levels.Fatal, "Plugins")
				End Try
			Next
			Dim lpi As Integer = 0
			Dim log As String = "Found plugins: "
			For Each PlugType As Type In types
				Dim interfaces As New List(Of Type)(PlugType.GetInterfaces())
				' GetInterfaces also returns interfaces inherited from base types, so a subclass
				' of a plugin class qualifies here too.
				If interfaces.Count = 0 OrElse Not interfaces.Contains(GetType(Plugins.IPlugin)) Then Continue For
				' Passing True lets an attribute declared on a base class count. Only the first
				' attribute found is used below.
				Dim attributes() = PlugType.GetCustomAttributes(GetType(Plugins.PluginAttribute), True)
				If attributes Is Nothing OrElse attributes.Length = 0 Then
					_parent.AddLogEntryIfEnabled("Compatible plugin found, but PluginAttribute was missing.", Logging.Levels.Warning, "Plugin")
					_parent.Logging._hasStartupErrors = True
					Continue For
				End If

				' The name is logged before instantiation, so a plugin that later fails to
				' instantiate still appears. A DLL holding two plugin types appears twice.
				log &= IO.Path.GetFileName(PlugType.Module.FullyQualifiedName) & ", "
				Dim attrib As Plugins.PluginAttribute = CType(attributes(0), Plugins.PluginAttribute)
				Dim p As New Plugins.Plugin(attrib, PlugType.Module.FullyQualifiedName)

				' The lookup ignores case. A duplicate aborts the whole scan with an exception.
				' Plugins added so far stay in _list, and the remaining types are never examined.
				Dim existing As Plugins.Plugin = GetPluginByGuid(p.Guid)
				If existing IsNot Nothing Then
					_parent.Logging._hasStartupErrors = True
					_parent.Logging.Add(String.Format("The {0} plugin uses a Guid that is already being used by the {1} plugin. Guid is: {2}", p.Name, existing.Name, p.Guid), Logging.Levels.Warning, "Plugins")
					Throw New ArgumentException(String.Format("The {0} plugin uses a Guid that is already being used by the {1} plugin. Guid is: {2}", p.Name, existing.Name, p.Guid), "Guid")
				End If

				' This counter exists only so the summary log can read "-none-" when nothing
				' qualified.
				lpi += 1
				p._category = attrib.Category
				p._settingsType = attrib.SettingsType

				' Only these three modes create an instance. Other enabled modes list the plugin
				' with metadata only and its IPlugin left as Nothing.
				If _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.ScanInstantiate OrElse _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.ScanInstantiateInitialize OrElse _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.ScanInstantiateInitializeNoSettings Then
					Try
						p._iplugin = CType(Activator.CreateInstance(PlugType), Plugins.IPlugin)
					Catch ex As Exception
						_parent.Logging.Add(String.Format("Error instantiating plugin {0} ({1}): {2}", p.Name, IO.Path.GetFileName(p.Path), ex.Message), Logging.Levels.Fatal, "Plugins")
						_parent.Logging._hasStartupErrors = True
					End Try

					' A type that fails to instantiate is dropped from the list entirely. In
					' contrast, the metadata-only modes list plugins without an instance.
					If p._iplugin Is Nothing Then Continue For
					If p._settingsType IsNot Nothing Then
						' In the NoSettings mode no file is read and no file name is assigned
						' here. The plugin still gets default settings below.
						If _parent._settings.Application.EnablePlugins <> Settings.ApplicationSettings.PluginModes.ScanInstantiateInitializeNoSettings Then
							' The settings file is named after the Guid. For example, Guid "AB-12"
							' gives "AB-12.xml" in the PluginSettings folder.
							p._settingsFilename = IO.Path.Combine(_parent.Locations.Path.PluginSettings, p.Guid) & ".xml"

							Try
								p._settings = FileSystem.IO.File.Serializer.LoadJson(p._settingsFilename, p._settingsType, FileSystem.IO.File.Serializer.SerializerOptions.None)
							Catch ex As IO.FileNotFoundException
								_parent.Logging._hasStartupErrors = True
							Catch ex As Exception
							End Try
							' LoadJson answers Nothing for a file it cannot read; that file is then left as it is.
							If p._settings Is Nothing AndAlso IO.File.Exists(p._settingsFilename) Then
								_parent.Logging.Add(String.Format("Error loading settings for plugin {0} ({1}).", p.Name, IO.Path.GetFileName(p._settingsFilename)), Logging.Levels.Warning, "Plugins")
								_parent.Logging._hasStartupErrors = True
								p._settingsFilename = ""
							End If
						End If

						'Force default settings if necessary.
						If p._settings Is Nothing Then
							' This creates a new instance of the settings type, so every
							' instantiated plugin that declares a SettingsType ends up with
							' non-null settings.
							p._settings = Activator.CreateInstance(p._settingsType)
						End If
					End If

					' Only this mode initializes during the scan. The other instantiate modes
					' leave initialization to the public Initialize overloads.
					If _parent._settings.Application.EnablePlugins = Settings.ApplicationSettings.PluginModes.ScanInstantiateInitialize Then
						p._initializationResult = Initialize(p)
					End If
				End If

				_list.Add(p)
			Next
			If lpi = 0 Then log &= "-none-"
			' The trailing separator appended after the last name is removed before the summary is
			' logged.
			_parent.AddLogEntryIfEnabled(log.TrimEnd(", "), Logging.Levels.Debug, "Plugins")
		End Sub

		Friend Function GetPluginByGuid(ByVal guid As String) As Plugins.Plugin
			' The comparison uses upper-invariant forms, so "ab-12" finds a plugin whose Guid is
			' "AB-12". The argument must not be Nothing, because ToUpperInvariant is called on it.
			guid = guid.ToUpperInvariant
			For Each plug As Plugins.Plugin In _parent.Plugins._list
				If plug.Guid.ToUpperInvariant = guid Then Return plug
			Next
			Return Nothing
		End Function

		Friend Sub UpdatePlugins()
			' Updates run only when saving is allowed and an archiver location is set, since
			' packages are unpacked with it.
			If _parent.NeverSaveAnything OrElse _parent.Locations.File._archiver.IsEmpty Then Exit Sub
			Dim l As FileSystem.IO.Directory.FileItems = FileSystem.IO.Directory.GetFilesFast(_parent.Locations.Path._updates, String.Format("*.{0}", "afu"), 0L, 1L, -1L)
			If l.LastError <> FileSystem.IO.Directory.FileItems.Errors.None Then
				_parent.AddLogEntryIfEnabled(String.Format("Error checking for updates within the Updates path: {0}", l.LastError.ToString), Logging.Levels.Warning, "Plugins")
				Exit Sub
			End If
			If l.Items.Count = 0 Then Exit Sub
			_parent.AddLogEntryIfEnabled()
			_parent.AddLogEntryIfEnabled(String.Format("Found {0} update(s).", l.Items.Count.ToString), Logging.Levels.Information, "Plugins")
			' The temp folder must exist before any package is unpacked. If it cannot be created,
			' every pending package is left for a later run.
			If Not FileSystem.IO.Directory.Create(Parent.Locations.Path.UpdatesTemp) Then Exit Sub
			For Each f As FileSystem.IO.Directory.FileItems.FileItem In l.Items
				' Only packages that installed successfully are deleted, so a failed package stays
				' in the Updates path and is retried next time.
				If UpdatePlugin(f) Then FileSystem.IO.File.Delete(f.PathAndFilename)
			Next
			FileSystem.IO.Directory.Delete(Parent.Locations.Path.UpdatesTemp)
			_parent.AddLogEntryIfEnabled()
		End Sub

		''' <summary>
		''' The package is unpacked into UpdatesTemp, where InstallPlugin expects to find it. The
		''' result is True only when both decompression and installation succeed.
		''' </summary>
		Friend Function UpdatePlugin(ByVal item As FileSystem.IO.Directory.FileItems.FileItem) As Boolean
			Dim archive As New FileSystem.IO.File.Archive(_parent.Locations.File.Archiver) With {
				.Filename = item.PathAndFilename,
				.DecompressionDestination = _parent.Locations.Path.UpdatesTemp
			}
			_parent.AddLogEntryIfEnabled(String.Format("Installing plugin {0} ...", IO.Path.Combine(item.FileName)), Logging.Levels.Information, "Plugins")
			Dim b As Boolean = archive.Decompress()
			If b Then
				b = InstallPlugin()
			End If
			If b Then
				_parent.AddLogEntryIfEnabled("    Plugin installation was successful.", Logging.Levels.Information, "Plugins")
			Else
				_parent.AddLogEntryIfEnabled("    Error installing plugin.", Logging.Levels.Warning, "Plugins")
				b = False
			End If
			' The temp folder is emptied whatever the outcome, so the next package starts from an
			' empty folder.
			FileSystem.IO.Directory.DeleteFiles(_parent.Locations.Path.UpdatesTemp)
			Return b
		End Function

		''' <summary>
		''' Plugins are notified in list order, and entries without an instance are skipped. There
		''' is no exception handling, so a throwing plugin stops notification of the rest.
		''' </summary>
		Friend Sub NotifyOfShutdown()
			For Each plug In _list
				If plug.IPlugin IsNot Nothing Then plug.IPlugin.ShuttingDown(_parent, EventArgs.Empty)
			Next
		End Sub

		Friend Sub SavePluginsSettings()
			' Each plugin is saved by SavePluginSettings, which applies its own skip rules per
			' plugin.
			If _parent.NeverSaveAnything Then Exit Sub
			For Each p As Plugins.Plugin In _list
				SavePluginSettings(p)
			Next
		End Sub

		Friend Sub SavePluginSettings(ByVal p As Plugins.Plugin)
			' Plugins without settings or without a file name are skipped. This includes those
			' whose unreadable settings file was left alone during the scan.
			If _parent.NeverSaveAnything OrElse p._settings Is Nothing OrElse p.SettingsFilename.IsEmpty Then Exit Sub
			Try
				' Only FileNotFoundException is caught here, so other write errors reach the
				' caller.
				FileSystem.IO.File.Serializer.SaveJson(p._settings, p._settingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None)
			Catch ex As IO.FileNotFoundException
			End Try
		End Sub

		''' <summary>
		''' The manifest is read from the unpacked package. Version, writability and checksum checks
		''' all run before any file is placed, so a failure there changes no destination files.
		''' </summary>
		Friend Function InstallPlugin() As Boolean
			If _parent.NeverSaveAnything Then Return False
			Dim dbFile As String = IO.Path.Combine(_parent.Locations.Path.UpdatesTemp, "!AFDB.JSO")
			If Not FileSystem.IO.File.Exists(dbFile).Item1 Then Return False
			Dim db As Updates.Database = Updates.Database.Load(dbFile)
			' A manifest without a minimum version skips this check.
			If db.AppMinimumVersion IsNot Nothing AndAlso Reflection.Assembly.GetEntryAssembly.GetName.Version < db.AppMinimumVersion Then
				_parent.AddLogEntryIfEnabled(String.Format("The '{0}' update requires at least v{1} of {2}.", db.Name, db.AppMinimumVersion.ToString, Parent.Settings.Application.Name), Logging.Levels.Warning, "Plugin")
				Return False
			End If
			If Not ArePathsWriteable(db) Then
				_parent.AddLogEntryIfEnabled("Plugin installation has been aborted.", Logging.Levels.Fatal, "Plugin")
				Return False
			End If
			If Not AreChecksumsOk(db) Then Return False
			Dim success As Boolean = True
			Dim destination As String
			For Each uf As Updates.File In db.Files
				If Not uf.Enabled OrElse uf.Name.IsEmpty OrElse uf.Destination.IsEmpty Then Continue For
				' One entry may name several targets separated by "|". Each target is expanded
				' separately.
				Dim dests As String() = uf.Destination.Split("|"c)
				For i As Integer = 0 To dests.Length - 1
					destination = InjectDestCodes(dests(i))
					If Not uf.Extract Then
						' When RequiresPrevious is set, the file only replaces an existing one and
						' is never newly created.
						If Not uf.RequiresPrevious OrElse FileSystem.IO.File.Exists(destination).Item1 Then
							' All targets except the last are copies, and the last one moves the
							' file. With three targets, indices 0 and 1 copy and index 2 moves, so
							' the source stays available until the final target.
							If Not CopyOrMove(IO.Path.Combine(_parent.Locations.Path.UpdatesTemp, uf.Name), destination, i < dests.Length - 1) Then
								_parent.AddLogEntryIfEnabled(String.Format("Error moving '{0}' to {1}.", uf.Name, destination), Logging.Levels.Fatal, "Plugin")
								success = False
							End If
						End If
					Else
						' Archive entries are decompressed into the destination's folder. The
						' file-name part of the destination is not used for them.
						Dim archive As New FileSystem.IO.File.Archive(Parent.Locations.File.Archiver) With {
							.Filename = IO.Path.Combine(_parent.Locations.Path.UpdatesTemp, uf.Name),
							.DecompressionDestination = IO.Path.GetDirectoryName(destination)
						}
						If Not archive.Decompress() Then
							_parent.AddLogEntryIfEnabled(String.Format("Error decompressing '{0}': {1}", uf.Name, archive.OutputStandard), Logging.Levels.Fatal, "Plugin")
							' A failure is recorded but the loop continues, so later files are
							' still placed.
							success = False
						End If
					End If
				Next
			Next
			' The manifest is removed only after a fully successful run.
			If success Then FileSystem.IO.File.Delete(dbFile)
			Return success
		End Function

		Private Shared Function CopyOrMove(ByVal source As String, ByVal target As String, ByVal copy As Boolean) As Boolean
			' Moves go through the framework helper, which supplies the result directly. Copies
			' overwrite an existing target and turn any exception into False.
			If Not copy Then Return FileSystem.IO.File.Move(source, target)
			Try
				IO.File.Copy(source, target, True)
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function

		''' <summary>
		''' Every enabled file is hashed before the verdict is given, so the log lists each mismatch
		''' rather than only the first. Entries without FileCrc are not checked. The string
		''' comparison is exact, so the expected hash must match the casing Sha256Hash produces.
		''' </summary>
		Private Function AreChecksumsOk(ByVal db As Updates.Database) As Boolean
			If _parent.NeverSaveAnything Then Return False
			Dim errors As Integer
			For Each uf As Updates.File In db.Files
				If Not uf.Enabled OrElse uf.FileCrc.IsEmpty Then Continue For
				Dim crc As String = Cryptography.Hashing.Sha256Hash(IO.Path.Combine(_parent.Locations.Path.UpdatesTemp, uf.Name))
				If uf.FileCrc <> crc Then
					_parent.AddLogEntryIfEnabled(String.Format("Update item '{0}' failed checksum. Expected: {1}, but instead got {2}.", uf.Name, uf.FileCrc, crc), Logging.Levels.Warning, "Plugin")
					errors += 1
				End If
			Next
			If errors > 0 Then _parent.AddLogEntryIfEnabled(String.Format("{0} update item(s) appear to be corrupt. Installation of the {1} update has been aborted.", errors.ToString, db.Name), Logging.Levels.Fatal, "Plugin")
			Return errors = 0
		End Function

		''' <summary>
		''' Each destination folder is created before it is checked for writability. The first
		''' unwritable folder stops the check, though folders created earlier remain.
		''' </summary>
		Private Function ArePathsWriteable(ByVal db As Updates.Database) As Boolean
			If _parent.NeverSaveAnything Then Return False
			For Each uf As Updates.File In db.Files
				If Not uf.Enabled OrElse uf.Destination.IsEmpty Then Continue For
				For Each dest As String In uf.Destination.Split("|"c)
					Dim path As String = IO.Path.GetDirectoryName(InjectDestCodes(dest))
					FileSystem.IO.Directory.Create(path)
					If Not path.DirectoryIsWritable(_parent.Settings.Application.Name) Then
						Parent.AddLogEntryIfEnabled(String.Format("Error during plugin installation. The '{0}' path wasn't writeable.", path), Logging.Levels.Fatal, "Plugin")
						Return False
					End If
				Next
			Next
			Return True
		End Function

		''' <summary>
		''' Only known tokens are replaced, and anything else, such as "%PATH_FOO%", stays literal.
		''' The Contains checks just skip whole groups when no token of that kind appears. For
		''' example, "%PATH_PLUGINS%\X\a.dll" becomes the plugins path followed by "\X\a.dll".
		''' </summary>
		Private Function InjectDestCodes(ByVal dest As String) As String
			If dest.Contains("%PATH_") Then
				'PATH_xxxx
				dest = dest.Replace("%PATH_APP%", _parent.Locations.Path.Application)
				dest = dest.Replace("%PATH_APPDATA%", _parent.Locations.Path.ApplicationData)
				dest = dest.Replace("%PATH_LOGS%", _parent.Locations.Path.Logs)
				dest = dest.Replace("%PATH_UPDATES%", _parent.Locations.Path.Updates)
				dest = dest.Replace("%PATH_PLUGINS%", _parent.Locations.Path.Plugins)
				dest = dest.Replace("%PATH_THEMES%", _parent.Locations.Path.Themes)
				dest = dest.Replace("%PATH_TOOLS%", _parent.Locations.Path.Tools)
				dest = dest.Replace("%PATH_PGO%", _parent.Locations.Path.PGO)
			End If
			If dest.Contains("%FILE_") Then
				'FILE_xxxx
				dest = dest.Replace("%FILE_APP%", _parent.Locations.File.Application)
				dest = dest.Replace("%FILE_ARCHIVER%", _parent.Locations.File.Archiver)
				dest = dest.Replace("%FILE_PLUGINS%", _parent.Locations.File.Plugins)
				dest = dest.Replace("%FILE_SETTINGS%", _parent.Locations.File.Settings)
				dest = dest.Replace("%FILE_SYSTEM%", _parent.Locations.File.System)
			End If
			If dest.Contains("%WIN_") Then
				'WIN_xxxx
				dest = dest.Replace("%WIN_SYSTEM%", Environment.GetFolderPath(Environment.SpecialFolder.System))
				dest = dest.Replace("%WIN_STARTUP%", Environment.GetFolderPath(Environment.SpecialFolder.Startup))
				dest = dest.Replace("%WIN_WINDOWS%", Environment.GetFolderPath(Environment.SpecialFolder.Windows))
				dest = dest.Replace("%WIN_APPDATA%", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
				dest = dest.Replace("%WIN_DESKTOP%", Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
				dest = dest.Replace("%WIN_MYDOCS%", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
				dest = dest.Replace("%WIN_MYVIDEOS%", Environment.GetFolderPath(Environment.SpecialFolder.MyVideos))
				dest = dest.Replace("%WIN_PROGRAMFILES%", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
				dest = dest.Replace("%WIN_STARTMENU%", Environment.GetFolderPath(Environment.SpecialFolder.StartMenu))
				dest = dest.Replace("%WIN_USERPROFILE%", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile))
			End If
			Return dest
		End Function

	End Class

End Namespace
