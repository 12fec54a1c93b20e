Imports System.Runtime.CompilerServices

Namespace ExtensionMethodsEmpty
Public Module NumberExtensions

#Region " Public Methods "

#Region " Formatting "

	''' <summary>
	''' If 0, returns defaultValue; otherwise returns the string representation of this number.
	''' </summary>
	<Extension()>
	Public Function IfZero(ByVal value As Integer, ByVal defaultValue As String) As String
		' Comparing with Nothing compares with the type's default, 0: IfZero(0, "-") gives "-",
		' and 5 gives "5".
		If (value = Nothing) Then Return defaultValue
		Return value.ToString
	End Function

	''' <summary>
	''' If 0, returns defaultValue; otherwise returns the string representation of this number.
	''' </summary>
	<Extension()>
	Public Function IfZero(ByVal value As Decimal, ByVal defaultValue As String) As String
		' 0.00 equals 0 and returns defaultValue; other values use the current culture's decimal
		' separator.
		If (value = Nothing) Then Return defaultValue
		Return value.ToString
	End Function

	''' <summary>
	''' If 0, returns defaultValue; otherwise returns the string representation of this number.
	''' </summary>
	<Extension()>
	Public Function IfZero(ByVal value As Long, ByVal defaultValue As String) As String
		' Comparing with Nothing compares with the type's default, so this tests for 0.
		If (value = Nothing) Then Return defaultValue
		Return value.ToString
	End Function

	''' <summary>
	''' If 0, returns defaultValue; otherwise returns the string representation of this number.
	''' </summary>
	<Extension()>
	Public Function IfZero(ByVal value As ULong, ByVal defaultValue As String) As String
		' Comparing with Nothing compares with the type's default, so this tests for 0.
		If (value = Nothing) Then Return defaultValue
		Return value.ToString
	End Function

#End Region

#End Region

End Module
End Namespace
