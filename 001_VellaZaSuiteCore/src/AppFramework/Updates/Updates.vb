' Defines an update database: a named, versioned record that lists update files along with the
' host application version range each one needs, and saves or loads it as JSON through the suite's
' file serializer. Database owns a collection of File entries. Save can briefly clear each entry's
' source path so that the written file carries no local locations, then puts those paths back. The
' ShouldSerialize methods follow the pattern that XmlSerializer, Json.NET and the property grid
' check, so empty or default values are left out of the output. Nested Constants classes hold the
' database file name, the export extension and the %...% placeholder tokens.
Imports System.IO
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.FileSystem.IO
Imports Newtonsoft.Json
Imports FileSerializer = VellaZa.Suite.FileSystem.IO.File.Serializer

Namespace AppFramework.Updates

#Region "Update Database"

#Region "Database"

    ''' <summary>
    ''' Top-level record of an update package, with descriptive metadata, the range of host
    ''' application versions it targets, and the File entries that make it up.
    ''' </summary>
    <Serializable, XmlType("AppFramework.Updates.Database")>
    Public Class Database
        Private _Name As String = ""
        Private _Version As New Version(1, 0, 0, 0)
        Private _Description As String = ""
        Private _AppMinimumVersion As Version
        Private _AppMaximumVersion As Version
        ''' <summary>
        ''' Starts as an empty collection so Save can loop over it right after construction; only an
        ''' explicit Files = Nothing leaves it unset.
        ''' </summary>
        Private _Files As New Collection(Of File)

        ' Name.
        <Category(""),
         DefaultValue(""),
         Description("The name of the database."),
         Browsable(True)>
        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(ByVal value As String)
                Me._Name = value
            End Set
        End Property

        ' Version.
        <Category(""),
         Description("The version of the database."),
         Browsable(True)>
        Public Property Version As Version
            Get
                Return Me._Version
            End Get
            Set(ByVal value As Version)
                Me._Version = value
            End Set
        End Property

        ''' <summary>
        ''' Called by name by serializers and the designer; the version is written only when it is
        ''' neither empty (by the IsEmpty extension) nor exactly 1.0.0.0. AndAlso short-circuits, so
        ''' the components are read only after IsEmpty returns False.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeVersion() As Boolean
            Return (Not _Version.IsEmpty) AndAlso Not (Version.Major = 1 AndAlso Version.Minor = 0 AndAlso Version.Build = 0 AndAlso Version.Revision = 0)
        End Function

        ' Description.
        <Category(""),
         DefaultValue(""),
         Description("The description for the database."),
         Browsable(True)>
        Public Property Description As String
            Get
                Return Me._Description
            End Get
            Set(ByVal value As String)
                Me._Description = value
            End Set
        End Property

        ' AppMinimumVersion.
        <Category("Behavior"),
         Description("The minimum required version of the host application that is needed to install this database update."),
         Browsable(True)>
        Public Property AppMinimumVersion As Version
            Get
                Return Me._AppMinimumVersion
            End Get
            Set(ByVal value As Version)
                Me._AppMinimumVersion = value
            End Set
        End Property

        ''' <summary>
        ''' The minimum app version has no default, so it is written whenever the IsEmpty extension
        ''' does not report it empty.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeAppMinimumVersion() As Boolean
            Return (Not _AppMinimumVersion.IsEmpty)
        End Function

        ' AppMaximumVersion.
        <Category("Behavior"),
         Description("The maximum version of the host application that is needed to install this database update; any versions higher than this will not be able to install this update."),
         Browsable(True)>
        Public Property AppMaximumVersion As Version
            Get
                Return Me._AppMaximumVersion
            End Get
            Set(ByVal value As Version)
                Me._AppMaximumVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same rule as the minimum version check, applied to the upper bound.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeAppMaximumVersion() As Boolean
            Return (Not _AppMaximumVersion.IsEmpty)
        End Function

        ' Files.
        <Category(""),
         Description(""),
         Browsable(True)>
        Public Property Files As Collection(Of File)
            Get
                Return Me._Files
            End Get
            Set(ByVal value As Collection(Of File))
                Me._Files = value
            End Set
        End Property
        ''' <summary>
        ''' Leaves the Files element out both when the collection is Nothing and when it holds no
        ''' entries, so a saved database with no files has no Files key.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeFiles() As Boolean
            Return (_Files IsNot Nothing) AndAlso (_Files.Count > 0)
        End Function

        ''' <summary>
        ''' Reads a database from JSON with no serializer options; any parse or I/O behaviour comes
        ''' from FileSerializer.LoadJson.
        ''' </summary>
        Public Shared Function Load(ByVal fileName As String) As Database
            Return FileSerializer.LoadJson(Of Database)(fileName, FileSerializer.SerializerOptions.None)

        End Function
        ''' <summary>
        ''' With redistributable set, each entry's FileName (its local source path) is blanked
        ''' before writing and restored afterward, so the in-memory database keeps its paths while
        ''' the saved file does not.
        ''' </summary>
        Public Overloads Function Save(ByVal fileName As String, Optional ByVal redistributable As Boolean = False) As Boolean
            Dim filesPaths As New Dictionary(Of Integer, String)
            ' Paths are keyed by each File's GetHashCode so the second loop can find the path that
            ' belongs to the same object.
            If redistributable Then
                For Each updateFile As File In Files
                    filesPaths.Add(updateFile.GetHashCode, updateFile.FileName)
                    ' The FileName setter changes Name only for non-empty values, so blanking the
                    ' path here leaves the already derived Name in the saved output.
                    updateFile.FileName = "" ' Clear path data.
                Next
            End If

            ' Writes indented JSON to fileName and returns the serialized text, which is used
            ' below.
            Dim dbSerialized As String = FileSerializer.SaveJson(Me, fileName, FileSerializer.SerializerOptions.Indented)

            ' This must run after SaveJson, because restoring paths any earlier would write them
            ' into the redistributable file.
            If redistributable Then
                For Each updateFile As File In Files
                    updateFile.FileName = filesPaths.Item(updateFile.GetHashCode) ' Re-store path data.
                Next
            End If

            Return dbSerialized.IsEmpty

        End Function

        ''' <summary>
        ''' Groups string constants used by the update framework; none of the classes hold instance
        ''' state.
        ''' </summary>
        <XmlType("VellaZa.Suite.Core.AppFramework.Updates.Database.Constants")>
        Public Class Constants
            <XmlType("AppFramework.Updates.Constants.Filenames")>
            Public Class Filenames
                ''' <summary>
                ''' File name used for the database itself, with the extension used when it is
                ''' exported.
                ''' </summary>
                Public Const DATABASE_FILENAME As String = "!AFDB.JSO"
                Public Const DATABASE_EXPORTED_EXTENSION As String = "afu"
            End Class
            <XmlType("AppFramework.Updates.Constants.Codes")>
            Public Class Codes
                ''' <summary>
                ''' Path placeholder tokens. The bare PATH value "%PATH_" is the common prefix of
                ''' every full token in this class, so a match on that prefix catches any of them.
                ''' </summary>
                <XmlType("AppFramework.Updates.Constants.Codes.Path")>
                Public Class Path
                    Public Const PATH As String = "%PATH_"
                    Public Const PATH_APP As String = "%PATH_APP%"
                    Public Const PATH_APPDATA As String = "%PATH_APPDATA%"
                    Public Const PATH_LOGS As String = "%PATH_LOGS%"
                    Public Const PATH_UPDATES As String = "%PATH_UPDATES%"
                    Public Const PATH_PLUGINS As String = "%PATH_PLUGINS%"
                    Public Const PATH_THEMES As String = "%PATH_THEMES%"
                    Public Const PATH_TOOLS As String = "%PATH_TOOLS%"
                    Public Const PATH_PGO As String = "%PATH_PGO%"
                End Class
                ''' <summary>
                ''' File placeholder tokens. FILE ("%FILE_") is the shared prefix of each FILE_*
                ''' token, in the same way as the Path class.
                ''' </summary>
                <XmlType("AppFramework.Updates.Constants.Codes.File")>
                Public Class File
                    Public Const FILE As String = "%FILE_"
                    Public Const FILE_APP As String = "%FILE_APP%"
                    Public Const FILE_ARCHIVER As String = "%FILE_ARCHIVER%"
                    Public Const FILE_LOG As String = "%FILE_LOG%"
                    Public Const FILE_PLUGINS As String = "%FILE_PLUGINS%"
                    Public Const FILE_SETTINGS As String = "%FILE_SETTINGS%"
                    Public Const FILE_SYSTEM As String = "%FILE_SYSTEM%"
                End Class
                ''' <summary>
                ''' WIN ("%WIN_") is the shared prefix of each Windows token; every full token is
                ''' closed with a trailing percent sign.
                ''' </summary>
                <XmlType("AppFramework.Updates.Constants.Codes.Windows")>
                Public Class Windows ' Windows specific path placeholders
                    Public Const WIN As String = "%WIN_"
                    Public Const WIN_APPDATA As String = "%WIN_APPDATA%"
                    Public Const WIN_DESKTOP As String = "%WIN_DESKTOP%"
                    Public Const WIN_MYDOCS As String = "%WIN_MYDOCS%"
                    Public Const WIN_MYVIDEOS As String = "%WIN_MYVIDEOS%"
                    Public Const WIN_PROGRAMFILES As String = "%WIN_PROGRAMFILES%"
                    Public Const WIN_STARTMENU As String = "%WIN_STARTMENU%"
                    Public Const WIN_SYSTEM As String = "%WIN_SYSTEM%"
                    Public Const WIN_STARTUP As String = "%WIN_STARTUP%"
                    Public Const WIN_USERPROFILE As String = "%WIN_USERPROFILE%"
                    Public Const WIN_WINDOWS As String = "%WIN_WINDOWS%"
                End Class
            End Class
        End Class
    End Class

#End Region ' Update Database

#Region "File"

    ''' <summary>
    ''' A single entry in an update database: a source file with its size, CRC text, grouping,
    ''' install behaviour flags and destination, and the app version range it needs. Name, FileName,
    ''' FileSize, FileCrc, Enabled, Extract, Destination, RequiresPrevious and Changes carry
    ''' XmlAttribute, so XmlSerializer writes them as attributes; the remaining serialized
    ''' properties become elements. Logo16 and Status are excluded from both XML and JSON.
    ''' </summary>
    <Serializable, XmlType("AppFramework.Updates.File")>
    Public Class File
        Private _Name As String = ""
        Private _fileName As String = ""
        Private _FileSize As Long
        Private _FileCrc As String = ""
        Private _Group As String = ""
        ''' <summary>
        ''' New entries start enabled, which matches the DefaultValue(True) that the designer shows
        ''' on Enabled.
        ''' </summary>
        Private _Enabled As Boolean = True
        Private _Extract As Boolean
        Private _Destination As String = ""
        Private _RequiresPrevious As Boolean
        ''' <summary>
        ''' Both version bounds start as Nothing and are serialized only when the IsNotEmpty
        ''' extension reports a value.
        ''' </summary>
        Private _RequiresAppMinVersion As Version
        Private _SupportsAppMaxVersion As Version
        Private _RequiresRestart As Boolean
        Private _Changes As String = ""
        Private _Logo16 As Image
        Private _Status As String = ""

        <Category(""),
         DefaultValue(""),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(ByVal value As String)
                Me._Name = value
            End Set
        End Property

        ''' <summary>
        ''' Setting a non-empty path also sets Name to its last segment. For example,
        ''' "C:\build\bin\app.dll" gives Name "app.dll". Setting "" keeps the previous Name, which
        ''' Database.Save depends on when it blanks paths.
        ''' </summary>
        <Category(""),
         DefaultValue(""),
         ParenthesizePropertyName(True),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property FileName As String
            Get
                Return Me._fileName
            End Get
            Set(ByVal value As String)
                Me._fileName = value
                If _fileName.IsNotEmpty Then
                    ' System.IO.Path is fully qualified because File, Constants.Codes.Path and
                    ' other names here would otherwise shadow the framework types.
                    _Name = If(_fileName.IsNotEmpty, System.IO.Path.GetFileName(_fileName), "")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The file size is stored as given; nothing in this class computes it from the file on
        ''' disk.
        ''' </summary>
        <Category(""),
        DefaultValue(0),
        Description(""),
        Browsable(True),
        System.Xml.Serialization.XmlAttribute()>
        Public Property FileSize As Long
            Get
                Return Me._FileSize
            End Get
            Set(ByVal value As Long)
                Me._FileSize = value
            End Set
        End Property


        ''' <summary>
        ''' CRC text is stored as given, with no checking of its format here.
        ''' </summary>
        <Category(""),
         DefaultValue(""),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property FileCrc As String
            Get
                Return Me._FileCrc
            End Get
            Set(ByVal value As String)
                Me._FileCrc = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike most of the simple properties, Group has no XmlAttribute, so XmlSerializer writes
        ''' it as a child element.
        ''' </summary>
        <Category("Behavior"),
         Description(""),
         Browsable(True),
         DefaultValue("")>
        Public Property [Group] As String
            Get
                Return Me._Group
            End Get
            Set(ByVal value As String)
                Me._Group = value
            End Set
        End Property

        <Category("Behavior"),
         DefaultValue(True),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property Enabled As Boolean
            Get
                Return Me._Enabled
            End Get
            Set(ByVal value As Boolean)
                Me._Enabled = value
            End Set
        End Property

        <Category("Behavior"),
         DefaultValue(False),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property Extract As Boolean
            Get
                Return Me._Extract
            End Get
            Set(ByVal value As Boolean)
                Me._Extract = value
            End Set
        End Property

        <Category("Behavior"),
         DefaultValue(""),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property Destination As String
            Get
                Return Me._Destination
            End Get
            Set(ByVal value As String)
                Me._Destination = value
            End Set
        End Property

        <Category("Behavior"),
         DefaultValue(False),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property RequiresPrevious As Boolean
            Get
                Return Me._RequiresPrevious
            End Get
            Set(ByVal value As Boolean)
                Me._RequiresPrevious = value
            End Set
        End Property

        ''' <summary>
        ''' No DefaultValue is set, so inclusion is decided entirely by
        ''' ShouldSerializeRequiresAppMinVersion.
        ''' </summary>
        <Category("Behavior"),
         Description(""),
         Browsable(True)>
        Public Property RequiresAppMinVersion As Version
            Get
                Return Me._RequiresAppMinVersion
            End Get
            Set(ByVal value As Version)
                Me._RequiresAppMinVersion = value
            End Set
        End Property
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeRequiresAppMinVersion() As Boolean
            Return _RequiresAppMinVersion.IsNotEmpty
        End Function

        ''' <summary>
        ''' This is the per-file upper bound, paired with ShouldSerializeSupportsAppMaxVersion
        ''' below.
        ''' </summary>
        <Category("Behavior"),
         Description(""),
         Browsable(True)>
        Public Property SupportsAppMaxVersion As Version
            Get
                Return Me._SupportsAppMaxVersion
            End Get
            Set(ByVal value As Version)
                Me._SupportsAppMaxVersion = value
            End Set
        End Property
        <EditorBrowsable(EditorBrowsableState.Advanced),
         Browsable(False)>
        Public Function ShouldSerializeSupportsAppMaxVersion() As Boolean
            Return _SupportsAppMaxVersion.IsNotEmpty
        End Function

        <Category("Behavior"),
         Description(""),
         Browsable(True),
         DefaultValue(False)>
        Public Property RequiresRestart As Boolean
            Get
                Return Me._RequiresRestart
            End Get
            Set(ByVal value As Boolean)
                Me._RequiresRestart = value
            End Set
        End Property


        ''' <summary>
        ''' Change notes are serialized as an XML attribute, so in XML output any line breaks have
        ''' to fit into attribute text.
        ''' </summary>
        <Category(""),
         DefaultValue(""),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlAttribute()>
        Public Property Changes As String
            Get
                Return Me._Changes
            End Get
            Set(ByVal value As String)
                Me._Changes = value
            End Set
        End Property

        ''' <summary>
        ''' Ignored by both XmlSerializer and Json.NET, so an image set here never reaches disk and
        ''' is Nothing after Load.
        ''' </summary>
        <Category(""),
         Description(""),
         Browsable(True),
         System.Xml.Serialization.XmlIgnore(),
         Newtonsoft.Json.JsonIgnore()>
        Public Property Logo16 As Image
            Get
                Return Me._Logo16
            End Get
            Set(ByVal value As Image)
                Me._Logo16 = value
            End Set
        End Property

        ''' <summary>
        ''' Runtime-only status text. It is ignored by both serializers, so after Load it is always
        ''' the "" set by the field initializer.
        ''' </summary>
        <Category(""),
         Description(""),
         Browsable(True),
         DefaultValue(""),
         System.Xml.Serialization.XmlIgnore(),
         Newtonsoft.Json.JsonIgnore()>
        Public Property Status As String
            Get
                Return Me._Status
            End Get
            Set(ByVal value As String)
                Me._Status = value
            End Set
        End Property

    End Class

#End Region ' Update File

#End Region ' Update Database

End Namespace
