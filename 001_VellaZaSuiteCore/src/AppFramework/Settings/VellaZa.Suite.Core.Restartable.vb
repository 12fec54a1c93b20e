#Region " Option Statements "
Option Explicit On
Option Infer Off
#End Region

Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace AppFramework.Settings

#Region " LocationsSettings "

    ''' <summary>
    ''' Class of static and dynamic locations.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObjectAttribute(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class LocationsSettings

#Region " Constructors "

        ''' <summary>
        ''' All three child settings objects share this same App instance. They are created here
        ''' once and never replaced, since the backing fields are private and only assigned in this
        ''' constructor.
        ''' </summary>
        Sub New(ByVal app As App)
            _parent = app
            _Web = New LocationsWebSettings(_parent)
            _Path = New LocationsPathSettings(_parent)
            _File = New LocationsFileSettings(_parent)
            _CleanUps = New Collections.ObjectModel.Collection(Of CleanUpEntry)
        End Sub

#End Region

#Region " Variables "

        ''' <summary>
        ''' The back-reference to App is kept out of XML serialization. Under JSON OptIn, only
        ''' members explicitly marked for JSON are written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Friend _parent As App

        Private _Web As LocationsWebSettings

        Private _Path As LocationsPathSettings

        Private _File As LocationsFileSettings

        Private _CleanUps As Collections.ObjectModel.Collection(Of CleanUpEntry)

#End Region

#Region " Properties "

        <System.Xml.Serialization.XmlIgnore()>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Gets the web location settings.
        ''' </summary>
        ''' <value>
        ''' The web location settings.
        ''' </value>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Web As LocationsWebSettings
            Get
                Return _Web
            End Get
        End Property

        ''' <summary>
        ''' Gets the path location settings.
        ''' </summary>
        ''' <value>
        ''' The path location settings.
        ''' </value>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Path As LocationsPathSettings
            Get
                Return _Path
            End Get
        End Property

        ''' <summary>
        ''' Gets the file location settings.
        ''' </summary>
        ''' <value>
        ''' The file location settings.
        ''' </value>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property File As LocationsFileSettings
            Get
                Return _File
            End Get
        End Property

        ''' <summary>
        ''' The live collection is returned, so callers can add or remove entries directly,
        ''' bypassing the duplicate handling in AddCleanUpEntry.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property CleanUps As Collections.ObjectModel.Collection(Of CleanUpEntry)
            Get
                Return _CleanUps
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets a value that controls whether [SaveLocationsInRegistry].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [SaveLocationsInRegistry]; otherwise, <c>false</c>.
        ''' </value>
        ''' <remarks>
        ''' Occasionally, a 3rd party software may need to determine the location(s) of this application.  The method used by convention is
        ''' to store the location(s) under HKEY_CURRENT_USER\Software\[ApplicationName]\[Module]\Locations.[LocationType], where:
        ''' <list type="bullet">
        ''' <item>[ApplicationName] is the current applications name, and</item>
        ''' <item>[Module] may be 'AppFramework' or other module description.</item>
        ''' </list>
        ''' </remarks>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property SaveLocationsInRegistry() As Boolean
            Get
                Return _SaveLocationsInRegistry
            End Get
            Set(ByVal value As Boolean)
                _SaveLocationsInRegistry = value
            End Set
        End Property
        ''' <summary>
        ''' The field starts as False, which matches the DefaultValue attribute above, so registry
        ''' writing is off unless enabled.
        ''' </summary>
        Private _SaveLocationsInRegistry As Boolean

#End Region

#Region " Methods "

        ''' <summary>
        ''' Creates the location registry keys.
        ''' </summary>
        ''' <remarks></remarks>
        Public Function CreateLocationRegistryKeys(Optional ByVal forceUpdate As Boolean = False) As Boolean

            ' Both guards return False before any logging or registry access. A disabled registry
            ' option therefore reads the same as a failure.
            If _parent._neverSaveAnything Then Return False
            If Not _SaveLocationsInRegistry Then Return False

            _parent.AddLogEntryIfEnabled("Adding locational keys to registry.",
                                         Logging.Levels.Debug, Nothing)

            Dim rkTarget As Microsoft.Win32.RegistryKey

            ' Without forceUpdate, the mere presence of SOFTWARE\[Name] counts as done and True is
            ' returned. The AppFramework and Locations subkeys and their values are not checked or
            ' refreshed in that case.
            If Not forceUpdate Then

                ' Is there already a SOFTWARE\[App.Name] registry key?
                ' Make sure we can handle this...
                Try
                    ' OpenSubKey opens the key read-only. It is used only to test whether the key
                    ' exists, never to write.
                    rkTarget = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(
                        String.Format("SOFTWARE\{0}",
                        Me._parent._settings.Application.Name))
                    If rkTarget IsNot Nothing Then

                        ' The key exists. Close the target key.
                        rkTarget.Close()
                        Return True

                    End If
                Catch ex As Exception
                    Me._parent.AddLogEntryIfEnabled("Error accessing registry.",
                                                    Logging.Levels.Debug, Nothing)
                    ' If the registry cannot even be read, no attempt is made to create the keys.
                    Return False
                End Try

            Else

                ' Forced updates skip the existence test and rewrite every value below, including
                ' the version.
                Me._parent.AddLogEntryIfEnabled("  Any existing keys will be updated.",
                                                Logging.Levels.Debug, Nothing)

            End If

            ' The key could not be found (or an update is forced), so create it.
            ' The method CreateSubKey, on an open (read/write) registry key object,
            ' will create (or open) the specified key for READ/WRITE access.
            Try
                ' As above, ensure that registry access works.
                rkTarget = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
                    String.Format("SOFTWARE\{0}", Me._parent._settings.Application.Name))
                Me._parent.AddLogEntryIfEnabled(
                    String.Format("  Added SOFTWARE\{0}.",
                                  Me._parent._settings.Application.Name),
                    Logging.Levels.Debug, Nothing)

                ' Once we know that the [App.Name] key is available, setup the Framework key.
                Dim rkParent As Microsoft.Win32.RegistryKey = rkTarget
                rkTarget = rkTarget.CreateSubKey("AppFramework")
                rkParent.Close()
                ' The version recorded is that of the assembly holding this code, which need not
                ' be the entry application's version.
                rkTarget.SetValue("Version", System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.ToString)
                Me._parent.AddLogEntryIfEnabled(
                    String.Format("  Added {0}\AppFramework.",
                                  Me._parent._settings.Application.Name),
                    Logging.Levels.Debug, Nothing)

                ' Once we know we have the Framework key, setup the Locations key.
                rkParent = rkTarget
                rkTarget = rkTarget.CreateSubKey("Locations")
                rkParent.Close()
                Me._parent.AddLogEntryIfEnabled(
                    String.Format("  Added {0}\AppFramework\Locations.",
                                  Me._parent._settings.Application.Name),
                    Logging.Levels.Debug, Nothing)

                ' Setup the AppData key.
                rkTarget.SetValue("App", Me._parent._locations.Path.Application,
                Microsoft.Win32.RegistryValueKind.String)
                ' Both paths are stored as plain strings exactly as held at call time. They are
                ' not refreshed when the paths later change.
                rkTarget.SetValue("AppData", Me._parent._locations.Path.ApplicationData,
                    Microsoft.Win32.RegistryValueKind.String)
                ' Boolean.ToString stores "True" or "False" as a string value, not a DWORD.
                rkTarget.SetValue("IsPortable", Me._parent._isPortable.ToString,
                    Microsoft.Win32.RegistryValueKind.String)
                Me._parent.AddLogEntryIfEnabled(
                    String.Format("  Added {0}\AppFramework\Locations.AppData.",
                                  Me._parent._settings.Application.Name),
                    Logging.Levels.Debug, Nothing)

            Catch ex As Exception
                If rkTarget IsNot Nothing Then rkTarget.Close()
                Me._parent.AddLogEntryIfEnabled(
                    String.Format("Error accessing registry: {0}",
                                  ex.Message),
                    Logging.Levels.Debug, Nothing)
                ' CreateSubKey writes to the registry at once, so keys and values set before a
                ' failure stay in place even though False is returned.
                Return False
            End Try

            ' All done, close the target key.
            Try
                ' Failure to close the final key is ignored because the values have already been
                ' written. True is still returned.
                rkTarget.Close()
            Catch ex As Exception
                ' do nothing... 
            End Try

            Return True

        End Function

        Public Sub AddCleanUpEntry(ByVal type As LocationsSettings.CleanUpEntry.CleanUpEntryTypes, path As String)

            ' Paths are matched case-insensitively through ToUpperInvariant. "C:\Temp\A.TMP" and
            ' "c:\temp\a.tmp" are one entry. A duplicate only updates the type of the first match
            ' and keeps that entry's original spelling. A path of Nothing throws here.
            Dim updatedPath As String = path.ToUpperInvariant
            For Each entry As CleanUpEntry In _CleanUps

                With entry
                    If .Path.ToUpperInvariant = updatedPath Then
                        ._type = type
                        Exit Sub
                    End If
                End With

            Next

            ' This is a new entry, so add it.
            _CleanUps.Add(
                New LocationsSettings.CleanUpEntry(path, type))

        End Sub

        ''' <summary>
        ''' Gets the temporary file.
        ''' </summary>
        ''' <param name="fileName">
        ''' File name excluding full directory or extension.  Optional.  If specified,
        ''' ensure it does NOT contain the fully-qualified path to the file.  Defaults
        ''' to Nothing.  If a fileName is not provided, a unique filename will be
        ''' generated automatically.
        ''' </param>
        ''' <param name="fileExtension">
        ''' File extension, without leading period.  Optional.  Defaults to 'tmp'.
        ''' </param>
        ''' <param name="removeOnExit">
        ''' Determines if the temporary file should be removed when the instance of the
        ''' application exits.
        ''' </param>
        ''' <returns>
        ''' Fully-qualified path to temporary file or Nothing (Null) if the call failed.
        ''' </returns>
        Public Function GetTempFile(Optional ByVal fileName As String = Nothing,
                                    Optional ByVal fileExtension As String = "tmp",
                                    Optional ByVal removeOnExit As Boolean = True
                                   ) As String

            Dim results As String

            If fileName.IsEmpty Then
                ' Get a random file in the standard location
                Try
                    ' GetTempFileName throws when no unique name can be made or the temp folder
                    ' cannot be written. Those cases end in Nothing below.
                    results = System.IO.Path.GetTempFileName()
                Catch ex As Exception
                    ' Any failure to get a random temp file is reported as Nothing, not an
                    ' exception. Callers must check the result before use.
                    Return Nothing
                End Try
            Else
                ' Use the specifed fileName
                If fileName.Contains("\") OrElse fileName.Contains("/") Then
                    ' Both separators are rejected because Path.Combine would otherwise let the
                    ' name point outside the temp folder. Names with a drive or a ".." part alone
                    ' are not checked here.
                    Throw New ArgumentException(
                        String.Format("The {0} should only contain the filename component and NOT the path!",
                                      fileName), "fileName")
                End If
                results = System.IO.Path.Combine(
                    System.IO.Path.GetTempPath, fileName)
            End If

            ' GetTempFileName has already created an empty file at this path, so that file is
            ' passed to DeleteFromDisk along with any file left under a given name. The path
            ' handed back is therefore meant to be free for the caller to create.
            If results.ExistsOnDisk.Item1 Then
                results.DeleteFromDisk(False)
            End If

            ' The extension changes after the existence check above, so a file already at the
            ' renamed path is cleared as well.
            ' ChangeExtension replaces any extension in the name: "report.v1" with "txt" becomes
            ' "report.txt". With the default "tmp", a given name such as "report" keeps no
            ' extension at all.
            If Not (fileExtension.ToUpperInvariant = "TMP") Then
                results = System.IO.Path.ChangeExtension(results, fileExtension)
                If results.ExistsOnDisk.Item1 Then
                    results.DeleteFromDisk(False)
                End If
            End If

            If removeOnExit Then
                ' The registered path is the final one, after any extension change, so clean-up
                ' targets the file the caller actually receives.
                AddCleanUpEntry(CleanUpEntry.CleanUpEntryTypes.File, results)
            End If

            ' For the random-name case, the returned path uses the .tmp name unless another
            ' extension was requested.
            Return results

        End Function

        ''' <summary>
        ''' Manages the lock file.
        ''' </summary>
        ''' <param name="options">The options.</param>
        Public Function ManageLockFile(ByVal options As FileOptions) As FileResults
            ' Writability of the application folder is checked first, even for removal. An
            ' unwritable folder returns DestinationNotWritable without looking at the lock file.
            If Not VellaZa.Suite.FileSystem.IO.Directory.IsWritable(_Path.Application, String.Format("Check by {0} to see if this directory is writable.", _parent.Settings.Application.Name)) Then
                Return FileResults.DestinationNotWritable
            End If

            Dim lockExists As Boolean = VellaZa.Suite.FileSystem.IO.File.Exists(_File._lock).Item1
            ' Any value other than Create, including an out-of-range cast integer, takes the
            ' removal path.
            Select Case options
                Case FileOptions.Create
                    ' Creating is idempotent: an existing lock counts as success and its text is
                    ' not rewritten. Only its presence carries meaning.
                    If lockExists Then Return FileResults.OK

                    If Not VellaZa.Suite.FileSystem.IO.File.ToFile(_File._lock, String.Format("The existence of this file signifies that {0} is currently running.", _parent.Settings.Application.Name)).Item1 Then
                        Return FileResults.CreateFileFailure
                    End If

                Case Else
                    ' Removing an absent lock counts as success, so repeated shutdown calls are
                    ' harmless.
                    If Not lockExists Then Return FileResults.OK

                    If Not VellaZa.Suite.FileSystem.IO.File.Delete(_File._lock).Item1 Then
                        Return FileResults.RemoveFileFailure
                    End If

            End Select

            Return FileResults.OK
        End Function

        ''' <summary>
        ''' Manages the portable file.
        ''' </summary>
        ''' <param name="options">The options.</param>
        Public Function ManagePortableFile(ByVal options As FileOptions) As FileResults
            If Not VellaZa.Suite.FileSystem.IO.Directory.IsWritable(_Path.Application, String.Format("Check by {0} to see if this directory is writable.", _parent.Settings.Application.Name)) Then
                Return FileResults.DestinationNotWritable
            End If

            Dim portableExists As Boolean = VellaZa.Suite.FileSystem.IO.File.Exists(_File._portable).Item1
            Select Case options
                Case FileOptions.Create
                    ' As with the lock file, an existing marker is success and an absent one needs
                    ' no removal. Portable and _portable return the same string.
                    If portableExists Then Return FileResults.OK

                    ' The message text is informational; code elsewhere checks only whether the
                    ' file exists.
                    If Not VellaZa.Suite.FileSystem.IO.File.ToFile(_File.Portable, String.Format("The existence of this file signifies that {0} should run in portable mode.", _parent.Settings.Application.Name)).Item1 Then
                        Return FileResults.CreateFileFailure
                    End If

                Case Else
                    If Not portableExists Then Return FileResults.OK

                    If Not VellaZa.Suite.FileSystem.IO.File.Delete(_File._portable).Item1 Then
                        Return FileResults.RemoveFileFailure
                    End If

            End Select

            Return FileResults.OK
        End Function

        ''' <summary>
        ''' Copies the APPDATA\[APP] directory to the APP directory.
        ''' </summary>
        ''' <param name="createPortableFileFlag">if set to <c>true</c> [createPortableFileFlag].</param>
        Public Function CopyAppDataToApp(ByVal createPortableFileFlag As Boolean, Optional ByVal deleteOriginal As Boolean = True) As FileResults
            ' The checks run in order: existence, writability, marker, copy. The first failure
            ' decides the returned result.
            If Not _Path.Application.DirectoryExistsOnDisk.Item1 Then
                Return FileResults.DestinationDoesNotExist
            End If

            If Not _Path.Application.DirectoryIsWritable(Parent.Settings.Application.Name) Then
                Return FileResults.DestinationNotWritable
            End If

            ' The portable marker is written before the copy. If the copy then fails, the marker
            ' stays and CopyFailure is returned. When createPortableFileFlag is False the marker
            ' is not touched.
            If createPortableFileFlag AndAlso Not ManagePortableFile(FileOptions.Create) = FileResults.OK Then
                Return FileResults.CreateFileFailure
            End If

            ' The whole ApplicationData folder is copied into [app]\Settings, not into the
            ' application folder itself.
            Dim newSettingsFolder As String = IO.Path.Combine(_Path._application, "Settings")
            ' The copy result decides success; a partial copy reported as failure still leaves
            ' whatever was copied in place.
            If Not VellaZa.Suite.FileSystem.IO.Directory.Copy(_Path._applicationData, newSettingsFolder).Item1 Then
                Return FileResults.CopyFailure
            End If

            ' SetupPaths runs only after a successful copy, so the path fields keep their old
            ' values on every failure return.
            _parent._isPortable = _parent.IsPortableRequested()
            _parent.SetupPaths(True)

            Return FileResults.OK
        End Function

        ''' <summary>
        ''' Copies the APP directory to the APPDATA directory.
        ''' </summary>
        Public Function CopyAppToAppData(Optional ByVal deleteOriginal As Boolean = True) As FileResults
            ' NameAppPath wins when it is not empty; otherwise Name is used. Either one is made
            ' filesystem-legal. For example, with NameAppPath empty and Name "Calle", the target
            ' is %APPDATA%\Calle.
            Dim foldername As String = If(_parent._settings.Application.NameAppPath.IsNotEmpty, _parent._settings.Application.NameAppPath, _parent._settings.Application.Name).MakeFilesystemLegal(False)
            Dim toFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), foldername)

            ' Writability is tested on the roaming AppData root, not on the target folder, which
            ' may not exist yet.
            If Not Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData).DirectoryIsWritable(_parent._settings.Application.Name) Then
                Return FileResults.DestinationNotWritable
            End If

            ' The portable marker is removed before any copying. A later failure returns an error
            ' with the marker already gone.
            If Not ManagePortableFile(FileOptions.Delete) = FileResults.OK Then
                Return FileResults.RemoveFileFailure
            End If

            ' An existing target folder is removed first so the copy starts from an empty
            ' destination. If that removal fails, nothing is copied.
            If Not toFolder.DeleteDirectoryFromDisk(True, False) Then
                Return FileResults.DeleteExistingAppDataFailure
            End If

            ' Source and target differ only when the current data folder is not already the
            ' roaming target. The copy reads from the current ApplicationData path.
            If Not VellaZa.Suite.FileSystem.IO.Directory.Copy(_Path._applicationData, toFolder).Item1 Then
                Return FileResults.CopyFailure
            End If

            ' The outcome of removing the source folder is not checked. OK is returned and
            ' SetupPaths runs whatever that outcome is.
            If deleteOriginal Then
                _Path._applicationData.DeleteDirectoryFromDisk(True, False)
            End If
            _parent._isPortable = _parent.IsPortableRequested()
            _parent.SetupPaths(True)

            Return FileResults.OK
        End Function

