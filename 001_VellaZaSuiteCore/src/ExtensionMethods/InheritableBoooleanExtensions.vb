' Converts the three-state InheritableBoolean to a Boolean or to a WinForms CheckState.
Namespace ExtensionMethods
    Public Module InheritableBoooleanExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToBoolean(value As InheritableBoolean,
                                  inheritableBooleanBecomes As Boolean) As Boolean
            Select Case value
                Case InheritableBoolean.False : Return False
                Case InheritableBoolean.True : Return True
                ' Inherit has no value of its own, so the caller chooses what it resolves to. Any
                ' value not listed falls out of the Select and returns False, the Boolean default.
                Case InheritableBoolean.Inherit : Return inheritableBooleanBecomes
            End Select
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToCheckState(value As InheritableBoolean) As System.Windows.Forms.CheckState
            Select Case value
                Case InheritableBoolean.False : Return Windows.Forms.CheckState.Unchecked
                Case InheritableBoolean.True : Return Windows.Forms.CheckState.Checked
                ' Inherit shows as the indeterminate check box state. An unlisted value returns
                ' Unchecked, the CheckState default.
                Case InheritableBoolean.Inherit : Return Windows.Forms.CheckState.Indeterminate
            End Select
        End Function

    End Module
End Namespace
