Imports System.ComponentModel
Imports System.Xml.Serialization

Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports Newtonsoft.Json

Namespace AppFramework
	''' <summary>
	''' Crash-reporting settings. The owning App is excluded from JSON and XML output.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
	<XmlType("VellaZa.Suite.Core.AppFramework.ExceptionsSettings")>
	Public Class ExceptionsSettings
		''' <summary>
		''' The owning App is kept only here and in the nested data object, and both copies are left
		''' out of JSON and XML output, so anything read back from a file has a null parent until
		''' code sets it.
		''' </summary>
		<XmlIgnore>
		<JsonIgnore>
		Friend _parent As App
#Region "Constructors & Destructors"
		''' <summary>
		''' Field initializers run before this body, so the URL and token already hold their
		''' defaults when the command-line lookup runs. The current field value is passed as the
		''' second argument to GetValue. _parent is assigned first so the AdditionalExceptionData
		''' created next receives the same App.
		''' </summary>
		Public Sub New(app As App)
			_parent = app
			_AdditionalData = New AdditionalExceptionData(_parent)
			' The tracker's address and API token can be given on the command line, for example
			' "submissionurl=http://127.0.0.1:8080/ submissiontoken=TOKEN".
			_SubmissionUrl = app.Parameters.GetValue("submissionurl", _SubmissionUrl)
			_SubmissionApiToken = app.Parameters.GetValue("submissiontoken", _SubmissionApiToken)
		End Sub
#End Region

#Region "Properties"
		<JsonIgnore>
		<XmlIgnore>
		Public ReadOnly Property Parent As App
			Get
				Return _parent
			End Get
		End Property

		''' <summary>
		''' Reports go to MantisBT unless another mode is chosen.
		''' </summary>
		Private _Handler As HandlingModes = HandlingModes.MantisBT
		''' <summary>
		''' Each property on this class is marked Browsable, and its DefaultValue attribute mirrors
		''' the field's initial value, so a change to one should be made to the other.
		''' </summary>
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue(GetType(HandlingModes), "MantisBT")>
		Public Property Handler As HandlingModes
			Get
				Return _Handler
			End Get
			Set
				_Handler = Value
			End Set
		End Property

		Private _CatchFirstChanceExceptions As Boolean
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue(False)>
		Public Property CatchFirstChanceExceptions As Boolean
			Get
				Return _CatchFirstChanceExceptions
			End Get
			Set
				_CatchFirstChanceExceptions = Value
			End Set
		End Property

		Private _AllowScreenshot As Boolean
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue(False)>
		Public Property AllowScreenshot As Boolean
			Get
				Return _AllowScreenshot
			End Get
			Set
				_AllowScreenshot = Value
			End Set
		End Property

		''' <summary>
		''' There is no setter, so the AdditionalExceptionData object made in the constructor stays
		''' for the life of these settings. Its entries are changed through its own methods or its
		''' Data list.
		''' </summary>
		Private _AdditionalData As AdditionalExceptionData
		<Category("")>
		<Description("")>
		<Browsable(True)>
		Public ReadOnly Property AdditionalData As AdditionalExceptionData
			Get
				Return _AdditionalData
			End Get
		End Property

		Private _SubmissionUrl As String = "http://tracker.example/"
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue("http://tracker.example/")>
		Public Property SubmissionUrl As String
			Get
				Return _SubmissionUrl
			End Get
			Set
				_SubmissionUrl = Value
			End Set
		End Property

		Private _SubmissionApiToken As String = "YOUR_MANTIS_API_TOKEN"
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue("YOUR_MANTIS_API_TOKEN")>
		Public Property SubmissionApiToken As String
			Get
				Return _SubmissionApiToken
			End Get
			Set
				_SubmissionApiToken = Value
			End Set
		End Property

		''' <summary>
		''' This field has no initializer, so it starts as Nothing rather than the empty string
		''' named in DefaultValue.
		''' </summary>
		Private _OverriddenProjectName As String
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue("")>
		Public Property OverriddenProjectName As String
			Get
				Return _OverriddenProjectName
			End Get
			Set
				_OverriddenProjectName = Value
			End Set
		End Property
#End Region

#Region "Constants & Enumurables"
		''' <summary>
		''' Holds an ordered list of name/value pairs. Names are not required to be unique, and
		''' lookups by name match the earliest entry.
		''' </summary>
		<XmlType("VellaZa.Suite.Core.AppFramework.ExceptionsSettings.AdditionalExceptionData")>
		Public Class AdditionalExceptionData
			Private _App As App
			<Category("")>
			<Description("")>
			<Browsable(True)>
			<XmlIgnore>
			<JsonIgnore>
			Public Property App As App
				Get
					Return _App
				End Get
				Set
					_App = Value
				End Set
			End Property

			''' <summary>
			''' The setter swaps in a whole new list. Every method below works on whatever list is
			''' current.
			''' </summary>
			Private _Data As List(Of DataItem)
			<Category("")>
			<Description("")>
			<Browsable(True)>
			Public Property Data As List(Of DataItem)
				Get
					Return _Data
				End Get
				Set
					_Data = Value
				End Set
			End Property

			''' <summary>
			''' The list is created before App is set, so a newly built object never has a null
			''' Data.
			''' </summary>
			Public Sub New(app As App)
				_Data = New List(Of DataItem)
				Me.App = app
			End Sub

			Public Sub Clear()
				_Data.Clear()
			End Sub

			''' <summary>
			''' Replaces every existing entry with this single one.
			''' </summary>
			Public Sub AddDataAfterClear(name As String, value As String)
				' An empty name throws ArgumentNullException as well as a null one. A null value
				' is stored as the text "<null>".
				If name.IsEmpty() Then Throw New ArgumentNullException(NameOf(name), $"{NameOf(name)} parameter cannot be null (Nothing in Visual Basic) or empty.")
				If value Is Nothing Then value = "<null>"

				_Data.Clear()

				_Data.Add(New DataItem(name, value))
			End Sub

			''' <summary>
			''' Appends without checking for an existing name. Adding "User" twice keeps both
			''' entries, and GetData and RemoveData act only on the earlier one.
			''' </summary>
			Public Sub AddData(name As String, value As String)
				If name.IsEmpty() Then Throw New ArgumentNullException(NameOf(name), $"{NameOf(name)} parameter cannot be null (Nothing in Visual Basic) or empty.")
				If value Is Nothing Then value = "<null>"

				_Data.Add(New DataItem(name, value))
			End Sub

			''' <summary>
			''' Only the first entry matching the name is removed, so duplicates remain.
			''' </summary>
			Public Function RemoveData(name As String) As Boolean
				If name.IsEmpty() Then Throw New ArgumentNullException(NameOf(name), $"{NameOf(name)} parameter cannot be null (Nothing in Visual Basic) or empty.")

				' Looking up through GetData makes removal case-insensitive, so RemoveData("USER")
				' removes an entry named "User".
				Dim _foundItem As DataItem = GetData(name)

				If _foundItem Is Nothing Then Return False

				' DataItem does not override Equals, so List.Remove compares references and
				' removes exactly the instance GetData found.
				_Data.Remove(_foundItem)
				Return True
			End Function

			''' <summary>
			''' Scans in insertion order and returns the first match, or Nothing if no entry
			''' matches.
			''' </summary>
			Public Function GetData(name As String) As DataItem
				If name.IsEmpty() Then Throw New ArgumentNullException(NameOf(name), $"{NameOf(name)} parameter cannot be null (Nothing in Visual Basic) or empty.")

				' Both sides are upper-cased, so "user" finds an entry named "User".
				name = name.ToUpper()

				For Each _exceptionData As DataItem In _Data
					' Every stored entry is expected to have a non-null Name. An entry built with
					' the parameterless constructor and never named would throw here when its turn
					' in the scan comes.
					If _exceptionData.Name.ToUpper() = name Then Return _exceptionData
				Next

				Return Nothing
			End Function
			<EditorBrowsable(EditorBrowsableState.Advanced)>
			<XmlType("VellaZa.Suite.Core.AppFramework.ExceptionsSettings.AdditionalExceptionData.DataItem")>
			Public Class DataItem
				Private _Name As String
				Public Sub New(name As String, value As String)
					_Name = name
					_Value = value
				End Sub

				''' <summary>
				''' XmlSerializer needs a public parameterless constructor to rebuild items. Name
				''' and Value stay Nothing until they are set.
				''' </summary>
				Public Sub New()
				End Sub

				<Category("")>
				<Description("")>
				<Browsable(True)>
				<DefaultValue("")>
				Public Property Name As String
					Get
						Return _Name
					End Get
					Set
						_Name = Value
					End Set
				End Property

				Private _Value As String
				<Category("")>
				<Description("")>
				<Browsable(True)>
				<DefaultValue("")>
				Public Property Value As String
					Get
						Return _Value
					End Get
					Set
						_Value = Value
					End Set
				End Property

				Public Overrides Function ToString() As String
					' With no name, ToString falls back to the type name. Otherwise it gives
					' "Name: Value", for example "Build: 42".
					If Name Is Nothing OrElse Name.Length <= 0 Then Return MyBase.ToString()
					Return $"{Name}: {Value}"
				End Function
			End Class
		End Class
		''' <summary>
		''' No explicit values are given, so None through MantisBT are numbered 0 to 3 by their
		''' order. Newtonsoft writes enums as numbers by default, so reordering these members
		''' changes the meaning of saved JSON.
		''' </summary>
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<XmlType("VellaZa.Suite.Core.AppFramework.ExceptionsSettings.HandlingModes")>
		Public Enum HandlingModes
			None
			CaptureWithNoReporting
			CaptureToLog
			MantisBT
		End Enum
#End Region
	End Class
End Namespace
