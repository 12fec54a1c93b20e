Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace AppFramework.Plugins

    ''' <summary>
    ''' Attribute to describe an IPlugin class
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    <JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
    Public Class PluginAttribute
        Inherits Attribute


        ''' <summary>
        ''' Under opt-in JSON serialization only members marked JsonProperty are written, and no
        ''' member of this class carries that mark.
        ''' </summary>
        Private _name As String = ""
        ''' <summary>
        ''' Every field initializer here is overwritten, because the single constructor assigns each
        ''' field. A caller passing Nothing for a string therefore stores Nothing, not the empty
        ''' string. The guid field alone is assigned only after the IsEmpty check passes.
        ''' </summary>
        Private _guid As String = ""
        Private _type As PluginTypes = PluginTypes.Standard
        Private _editor As PluginEditors = PluginEditors.None
        ''' <summary>
        ''' Set only by Version.TryParse in the constructor. For example "2.1" gives 2.1 with Build
        ''' and Revision of -1, while "beta" or Nothing leaves this Nothing.
        ''' </summary>
        Private _version As System.Version
        Private _category As String = ""
        ''' <summary>
        ''' Stays Nothing when the constructor's optional settingsType argument is omitted, so code
        ''' reading SettingsType must allow for Nothing.
        ''' </summary>
        Private _settingsType As System.Type
        Private _summary As String = ""
        Private _description As String = ""
        Private _author As String = ""
        Private _website As String = ""
        ''' <summary>
        ''' Unlike the two user flags, this defaults to False through the constructor's optional
        ''' isPremium argument.
        ''' </summary>
        Private _IsPremium As Boolean
        ''' <summary>
        ''' Both user flags default to True, so an attribute that omits them lets the user disable
        ''' and see the plugin.
        ''' </summary>
        Private _UserCanDisable As Boolean = True
        Private _UserVisible As Boolean = True

        ''' <summary>
        ''' Only the guid is validated. The other strings, including name, summary and description,
        ''' are stored as given and may be Nothing.
        ''' </summary>
        Public Sub New(type As PluginTypes, editor As PluginEditors, guid As String, name As String, version As String, summary As String, description As String, Optional category As String = "", Optional settingsType As System.Type = Nothing, Optional author As String = "", Optional website As String = "", Optional userCanDisable As Boolean = True, Optional userVisible As Boolean = True, Optional isPremium As Boolean = False)
            ' This check runs before any field is assigned, so a bad guid throws before anything
            ' is stored. The exception surfaces wherever reflection constructs the attribute.
            If guid.IsEmpty() Then
                ' The exception type is ArgumentNullException whatever IsEmpty matched. A handler
                ' catching ArgumentException also catches it, since ArgumentNullException derives
                ' from that type.
                Throw New ArgumentNullException("guid", String.Format("The {0} property must not be null (Nothing in Visual Basic) or empty.", NameOf(guid)))
            End If

            ' Apart from the guid, assignment order does not matter. Each argument is copied into
            ' its field with no checks, and the version string is handled last because it needs
            ' parsing.
            _type = type
            _editor = editor
            _guid = guid
            _name = name
            _category = category
            _settingsType = settingsType
            _summary = summary
            _description = description
            _author = author
            _website = website
            _IsPremium = isPremium
            _UserCanDisable = userCanDisable
            _UserVisible = userVisible

            ' The Boolean result is discarded. A failed parse sets _version to Nothing through the
            ' ByRef argument instead of throwing, so construction never fails on the version.
            System.Version.TryParse(version, _version)

        End Sub

        ''' <summary>
        ''' ParenthesizePropertyName makes a property grid show this name in parentheses, which
        ''' places it first when the grid sorts properties alphabetically.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.ParenthesizePropertyName(True),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Guid() As String
            Get
                Return _guid
            End Get
        End Property

        ''' <summary>
        ''' The DefaultValue string is converted to PluginTypes.Standard by the designer and matches
        ''' the field initializer, so a property grid shows Standard as unchanged.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(GetType(PluginTypes), "Standard"),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True)>
        Public ReadOnly Property Type() As PluginTypes
            Get
                Return _type
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as Type: None is the designer default, matching the field initializer.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(GetType(PluginEditors), "None"),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True)>
        Public ReadOnly Property Editor() As PluginEditors
            Get
                Return _editor
            End Get
        End Property

        ''' <summary>
        ''' This DefaultValue is only a designer hint. When parsing fails, Version is Nothing, not
        ''' 1.0.0.0.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(GetType(System.Version), "1.0.0.0"),
            System.ComponentModel.Browsable(True),
            System.ComponentModel.Description("")>
        <XmlIgnore>
        <JsonIgnore>
        Public ReadOnly Property Version() As System.Version
            Get
                ' Nothing whenever the version string given to the attribute did not parse, so
                ' compare or format it only after a Nothing check.
                Return _version
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Category() As String
            Get
                Return _category
            End Get
        End Property

        ''' <summary>
        ''' Unlike its neighbours this property carries no ComponentModel attributes, so designers
        ''' apply their own defaults to it.
        ''' </summary>
        <XmlAttribute()>
        Public ReadOnly Property SettingsType() As System.Type
            Get
                Return _settingsType
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Summary() As String
            Get
                Return _summary
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Description() As String
            Get
                Return _description
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Author() As String
            Get
                Return _author
            End Get
        End Property

        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(""),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property Website() As String
            Get
                Return _website
            End Get
        End Property

        ''' <summary>
        ''' XmlIgnore here, and on Version, sets these two apart from the other string and flag
        ''' properties, which are marked XmlAttribute.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(False),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlIgnore()>
        Public ReadOnly Property IsPremium() As Boolean
            Get
                Return _IsPremium
            End Get
        End Property

        ''' <summary>
        ''' DefaultValue True matches the constructor's optional default, so a plugin that omits
        ''' userCanDisable shows this value as unchanged in a designer.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(True),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property UserCanDisable As Boolean
            Get
                Return _UserCanDisable
            End Get
        End Property

        ''' <summary>
        ''' Same default as UserCanDisable. The two flags are stored independently, and neither is
        ''' checked against the plugin type or editor.
        ''' </summary>
        <System.ComponentModel.Category(""),
            System.ComponentModel.DefaultValue(True),
            System.ComponentModel.Description(""),
            System.ComponentModel.Browsable(True),
            XmlAttribute()>
        Public ReadOnly Property UserVisible As Boolean
            Get
                Return _UserVisible
            End Get
        End Property

    End Class
End Namespace
