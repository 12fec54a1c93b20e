' Builds a list of colours that fade from StartColor to EndColor and plays them back one at a time
' on a Windows Forms timer. CreateRamp paints a horizontal gradient into a bitmap Steps pixels
' wide and one pixel high. It then reads each pixel into Ramp and, when CreateRampBrushes is set,
' into a matching SolidBrush in RampBrushes. StartAnimation rebuilds the ramp and enables the
' timer; each tick moves RampIndex one step in Direction and raises ColorChanging with a
' ColorChangedEventArgs snapshot. The tick stops the timer at the end of the ramp, or in
' BoundaryBounce mode flips Direction itself and counts each turn against PlayLimit. Property
' setters only store values, so changes take effect at the next CreateRamp or StartAnimation.
Namespace Forms.Controls.Internal

    ''' <summary>
    ''' The designer selects EndColor and ColorChanging by default, and the toolbox icon is the
    ''' ColorRamp.bmp resource looked up through this type.
    ''' </summary>
    <System.ComponentModel.DefaultProperty("EndColor")>
    <System.ComponentModel.DefaultEvent("ColorChanging")>
    <System.Drawing.ToolboxBitmap(GetType(ColorRamp), "ColorRamp.bmp")>
    Public Class ColorRamp
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' Created only by InitializeComponent, which the parameterless constructor calls; the
        ''' colours-and-steps constructor leaves it Nothing, and Dispose checks for that.
        ''' </summary>
        Private components As System.ComponentModel.IContainer
        ''' <summary>
        ''' Declared WithEvents so the Handles clause on tmrAnimation_Tick follows whichever Timer
        ''' instance is assigned to this field.
        ''' </summary>
        Private WithEvents tmrAnimation As System.Windows.Forms.Timer

#Region "Contructors"
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()

        End Sub

        ''' <summary>
        ''' Registering with the container makes the container dispose this component when the
        ''' container itself is disposed.
        ''' </summary>
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()

            If container IsNot Nothing Then
                container.Add(Me)
            End If

            _ramp = New List(Of System.Drawing.Color)
            ' Assigning a Timer here rebinds the Tick handler through WithEvents; it starts
            ' disabled at 16 milliseconds until StartAnimation enables it.
            tmrAnimation = New System.Windows.Forms.Timer() With {.Interval = 16, .Enabled = False}

        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()

            InitializeComponent()

            _ramp = New List(Of System.Drawing.Color)
            tmrAnimation = New System.Windows.Forms.Timer() With {.Interval = 16, .Enabled = False}

        End Sub

        ''' <summary>
        ''' Checks every argument before storing any, then builds the ramp at once so Ramp is filled
        ''' on return; unlike the parameterless constructor it skips InitializeComponent.
        ''' </summary>
        Public Sub New(ByVal startColor As System.Drawing.Color, ByVal endColor As System.Drawing.Color, ByVal steps As Integer)
            MyBase.New()

            _ramp = New List(Of System.Drawing.Color)
            tmrAnimation = New System.Windows.Forms.Timer() With {.Interval = 16, .Enabled = False}

            ' Color.Equals compares more than the ARGB value, so only Color.Empty itself is
            ' refused here; a named colour such as Transparent passes.
            If startColor.Equals(System.Drawing.Color.Empty) Then
                Throw New System.ArgumentException("startColor must equal a color and not Color.Empty.", "startColor")
            End If

            If endColor.Equals(System.Drawing.Color.Empty) Then
                Throw New System.ArgumentException("endColor must equal a color and not Color.Empty.", "endColor")
            End If

            ' Zero or fewer steps would give CreateRamp a bitmap with no columns to read, so they
            ' are refused before anything is stored.
            If steps <= 0 Then
                Throw New System.ArgumentException("Steps must be a positive integer.", "steps")
            End If

            Me.StartColor = startColor
            Me.EndColor = endColor
            Me.Steps = steps
            Me.CreateRamp()

        End Sub
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised on each timer step that moves the index and once by FinishAnimation; handlers run
        ''' on the thread whose message loop drives the Windows Forms timer.
        ''' </summary>
        Public Event ColorChanging(ByVal sender As Object, ByVal e As ColorChangedEventArgs)
#End Region

