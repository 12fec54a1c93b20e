Imports System.Reflection
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls
Imports VellaZa.Suite.Metro.Forms.Controls.Internal
Imports VellaZa.Suite.Metro.Themes
Imports Xunit

''' <summary>
''' The jobs 002 (VellaZa.Suite.Metro) offers to 001 and 003. Needs a display (xvfb-run).
''' </summary>
Public Class MetroTests

    <Fact>
    Public Sub AccentAnimation_ReachesTargetAndRaisesThemeChanged()
        Dim theme As BaseTheme = MetroBackend.ActiveTheme
        Dim original As Color = theme.Colors.Accent
        Dim target As Color = Color.FromArgb(200, 40, 40)
        Dim themeChanges As Integer
        Using form As New MetroForm()
            AddHandler form.ThemeChanged, Sub(sender, e) themeChanges += 1
            Try
                theme.AnimateToAccent(target)
                PumpUntil(Function() Not theme.IsAnimating)

                Assert.False(theme.IsAnimating)
                ' The ramp samples a gradient, so its last colour lies within a step of the target.
                Dim reached As Color = theme.Colors.Accent
                Assert.True(Math.Abs(CInt(reached.R) - target.R) <= 3 AndAlso Math.Abs(CInt(reached.G) - target.G) <= 3 AndAlso Math.Abs(CInt(reached.B) - target.B) <= 3, reached.ToString())
                Assert.True(themeChanges > 1)
            Finally
                theme.Colors.Accent = original
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ThemedColours_AreLookedUpByAccentedColors()
        Dim theme As BaseTheme = MetroBackend.ActiveTheme
        Assert.Equal(theme.Colors.Accent, MetroBackend.GetThemedColor(AccentedColors.Accent, Color.White, Color.Black))
        Assert.Equal(theme.Colors.Accent, MetroBackend.GetThemedColor(AccentedColors.Primary_Accent, Color.White, Color.Black))
        Assert.Equal(theme.Colors.ControlGreyText, MetroBackend.GetThemedColor(AccentedColors.Grey_Text, Color.White, Color.Black))
        Assert.Equal(Color.Black, MetroBackend.GetThemedColor(AccentedColors.Default, Color.White, Color.Black))
        Assert.Equal(Color.FromArgb(16, 124, 16), MetroBackend.GetThemedColor(AccentedColors.XboxGreen, Color.White, Color.Black))
        Assert.Same(theme.Brushes.Accent, MetroBackend.GetThemedBrush(AccentedColors.Accent, Color.White, Color.Black))
        Assert.Equal(Color.FromArgb(16, 124, 16), DirectCast(MetroBackend.GetThemedBrush(AccentedColors.XboxGreen, Color.White, Color.Black), SolidBrush).Color)
    End Sub

    <Fact>
    Public Sub WindowButtons_RaiseClickedOnPerformClickAndMousePress()
        Using strip As New WindowButtons() With {.Size = New Size(200, 23)}
            Dim refresh As New WindowButtons.TextButton("REFRESH", "Refresh devices")
            Dim spacer As New WindowButtons.SpacerButton()
            strip.Buttons.Add(spacer)
            strip.Buttons.Add(refresh)
            Dim clicks As Integer
            AddHandler refresh.Clicked, Sub(sender, e) clicks += 1

            refresh.PerformClick()
            Assert.Equal(1, clicks)

            Dim centre As New Point(refresh.Bounds.X + refresh.Bounds.Width \ 2, refresh.Bounds.Y + refresh.Bounds.Height \ 2)
            Mouse(strip, "OnMouseDown", centre)
            Mouse(strip, "OnMouseUp", centre)
            Assert.Equal(2, clicks)

            ' Released away from the button it went down on: no click.
            Mouse(strip, "OnMouseDown", centre)
            Mouse(strip, "OnMouseUp", New Point(spacer.Bounds.X + 1, centre.Y))
            Assert.Equal(2, clicks)
        End Using
    End Sub

    <Fact>
    Public Sub MetroForm_CaptionCloseButtonClosesTheForm()
        Dim form As New TestForm()
        form.Show()
        Dim strip As WindowButtons = form.Strip
        Mouse(strip, "OnMouseDown", New Point(strip.Width - 5, 10))
        Mouse(strip, "OnMouseUp", New Point(strip.Width - 5, 10))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub MetroForm_IsDraggedByItsFormDraggers()
        Using form As New MetroForm() With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100), .DesktopSnapping = False}
            Dim panel As New Panel() With {.Bounds = New Rectangle(20, 40, 100, 100)}
            form.Controls.Add(panel)
            form.Show()
            form.Location = New Point(100, 100)
            form.AddFormDragger(panel)

            Mouse(panel, "OnMouseDown", New Point(5, 5))
            Mouse(panel, "OnMouseMove", New Point(25, 15))
            Mouse(panel, "OnMouseUp", New Point(25, 15))
            Assert.Equal(New Point(120, 110), form.Location)

            form.RemoveFormDragger(panel)
            Mouse(panel, "OnMouseDown", New Point(5, 5))
            Mouse(panel, "OnMouseMove", New Point(25, 15))
            Assert.Equal(New Point(120, 110), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub MetroForm_RaisesWindowActivityChangedAndCaptionDescriptionClick()
        Using form As New TestForm() With {.Text = "Caption", .TextDescription = "FREEWARE EDITION"}
            Dim activity As New List(Of Boolean)
            Dim descriptionClicks As Integer
            AddHandler form.WindowActivityChanged, Sub(sender, e) activity.Add(e.IsActive)
            AddHandler form.CaptionDescriptionClick, Sub(sender, e) descriptionClicks += 1

            form.Show()
            ' Xvfb runs no window manager to activate windows, so activation is delivered directly.
            Invoke(form, "OnActivated", EventArgs.Empty)
            Assert.True(form.IsActive)
            Invoke(form, "OnDeactivate", EventArgs.Empty)
            Assert.False(form.IsActive)
            Assert.Equal({True, False}, activity.ToArray())

            Dim description As Rectangle = form.DescriptionBounds
            Assert.False(description.IsEmpty)
            Dim centre As New Point(description.X + description.Width \ 2, description.Y + description.Height \ 2)
            Mouse(form, "OnMouseDown", centre)
            Mouse(form, "OnMouseUp", centre)
            Assert.Equal(1, descriptionClicks)
        End Using
    End Sub

    <Fact>
    Public Sub ColorRamp_BoundaryBounceStopsAfterPlayLimit()
        Using ramp As New ColorRamp(Color.Transparent, Color.FromArgb(40, 0, 255, 0), 4) With {
            .AnimationMode = ColorRamp.AnimationModes.BoundaryBounce, .PlayLimit = 2, .AnimationInterval = 1}
            Dim indexes As New List(Of Integer)
            AddHandler ramp.ColorChanging, Sub(sender, e) indexes.Add(e.RampIndex)

            ramp.StartAnimation()
            PumpUntil(Function() Not ramp.IsAnimating)

            Assert.Equal({1, 2, 3, 2, 1, 0, 1, 2, 3}, indexes.ToArray())
        End Using
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Exposes what a derived form's code can reach.
    ''' </summary>
    Private Class TestForm
        Inherits MetroForm

        Public ReadOnly Property Strip As WindowButtons
            Get
                Return WindowButtons
            End Get
        End Property

        Public ReadOnly Property DescriptionBounds As Rectangle
            Get
                Return CaptionDescriptionBounds
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Delivers a left-button mouse event to the control as Windows Forms would.
    ''' </summary>
    Private Shared Sub Mouse(target As Control, method As String, location As Point)
        Invoke(target, method, New MouseEventArgs(MouseButtons.Left, 1, location.X, location.Y, 0))
    End Sub

    Private Shared Sub Invoke(target As Control, method As String, e As EventArgs)
        Dim type As Type = If(TypeOf target Is Form, GetType(Form), GetType(Control))
        type.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional timeoutMilliseconds As Integer = 10000)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < timeoutMilliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

#End Region

End Class