#End Region

#Region " Supporting Enums / Classes "

        ''' <summary>
        ''' File Options, used to indicate if '[app].portable' or '[app].lock' should be created or deleted.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum FileOptions

            ''' <summary>
            ''' Create the file.
            ''' </summary>
            Create = 0

            ''' <summary>
            ''' Remove the file.
            ''' </summary>
            Delete = 1

        End Enum

        ''' <summary>
        ''' File actions results, used to indicate the success or failure of moving files back and forth between APPDATA\[APP] and APP.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum FileResults

            ''' <summary>
            ''' All good captain.
            ''' </summary>
            OK = 0

            ''' <summary>
            ''' The destination folder does not exist.
            ''' </summary>
            DestinationDoesNotExist = 1

            ''' <summary>
            ''' The destination folder is not writable.
            ''' </summary>
            DestinationNotWritable = 2

            ''' <summary>
            ''' Unable to create the file.
            ''' </summary>
            CreateFileFailure = 3

            ''' <summary>
            ''' Unable to delete the file.
            ''' </summary>
            RemoveFileFailure = 4

            ''' <summary>
            ''' Copy failure.
            ''' </summary>
            CopyFailure = 5

            ''' <summary>
            ''' Failed to delete existing APPDATA folder.
            ''' </summary>
            DeleteExistingAppDataFailure = 6

            ''' <summary>
            ''' Unknown failure.
            ''' </summary>
            UnknownFailure = 7

        End Enum

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Class CleanUpEntry
            Protected Friend _path As String = ""
            ''' <summary>
            ''' Both fields are Protected Friend so AddCleanUpEntry can retype an existing entry in
            ''' place. The Path and Type properties stay read-only to other callers.
            ''' </summary>
            Protected Friend _type As CleanUpEntryTypes = CleanUpEntryTypes.File

            Public Sub New(ByVal path As String, ByVal type As CleanUpEntryTypes)
                Me._path = path
                Me._type = type
            End Sub

            <System.Xml.Serialization.XmlIgnore()>
            <Newtonsoft.Json.JsonIgnore()>
            Public ReadOnly Property Path As String
                Get
                    Return _path
                End Get
            End Property

            ''' <summary>
            ''' The default given as "File" matches the field initializer. Both properties are
            ''' excluded from XML and JSON, so entries are not persisted through them.
            ''' </summary>
            <System.ComponentModel.DefaultValueAttribute(GetType(LocationsSettings.CleanUpEntry.CleanUpEntryTypes), "File")>
            <System.Xml.Serialization.XmlIgnore()>
            <Newtonsoft.Json.JsonIgnore()>
            Public ReadOnly Property Type As CleanUpEntryTypes
                Get
                    Return _type
                End Get
            End Property

            Public Overrides Function ToString() As String
                ' With a path, the result reads like "[File] C:\Temp\x.tmp". An empty or Nothing
                ' path falls back to the type name.
                If _path IsNot Nothing AndAlso _path.Length > 0 Then
                    Return String.Format("[{0}] {1}", _type.ToString, _path)
                End If
                Return MyBase.ToString()
            End Function

            ''' <summary>
            ''' Defines the types of clean-up entries.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
            Public Enum CleanUpEntryTypes

                ''' <summary>
                ''' File entry.
                ''' </summary>
                File = 0

                ''' <summary>
                ''' Directory entry.
                ''' </summary>
                Directory = 1

            End Enum
        End Class

