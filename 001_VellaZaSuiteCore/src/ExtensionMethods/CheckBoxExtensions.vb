' Converts a CheckBox's three-way CheckState into the InheritableBoolean or AutoBoolean enums. The
' two functions work the same way: each checks the control first and throws ArgumentNullException
' for Nothing or InvalidOperationException for a disposed control, and only then reads CheckState.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace ExtensionMethods
Public Module CheckBoxExtensions

	''' <summary>
	''' Returns an <seealso cref="[Enum]"/> obtained from the current <see cref="CheckState"/> status.
	''' </summary>
	<Extension()>
	Public Function ToInheritableBoolean(ByVal value As CheckBox) As InheritableBoolean

		' The Nothing check comes before the IsDisposed check because reading IsDisposed on
		' Nothing would throw a NullReferenceException instead of the intended
		' ArgumentNullException.
		If (value Is Nothing) Then
			Throw New ArgumentNullException(
				paramName:="value",
				message:="CheckBox is null (Nothing in Visual Basic).")

		ElseIf value.IsDisposed Then
			Throw New InvalidOperationException(message:="CheckBox is disposed.")

		End If

		Select Case (value.CheckState)
			Case CheckState.Checked : Return InheritableBoolean.True
			Case CheckState.Unchecked : Return InheritableBoolean.False
			Case CheckState.Indeterminate : Return InheritableBoolean.Inherit
		End Select

	End Function

	''' <summary>
	''' Returns an <seealso cref="[Enum]"/> obtained from the current <see cref="CheckState"/> status.
	''' </summary>
	<Extension()>
	Public Function ToAutoBoolean(ByVal value As CheckBox) As AutoBoolean

		If (value Is Nothing) Then
			Throw New ArgumentNullException(
				paramName:="value",
				message:="CheckBox is null (Nothing in Visual Basic).")

		ElseIf value.IsDisposed Then
			Throw New InvalidOperationException(message:="CheckBox is disposed.")

		End If

		Select Case (value.CheckState)
			Case CheckState.Checked : Return AutoBoolean.True
			Case CheckState.Unchecked : Return AutoBoolean.False
			' Indeterminate maps to Auto, the reverse of AutoBooleanExtensions.ToCheckState, so an
			' AutoBoolean converted to a CheckState and back keeps its value.
			Case CheckState.Indeterminate : Return AutoBoolean.Auto
		End Select

	End Function

End Module
End Namespace
