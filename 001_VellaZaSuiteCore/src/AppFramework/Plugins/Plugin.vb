' Holds one loaded plugin's runtime record: identity and metadata copied from a PluginAttribute,
' the file location, an enabled flag, a settings object with its target file, and an
' initialization result. The attribute constructor fills the identity fields and builds the nested
' PluginInformation from the same attribute, while the parameterless constructor leaves them
' unset. Several fields are Protected Friend and have no setter in this class, so the plugin
' instance, settings type and result are filled by code in the same assembly or by a derived
' class. SaveSettings writes the settings object as JSON to the settings file through the
' Serializer; under OptIn, the JSON form of a Plugin carries only Guid, Name and Enabled.
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.FileSystem.IO
Imports VellaZa.Suite.FileSystem
Imports System.Runtime.Serialization

Namespace AppFramework.Plugins
    ''' <summary>
    ''' The runtime instance of a plugin. Includes plugin information, settings, path, etc
    ''' </summary>
    <Serializable()>
    <JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
    Public Class Plugin

        Private _Guid As String
        Private _Name As String
        ''' <summary>
        ''' This class never assigns this field past its initializer, so the read-only Category
        ''' property returns "" unless Friend or derived code sets it.
        ''' </summary>
        Protected Friend _category As String = ""
        Private _Information As PluginInformation
        Private _Version As Version
        ''' <summary>
        ''' This class never assigns this field, so the IPlugin property returns Nothing until
        ''' Friend or derived code stores the instance here.
        ''' </summary>
        Protected Friend _iplugin As IPlugin
        ''' <summary>
        ''' Starts True, so a plugin counts as enabled unless something sets Enabled to False.
        ''' </summary>
        Private _Enabled As Boolean = True
        Private _Path As String = ""
        Private _FileName As String = ""
        'Settings
        Protected Friend _settingsType As Type
        ''' <summary>
        ''' Holds the live settings object; both SaveSettings overloads and PluginSettings.Save
        ''' serialize whatever is stored here.
        ''' </summary>
        Protected Friend _settings As Object
        Protected Friend _settingsFilename As String = ""
        'PluginInitializationResult
        Protected Friend _initializationResult As PluginInitializationResults = PluginInitializationResults.Unavailable
        ''' <summary>
        ''' Neither constructor sets this field, so UserCanDisable reads as False unless Friend or
        ''' derived code changes it.
        ''' </summary>
        Private _UserCanDisable As Boolean
        Private _UserVisible As Boolean


