' A notification window that announces an available update, shown without taking focus, placed at
' the bottom right and faded in by a timer. Clicking the header, body or colour block, or pressing
' Enter, closes it and opens a modal Changelog for the same UpdateChecker. Escape or the close
' button only closes it. Closing stops the fade and clears the shared UpdateChecker.UpdateForm
' reference. A Subscription registered in the constructor recolours the accent block when the
' theme changes.
Imports System.Drawing.Drawing2D

Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Controls.ExtensionMethods.FormExtensions
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.MetroBackend
Imports VellaZa.Suite.Metro.Utility

Namespace AppFramework.Updates.Forms
Friend Class UpdateAvailable

    Private checkService As UpdateChecker
    Friend WithEvents Subscription As Subscription
    Private fadeInOpacity As Single = 0F

    ''' <summary>
    ''' The Subscription is created only outside the designer. The style flags make OnPaint redraw
    ''' on every resize, double buffered. The parent checker is kept for EncodeCodes and the
    ''' Changelog.
    ''' </summary>
    Public Sub New (ByVal parent As UpdateChecker)
        InitializeComponent
        If Not Me.DesignMode Then
            Subscription = New Subscription (Me)
            AddSubscription (Subscription)
        End If

        Me.SetStyle (ControlStyles.ResizeRedraw Or
                     ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint, True)

        Me.checkService = parent
    End Sub

    Protected Overrides ReadOnly Property ShowWithoutActivation () As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Paints a 30-pixel vertical gradient from the lightest accent to white across the top, then
    ''' an accent border. The border uses Width - 1 and Height - 1 so its right and bottom edges
    ''' stay inside the client area.
    ''' </summary>
    Protected Overrides Sub OnPaint (ByVal e As PaintEventArgs)
        e.Graphics.Clear (Me.BackColor)

        Dim GradientServer As New Rectangle (0, 0, Me.Width, 30)
        Using bckBrush As New LinearGradientBrush (GradientServer, ActiveTheme.Colors.AccentLightest, Color.White, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle (bckBrush, GradientServer)
        End Using

        e.Graphics.DrawRectangle (ActiveTheme.Pens.Accent, 0, 0, Me.Width - 1, Me.Height - 1)
    End Sub

    Private Sub UpdateAvailable_HandleCreated (ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated
        If Me.DesignMode Then Return
        ' Any failure while adding the drop shadow is swallowed, so the window still opens without
        ' one.
        Try
            If Dwm.AeroEnabled Then Dwm.DropShadow (Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateAvailable_Load (ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        labHeader.ForeColor = ActiveTheme.Colors.Accent
        labHeader.Text = EncodeCodes (labHeader.Text)
        labBody.Text = EncodeCodes (labBody.Text)
        labColourBlock.BackColor = ActiveTheme.Colors.Accent

        Me.SetPosition (FormPosition.bottomright, 6)
        ' The fade starts only after the text and position are set, so the window appears from
        ' opacity 0.
        tmrFadeIn.Enabled = True
    End Sub

    Private Sub UpdateAvailable_MouseMove (ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If e.Button = MouseButtons.Left Then VellaZa.Suite.Metro.Utility.Forms.PerformDrag (Me)
    End Sub

    Private Sub UpdateAvailable_MouseClick (ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        Control_Click (Me, EventArgs.Empty)
    End Sub

    Private Sub UpdateAvailable_KeyUp (ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape goes through cmdClose, so it takes the same path as clicking the close
                ' button.
                Me.cmdClose.PerformClick (False)
            Case Keys.Enter
                Control_Click (Me, EventArgs.Empty)
        End Select
    End Sub

    Private Sub UpdateAvailable_FormClosing (ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Me.tmrFadeIn.Enabled = False
        ' Clears the shared UpdateChecker.UpdateForm reference so it no longer points at this
        ' closing window.
        UpdateChecker.UpdateForm = Nothing
    End Sub

    ''' <summary>
    ''' Each tick adds 0.008, so full opacity takes about 125 ticks. Float rounding can overshoot 1,
    ''' so the value is clamped and the timer stops.
    ''' </summary>
    Private Sub tmrFadeIn_Tick (ByVal sender As Object, ByVal e As EventArgs) Handles tmrFadeIn.Tick
        fadeInOpacity += 0.008F
        If fadeInOpacity >= 1.0F Then
            Me.tmrFadeIn.Enabled = False
            fadeInOpacity = 1.0F
            Me.Opacity = fadeInOpacity
        Else
            Me.Opacity = fadeInOpacity
        End If
    End Sub

    ''' <summary>
    ''' This window closes before the Changelog is shown modally. The Using block disposes the
    ''' Changelog once its dialog returns.
    ''' </summary>
    Private Sub Control_Click (ByVal sender As Object, ByVal e As EventArgs) Handles labColourBlock.Click, labHeader.Click, labBody.Click
        Me.Close ()
        Using frmChangelog As New Changelog (Me.checkService)
            frmChangelog.ShowDialog ()
        End Using
    End Sub

    Private Sub cmdClose_Click (ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close ()
    End Sub

    Private Sub Subscription_PropertyChanged (ByVal e As PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        Me.labColourBlock.BackColor = ActiveTheme.Colors.Accent
    End Sub

    ''' <summary>
    ''' Replaces {app} with the application name and {version} with the trimmed server version.
    ''' {version} becomes empty when the server version IsEmpty.
    ''' </summary>
    Private Function EncodeCodes (ByVal text As String) As String
        text = text.Replace ("{app}", Me.checkService.App.Settings.Application.Name)
        text = text.Replace ("{version}", If (Not Me.checkService.ServerVersion.IsEmpty,
                                              Me.checkService.ServerVersion.TrimZeroesToString,
                                              ""))
        Return text
    End Function

End Class
End Namespace
