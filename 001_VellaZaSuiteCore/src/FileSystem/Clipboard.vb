Imports System.Windows.Forms

Namespace Global.VellaZa.Suite.FileSystem

    ''' <summary>
    ''' Puts text on the clipboard, trying again while another program holds it.
    ''' </summary>
    Public NotInheritable Class Clipboard

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns whether the text was set; after a failed try it waits 100 ms and tries again, up
        ''' to retries more times. Must be called on the UI (STA) thread.
        ''' </summary>
        Public Shared Function SetText(text As String, retries As Integer) As Boolean
            Return SetText(text, TextDataFormat.UnicodeText, retries)
        End Function

        Public Shared Function SetText(text As String, format As TextDataFormat, retries As Integer) As Boolean
            For attempt As Integer = 0 To retries
                Try
                    System.Windows.Forms.Clipboard.SetText(text, format)
                    Return True
                Catch ex As Exception
                    If attempt < retries Then Threading.Thread.Sleep(100)
                End Try
            Next
            Return False
        End Function

    End Class

End Namespace
