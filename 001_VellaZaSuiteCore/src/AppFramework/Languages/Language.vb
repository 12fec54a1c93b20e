' Holds one translation: descriptive metadata plus two lists of TranslatedString entries. Messages
' are looked up by category and key, and dialog entries are keyed by a control's full path and its
' original text. Load reads a JSON file into an instance and remembers the FileItem it came from.
' Save writes the instance back as indented JSON to that file unless another name is given. The
' ShouldSerialize methods keep empty lists out of the output, and FileItem itself is never
' serialized.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports VellaZa.Suite.Controls.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.FileSystem.IO.Directory
Imports VellaZa.Suite.FileSystem.IO.Directory.FileItems
Imports VellaZa.Suite.FileSystem.IO.File
Imports VellaZa.Suite.FileSystem.IO.File.Serializer
Imports Newtonsoft.Json
Imports System.Xml.Serialization

Namespace AppFramework.Languages
Public NotInheritable Class Language

#Region "Class Members / Global Variables"

	''' <summary>
	''' Set by the FileItem constructor or by Load; Save falls back to it when no file name is
	''' given, so it must be set for that call.
	''' </summary>
	Private _FileItem As FileItem

#End Region

#Region "Constructors"

	Public Sub New(item As FileItem)
		_FileItem = item
		_Messages = New List(Of TranslatedString)
		_Dialogs = New List(Of TranslatedString)
	End Sub

	''' <summary>
	''' Lets a serializer create an empty instance; the lists start empty so adds work at once, and
	''' FileItem stays Nothing until Load sets it.
	''' </summary>
	Public Sub New()
		_Messages = New List(Of TranslatedString)
		_Dialogs = New List(Of TranslatedString)
	End Sub

#End Region

#Region "Public Properties / Accessors"

	<XmlIgnore>
	<JsonIgnore>
	<IgnoreDataMember>
	Public ReadOnly Property FileItem As FileItem
		Get
			Return _FileItem
		End Get
	End Property

	<Category("")>
	<DefaultValue("")>
	<Description("")>
	<Browsable(True)>
	Public Property Name() As String = ""

	<Category("")>
	<DefaultValue("")>
	<Description("")>
	<Browsable(True)>
	Public Property NameNative() As String = ""

	<Category("")>
	<DefaultValue("")>
	<Description("")>
	<Browsable(True)>
	Public Property NameCode() As String = ""

	<Category("")>
	<Description("The version of the language file. This should be updated whenever a change is made to the language's translation so the host application knows if it is the latest version.")>
	<Browsable(True)>
	Public Property Version() As Version = New Version(1, 0, 0, 0)

	<Category("")>
	<DefaultValue("")>
	<Description("")>
	<Browsable(True)>
	Public Property Author() As String = ""

	<Category("")>
	<DefaultValue("")>
	<Description("")>
	<Browsable(True)>
	Public Property AuthorWebsite() As String = ""

	<Category("")>
	<Description("")>
	<Browsable(True)>
	Public Property Dialogs As List(Of TranslatedString)

	''' <summary>
	''' Follows the ShouldSerialize naming pattern, so serializers and designers that honour it omit
	''' Dialogs when it is Nothing or empty.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Browsable(False)>
	Public Function ShouldSerializeDialogs() As Boolean
		Return _Dialogs IsNot Nothing AndAlso _Dialogs.Count > 0
	End Function

	<Category("")>
	<Description("")>
	<Browsable(True)>
	Public Property Messages As List(Of TranslatedString)

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Browsable(False)>
	Public Function ShouldSerializeMessages() As Boolean
		Return _Messages IsNot Nothing AndAlso _Messages.Count > 0
	End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Adds an entry with an empty control path and no duplicate check, so GetMessage returns
    ''' whichever matching entry was added first.
    ''' </summary>
    Public Sub AddMessage(category As String, key As String, text As String)
        _Messages.Add(New TranslatedString("", key, text, category))
    End Sub

    ''' <summary>
    ''' Records the control's current Text under its full path, with text as the translation; both
    ''' the path and Text must be non-empty or this throws.
    ''' </summary>
    Public Sub AddDialog(ctrl As Control, Optional text As String = "")
        Dim path = ctrl.GetFullPath
        If path.IsEmpty Then
            Throw New InvalidOperationException("Unable to determine the control's full path.")
        End If
        If ctrl.Text.IsEmpty Then
            Throw New InvalidOperationException("The control has an empty (null or zero-length) .Text property.")
        End If
        _Dialogs.Add(New TranslatedString(path, ctrl.Text, text))
    End Sub

    ''' <summary>
    ''' Scans Messages in order, comparing category and key case-insensitively via ToLower. With no
    ''' match it returns a new entry that is not stored: GetMessage("Errors", "Save", "Failed")
    ''' gives Translated "Failed". A Nothing category or key argument throws on ToLower.
    ''' </summary>
    Public Function GetMessage(category As String, key As String, Optional ByVal [default] As String = "") As TranslatedString
        For Each t In _Messages
            If t.Category.ToLower = category.ToLower AndAlso t.Name.ToLower = key.ToLower Then
                Return t
            End If
        Next
        Return New TranslatedString("", key, [default], category)
    End Function

