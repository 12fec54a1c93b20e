Namespace ExtensionMethods

Public Module AutoBoooleanExtensions

#Region "Methods "

	''' <summary>
	''' Converts the value of this instance to an equivalent Boolean value.
	''' </summary>
	<System.Runtime.CompilerServices.Extension()>
	Public Function ToBoolean(ByVal value As AutoBoolean, ByVal autoBooleanBecomes As Boolean) As Boolean
		' A value outside the three members falls through and returns False, the Boolean default.
		Select Case value
			Case AutoBoolean.False : Return False
			Case AutoBoolean.True : Return True
			Case AutoBoolean.Auto : Return autoBooleanBecomes
		End Select
	End Function

	''' <summary>
	''' Converts the value of this instance to an equivalent <see cref="CheckState"/> value.
	''' </summary>
	<System.Runtime.CompilerServices.Extension()>
	Public Function ToCheckState(ByVal value As AutoBoolean) As System.Windows.Forms.CheckState
		' A value outside the three members falls through and returns the CheckState default,
		' Unchecked.
		Select Case value
			Case AutoBoolean.False : Return System.Windows.Forms.CheckState.Unchecked
			Case AutoBoolean.True : Return System.Windows.Forms.CheckState.Checked
			Case AutoBoolean.Auto : Return System.Windows.Forms.CheckState.Indeterminate
		End Select
	End Function

#End Region

End Module

End Namespace
