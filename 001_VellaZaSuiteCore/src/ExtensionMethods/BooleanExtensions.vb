Imports System.Runtime.CompilerServices

#Region " Boolean Extensions "

Namespace ExtensionMethods
Public Module BooleanExtensions

#Region " Public Methods "

#Region " Essentials "

	''' <summary>
	''' Toggles the Boolean value
	''' </summary>
	<Extension()>
	Public Function Toggle(ByVal value As Boolean) As Boolean
		' Returns a new value; the caller's variable is not changed.
		Return Not value
	End Function

#End Region

#Region " Conversion "

	''' <summary>
	''' Returns an integer with the string representation of Boolean value.
	''' </summary>
	<Extension()>
	Public Function ToInteger(ByVal value As Boolean, Optional ByVal trueIsMinus1 As Boolean = True) As Integer
		' The default -1 matches CInt(True) in Visual Basic; pass False for trueIsMinus1 to get 1.
		Return If(value, If(trueIsMinus1, -1, 1), 0)
	End Function

	''' <summary>
	''' Returns an InheritableBoolean with the string representation of Boolean value.
	''' </summary>
	<Extension()>
	Public Function ToInheritableBoolean(ByVal value As Boolean) As InheritableBoolean
		Return If(value, InheritableBoolean.True, InheritableBoolean.False)
	End Function

	''' <summary>
	''' Returns a string depending on the passed value:  Enabled or Disabled.
	''' </summary>
	<Extension()>
	Public Function ToEnabledDisabled(ByVal value As Boolean) As String
		' The text is fixed English and does not follow the UI culture.
		Return If(value, "Enabled", "Disabled")
	End Function

	''' <summary>
	''' Returns a string depending on the passed value:  Yes or No.
	''' </summary>
	<Extension()>
	Public Function ToYesNo(ByVal value As Boolean) As String
		' The text is fixed English and does not follow the UI culture.
		Return If(value, "Yes", "No")
	End Function

	''' <summary>
	''' Returns a string depending on the passed value.
	''' </summary>
	<Extension()>
	Public Function ToString(ByVal value As Boolean, ByVal ifTrue As String, ByVal ifFalse As String) As String
		' The extra parameters keep this apart from Boolean.ToString(), so a call without
		' arguments still uses the built-in method.
		Return If(value, ifTrue, ifFalse)
	End Function

#End Region

#End Region

End Module
End Namespace

#End Region
