' Tints the theme accent red while this form is open and returns it to the system accent when it
' closes. Escape closes the form, and the download link opens the browser and then exits the
' application.
Imports VellaZa.Suite.FileSystem
Imports VellaZa.Suite.Metro

Namespace Forms
Friend Class XInputNotAvailable

    Private Sub XInputNotAvailable_Load(sender As Object, e As EventArgs) Handles Me.Load
        MetroBackend.ActiveTheme.AnimateToAccent(Color.Red, 220)
    End Sub

    Private Sub XInputNotAvailable_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Handling FormClosing covers every way the form closes, so the accent is restored on any of
    ''' them.
    ''' </summary>
    Private Sub XInputNotAvailable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MetroBackend.ActiveTheme.AnimateToAccent(MetroBackend.ActiveTheme.Colors.AccentSystem, 92)
    End Sub

    Private Sub lnkDownloadDirectX_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDownloadDirectX.LinkClicked
        Shell.LaunchBrowser("https://www.microsoft.com/en-gb/download/details.aspx?id=8109")
        ' Called before Startup.App.Exit, so the accent animation is finished before the
        ' application quits.
        MetroBackend.ActiveTheme.FinishAnimation()
        Startup.App.Exit()
    End Sub
End Class
End Namespace
