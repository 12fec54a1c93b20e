Imports System.Reflection
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls
Imports Xunit

''' <summary>
''' The jobs 002 (VellaZa.Suite.Metro) offers to 001 and 003. Needs a display (xvfb-run).
''' </summary>
Public Class MetroTests

    <Fact>
    Public Sub WindowButtons_RaiseClickedOnPerformClickAndMousePress()
        Using strip As New WindowButtons() With {.Size = New Size(200, 23)}
            Dim refresh As New WindowButtons.TextButton("REFRESH", "Refresh devices")
            Dim spacer As New WindowButtons.SpacerButton()
            ' The spacer is added first, so it sits beside the refresh button and gives a point
            ' off that button to release on.
            strip.Buttons.Add(spacer)
            strip.Buttons.Add(refresh)
            Dim clicks As Integer
            AddHandler refresh.Clicked, Sub(sender, e) clicks += 1

            refresh.PerformClick()
            Assert.Equal(1, clicks)

            ' Integer division gives the whole-pixel centre of the button's bounds.
            Dim centre As New Point(refresh.Bounds.X + refresh.Bounds.Width \ 2, refresh.Bounds.Y + refresh.Bounds.Height \ 2)
            Mouse(strip, "OnMouseDown", centre)
            Mouse(strip, "OnMouseUp", centre)
            Assert.Equal(2, clicks)

            ' Released away from the button it went down on: no click.
            Mouse(strip, "OnMouseDown", centre)
            ' The release point is one pixel inside the spacer, so the press that started on
            ' refresh must not count as a click.
            Mouse(strip, "OnMouseUp", New Point(spacer.Bounds.X + 1, centre.Y))
            Assert.Equal(2, clicks)
        End Using
    End Sub

    ''' <summary>
    ''' The ramp behind the Editions flash and the check boxes' hover.
    ''' </summary>
    <Fact>
    Public Sub ColorRamp_BouncesToItsPlayLimitPlaysBackwardsAndKeepsItsBrushesAcrossARebuild()
        ' Four steps from black to white give ramp indexes 0 to 3. An interval of 1 keeps the
        ' animation short enough to pump to its end.
        Using ramp As New Internal.ColorRamp(Color.Black, Color.White, 4) With {.AnimationMode = Internal.ColorRamp.AnimationModes.BoundaryBounce, .PlayLimit = 2, .AnimationInterval = 1, .CreateRampBrushes = True}
            Dim indexes As New List(Of Integer), completed As New List(Of Boolean), kept As Brush = Nothing
            AddHandler ramp.ColorChanging, Sub(sender, e)
                                               indexes.Add(e.RampIndex)
                                               completed.Add(e.IsCompleted)
                                               kept = e.Brush
                                           End Sub
            Dim play = Sub()
                           indexes.Clear()
                           ramp.StartAnimation()
                           ProgramTests.PumpUntil(Function() Not ramp.IsAnimating)
                       End Sub
            play()
            ' Starting from index 0, the ramp climbs to 3, bounces down to 0, and climbs to 3
            ' again: nine steps. Only the last step reports IsCompleted.
            Assert.Equal({1, 2, 3, 2, 1, 0, 1, 2, 3}, indexes)
            Assert.Equal(Enumerable.Repeat(False, 8).Concat({True}), completed)

            ' Backwards, as a check box fades its hover out, one play runs from the end colour down.
            ramp.AnimationMode = Internal.ColorRamp.AnimationModes.Once
            ramp.Direction = Internal.ColorRamp.Directions.Backwards
            play()
            ' Played backwards once, the ramp starts at its end index 3 and reports the steps
            ' after it: 2, 1, 0.
            Assert.Equal({2, 1, 0}, indexes)

            ' A check box keeps the brush it was handed; a rebuild with new colours must not release it.
            ramp.EndColor = Color.Green
            ' Rebuilding with a new end colour makes new brushes; filling with a brush that had
            ' been disposed would throw here.
            ramp.CreateRamp()
            Using image As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(image)
                g.FillRectangle(kept, 0, 0, 1, 1)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MetroForm_CaptionCloseButtonClosesTheForm()
        ' There is no Using because closing the form disposes it, and IsDisposed is what the test
        ' checks.
        Dim form As New TestForm()
        form.Show()
        Dim strip As WindowButtons = form.Strip
        ' Five pixels in from the strip's right edge is where the test expects the caption's close
        ' button.
        Mouse(strip, "OnMouseDown", New Point(strip.Width - 5, 10))
        Mouse(strip, "OnMouseUp", New Point(strip.Width - 5, 10))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub MetroForm_IsDraggedByItsFormDraggers()
        ' Snapping is off so it cannot shift the window. The location is set again after Show in
        ' case showing the form moved it.
        Using form As New MetroForm() With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100), .DesktopSnapping = False}
            Dim panel As New Panel() With {.Bounds = New Rectangle(20, 40, 100, 100)}
            form.Controls.Add(panel)
            form.Show()
            form.Location = New Point(100, 100)
            form.AddFormDragger(panel)

            ' The press at (5, 5) and the move to (25, 15) make a drag of (20, 10), which moves
            ' the form from (100, 100) to (120, 110).
            Mouse(panel, "OnMouseDown", New Point(5, 5))
            Mouse(panel, "OnMouseMove", New Point(25, 15))
            Mouse(panel, "OnMouseUp", New Point(25, 15))
            Assert.Equal(New Point(120, 110), form.Location)

            form.RemoveFormDragger(panel)
            ' Once the panel is removed as a dragger, the same drag must leave the form where it
            ' is.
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

            ' The description bounds have a size only because TextDescription was set.
            Dim description As Rectangle = form.DescriptionBounds
            Assert.False(description.IsEmpty)
            Dim centre As New Point(description.X + description.Width \ 2, description.Y + description.Height \ 2)
            Mouse(form, "OnMouseDown", centre)
            Mouse(form, "OnMouseUp", centre)
            Assert.Equal(1, descriptionClicks)
        End Using
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Exposes what a derived form's code can reach.
    ''' </summary>
    Private Class TestForm
        Inherits MetroForm

        ''' <summary>
        ''' WindowButtons and CaptionDescriptionBounds can only be reached from a derived class, so
        ''' these properties expose them to the tests.
        ''' </summary>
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
        ' A left button, one click, no wheel movement, at the given point.
        Invoke(target, method, New MouseEventArgs(MouseButtons.Left, 1, location.X, location.Y, 0))
    End Sub

    Private Shared Sub Invoke(target As Control, method As String, e As EventArgs)
        ' OnActivated and OnDeactivate are found on Form, and the mouse handlers on Control.
        ' Invoking the base method still runs any override in the derived class, because the call
        ' dispatches virtually.
        Dim type As Type = If(TypeOf target Is Form, GetType(Form), GetType(Control))
        type.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

#End Region

End Class
