#Region "Array List Extensions "

Imports System.Runtime.CompilerServices
Imports System.Text
Imports VellaZa.Suite.Core.Utility

Namespace ExtensionMethods
''' <summary>
''' Shares its name with the empty-check module but sits in a different namespace, so both can be
''' imported together.
''' </summary>
Public Module ArrayExtensions

#Region "To List "

	''' <summary>
	''' Converts this <see cref="System.String" /> array to a generic list.
	''' </summary>
	<Extension()>
	Public Function ToList(ByVal values As String()) As List(Of String)
		' A null or empty array returns Nothing, not an empty list, so callers must check the
		' result before using it.
		If values Is Nothing OrElse values.Length = 0 Then Return Nothing
		' Capacity is preset to the array length so AddRange does not have to grow the list.
		Dim list As New List(Of String)(capacity:=values.Length)
		list.AddRange(values)
		Return list
	End Function

	''' <summary>
	''' Converts this <see cref="System.Int32" /> array to a generic list.
	''' </summary>
	<Extension()>
	Public Function ToList(ByVal values As Integer()) As List(Of Integer)
		If values Is Nothing OrElse values.Length = 0 Then Return Nothing
		Dim list As New List(Of Integer)(capacity:=values.Length)
		list.AddRange(values)
		Return list
	End Function

	''' <summary>
	''' Converts this <see cref="System.Decimal" /> array to a generic list.
	''' </summary>
	<Extension()>
	Public Function ToList(ByVal values As Decimal()) As List(Of Decimal)
		If values Is Nothing OrElse values.Length = 0 Then Return Nothing
		Dim list As New List(Of Decimal)(capacity:=values.Length)
		list.AddRange(values)
		Return list
	End Function

	''' <summary>
	''' Removes the first element from <i>value</i>.
	''' </summary>
	<Extension()>
	Public Sub RemoveFirst(ByVal value As IList)
		' Nothing throws, but an empty list is left alone and no error is raised.
		If value Is Nothing Then Throw New ArgumentNullException("value", "Collection is null (Nothing in Visual Basic).")
		If value.Count = 0 Then Return
		value.RemoveAt(0)
	End Sub

	''' <summary>
	''' Removes the last element from <i>value</i>.
	''' </summary>
	<Extension()>
	Public Sub RemoveLast(ByVal value As IList)
		' Nothing throws, but an empty list is left alone and no error is raised.
		If value Is Nothing Then Throw New ArgumentNullException("value", "Collection is null (Nothing in Visual Basic).")
		If value.Count = 0 Then Return
		value.RemoveAt(value.Count - 1)
	End Sub

	''' <summary>
	''' Converts the specified list to a string.
	''' </summary>
	<Extension()>
	Public Function AsString(ByVal list As List(Of String), Optional ByVal separator As String = ", ") As String
		' The list must not be Nothing. Zero and one item return early, so the separator never
		' shows up for them.
		If list.Count = 0 Then Return ""
		If list.Count = 1 Then Return list(0)
		Dim sb As New StringBuilder
		For Each item As String In list
			sb.Append(item)
			sb.Append(separator)
		Next
		Dim result As String = sb.ToString
		' Each item is followed by the separator, so the last one is cut off: "a", "b" with ", "
		' builds "a, b, " (6 chars) and keeps the first 4, "a, b".
		Return result.Substring(0, result.Length - separator.Length)
	End Function

	<Extension()>
	Public Function AsString(ByVal array As Array, Optional ByVal separator As String = "") As String
		' The array must not be Nothing; For Each walks every dimension, so multidimensional
		' arrays are flattened in storage order.
		If array.Length = 0 Then Return ""
		If array.Length = 1 Then
			For Each item As Object In array
				Return item.ToString
			Next
		End If
		Dim sb As New StringBuilder
		For Each item As Object In array
			sb.Append(item.ToString)
			sb.Append(separator)
		Next
		Dim result As String = sb.ToString
		' With the default empty separator the items simply run together: {1, 2, 3} gives "123".
		Return result.Substring(0, result.Length - separator.Length)
	End Function

	''' <summary>
	''' Gets a random element from <paramref name="value" />.
	''' </summary>
	<Extension()>
	Public Function GetRandomElement(Of T)(ByVal value As IList) As T
		If value Is Nothing Then Throw New ArgumentNullException("value", "Collection is null (Nothing in Visual Basic).")
		' An empty list returns Nothing, which is the default of T, so for value types it looks
		' the same as a stored 0.
		If value.Count = 0 Then Return Nothing
		Dim chosenIndex As Integer = Helpers.Random.Next(value.Count)
		' CType fails at run time if the chosen element cannot be converted to T.
		Return CType(value.Item(chosenIndex), T)
	End Function

#End Region

End Module
End Namespace

#End Region
