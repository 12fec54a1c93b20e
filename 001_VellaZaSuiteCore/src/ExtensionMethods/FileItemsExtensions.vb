Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.CompilerServices
Imports VellaZa.Suite.FileSystem.IO.Directory

Namespace ExtensionMethods
Public Module FileItemsExtensions

#Region " Has Items "

	''' <summary>
	''' Determines whether or not the <see cref="FileItems"/> has files or folders items.
	''' </summary>
	<SuppressMessage("ReSharper", "ConvertIfStatementToReturnStatement")>
	<Extension()>
	Public Function HasItems(ByVal fileItems As FileItems) As Boolean
		' Nothing counts as having no items. Items itself must not be Nothing, because its Count
		' is read.
		If fileItems Is Nothing Then Return False
		If fileItems.Items.Count > 0 Then Return True
		Return False
	End Function

	''' <summary>
	''' Determines whether or not the <see cref="FileItems"/> has no files or folders items.
	''' </summary>
	<SuppressMessage("ReSharper", "ConvertIfStatementToReturnStatement")>
	<Extension()>
	Public Function HasNoItems(ByVal fileItems As FileItems) As Boolean
		' Kept as the exact opposite of HasItems: Nothing and an empty Items both give True.
		If fileItems Is Nothing Then Return True
		If fileItems.Items.Count = 0 Then Return True
		Return False
	End Function

#End Region

End Module
End Namespace