#Region "Constructors"

        ''' <summary>
        ''' A Nothing attribute throws inside the PluginInformation constructor before any field
        ''' here is set.
        ''' </summary>
        Public Sub New(attribute As PluginAttribute, path As String)
            Me._Information = New PluginInformation(attribute)
            Me._Path = path
            ' Keeps only the last path segment, so a path of "plugins\Backup.dll" gives
            ' "Backup.dll". A Nothing path gives Nothing.
            Me._FileName = System.IO.Path.GetFileName(path)
            Me._Guid = attribute.Guid
            Me._Version = attribute.Version
            Me._Name = attribute.Name
        End Sub

        ''' <summary>
        ''' Guid, Name and Version stay Nothing, Path and FileName stay "", and Information is a
        ''' non-null object with every property empty. XmlSerializer needs a constructor like this
        ''' one.
        ''' </summary>
        Public Sub New()
            Me._Information = New PluginInformation()
        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Gets or sets the GUID of the plugin
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.DefaultValue(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True),
            XmlAttribute()>
        <JsonProperty>
        Public Property Guid() As String
            Get
                Return _Guid
            End Get
            Set(value As String)
                _Guid = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the name of the plugin
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.DefaultValue(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True),
            XmlAttribute()>
        <JsonProperty>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        ''' <summary>
        ''' Category has no JsonProperty attribute, so under OptIn it is left out of the JSON form.
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.DefaultValue(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Category As String
            Get
                Return _category
            End Get
        End Property

        ''' <summary>
        ''' Gets the additional information about the plugin
        ''' </summary>
        Public ReadOnly Property Information() As PluginInformation
            Get
                Return _Information
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the version of the plugin
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True)>
        Public Property Version() As Version
            Get
                Return _Version
            End Get
            Set(value As Version)
                _Version = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the instance of this plugin.
        ''' </summary>
        <XmlIgnore()>
        <IgnoreDataMember>
        <JsonIgnore>
        Public ReadOnly Property IPlugin() As IPlugin
            Get
                Return _iplugin
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets whether the plugin is enabled
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.Description(""),
            ComponentModel.DefaultValue(True),
            ComponentModel.Browsable(True),
            XmlAttribute()>
        <DataMember(EmitDefaultValue:=False)>
        <JsonProperty>
        Public Property Enabled() As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the path of this plugin
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.DefaultValue(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True),
            XmlIgnore()>
        <IgnoreDataMember>
        <JsonIgnore>
        Public ReadOnly Property Path() As String
            Get
                Return _Path
            End Get
        End Property

        ''' <summary>
        ''' Gets the filename of this plugin without the path
        ''' </summary>
        <ComponentModel.Category(""),
            ComponentModel.DefaultValue(""),
            ComponentModel.Description(""),
            ComponentModel.Browsable(True),
            XmlIgnore()>
        Public ReadOnly Property FileName() As String
            Get
                Return _FileName
            End Get
        End Property

        ''' <summary>
        ''' Gets the settings type
        ''' </summary>
        Public ReadOnly Property SettingsType() As Object
            Get
                ' Returns the stored Type typed as Object, so callers must cast it back to Type.
                Return _settingsType
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the settings object
        ''' </summary>
        Public Property Settings() As Object
            Get
                Return _settings
            End Get
            Set(value As Object)
                ' Only replaces the object in memory; nothing reaches disk until a SaveSettings
                ' overload or PluginSettings.Save runs.
                _settings = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the settings filename
        ''' </summary>
        Public Property SettingsFilename() As String
            Get
                Return _settingsFilename
            End Get
            Set(value As String)
                _settingsFilename = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the plugin initialization result
        ''' </summary>
        <XmlIgnore()>
        <IgnoreDataMember>
        <JsonIgnore>
        Public ReadOnly Property InitializationResult() As PluginInitializationResults
            Get
                Return _initializationResult
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(True),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property UserCanDisable() As Boolean
            Get
                Return _UserCanDisable
            End Get
        End Property

        <System.ComponentModel.Category(""),
           System.ComponentModel.DefaultValue(True),
           System.ComponentModel.Description(""),
           System.ComponentModel.Browsable(True),
           XmlAttribute()>
        Public ReadOnly Property UserVisible() As Boolean
            Get
                Return _UserVisible
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Saves the settings
        ''' </summary>
        Public Function SaveSettings() As Boolean
            ' Returns False without touching disk when there is no settings object or no target
            ' filename. Otherwise it returns True only when SaveJson hands back Nothing, which
            ' this code treats as success.
            If _settings Is Nothing OrElse _settingsFilename Is Nothing OrElse _settingsFilename.Length = 0 Then Return False
            Return FileSystem.IO.File.Serializer.SaveJson(_settings, _settingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None) Is Nothing
        End Function

        ''' <summary>
        ''' Saves the settings into a custom type, useful for plugins that use
        ''' legacy settings that need to be saved as another type
        ''' </summary>
        Public Function SaveSettings(Of T)() As Boolean
            If _settings Is Nothing OrElse _settingsFilename Is Nothing OrElse _settingsFilename.Length = 0 Then Return False
            ' The settings are written, read back as T and written again, all through the Serializer and its converters.
            If FileSystem.IO.File.Serializer.SaveJson(_settings, _settingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None) IsNot Nothing Then Return False
            ' At this point the file already holds the first write, so a failed read here leaves
            ' that untyped output on disk.
            Dim converted As T = FileSystem.IO.File.Serializer.LoadJson(Of T)(_settingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None)
            ' A Nothing result from LoadJson counts as failure.
            If converted Is Nothing Then Return False
            ' Only the file takes on the T shape. The _settings field still holds the original
            ' object afterwards.
            Return FileSystem.IO.File.Serializer.SaveJson(converted, _settingsFilename, FileSystem.IO.File.Serializer.SerializerOptions.None) Is Nothing
        End Function

#End Region

#Region "Public Overrides"

        ''' <summary>
        ''' Returns the name of this plugin
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Example: Name "Backup" with FileName "Backup.dll" gives
            ' "VellaZa.Suite.Core.AppFramework.Plugins.Plugin: Backup (Backup.dll)". An empty or
            ' Nothing name gives the type name alone.
            Return If(Name IsNot Nothing AndAlso Name.Length > 0, String.Format("{0}: {1} ({2})", MyBase.ToString(), Name, FileName), MyBase.ToString())
        End Function

#End Region

#Region "Public Classes"

        ''' <summary>
        ''' Stores the descriptive text from the plugin attribute apart from identity. None of its
        ''' fields are JSON-serialized unless a Plugin is written through a path other than Plugin's
        ''' OptIn members.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Class PluginInformation

            Private _Author As String
            Private _Summary As String
            ''' <summary>
            ''' Protected Friend, so Friend or derived code can replace the description that the
            ''' read-only Description property exposes.
            ''' </summary>
            Protected Friend _description As String = ""
            Private _Website As String


            Public Sub New(att As PluginAttribute)
                Me._Author = att.Author
                Me._Summary = att.Summary
                ' Falls back to the summary when the attribute's description is Nothing or empty.
                ' For example, Description "" with Summary "Backs up files" stores "Backs up
                ' files", while a non-empty description is kept as given.
                Me._description = If(att.Description IsNot Nothing AndAlso att.Description.Length > 0, att.Description, att.Summary)
                Me._Website = att.Website
            End Sub

            ''' <summary>
            ''' Leaves Author, Summary and Website as Nothing and Description as "".
            ''' </summary>
            Public Sub New()

            End Sub


            <System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
            <JsonProperty>
            Public ReadOnly Property Author() As String
                Get
                    Return _Author
                End Get
            End Property

            <System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
            <JsonProperty>
            Public Property Summary() As String
                Get
                    Return _Summary
                End Get
                Set(value As String)
                    ' Setting Summary later does not update _description, even when the
                    ' description was copied from the summary at construction.
                    _Summary = value
                End Set
            End Property

            <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
            <JsonProperty>
            Public ReadOnly Property Description() As String
                Get
                    Return _description
                End Get
            End Property

            <System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
            <JsonProperty>
            Public ReadOnly Property Website() As String
                Get
                    Return _Website
                End Get
            End Property
        End Class

#End Region

    End Class
End Namespace
