Namespace Global.VellaZa.Suite.FileSystem.IO

    ''' <summary>
    ''' Path helpers for the suite.
    ''' </summary>
    Public NotInheritable Class Path

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the last part of a path, a trailing separator ignored: "Logs" for "C:\App\Logs\".
        ''' Both separators are understood on every platform.
        ''' </summary>
        Public Shared Function GetLastPath(value As String) As String
            If value Is Nothing Then Return Nothing
            Dim trimmed As String = value.TrimEnd("\"c, "/"c)
            Return trimmed.Substring(trimmed.LastIndexOfAny({"\"c, "/"c}) + 1)
        End Function

    End Class

End Namespace
