' Keeps the languages found in the parent App's languages folder and the one marked active. Setup
' clears the list and loads each JSON file there through Language.Load, skipping any that load as
' Nothing. List exposes a read-only view; Active is set independently of it.
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports VellaZa.Suite.FileSystem.IO.Directory
Imports VellaZa.Suite.FileSystem.IO.Directory.FileItems
Imports Newtonsoft.Json

Namespace AppFramework.Languages
Public NotInheritable Class Languages

#Region "Constructors"
    
    Public Sub New(parent As App)
		_parent = parent
		_list = New List(Of Language)
	End Sub

#End Region

#Region "Public Properties / Accessors"

	<XmlIgnore>
	<JsonIgnore>
	<IgnoreDataMember>
	Friend ReadOnly Property Parent() As App
		Get
			Return _parent
		End Get
	End Property
	Protected Friend _parent As App

	Public Property Active() As Language
		Get
			Return _active
		End Get
		Set(value As Language)
			_active = value
		End Set
	End Property
	Protected Friend _active As Language

	Public ReadOnly Property List() As ReadOnlyCollection(Of Language)
		Get
			Return _list.AsReadOnly()
		End Get
	End Property
	Protected Friend _list As List(Of Language)

#End Region

#Region "Public Methods"

	''' <summary>
	''' Clearing first makes repeated calls rebuild rather than duplicate; Active is untouched, so
	''' it may keep a Language no longer in the list.
	''' </summary>
	Protected Friend Sub Setup()
		Me._list.Clear()
		Dim files As FileItems = GetFiles(Me._parent.Locations.Path.Languages, SearchOptions.JsonOptions)
		If files.Items.Count = 0 Then
			Exit Sub
		End If
		For Each fi As FileItem In files.Items
			Dim l As Language = Language.Load(fi)
			If l Is Nothing Then
				Continue For
			End If
			Me._list.Add(l)
		Next
    End Sub

#End Region

End Class
End Namespace
