Namespace AppFramework
	''' <summary>
	''' The command-line parameters the application was started with. A parameter may be written
	''' with or without a leading "-", "--" or "/", in any case, and may carry a value after "=" or
	''' ":" (for example "delay=2000" or "-minimise").
	''' </summary>
	Public Class Parameters

		Private ReadOnly _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

#Region "Constructors"
		Public Sub New(ByVal args() As String)
			If args Is Nothing Then Return
			For Each arg In args
				If String.IsNullOrWhiteSpace(arg) Then Continue For
				Dim item = arg.Trim.TrimStart("-"c, "/"c)
				Dim separator = item.IndexOfAny({"="c, ":"c})
				Dim key = If(separator < 0, item, item.Substring(0, separator)).Trim
				Dim value = If(separator < 0, "", item.Substring(separator + 1).Trim.Trim(""""c))
				If key.Length > 0 Then _values(key) = value
			Next
		End Sub
#End Region

#Region "Methods"
		''' <summary>
		''' True when any of the given names was passed.
		''' </summary>
		Public Function Contains(ByVal ParamArray keys() As String) As Boolean
			Return keys.Any(Function(key) _values.ContainsKey(key))
		End Function

		''' <summary>
		''' True when none of the given names was passed.
		''' </summary>
		Public Function DoesNotContain(ByVal ParamArray keys() As String) As Boolean
			Return Not Contains(keys)
		End Function

		''' <summary>
		''' The value given as "name=value", or defaultValue when the parameter is missing or has no value.
		''' </summary>
		Public Function GetValue(ByVal key As String, ByVal defaultValue As String) As String
			Dim value As String = Nothing
			If _values.TryGetValue(key, value) AndAlso value.Length > 0 Then Return value
			Return defaultValue
		End Function
#End Region

	End Class
End Namespace
