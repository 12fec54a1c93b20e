' Gathers the settings sections (system, application, about, logging, startup, backup/restore)
' under one object bound to the owning App, and reads or writes the settings file with whichever
' serializer that App selects. The App constructor builds every section against the same App,
' while the parameterless one leaves them all Nothing. The shared generic Load deserializes
' Locations.File.Settings into any T, whereas Save writes the Custom object rather than this
' instance, both passing the App's Settings._SerializerOptions when JSON is used.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports VellaZa.Suite.FileSystem

Namespace AppFramework.Settings
    ''' <summary>
    ''' Represents this assembly's settings and usually stored on disk.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class AppSettings


#Region " Public Properties "

#Region " Core (General) "

        <System.Xml.Serialization.XmlIgnore>
        Friend _parent As App
        <System.Xml.Serialization.XmlIgnore>
        Public ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        <Category(""), DefaultValue(True), Description(""), Browsable(True), System.Xml.Serialization.XmlIgnore>
        Public Property SaveSettings As Boolean = True

        ''' <remarks>
        ''' Because of the variant nature of the property, you may need to explicitly pass the specific type to whichever
        ''' method you intend to use.
        ''' </remarks>
        <Category(""), Description(""), Browsable(True), System.Xml.Serialization.XmlIgnore>
        Public Property Custom As Object

        ''' <summary>
        ''' No XmlIgnore, so XmlSerializer includes this public property, while JSON opt-in leaves
        ''' it out because it has no JsonProperty.
        ''' </summary>
        Public Property PrependFilenames As String

        ''' <summary>
        ''' Starts as Nothing, the enum type's default; Load and Save read the options through the
        ''' owning App's Settings rather than through Me.
        ''' </summary>
        <Category(""), Description(""), Browsable(True), DefaultValue(GetType(FileSystem.IO.File.Serializer.SerializerOptions), "None"), System.Xml.Serialization.XmlIgnore>
        Public Property SerializerOptions As FileSystem.IO.File.Serializer.SerializerOptions = Nothing

        Protected Friend _isCustomFromDisk As Boolean
        <System.Xml.Serialization.XmlIgnore>
        Public ReadOnly Property IsCustomFromDisk As Boolean
            Get
                Return Me._isCustomFromDisk
            End Get
        End Property

        ''' <summary>
        ''' The only member marked for JSON under opt-in, and not XML-ignored, so both serializers
        ''' write it.
        ''' </summary>
        <DataMember, Newtonsoft.Json.JsonProperty>
        Public Property System As SystemSettings

        <System.Xml.Serialization.XmlIgnore>
        Public Property Application As ApplicationSettings

        <System.Xml.Serialization.XmlIgnore>
        Public Property About As AboutSettings

        <System.Xml.Serialization.XmlIgnore>
        Public Property Logging As LogSettings

        <System.Xml.Serialization.XmlIgnore>
        Public Property Startup As StartupSettings

        <System.Xml.Serialization.XmlIgnore>
        Public Property BackupRestore As BackupRestoreSettings

#End Region

#End Region

#Region " Constructors "

        Public Sub New(app As App)
            Me._parent = app
            Me.Application = New ApplicationSettings(Me._parent)
            Me.About = New AboutSettings(Me._parent)
            Me.System = New SystemSettings(Me._parent)
            Me.Startup = New StartupSettings(Me._parent)
            Me.BackupRestore = New BackupRestoreSettings(Me._parent)
            Me.Logging = New LogSettings(Me._parent)
        End Sub

        ''' <summary>
        ''' Leaves Parent and every section Nothing; Save dereferences _parent, so the parent must
        ''' be set before Save is called.
        ''' </summary>
        Public Sub New()
        End Sub

#End Region

#Region " Public Methods "

        Public Shared Function Load(Of T)(app As App) As T

            ' Only Xml and Json are handled; any other Serializer value throws
            ' ArgumentOutOfRangeException with "Serializer" as the parameter name.
            If app.Serializer = App.Serializers.Xml Then
                Return FileSystem.IO.File.Xml.Load(Of T)(app.Locations.File.Settings)

            ElseIf app.Serializer = App.Serializers.Json Then
                Return FileSystem.IO.File.Serializer.LoadJson(Of T)(app.Locations.File.Settings, app.Settings._SerializerOptions)

            Else
                Throw New ArgumentOutOfRangeException("Serializer", $"The {NameOf(app.Serializer)} parameter is not of a supported value.")
            End If

        End Function

        Public Function Save() As Boolean
            If Me._parent.Serializer = App.Serializers.Xml Then
                ' Only Custom is written, typed as Object; Save returns True when the helper
                ' returns Nothing and False for any other result.
                Return (FileSystem.IO.File.Xml.Save(Of Object)(Me.Custom, Me.Parent.Locations.File.Settings) Is Nothing)

            ElseIf Me._parent.Serializer = App.Serializers.Json Then
                Return (FileSystem.IO.File.Serializer.SaveJson(Of Object)(Me.Custom, Me.Parent.Locations.File.Settings, Me._parent.Settings._SerializerOptions) Is Nothing)

            Else
                Throw New ArgumentOutOfRangeException("Serializer", $"The {NameOf(Me._parent.Serializer)} parameter is not of a supported value.")
            End If
        End Function

#End Region

    End Class

End Namespace
