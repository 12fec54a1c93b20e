Imports VellaZa.Suite.Core.ExtensionMethods

Namespace AppFramework.Updates.Forms
''' <summary>
''' Shows the changelog of the version the update server offers.
''' </summary>
Public Class Changelog

    Private ReadOnly checkService As UpdateChecker

    Public Sub New(ByVal checker As UpdateChecker)
        InitializeComponent()
        Me.checkService = checker
    End Sub

    Private Sub Changelog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The title and text come from the checker's last server answer, so the checker must have
        ' completed a check first.
        Me.Text = String.Format("{0} {1}", Me.checkService.App.Settings.Application.Name, Me.checkService.ServerVersion.TrimZeroesToString)
        Me.TextDescription = "Changelog"
        ' Line endings are normalised in two steps: bare LF becomes CRLF so each line shows
        ' separately in the text box, and existing CRLF pairs are first reduced to LF so they do
        ' not turn into CR CR LF.
        Me.txtChangelog.Text = Me.checkService.Changelog.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Sub

    Private Sub Changelog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
End Namespace