#End Region

#Region "Public Classes - Translation Data"

    ''' <summary>
    ''' One translated text: Name is the message key, or for dialogs the control's original Text,
    ''' and ControlPath is empty for messages.
    ''' </summary>
    Public Class TranslatedString

#Region "Constructors"

        Public Sub New(controlPath As String, name As String, 
                translated As String, Optional category As String = Nothing)

            _Category = category
            _Name = name
            _Translated = translated

            ' The control path is kept whether or not a category is given.
            _ControlPath = controlPath
        End Sub

        Public Sub New()

        End Sub

#End Region

#Region "Public Properties / Accessors"

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        Public Property Name As String = ""

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        Public Property Category As String

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        Public Property ControlPath As String

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        Public Property Translated As String

#End Region

#Region "Public Methods"

        Public Overrides Function ToString() As String
            ' _Name?.Length > 0 yields Nothing when _Name is Nothing, which If treats as False, so
            ' unnamed entries fall back to the type name.
            Return If(_Name?.Length > 0, $"{_Name}: {_Translated}", MyBase.ToString)
        End Function

#End Region

    End Class

#End Region

#Region "Public Static Methods"

    ''' <summary>
    ''' If LoadJson yields Nothing the result is Nothing; otherwise the FileItem is attached so a
    ''' later Save with no name writes back to the same file.
    ''' </summary>
    Public Overloads Shared Function Load(fileItem As FileItem) As Language
        Dim ret = LoadJson(Of Language)(fileItem.PathAndFilename, SerializerOptions.None)
        If ret IsNot Nothing Then ret._FileItem = fileItem
        Return ret
    End Function

    ''' <summary>
    ''' Same as the FileItem overload, but builds the FileItem from the name first.
    ''' </summary>
    Public Overloads Shared Function Load(fileName As String) As Language
        Dim fileItem = New FileItem(fileName)
        Dim ret = LoadJson(Of Language)(fileName, SerializerOptions.None)
        If ret IsNot Nothing Then ret._FileItem = fileItem
        Return ret
    End Function

#End Region

    ''' <summary>
    ''' An empty or Nothing name falls back to the loaded file's path; output is indented, while
    ''' Load reads with no options.
    ''' </summary>
    Public Overloads Sub Save(Optional fileName As String = Nothing)
		If fileName.IsEmpty Then fileName = _FileItem.PathAndFilename
		SaveJson(Me, fileName, SerializerOptions.Indented)
	End Sub

	Public Overrides Function ToString() As String
		Return If(_Name.IsNotEmpty, _Name, MyBase.ToString)
	End Function
End Class
End Namespace
