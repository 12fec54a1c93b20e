Imports System.Windows.Forms

Namespace Global.VellaZa.Suite.FileSystem

    ''' <summary>
    ''' Opens files, folders and web addresses with the desktop's default program (under Linux,
    ''' through xdg-open).
    ''' </summary>
    Public NotInheritable Class Shell

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Opens the address in the default browser.
        ''' </summary>
        Public Shared Function LaunchBrowser(url As String) As Boolean
            Return Launch(url)
        End Function

        ''' <summary>
        ''' Opens the address in the default browser; when that fails, shows errorMessage.
        ''' </summary>
        Public Shared Function LaunchBrowser(url As String, errorMessage As String) As Boolean
            If Launch(url) Then Return True
            MessageBox.Show(errorMessage, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Function

        ''' <summary>
        ''' Opens the file or folder with its default program.
        ''' </summary>
        Public Shared Function Launch(path As String) As Boolean
            Return Start(path) Is Nothing
        End Function

        ''' <summary>
        ''' Returns Nothing when the target was opened, else the error text. Outside Windows the
        ''' target goes to xdg-open itself: Mono's shell execute runs a file rather than open it.
        ''' </summary>
        Friend Shared Function Start(target As String) As String
            Try
                Dim info As ProcessStartInfo = If(Environment.OSVersion.Platform = PlatformID.Win32NT,
                    New ProcessStartInfo(target) With {.UseShellExecute = True},
                    New ProcessStartInfo("xdg-open", $"""{IO.File.PlatformPath(target)}""") With {.UseShellExecute = False})
                Using Process.Start(info)
                End Using
                Return Nothing
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
