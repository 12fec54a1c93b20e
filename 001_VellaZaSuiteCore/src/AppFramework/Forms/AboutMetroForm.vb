' Fills an About window from the settings of the App passed to the constructor: title, blurb,
' disclaimer, version, release date, logo and up to seven links. The Load handler reads everything
' through App, so the form must be built with a non-null App before it is shown. PopulateLinks
' hands each link slot to SetLink. SetLink hides empty slots and reports whether its link is
' shown, so the links heading appears only when something is listed. Clicking a link opens it in
' the default browser, and Escape closes the window.
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls
Imports VellaZa.Suite.Metro.Themes
Namespace AppFramework.Forms
''' <summary>
''' About Metro window class
''' </summary>
Public Class AboutMetroForm
    Inherits MetroForm

    ''' <summary>
    ''' The parent is only stored here and is first read in the Load handler, so passing Nothing
    ''' fails with a NullReferenceException when the form loads.
    ''' </summary>
    Public Sub New(ByVal parent As App)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _app = parent

    End Sub

    <Xml.Serialization.XmlIgnore()>
    <Newtonsoft.Json.JsonIgnore()>
    Protected Friend ReadOnly Property App As App
        Get
            Return _app
        End Get
    End Property

    Friend _app As App

    Private Sub AboutMetroForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Matches the main form's TopMost, so the About window cannot end up behind an
        ' always-on-top main window. It stays false when there is no main form or it has been
        ' disposed.
        Me.TopMost = Me.App.MainForm IsNot Nothing AndAlso Not Me.App.MainForm.IsDisposed AndAlso Me.App.MainForm.TopMost

        Me.Text = Me.App.Settings.Application.Name
        Me.labBlurb.Text = Me.App.Settings.About.ScrollText
        Me.labDisclaimer.Text = Me.App.Settings.About.Disclaimer

        Me.labVersion_Value.Text = My.Application.Info.Version.TrimZeroesToString()

        ' A release date in year 2000 or earlier, such as an unset date in year 1, hides both the
        ' caption and its value.
        Me.labReleased.Visible = Me.App.Settings.About.ReleaseDate.Year > 2000
        Me.labReleased_Value.Visible = Me.App.Settings.About.ReleaseDate.Year > 2000
        Me.labReleased_Value.Text = Me.App.Settings.About.ReleaseDate.ToReadableDate

        Me.labTarget_Value.Text = "AnyCPU"
        Me.ToolTip.SetToolTip(Me.labTarget_Value, "Target Architecture" & "|" & "This build of the software is built for both 32 BIT and 64 BIT processors.")

        ' Falls back to the built-in about image when the settings supply no 256-pixel logo.
        Me.WatermarkImage = If(Me.App.Settings.About.Logo256 IsNot Nothing, Me.App.Settings.About.Logo256, My.Resources.Resources.about)

        PopulateLinks()
    End Sub

    Private Sub AboutMetroForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stops the particle timer so it does not keep ticking while the form closes.
        If tmrParticles.Enabled Then
            tmrParticles.Enabled = False
        End If
    End Sub

    Private Sub AboutMetroForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub lnkLinks_Link_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim linkLabel As LinkLabel = DirectCast(sender, LinkLabel)
        If Not CStr(linkLabel.Tag).IsEmpty Then
            Try
                System.Diagnostics.Process.Start(CStr(linkLabel.Tag))
            Catch ex As Exception
                Clipboard.SetText(CStr(linkLabel.Tag), TextDataFormat.Text)
            End Try
        End If
    End Sub
    Private Sub lnkLink_Click(sender As Object, e As EventArgs) Handles lnkLinks1.Click, lnkLinks2.Click, lnkLinks3.Click, lnkLinks4.Click, lnkLinks5.Click, lnkLinks6.Click, lnkLinks7.Click
        ' The tag holds the URL stored by SetLink. Hidden slots carry an empty tag, so clicking
        ' one does nothing.
        Dim linkUrl = DirectCast(DirectCast(sender, MetroLinkLabel).Tag, String)
        If Not linkUrl.IsEmpty Then
            Try
                ' Through the library's launcher, which reaches xdg-open where Mono's shell
                ' execute of a URL does not.
                If Not VellaZa.Suite.FileSystem.Shell.LaunchBrowser(linkUrl) Then Throw New ComponentModel.Win32Exception()
            Catch ex As Exception
                ' Any failure ends here, including LaunchBrowser returning False, which is turned
                ' into an exception above. The URL is shown so the user can enter it by hand.
                MessageBox.Show($"There was a problem launching the system's default browser. Please enter the below URL into a browser to visit it.{vbNewLine}{vbNewLine}  Url: {linkUrl}", "View Website", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    Private Sub PopulateLinks()
        Dim cVisible = False
        ' Slot n takes Links(n-1) only if the list has at least n entries. Otherwise it gets
        ' Nothing and is hidden; with three links, slots 4 to 7 are hidden. Entries past the
        ' seventh are never shown.
        If SetLink(lnkLinks1, If(Me.App.Settings.About.Links.Count >= 1, Me.App.Settings.About.Links(0), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks2, If(Me.App.Settings.About.Links.Count >= 2, Me.App.Settings.About.Links(1), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks3, If(Me.App.Settings.About.Links.Count >= 3, Me.App.Settings.About.Links(2), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks4, If(Me.App.Settings.About.Links.Count >= 4, Me.App.Settings.About.Links(3), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks5, If(Me.App.Settings.About.Links.Count >= 5, Me.App.Settings.About.Links(4), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks6, If(Me.App.Settings.About.Links.Count >= 6, Me.App.Settings.About.Links(5), Nothing)) Then
            cVisible = True
        End If
        If SetLink(lnkLinks7, If(Me.App.Settings.About.Links.Count >= 7, Me.App.Settings.About.Links(6), Nothing)) Then
            cVisible = True
        End If
        labLinks.Visible = cVisible
    End Sub
    Private Function SetLink(linkLabel As MetroLinkLabel, link As Settings.AboutSettings.AboutLink) As Boolean
        ' A missing link resets text and tag to empty strings rather than leaving earlier values
        ' on the label.
        linkLabel.Text = If(link IsNot Nothing, link.Text, "")
        linkLabel.Tag = If(link IsNot Nothing, link.Url, "")
        If link IsNot Nothing AndAlso link.ToolTip.IsNotEmpty Then
            Me.ToolTip.SetToolTip(linkLabel, link.ToolTip)
        End If
        ' A link is shown only when both its text and its URL are non-empty. A link with text but
        ' no URL stays hidden and does not count toward the heading.
        Dim isShown As Boolean = (link IsNot Nothing AndAlso link.Text.IsNotEmpty AndAlso link.Url.IsNotEmpty)
        linkLabel.Visible = isShown
        Return isShown
    End Function
End Class
End Namespace
