' Draws a busy indicator made of rectangular segments, one of which is highlighted while a timer
' steps through them. Property setters rebuild the segment rectangles with PopulateSegmentRects
' and repaint an off-screen bitmap with RedrawBackbuffer, and OnPaint only copies that bitmap to
' the screen. Start resets the highlighted index to the first or last segment and enables the
' timer. Each tick moves the index according to Direction and redraws. Stop disables the timer and
' sets the index to -1, which matches no segment.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Namespace Forms.Controls
    <DefaultProperty("Style")> _
    <DefaultEvent("MouseUp")> _
    <ToolboxItem(True)> _
    Public Class MetroBusy
        Inherits MetroBaseControl
        ''' <summary>
        ''' Rebuilt by PopulateSegmentRects. List order is the animation order, so index i is drawn
        ''' highlighted when ActiveSegment equals i.
        ''' </summary>
        Private segmentRects As New List(Of Rectangle)
        ''' <summary>
        ''' Off-screen image that holds the fully drawn control; OnPaint copies it rather than
        ''' drawing segments directly.
        ''' </summary>
        Private backBuffer As Bitmap
        ''' <summary>
        ''' The cached size of backBuffer, compared with the control size in RedrawBackbuffer to
        ''' detect when the bitmap must be recreated.
        ''' </summary>
        Private backBufferWidth As Integer
        Private backBufferHeight As Integer
        Private isDesignMode As Boolean = MyBase.DesignMode
        ''' <summary>
        ''' False during the constructor's RecreateColors call, so the brushes taken from
        ''' MetroBackend.ActiveTheme by the field initializers are not disposed. After startup, only
        ''' brushes this control created itself get disposed.
        ''' </summary>
        Private hasStartedUp As Boolean
        Private rnd As Random
        Public Sub New()
            InitializeComponent()
            ' All painting goes through OnPaint with double buffering, and ResizeRedraw
            ' invalidates the control whenever its size changes.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            rnd = New Random
            segmentRects = New List(Of Rectangle)
            ' Runs while hasStartedUp is still False, replacing the theme brushes with
            ' control-owned SolidBrushes without disposing the originals.
            RecreateColors()
            hasStartedUp = True
        End Sub
        Private _style As Styles = Styles.Square
        <Category("Appearance")> _
        <Description("Gets or sets the style of the busy indicator.")> _
        <Browsable(True)> _
        <DefaultValue(GetType(Styles), "Square")> _
        Public Property Style As Styles
            Get
                Return _style
            End Get
            Set(value As Styles)
                _style = value
                ' Square always lays out exactly four quadrants, so the segment count is forced to
                ' 4 to keep the two in step.
                If _style = Styles.Square Then
                    _segments = 4
                End If
                PopulateSegmentRects()
                RedrawBackbuffer()
            End Set
        End Property
        Private _styleEffect As StyleEffects = StyleEffects.Flat
        <Category("Appearance")> _
        <Description("Gets or sets active segments should be drawn.")> _
        <Browsable(True)> _
        <DefaultValue(GetType(StyleEffects), "Flat")> _
        Public Property StyleEffect As StyleEffects
            Get
                Return _styleEffect
            End Get
            Set(value As StyleEffects)
                _styleEffect = value
                RedrawBackbuffer()
            End Set
        End Property
        Private _direction As Directions = Directions.Forward
        <Category("Appearance")> _
        <Description("Gets or sets the direction and movement style of the busy indicator during its busy animation.")> _
        <Browsable(True)> _
        <DefaultValue(GetType(Directions), "Forward")> _
        Public Property Direction As Directions
            Get
                Return _direction
            End Get
            Set(value As Directions)
                _direction = value
            End Set
        End Property
        Private _segments As Integer = 4
        <Category("Appearance")> _
        <Description("Gets or sets the number of segments the busy indicator has. Not all Styles support this property.")> _
        <Browsable(True)> _
        <DefaultValue(4)> _
        Public Property Segments As Integer
            Get
                Return _segments
            End Get
            Set(value As Integer)
                _segments = value
                ' The new list only presets capacity; PopulateSegmentRects clears it and adds one
                ' rectangle per segment for the current style.
                segmentRects = New List(Of Rectangle)(_segments)
                PopulateSegmentRects()
                RedrawBackbuffer()
            End Set
        End Property
        Private _segmentPadding As Integer = 1
        <Category("Appearance")> _
        <Description("Gets or sets the size of the border, in pixels, around each segment.")> _
        <Browsable(True)> _
        <DefaultValue(1)> _
        Public Property SegmentPadding As Integer
            Get
                Return _segmentPadding
            End Get
            Set(value As Integer)
                _segmentPadding = value
                PopulateSegmentRects()
                RedrawBackbuffer()
            End Set
        End Property
        ''' <summary>
        ''' -1 means no segment is highlighted, because RedrawBackbuffer compares it against indexes
        ''' 0 to Count-1.
        ''' </summary>
        Private _activeSegment As Integer = -1
        <Category("Appearance")> _
        <Description("Gets or sets the currently-active animated segment portion. This is done automatically when Start is called or IsBusy is set to True.")> _
        <Browsable(False)> _
        <DefaultValue(0)> _
        <JsonIgnore()> _
        <XmlIgnore()> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ActiveSegment As Integer
            Get
                Return _activeSegment
            End Get
            Set(value As Integer)
                ' Redraws immediately; the tick handler instead writes the field and calls
                ' RedrawBackbuffer once per tick.
                _activeSegment = value
                RedrawBackbuffer()
            End Set
        End Property
        Protected Friend _segmentInactiveTheme As Themes.AccentedColors = Themes.AccentedColors.Accent
        Protected Friend _segmentInactiveColor As Color = MetroBackend.ActiveTheme.Colors.Accent
        Protected Friend _segmentInactiveBrush As Brush = MetroBackend.ActiveTheme.Brushes.Accent
        <Category("Appearance")> _
        <Description("")> _
        <Browsable(True)> _
        <DefaultValue(GetType(Themes.AccentedColors), "Accent")> _
        Public Property SegmentInactiveTheme As Themes.AccentedColors
            Get
                Return _segmentInactiveTheme
            End Get
            Set(value As Themes.AccentedColors)
                _segmentInactiveTheme = value
                RecreateColors()
                RedrawBackbuffer()
                Invalidate()
            End Set
        End Property
        Protected Friend _segmentActiveTheme As Themes.AccentedColors = Themes.AccentedColors.AccentLightest
        Protected Friend _segmentActiveColor As Color = MetroBackend.ActiveTheme.Colors.AccentLightest
        Protected Friend _segmentActiveBrush As Brush = MetroBackend.ActiveTheme.Brushes.AccentLightest
        <Category("Appearance")> _
        <Description("")> _
        <Browsable(True)> _
        <DefaultValue(GetType(Themes.AccentedColors), "AccentLightest")> _
        Public Property SegmentActiveTheme As Themes.AccentedColors
            Get
                Return _segmentActiveTheme
            End Get
            Set(value As Themes.AccentedColors)
                _segmentActiveTheme = value
                RecreateColors()
                RedrawBackbuffer()
                Invalidate()
            End Set
        End Property
        Private _animationInterval As Integer = 100
        <Category("Behavior")> _
        <Description("The amount of time, in milliseconds, between each segment should be active for. Default is 100.")> _
        <Browsable(True)> _
        <DefaultValue(100)> _
        Public Property AnimationInterval As Integer
            Get
                Return _animationInterval
            End Get
            Set(value As Integer)
                _animationInterval = value
                ' A running timer is stopped and restarted so the new interval applies from this
                ' moment; an idle timer just takes the value for its next Start.
                If tmrAnimate.Enabled Then
                    tmrAnimate.Stop()
                    tmrAnimate.Interval = _animationInterval
                    tmrAnimate.Start()
                Else
                    tmrAnimate.Interval = _animationInterval
                End If
            End Set
        End Property
        <Category("Behavior")> _
        <Description("Gets or sets if the busy control is animating, indicating a busy state.")> _
        <Browsable(False)> _
        <DefaultValue(0)> _
        <JsonIgnore()> _
        <XmlIgnore()> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property IsBusy As Boolean
            Get
                ' Busy state is simply whether the timer is running. Setting it goes through Start
                ' or Stop, which also show or hide the control.
                Return tmrAnimate.Enabled
            End Get
            Set(value As Boolean)
                If tmrAnimate.Enabled <> value Then
                    If value = True Then
                        Start(True)
                    Else
                        [Stop](True)
                    End If
                End If
            End Set
        End Property
        Public Overrides Sub RecreateColors()
            ' The theme enum is resolved against the control's current BackColor and ForeColor, so
            ' changing either needs another RecreateColors call.
            _segmentInactiveColor = MetroBackend.GetThemedColor(_segmentInactiveTheme, BackColor, ForeColor)
            If hasStartedUp Then _segmentInactiveBrush.Dispose()
            _segmentInactiveBrush = New SolidBrush(_segmentInactiveColor)
            _segmentActiveColor = MetroBackend.GetThemedColor(_segmentActiveTheme, BackColor, ForeColor)
            If hasStartedUp Then _segmentActiveBrush.Dispose()
            _segmentActiveBrush = New SolidBrush(_segmentActiveColor)
            ' Repaints the bitmap so segments pick up the new brushes at once.
            RedrawBackbuffer()
            Invalidate()
        End Sub
        Protected Overrides Sub OnResize(eventargs As EventArgs)
            ' A zero-sized control cannot hold a bitmap, so the redraw is skipped until it has a
            ' real size.
            If Width <> 0 AndAlso Height <> 0 Then
                RedrawBackbuffer()
            End If
            MyBase.OnResize(eventargs)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            InvokePaintBackground(Me, e)
            ' The bitmap already holds every segment; it is copied at its cached size over the
            ' background.
            e.Graphics.DrawImage(backBuffer, 0, 0, backBufferWidth, backBufferHeight)
            MyBase.OnPaint(e)
        End Sub
        Private animatingForward As Boolean = True
        Private Sub tmrAnimate_Tick(sender As Object, e As EventArgs) Handles tmrAnimate.Tick
            ' Forward with 4 segments cycles 0,1,2,3,0,1…; ForwardOneShot instead stops when it
            ' reaches 3.
            If _direction = Directions.Forward OrElse _direction = Directions.ForwardOneShot Then
                If _activeSegment < segmentRects.Count - 1 Then
                    _activeSegment += 1
                Else
                    If _direction = Directions.ForwardOneShot Then
                        ' Stop is called with autoHide True, so a one-shot run also hides the
                        ' control when it finishes.
                        [Stop](True)
                        ActiveSegment = -1
                    Else
                        _activeSegment = 0
                    End If
                End If
            ElseIf _direction = Directions.Backward OrElse _direction = Directions.BackwardOneShot Then
                ' Backward with 4 segments cycles 3,2,1,0,3…; BackwardOneShot stops when it
                ' reaches 0.
                If _activeSegment > 0 Then
                    _activeSegment -= 1
                Else
                    If _direction = Directions.BackwardOneShot Then
                        [Stop](True)
                        ActiveSegment = -1
                    Else
                        _activeSegment = segmentRects.Count - 1
                    End If
                End If
            ElseIf _direction = Directions.ForwardBounce Then
                ' With 4 segments the index runs 0,1,2,3,2,1,0,1,2…. Each end flips the direction
                ' and steps one away, so the end segment is not shown twice in a row.
                If animatingForward Then
                    If _activeSegment < segmentRects.Count - 1 Then
                        _activeSegment += 1
                    Else
                        animatingForward = False
                        _activeSegment -= 1
                    End If
                Else
                    If _activeSegment > 0 Then
                        _activeSegment -= 1
                    Else
                        animatingForward = True
                        ' Index 0 was shown on the previous tick, so the rising pass resumes at 1.
                        _activeSegment = 1
                    End If
                End If
            ElseIf _direction = Directions.Random Then
                ' The upper bound of Random.Next is exclusive, giving 0 to Count-1. The same
                ' segment may be picked on consecutive ticks.
                _activeSegment = rnd.Next(0, segmentRects.Count)
            End If
            RedrawBackbuffer()
        End Sub
        ''' <summary>
        ''' Does nothing if already running. Otherwise it picks the starting segment, enables the
        ''' timer, and shows the control when autoShow is True.
        ''' </summary>
        Public Sub Start(Optional autoShow As Boolean = True)
            If tmrAnimate.Enabled = True Then
                Return
            End If
            ' Rebuilding first makes segmentRects.Count current before choosing the starting
            ' index.
            PopulateSegmentRects()
            If _direction = Directions.Backward OrElse _direction = Directions.BackwardOneShot Then
                ' Backward runs begin at the last segment so the first tick moves down from there.
                ActiveSegment = segmentRects.Count - 1
            Else
                ActiveSegment = 0
            End If
            tmrAnimate.Enabled = True
            If autoShow = True AndAlso Visible = False Then
                Visible = True
            End If
        End Sub
        ''' <summary>
        ''' Does nothing if not running. Otherwise it halts the timer, optionally hides the control,
        ''' and clears the highlight.
        ''' </summary>
        Public Sub [Stop](Optional autoHide As Boolean = True)
            If tmrAnimate.Enabled = False Then
                Return
            End If
            tmrAnimate.Enabled = False
            If autoHide = True AndAlso Visible = True Then
                Visible = False
            End If
            ' Goes through the property so the bitmap is redrawn with no highlighted segment.
            ActiveSegment = -1
        End Sub
        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Public Enum StyleEffects
            Flat
            Gloss
        End Enum
        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Public Enum Styles
            Square
            Horizontal
            Vertical
            ''' <summary>
            ''' Marquee is an alias with the same value as Horizontal, so the two produce identical
            ''' layouts.
            ''' </summary>
            Marquee = Horizontal
        End Enum
        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Public Enum Directions
            Forward
            ForwardBounce
            ForwardOneShot
            Backward
            BackwardOneShot
            Random
        End Enum
        Private Sub RedrawBackbuffer()
            If Width = 0 OrElse Height = 0 Then
                Return
            End If
            ' The bitmap is recreated only when missing or when the size changed. The rectangles
            ' are rebuilt at the same time, since they are derived from Width and Height.
            If backBuffer Is Nothing OrElse backBufferWidth <> Width OrElse backBufferHeight <> Height Then
                backBufferWidth = Width
                backBufferHeight = Height
                If backBuffer IsNot Nothing Then backBuffer.Dispose()
                ' Premultiplied ARGB is used for the cached image that OnPaint copies each time.
                backBuffer = New Bitmap(backBufferWidth, backBufferHeight, Imaging.PixelFormat.Format32bppPArgb)
                PopulateSegmentRects()
            End If
            Using g As Graphics = Graphics.FromImage(backBuffer)
                ' Clearing to the inactive color means the padding gaps match inactive segments,
                ' so only the active segment stands out.
                g.Clear(_segmentInactiveColor)
                For i As Integer = 0 To segmentRects.Count - 1
                    g.FillRectangle(If(_activeSegment = i, _segmentActiveBrush, _segmentInactiveBrush), segmentRects(i))
                Next
            End Using
            ' Requests an OnPaint so the updated bitmap reaches the screen.
            Invalidate()
        End Sub
        Private Sub PopulateSegmentRects()
            If segmentRects Is Nothing Then
                segmentRects = New List(Of Rectangle)
            Else
                segmentRects.Clear()
            End If
            ' Rectangles are computed from the current Width, Height, Segments and SegmentPadding;
            ' integer division drops any remainder pixels.
            Select Case _style
                Case Styles.Square
                    'top left
                    segmentRects.Add(New Rectangle(0, 0, Width \ 2 - _segmentPadding, Height \ 2 - _segmentPadding))
                    'top right
                    segmentRects.Add(New Rectangle(Width \ 2 + _segmentPadding, 0, Width \ 2 - _segmentPadding, Height \ 2 - _segmentPadding))
                    'bottom right
                    segmentRects.Add(New Rectangle(Width \ 2 + _segmentPadding, Height \ 2 + _segmentPadding, Width \ 2 - _segmentPadding, Height \ 2 - _segmentPadding))
                    'bottom left
                    segmentRects.Add(New Rectangle(0, Height \ 2 + _segmentPadding, Width \ 2 - _segmentPadding, Height \ 2 - _segmentPadding))
                Case Styles.Horizontal
                    ' Example: with Width 102, 4 segments and padding 1, wid is 25. Segments start
                    ' at x 0, 25, 50 and 75, each 24 wide, and the last 2 pixels stay unused.
                    Dim wid As Integer = Width \ _segments
                    For i As Integer = 0 To _segments - 1
                        segmentRects.Add(New Rectangle(i * wid, 0, wid - _segmentPadding, Height))
                    Next
                Case Styles.Vertical
                    ' Same as Horizontal but stacked top to bottom. For example, Height 40 with 4
                    ' segments gives hei 10 and segments 9 pixels tall at y 0, 10, 20 and 30.
                    Dim hei As Integer = Height \ _segments
                    For i As Integer = 0 To _segments - 1
                        segmentRects.Add(New Rectangle(0, i * hei, Width, hei - _segmentPadding))
                    Next
            End Select
        End Sub
    End Class
End Namespace
