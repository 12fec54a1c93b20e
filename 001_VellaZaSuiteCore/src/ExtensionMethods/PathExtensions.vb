' Exposes System.IO.Path queries as extensions on a path string, plus GetLastPath from the suite's
' own Path type.
Imports System.IO

Namespace ExtensionMethods
    Public Module PathExtensions

        <Runtime.CompilerServices.Extension>
        Public Function GetFileName(value As String) As String
            ' For "C:\a\b.txt" the first four methods give "b.txt", "b", ".txt" (including the
            ' dot) and "C:\a".
            Return Path.GetFileName(value)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function GetFileNameWithoutExtension(value As String) As String
            Return Path.GetFileNameWithoutExtension(value)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function GetExtension(value As String) As String
            Return Path.GetExtension(value)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function GetDirectoryName(value As String) As String
            Return Path.GetDirectoryName(value)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function GetLastPath(value As String) As String
            Return VellaZa.Suite.FileSystem.IO.Path.GetLastPath(value)
        End Function

    End Module
End Namespace
