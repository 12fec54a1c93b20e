Imports System.Runtime.CompilerServices

''' <summary>
''' String checks used by the Metro controls. Friend, so the same names from other assemblies stay
''' unambiguous for this library's users.
''' </summary>
Friend Module ExtensionMethods

    ''' <summary>
    ''' True when the string is Nothing or has no characters. Whitespace counts as content.
    ''' </summary>
    <Extension()>
    Friend Function IsEmpty(ByVal value As String) As Boolean
        Return (value Is Nothing) OrElse (value.Length = 0)
    End Function

    <Extension()>
    Friend Function IsNotEmpty(ByVal value As String) As Boolean
        Return Not IsEmpty(value)
    End Function

End Module
