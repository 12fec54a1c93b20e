' Shows a feature grid that compares editions, with the current edition's column highlighted and a
' pulsing green highlight animated by a colour ramp. Load chooses the column and text by edition
' and starts the ramp, whose ColorChanging events write each colour into the grid. Activated and
' Deactivate switch between a full-colour look and a greyed, faded look, and Deactivate ends the
' ramp first. FormClosing stops the ramp and removes the drag handler that Load added.
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Metro

Namespace Forms
Class Editions

    ''' <summary>
    ''' Declared WithEvents so that Ramp_ColorChanging can handle its colour changes.
    ''' </summary>
    Private WithEvents ramp As VellaZa.Suite.Metro.Forms.Controls.Internal.ColorRamp
    ''' <summary>
    ''' The ramp's end colour, kept so that Activated can restore the full highlight after the ramp
    ''' has ended.
    ''' </summary>
    Private highlightColor As Color

    Private Sub Editions_Load(sender As Object, e As EventArgs) Handles Me.Load

        WatermarkImageOpacity = 0

        ToolTip.SubtitleColor = MetroBackend.ActiveTheme.Colors.Accent

        AddFormDragger(gridFeatures)

        ' The Free case changes only the column, so the further-information label and link stay
        ' visible. An edition matching no case leaves HighlightColumn at its designer value.
        Select Case Common.Features.Edition
            Case Common.Features.Editions.Free
                gridFeatures.HighlightColumn = 0
            Case Common.Features.Editions.Home
                gridFeatures.HighlightColumn = 1

                labEdition.Text = $"Thank you for purchasing the Home edition of XBox Device Status!{vbNewLine}{vbNewLine}Your support Is highly appreciated and will ensure that this software sees on-going development!"
                labFurtherInformation.Visible = False
                lnkFurtherInformation.Visible = False

            Case Common.Features.Editions.Enterprise
                gridFeatures.HighlightColumn = 2

                labEdition.Text = $"Thank you for purchasing the Enterprise edition of XBox Device Status!{vbNewLine}{vbNewLine}Your support Is highly appreciated and will ensure that this software sees on-going development!"
                labFurtherInformation.Visible = False
                lnkFurtherInformation.Visible = False

        End Select

        ' Alpha 40 of 255 gives a faint green tint over the highlighted column.
        highlightColor = Color.FromArgb(40, 0, 255, 0)
        ramp = New VellaZa.Suite.Metro.Forms.Controls.Internal.ColorRamp(Color.Transparent, highlightColor, 22) With {
            .AnimationMode = VellaZa.Suite.Metro.Forms.Controls.Internal.ColorRamp.AnimationModes.BoundaryBounce,
            .PlayLimit = 4
        }
        ramp.StartAnimation()

    End Sub

    ''' <summary>
    ''' Escape closes the form.
    ''' </summary>
    Private Sub Settings_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Close()
        End Select

    End Sub

    Private Sub Editions_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' Sets the ramp's end colour directly, so returning to the form shows the full highlight
        ' without animating again.
        gridFeatures.HighlightColor = highlightColor

        PictureBox1.ImageSaturation = 1
        PictureBox1.ImageOpacity = 1

        MetroPictureBox1.ImageSaturation = 1
        MetroPictureBox1.ImageOpacity = 1
        MetroPictureBox2.ImageSaturation = 1
        MetroPictureBox2.ImageOpacity = 1
        MetroPictureBox3.ImageSaturation = 1
        MetroPictureBox3.ImageOpacity = 1
        MetroPictureBox4.ImageSaturation = 1
        MetroPictureBox4.ImageOpacity = 1
        MetroPictureBox5.ImageSaturation = 1
        MetroPictureBox5.ImageOpacity = 1
        MetroPictureBox6.ImageSaturation = 1
        MetroPictureBox6.ImageOpacity = 1

        lnkFurtherInformation.LinkColor = Color.Blue

    End Sub

    Private Sub Editions_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate

        ' Ending the ramp before assigning the grey highlight leaves the grid on that grey rather
        ' than on an animated colour.
        ramp.FinishAnimation()

        ' A near-transparent black (alpha 12) dims the highlighted column while the form is
        ' inactive.
        gridFeatures.HighlightColor = Color.FromArgb(12, 0, 0, 0)

        PictureBox1.ImageSaturation = 0
        PictureBox1.ImageOpacity = 0.3

        MetroPictureBox1.ImageSaturation = 0
        MetroPictureBox1.ImageOpacity = 0.3
        MetroPictureBox2.ImageSaturation = 0
        MetroPictureBox2.ImageOpacity = 0.3
        MetroPictureBox3.ImageSaturation = 0
        MetroPictureBox3.ImageOpacity = 0.3
        MetroPictureBox4.ImageSaturation = 0
        MetroPictureBox4.ImageOpacity = 0.3
        MetroPictureBox5.ImageSaturation = 0
        MetroPictureBox5.ImageOpacity = 0.3
        MetroPictureBox6.ImageSaturation = 0
        MetroPictureBox6.ImageOpacity = 0.3

        lnkFurtherInformation.LinkColor = SystemColors.GrayText

    End Sub

    Private Sub Editions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Stops the ramp so it no longer writes to the grid after closing, and removes the dragger
        ' added in Load, keeping the two calls paired.
        ramp.StopAnimation()

        RemoveFormDragger(gridFeatures)

    End Sub

    Private Sub Ramp_ColorChanging(sender As Object, e As VellaZa.Suite.Metro.Forms.Controls.Internal.ColorRamp.ColorChangedEventArgs) Handles ramp.ColorChanging

        ' Each intermediate ramp colour becomes the grid's highlight, which produces the pulse.
        gridFeatures.HighlightColor = e.Color

    End Sub

    Private Sub lnkFurtherInformation_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFurtherInformation.LinkClicked

        Startup.App.Locations.Web.Custom("Application-Comparisons").LaunchInBrowser(Nothing)

    End Sub

End Class
End Namespace
