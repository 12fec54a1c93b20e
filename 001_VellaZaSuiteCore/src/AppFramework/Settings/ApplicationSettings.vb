' Holds application-wide options for one App instance, which the constructor receives and Parent
' exposes. Most properties carry XmlIgnore, so XML serialization keeps only the public read/write
' members without it: NameAppPath and UserIdleEventInterval. The JsonObject opt-in attribute means
' Json.NET writes only members marked for serialization, and EnableEvents is the only one here
' with such a mark (DataMember). Name has no setter, so its value can only come from code in the
' assembly or a derived class writing _name.
Imports System.ComponentModel

Namespace AppFramework.Settings
    ''' <summary>
    ''' Settings that apply to the overall application.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class ApplicationSettings
        Inherits System.Object

        ''' <summary>
        ''' Back-reference to the owning App, assigned only by the constructor and kept out of XML
        ''' output. A Nothing argument is stored as is, and Parent then returns Nothing.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Friend _parent As App
        ''' <summary>
        ''' Backing field for the read-only Name property; it starts as Nothing until something with
        ''' Friend or derived access assigns it.
        ''' </summary>
        Protected Friend _name As String
        ''' <summary>
        ''' Backing field for NameAppPath, which, unlike Name, any caller can write.
        ''' </summary>
        Protected Friend _nameAppPath As String

        Sub New(app As App)
            _parent = app
        End Sub

        ''' <summary>
        ''' Which app instance the ApplicationSettings belong to.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property
        ''' <summary>
        ''' Application name.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(Constants.Misc.DEFAULT_APP_NAME)>
        <Description("Application name.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        ''' <summary>
        ''' NameAppPath lacks XmlIgnore, so XmlSerializer writes it. Its DefaultValue reuses the
        ''' default app-name constant that Name uses, and the property grid treats a matching value
        ''' as the default.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(Constants.Misc.DEFAULT_APP_NAME)>
        <Description("")>
        <Browsable(True)>
        Public Property NameAppPath As String
            Get
                Return _nameAppPath
            End Get
            Set(value As String)
                _nameAppPath = value
            End Set
        End Property
        ''' <summary>
        ''' Enables application of visual styles.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(True)>
        <Description("Enables application of visual styles.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property EnableVisualStyles As Boolean = True
        ''' <summary>
        ''' Enables language settings.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(False)>
        <Description("Enables language settings.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property EnableLanguages As Boolean
        ''' <summary>
        ''' Enables theming settings.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(False)>
        <Description("Enables theming settings.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property EnableTheming As Boolean

        ''' <summary>
        ''' The unnumbered members take the implicit values 0 to 4 in declaration order. Each name
        ''' after Disabled lists the steps of the one before it plus one more, so a comparison on
        ''' the underlying value follows this order.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum PluginModes
            ''' <summary>
            ''' Value 0, which is also the default of an uninitialised PluginModes field. It matches
            ''' the initialiser of EnablePlugins and its DefaultValue attribute, which gives the
            ''' name "Disabled" as a string that the enum type converts.
            ''' </summary>
            Disabled
            Scan
            ScanInstantiate
            ScanInstantiateInitialize
            ScanInstantiateInitializeNoSettings
        End Enum

        ''' <summary>
        ''' Enables automatic plugin loading.
        ''' </summary>
        <DefaultValue(GetType(PluginModes), "Disabled")>
        <Xml.Serialization.XmlIgnore()>
        Public Property EnablePlugins As PluginModes = PluginModes.Disabled
        ''' <summary>
        ''' Enables execution of events within Subscribe and Publish.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(True)>
        <Runtime.Serialization.DataMember(EmitDefaultValue:=False)>
        <Description("Enables execution of events within Subscribe and Publish.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property EnableEvents As Boolean = True
        ''' <summary>
        ''' Default value setting for classes that implement CompatibleFontRendering. 
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(False)>
        <Description("Default value setting for classes that implement CompatibleFontRendering.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property SetCompatibleFontRendering As Boolean
        ''' <summary>
        ''' Controls whether only a single instance of the application is allowed to start.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(True)>
        <Description("Controls whether only a single instance of the application is allowed to start.")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property SingleInstance As Boolean = True

        Public Class IdleTimes
            Public Const ONE_MINUTE As Integer = 10000
            Public Const TWO_MINUTES As Integer = 20000
            Public Const FIVE_MINUTES As Integer = 300000
            Public Const TEN_MINUTES As Integer = 100000
        End Class

        ''' <summary>
        ''' How often (in seconds) the UserIdle and UserInactive events should fire.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <DefaultValue(0)>
        <Description("")>
        <Browsable(True)>
        Public Property UserIdleEventInterval As Integer

    End Class
End Namespace