#Region "Properties"
        ''' <summary>
        ''' The live list that CreateRamp clears and refills, so callers holding it see the next
        ''' ramp's colours; it is swapped for a new list when its count differs from Steps.
        ''' </summary>
        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(GetType(List(Of System.Drawing.Color)), Nothing), System.ComponentModel.Description(""), System.ComponentModel.Browsable(False)>
        Public ReadOnly Property Ramp() As List(Of System.Drawing.Color)
            Get
                Return _ramp
            End Get

        End Property
        Private _ramp As List(Of System.Drawing.Color)

        ''' <summary>
        ''' Nothing until CreateRamp runs with CreateRampBrushes True. The brushes belong to this
        ''' component: CreateRamp disposes them when it replaces the list and Dispose disposes them,
        ''' so receivers must not dispose them.
        ''' </summary>
        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(GetType(List(Of System.Drawing.SolidBrush)), Nothing), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public ReadOnly Property RampBrushes() As List(Of System.Drawing.SolidBrush)
            Get
                Return _rampBrushes
            End Get

        End Property
        Private _rampBrushes As List(Of System.Drawing.SolidBrush)

        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(0), System.ComponentModel.Description(""), System.ComponentModel.Browsable(False)>
        Public ReadOnly Property RampIndex() As Integer
            Get
                Return _rampIndex
            End Get

        End Property
        ''' <summary>
        ''' Current position in Ramp: CreateRamp resets it, each tick moves it one step before
        ''' raising, and FinishAnimation jumps it to the far end.
        ''' </summary>
        Private _rampIndex As Integer

        ''' <summary>
        ''' Read only by CreateRamp and the event raisers, so switching it on adds brushes at the
        ''' next rebuild, not at once.
        ''' </summary>
        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(False), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public Property CreateRampBrushes() As Boolean
            Get
                Return _createRampBrushes
            End Get
            Set(ByVal value As Boolean)
                _createRampBrushes = value
            End Set
        End Property
        Private _createRampBrushes As Boolean

        ''' <summary>
        ''' CreateRamp clears the bitmap to this colour before painting the gradient, so translucent
        ''' start or end colours are blended over it in the stored ramp.
        ''' </summary>
        <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Transparent"), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public Property BackColor() As System.Drawing.Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                _backColor = value
            End Set
        End Property
        Private _backColor As System.Drawing.Color = System.Drawing.Color.Transparent

        <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Empty"), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public Property StartColor() As System.Drawing.Color
            Get
                Return _startColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                _startColor = value
            End Set
        End Property
        Private _startColor As System.Drawing.Color = System.Drawing.Color.Empty

        <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Empty"), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public Property EndColor() As System.Drawing.Color
            Get
                Return _endColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                _endColor = value
            End Set
        End Property
        Private _endColor As System.Drawing.Color = System.Drawing.Color.Empty

        ''' <summary>
        ''' BoundaryBounce ticks flip this value themselves, so after a bounce run it holds the
        ''' direction of the last move, which decides where the next CreateRamp starts.
        ''' </summary>
        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(GetType(Directions), "Forwards"), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
        Public Property Direction() As Directions
            Get
                Return _direction
            End Get
            Set(ByVal value As Directions)
                _direction = value
            End Set
        End Property
        Private _direction As Directions = Directions.Forwards

        ''' <summary>
        ''' Stored without checks; CreateRamp refuses zero or less, and a value that differs from
        ''' the current Ramp count makes it allocate new lists.
        ''' </summary>
        <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(32), System.ComponentModel.Description("Gets or sets the number of steps, or individual colours, of the ramp. Default is 32."), System.ComponentModel.Browsable(True)>
        Public Property Steps() As Integer
            Get
                Return _steps
            End Get
            Set(ByVal value As Integer)
                _steps = value
            End Set
        End Property
        Private _steps As Integer = 32

        ''' <summary>
        ''' Once plays the ramp a single time in the current Direction. BoundaryBounce turns round
        ''' at either end, so the colour runs back and forth until it has turned round PlayLimit times.
        ''' </summary>
        Public Property AnimationMode() As AnimationModes
            Get
                Return _animationMode
            End Get
            Set(ByVal value As AnimationModes)
                _animationMode = value
            End Set
        End Property
        Private _animationMode As AnimationModes = AnimationModes.Once

        ''' <summary>
        ''' The number of times BoundaryBounce turns round; it stops at the next end after that, so an
        ''' even number ends where the ramp ends. 0 bounces until StopAnimation or FinishAnimation.
        ''' </summary>
        Public Property PlayLimit() As Integer
            Get
                Return _playLimit
            End Get
            Set(ByVal value As Integer)
                _playLimit = value
            End Set
        End Property
        Private _playLimit As Integer
        ''' <summary>
        ''' Turns made in the current run, counted by the tick at each end and reset to 0 by
        ''' StartAnimation.
        ''' </summary>
        Private _playCount As Integer

        ''' <summary>
        ''' Passes straight through to the timer. At the default 16 ms a 32-step Once run takes 31
        ''' ticks, about half a second.
        ''' </summary>
        Public Property AnimationInterval() As Integer
            Get
                Return Me.tmrAnimation.Interval
            End Get
            Set(ByVal value As Integer)
                If value <= 0 Then
                    Throw New System.ArgumentException("AnimationInterval must be a positive integer.", "AnimationInterval")
                End If

                Me.tmrAnimation.Interval = value
            End Set
        End Property

        Public ReadOnly Property IsAnimating() As Boolean
            Get
                ' This turns False on the tick that reaches the last colour, so it is already False
                ' while that final colour is being handled.
                Return Me.tmrAnimation.Enabled
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Stops the timer before validating, so even a call that throws leaves any animation
        ''' stopped.
        ''' </summary>
        Public Sub CreateRamp()
            Me.tmrAnimation.Enabled = False

            If Me._startColor.Equals(System.Drawing.Color.Empty) Then
                Throw New System.ArgumentException("StartColor must equal a color and not Color.Empty.", "StartColor")
            End If

            If Me._endColor.Equals(System.Drawing.Color.Empty) Then
                Throw New System.ArgumentException("EndColor must equal a color and not Color.Empty.", "EndColor")
            End If

            If Me._steps <= 0 Then
                Throw New System.ArgumentException("Steps must be a positive integer.", "Steps")
            End If


            ' The lists are reused only when the ramp already holds exactly Steps colours. Old
            ' brushes are disposed before a new list replaces them; a reused list keeps its brushes,
            ' which receivers may still hold, and they take the new colours.
            If Me._ramp Is Nothing OrElse Me._ramp.Count <> Me._steps Then
                Me._ramp = New List(Of System.Drawing.Color)(Me._steps)

                If Me._createRampBrushes Then
                    If Me._rampBrushes IsNot Nothing Then
                        For Each oldBrush As System.Drawing.SolidBrush In Me._rampBrushes
                            oldBrush.Dispose()
                        Next
                    End If
                    Me._rampBrushes = New List(Of System.Drawing.SolidBrush)(Me._steps)
                End If

            Else
                Me._ramp.Clear()

                ' Brushes switched on since the last build get a fresh list even when the colour
                ' list is reused.
                If Me._rampBrushes Is Nothing AndAlso Me._createRampBrushes Then
                    Me._rampBrushes = New List(Of System.Drawing.SolidBrush)(Me._steps)
                End If
            End If

            ' Each column of the Steps-by-1 bitmap samples the gradient once: with Steps = 4 the
            ' band is four pixels wide, and columns 0 to 3 give Ramp(0) to Ramp(3), running from
            ' the StartColor side to the EndColor side.
            Using bitmap As New System.Drawing.Bitmap(Me._steps, 1, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                ' The gradient rectangle is exactly as wide as the bitmap, so its two ends line up
                ' with the first and last columns.
                Using brush As New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.RectangleF(0, 0, Me.Steps, bitmap.Height), Me.StartColor, Me.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)

                    Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bitmap)
                        g.Clear(Me._backColor)
                        g.FillRectangle(brush, 0, 0, Me._steps, bitmap.Height)

                    End Using
                End Using

                Dim color As System.Drawing.Color
                For i As Integer = 0 To Me.Steps - 1
                    color = bitmap.GetPixel(i, 0)
                    Me.Ramp.Add(color)

                    If Me._createRampBrushes Then
                        ' A reused brush list is recoloured in place and only missing slots get
                        ' new brushes, so existing brush objects keep their identity across
                        ' rebuilds.
                        If i < Me.RampBrushes.Count Then
                            Me.RampBrushes(i).Color = color
                        Else
                            Me.RampBrushes.Add(New System.Drawing.SolidBrush(color))
                        End If
                    End If
                Next
            End Using

            ' The index is reset to the start of the Direction: 0 forwards, the last index
            ' backwards. A tick moves before raising, so a forward timer first reports Ramp(1).
            Me._rampIndex = If(Me._direction = ColorRamp.Directions.Backwards, Me._ramp.Count - 1, 0)

        End Sub

        Public Sub StartAnimation(ByVal startColor As System.Drawing.Color, ByVal endColor As System.Drawing.Color)
            ' StartAnimation rebuilds the ramp with the new colours and restarts from the start of
            ' its Direction.
            Me.StopAnimation()
            Me.StartColor = startColor
            Me.EndColor = endColor
            StartAnimation()

        End Sub

        ''' <summary>
        ''' CreateRamp runs first and throws on unset colours or bad Steps; in that case the timer
        ''' is never enabled.
        ''' </summary>
        Public Sub StartAnimation()
            Me.CreateRamp()
            ' The turn count restarts with each run, so PlayLimit applies afresh.
            Me._playCount = 0
            Me.tmrAnimation.Enabled = True

        End Sub

        ''' <summary>
        ''' Leaves RampIndex where it is and raises nothing; a later StartAnimation rebuilds and
        ''' starts over rather than resuming.
        ''' </summary>
        Public Sub StopAnimation()
            Me.tmrAnimation.Enabled = False

        End Sub

        ''' <summary>
        ''' Needs a ramp already built. It jumps to the last index of the current Direction, 31
        ''' forwards or 0 backwards for 32 steps, and raises once with IsCompleted True because the
        ''' timer is already off.
        ''' </summary>
        Public Sub FinishAnimation()
            Me.tmrAnimation.Enabled = False
            Me._rampIndex = If(Me._direction = ColorRamp.Directions.Forwards, (Me._ramp.Count - 1), 0)
            RaiseEvent ColorChanging(Me, New ColorChangedEventArgs(Me.Ramp(Me._rampIndex), If(Me._createRampBrushes AndAlso (Me._rampBrushes IsNot Nothing) AndAlso (Me._rampBrushes.Count = Me._ramp.Count), Me.RampBrushes(Me._rampIndex), Nothing), Me._direction, Me._rampIndex, Me.Ramp.Count, Not Me.tmrAnimation.Enabled))

        End Sub

        ''' <summary>
        ''' With Steps = 3, forwards from 0 and PlayLimit 1: ticks raise indices 1 and 2 without
        ''' stopping. The next tick finds 2 at the end, turns Backwards with a count of 1 and raises
        ''' 1. The one after lands on 0 and stops, so the end colour is reported once, not twice.
        ''' </summary>
        Private Sub tmrAnimation_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAnimation.Tick
            ' At an end, BoundaryBounce turns round and counts it, unless it has already turned
            ' round PlayLimit times; then the end checks below stop the timer there.
            If Me._animationMode = AnimationModes.BoundaryBounce AndAlso Me._ramp.Count > 1 AndAlso
                If(Me._direction = ColorRamp.Directions.Forwards, Me._rampIndex >= Me._ramp.Count - 1, Me._rampIndex = 0) Then
                ' The end check runs before the move, so the tick that finds the index at an end
                ' turns and steps off it within the same tick.
                Me._playCount += 1
                If Me._playLimit <= 0 OrElse Me._playCount <= Me._playLimit Then
                    Me._direction = If(Me._direction = ColorRamp.Directions.Forwards, ColorRamp.Directions.Backwards, ColorRamp.Directions.Forwards)
                End If
            End If

            ' True while a later end can still be bounced off, because the count is below
            ' PlayLimit or PlayLimit is 0 or less. It keeps the timer running when the index lands
            ' on that end. A one-colour ramp has nowhere to bounce, so it is treated like Once.
            Dim turnsRound As Boolean = Me._animationMode = AnimationModes.BoundaryBounce AndAlso Me._ramp.Count > 1 AndAlso (Me._playLimit <= 0 OrElse Me._playCount < Me._playLimit)
            If Me._direction = ColorRamp.Directions.Forwards Then

                ' The tick that lands on the last index stops the timer, unless BoundaryBounce turns
                ' round there, so it raises with IsCompleted True. A tick that starts already at the
                ' end only stops the timer.
                If Me._rampIndex >= Me._ramp.Count - 1 Then
                    Me.tmrAnimation.Enabled = False
                    Return
                Else
                    Me._rampIndex += 1
                    If Me._rampIndex >= Me._ramp.Count - 1 AndAlso Not turnsRound Then Me.tmrAnimation.Enabled = False
                End If
            Else
                ' Backwards mirrors the forward case, with index 0 as the end.
                If Me._rampIndex = 0 Then
                    Me.tmrAnimation.Enabled = False
                    Return
                Else
                    Me._rampIndex -= 1
                    If Me._rampIndex = 0 AndAlso Not turnsRound Then Me.tmrAnimation.Enabled = False
                End If
            End If

            ' A brush goes into the event only when brushes are on and the brush list matches the
            ' ramp one for one; otherwise Brush is Nothing. IsCompleted is True exactly when this
            ' tick stopped the timer.
            RaiseEvent ColorChanging(Me, New ColorChangedEventArgs(Me.Ramp(Me._rampIndex), If(Me._createRampBrushes AndAlso (Me._rampBrushes IsNot Nothing) AndAlso (Me._rampBrushes.Count = Me._ramp.Count), Me.RampBrushes(Me._rampIndex), Nothing), Me._direction, Me._rampIndex, Me.Ramp.Count, Not Me.tmrAnimation.Enabled))

        End Sub

        ''' <summary>
        ''' Stops the timer and releases the brushes whatever the disposing flag; components is
        ''' disposed only when disposing. The base Dispose runs in Finally, so it still happens if a
        ''' brush throws.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                Me.tmrAnimation.Enabled = False

                If Me._ramp IsNot Nothing Then
                    Me._ramp.Clear()
                End If

                If (Me._rampBrushes IsNot Nothing) AndAlso (Me._rampBrushes.Count > 0) Then
                    For Each brush As System.Drawing.SolidBrush In Me._rampBrushes
                        brush.Dispose()
                    Next
                    Me._rampBrushes.Clear()
                End If

                If disposing AndAlso (Me.components IsNot Nothing) Then
                    Me.components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try

        End Sub
#End Region

#Region "EventArgs Classes"
        ''' <summary>
        ''' A read-only snapshot of one step, taken at raise time, so later ticks do not change it;
        ''' Brush, though, is still the shared brush owned by the component.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Class ColorChangedEventArgs
            Inherits System.EventArgs

            Public Sub New(ByVal color As System.Drawing.Color, ByVal brush As System.Drawing.SolidBrush, ByVal direction As Directions, ByVal rampIndex As Integer, ByVal rampTotal As Integer, ByVal isCompleted As Boolean)
                Me._color = color
                Me._brush = brush
                Me._direction = direction
                Me._rampIndex = rampIndex
                Me._rampTotal = rampTotal
                Me._isCompleted = isCompleted

            End Sub

            Public ReadOnly Property Color() As System.Drawing.Color
                Get
                    Return Me._color
                End Get
            End Property
            Private _color As System.Drawing.Color = System.Drawing.Color.Empty

            <System.ComponentModel.Category(""), System.ComponentModel.DefaultValue(GetType(System.Drawing.SolidBrush), Nothing), System.ComponentModel.Description(""), System.ComponentModel.Browsable(True)>
            Public ReadOnly Property Brush() As System.Drawing.SolidBrush
                Get
                    Return Me._brush
                End Get
            End Property
            Private _brush As System.Drawing.SolidBrush

            Public ReadOnly Property Direction() As Directions
                Get
                    Return Me._direction
                End Get
            End Property
            Private _direction As Directions = Directions.Forwards

            Public ReadOnly Property RampIndex() As Integer
                Get
                    Return Me._rampIndex
                End Get
            End Property
            Private _rampIndex As Integer

            ''' <summary>
            ''' Ramp.Count when raised, so RampIndex / (RampTotal - 1) gives the fraction travelled
            ''' whenever RampTotal is above 1.
            ''' </summary>
            Public ReadOnly Property RampTotal() As Integer
                Get
                    Return Me._rampTotal
                End Get
            End Property
            Private _rampTotal As Integer

            ''' <summary>
            ''' True for the last event of a run: from the tick that stopped the timer, or from
            ''' FinishAnimation.
            ''' </summary>
            Public ReadOnly Property IsCompleted() As Boolean
                Get
                    Return Me._isCompleted
                End Get
            End Property
            Private _isCompleted As Boolean
        End Class
#End Region

#Region "Enumerations"
        ''' <summary>
        ''' The XmlType attribute gives this nested enum the XML type name ColorRamp.Directions when
        ''' it is serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlType("ColorRamp.Directions"), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum Directions
            Forwards = 0
            Backwards = 1
        End Enum

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum AnimationModes
            Once = 0
            BoundaryBounce = 1
        End Enum
#End Region

    End Class
End Namespace