#End Region

    End Class

    ''' <summary>
    ''' File paths.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObjectAttribute(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class LocationsFileSettings

#Region " Constructors "

        Sub New(ByVal app As App)
            _parent = app
            ' The dictionary uses the default string comparer, which is ordinal and
            ' case-sensitive, so keys differing only in case are distinct.
            _custom = New Generic.Dictionary(Of String, String)
        End Sub

#End Region

#Region " Variables "

        <System.Xml.Serialization.XmlIgnore()>
        Friend _parent As App

        Protected Friend _custom As Generic.Dictionary(Of String, String)

        ''' <summary>
        ''' Like the other location fields, this starts as an empty string until set through the
        ''' Friend field, since the property has no setter.
        ''' </summary>
        Protected Friend _application As String = "" ' the application file name, used primarily when copying the file during a rename operation

        Protected Friend _settings As String = "" ' [app]\Settings\Settings.xml
        Protected Friend _system As String = "" ' [app]\Settings\System.xml
        Protected Friend _statistics As String = "" ' [app]\Settings\Statistics.xml
        Protected Friend _plugins As String = "" ' [app]\Settings\Plugins.xml

        Protected Friend _portable As String = "" ' [app]\[app].portable
        Protected Friend _lock As String = "" ' [app]\[app].lock
        Protected Friend _log As String = ""
        Protected Friend _license As String = ""
        Protected Friend _restarting As String = "" ' [app]\[app].restarting
        Protected Friend _archiver As String = "" ' [app]\[app]-archiver.exe

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets the parent instance of the application which created this object.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Collection of custom locations.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Custom As Generic.Dictionary(Of String, String)
            Get
                Return _custom
            End Get
        End Property

        ''' <summary>
        ''' The location of the application.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Application As String
            Get
                Return _application
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Settings As String
            Get
                Return _settings
            End Get
        End Property

        ''' <summary>
        ''' The location of the system.xml file used to persist properties such as OpenFileLastLocation.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property System As String
            Get
                Return _system
            End Get
        End Property

        ''' <summary>
        ''' The location of the statistics.xml file used to persist usage statistics.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Statistics As String
            Get
                Return _statistics
            End Get
        End Property

        ''' <summary>
        ''' The location of the plugins.xml file used to persist plugin related settings.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Plugins As String
            Get
                Return _plugins
            End Get
        End Property

        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Portable As String
            Get
                Return _portable
            End Get
        End Property

        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Lock As String
            Get
                Return _lock
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Log As String
            Get
                Return _log
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property License As String
            Get
                Return _license
            End Get
        End Property

        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Restarting As String
            Get
                Return _restarting
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Archiver As String
            Get
                Return _archiver
            End Get
        End Property

        ''' <summary>
        ''' The auto-property starts as an empty string, matching its DefaultValue, and unlike the
        ''' other file locations it can be set from outside.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property PGO As String = ""

#End Region

    End Class

    ''' <summary>
    ''' Directory paths.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObjectAttribute(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class LocationsPathSettings

#Region " Constructors "

        Sub New(ByVal app As App)
            _parent = app
            AssemblyResolves = New Generic.List(Of String)
            ' Both collections go through their property setters and start empty. Custom keys are
            ' case-sensitive under the default comparer.
            Custom = New Generic.Dictionary(Of String, String)
        End Sub

#End Region

#Region " Variables "

        <System.Xml.Serialization.XmlIgnore()>
        Friend _parent As App

        Private _Custom As Generic.Dictionary(Of String, String)

        Private _AssemblyResolves As Generic.List(Of String)

        Protected Friend _application As String = ""
        Protected Friend _applicationData As String = ""
        Protected Friend _logs As String = ""
        Protected Friend _updates As String = ""
        Protected Friend _updatesTemp As String = ""
        Protected Friend _pgo As String = ""
        Protected Friend _plugins As String = ""
        Protected Friend _pluginSettings As String = ""
        Protected Friend _languages As String = ""
        Protected Friend _themes As String = ""
        Protected Friend _tools As String = ""

        ''' <summary>
        ''' The field has no initializer, so it starts at 0. DefaultValue(10) on the property
        ''' informs designers and serializers but does not set the value.
        ''' </summary>
        Private _MaximumLogFiles As Integer

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets the parent instance of the application which created this object.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Collection of custom locations.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property Custom As Generic.Dictionary(Of String, String)
            Get
                Return _Custom
            End Get
            Set(ByVal value As Generic.Dictionary(Of String, String))
                ' The setter replaces the instance and accepts Nothing. References handed out
                ' earlier keep pointing at the old dictionary.
                _Custom = value
            End Set
        End Property

        ''' <summary>
        ''' Collection of locations used when resolving assemblies.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property AssemblyResolves As Generic.List(Of String)
            Get
                Return _AssemblyResolves
            End Get
            Set(ByVal value As Generic.List(Of String))
                ' As with Custom, assigning replaces the list. Callers holding the previous list
                ' no longer see changes made through this property.
                _AssemblyResolves = value
            End Set
        End Property

        ''' <summary>
        ''' The directory of the application.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Application As String
            Get
                Return _application
            End Get
        End Property

        ''' <summary>
        ''' The directory of the application's data.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property ApplicationData As String
            Get
                Return _applicationData
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue("")>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Logs As String
            Get
                Return _logs
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Updates As String
            Get
                Return _updates
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the property grid by Browsable(False), unlike the other paths in this class.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property UpdatesTemp As String
            Get
                Return _updatesTemp
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property PGO As String
            Get
                Return _pgo
            End Get
        End Property

        ''' <summary>
        ''' Plugins is the only directory location here with a public setter. The others are set
        ''' through their Friend fields.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property Plugins As String
            Get
                Return _plugins
            End Get
            Set(ByVal value As String)
                _plugins = value
            End Set
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property PluginSettings As String
            Get
                Return _pluginSettings
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Languages As String
            Get
                Return _languages
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Themes As String
            Get
                Return _themes
            End Get
        End Property

        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Tools As String
            Get
                Return _tools
            End Get
        End Property

        ''' <summary>
        ''' The maximum number of log files to keep.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(10)>
        Public Property MaximumLogFiles As Integer
            Get
                Return _MaximumLogFiles
            End Get
            Set(ByVal value As Integer)
                _MaximumLogFiles = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Web locations.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObjectAttribute(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class LocationsWebSettings

#Region " Constructors "

        Sub New(ByVal app As App)
            _parent = app
            _Custom = New Generic.Dictionary(Of String, String)
        End Sub

#End Region

#Region " Variables "

        <System.Xml.Serialization.XmlIgnore()>
        Friend _parent As App

        Private _Custom As Generic.Dictionary(Of String, String)

#End Region

#Region " Properties "

        <System.Xml.Serialization.XmlIgnore()>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Collection of custom locations.
        ''' </summary>
        <System.ComponentModel.Category("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property Custom As Generic.Dictionary(Of String, String)
            Get
                Return _Custom
            End Get
            Set(ByVal value As Generic.Dictionary(Of String, String))
                ' The setter replaces the instance and accepts Nothing. References handed out
                ' earlier keep the old dictionary.
                _Custom = value
            End Set
        End Property

#End Region

#Region " Supporting Classes "

        ''' <summary>
        ''' These are Const values, so their text is compiled into every assembly that uses them.
        ''' Changing one here requires rebuilding those assemblies.
        ''' </summary>
        Public Class IxveMex

            ''' <summary>
            ''' Author's website
            ''' </summary>
            Public Const Author As String = "http://www.author.example/"

            ''' <summary>
            ''' Author's Twitter page
            ''' </summary>
            Public Const AuthorTwitter As String = "http://twitter.com/exampleauthor"

            ''' <summary>
            ''' Author's Twitter page for in-development builds.
            ''' </summary>
            Public Const AuthorDevelopment As String = "http://twitter.com/exampleauthordev"

            ''' <summary>
            ''' Product website
            ''' </summary>
            Public Const VellaZa As String = "http://www.product.example/"

            ''' <summary>
            ''' Donation page
            ''' </summary>
            Public Const Donate As String = "http://www.author.example/donate"

            ''' <summary>
            ''' Support forum
            ''' </summary>
            Public Const Forum As String = "http://forum.author.example/"

            ''' <summary>
            ''' Latest software uploads
            ''' </summary>
            Public Const Software As String = "http://software.author.example/"

            ''' <summary>
            ''' Account signup
            ''' </summary>
            Public Const Account As String = "http://account.author.example/"

            ''' <summary>
            ''' Feedback uploads
            ''' </summary>
            Public Const Feedback As String = "http://account.author.example/services/app/feedback"

            ''' <summary>
            ''' Exception submissions.
            ''' </summary>
            Public Const ExceptionSubmission As String = "http://pique.author.example/submit.php"

        End Class

#End Region

    End Class

#End Region

End Namespace
