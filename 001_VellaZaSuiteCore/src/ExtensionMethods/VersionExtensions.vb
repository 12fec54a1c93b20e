' Compares and formats System.Version values, treating Nothing as the lowest version and as empty.
Namespace ExtensionMethods
    Public Module VersionExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsGreaterThan(version As System.Version,
                                      value As System.Version) As Boolean
            ' A missing version is never greater than another.
            If version Is Nothing Then Return False
            Return version > value
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsLesserThan(version As System.Version,
                                     value As System.Version) As Boolean
            ' Nothing counts as lesser than any value, consistent with IsGreaterThan returning
            ' False for it.
            If version Is Nothing Then Return True
            Return version < value
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function TrimZeroesToString(value As System.Version) As String
            If value.IsEmpty Then Throw New System.ArgumentNullException(NameOf(value), String.Format("{0} is null (Nothing in Visual Basic).", NameOf(value)))

            Dim result As String = value.ToString
            While result.Length >= 2 AndAlso result.EndsWith(".0")
                result = result.Substring(0, result.Length - 2)
            End While
            Return result
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsEmpty(version As System.Version) As Boolean
            If version Is Nothing Then Return True
            ' Every component must be exactly 0. A version built from two parts has Build and
            ' Revision set to -1, so New Version(0, 0) is not empty.
            Return version.Major = 0 AndAlso
                version.Minor = 0 AndAlso
                version.Build = 0 AndAlso
                version.Revision = 0
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsNotEmpty(version As System.Version) As Boolean
            ' Nothing counts as empty, so this returns False for it.
            Return Not version.IsEmpty
        End Function

    End Module
End Namespace
