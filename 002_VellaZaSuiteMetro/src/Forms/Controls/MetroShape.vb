' Renders a line or an ellipse, optionally with a round position marker, into a cached bitmap and
' copies that bitmap to the screen on each paint. Every appearance setter routes through
' RecreateBackBuffer. It reallocates the bitmap only when the size has changed, then draws the
' chosen shape and then the marker, so the marker lies on top. CalculateIndicatorPosition computes
' the marker offset from the value and range properties and the buffer size; the setters and each
' reallocation refresh it. The fill and marker brushes are owned here and replaced whenever their
' colour changes.
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.MetroBackend

Namespace Forms.Controls
<ToolboxItem(True)>
Public Class MetroShape
    Inherits MetroBaseControl

    Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        ' May return early while the control has no size yet; OnResize builds the buffer once a
        ' size is set.
        RecreateBackBuffer()
    End Sub

    Private backBuffer As Bitmap
    Private backBufferWidth As Integer
    Private backBufferHeight As Integer
    ''' <summary>
    ''' Offsets of the marker relative to the buffer centre, in pixels, with Y growing downward;
    ''' filled by CalculateIndicatorPosition.
    ''' </summary>
    Private indicatorX, indicatorY As Integer

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' No Invalidate is requested here; the ResizeRedraw style already repaints after a resize.
        RecreateBackBuffer()
    End Sub


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The buffer always has the control's current size, so this copies it without scaling.
        e.Graphics.DrawImage(backBuffer, 0, 0, Width, Height)
    End Sub

#Region "Backbuffer handler"
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum Shapes
        None
        Line
        Circle
        ''' <summary>
        ''' An alias with the same value as Circle, so the Circle branch also serves Ellipse.
        ''' </summary>
        Ellipse = Circle
    End Enum
    Private _shape As Shapes = Shapes.Line
    <Category("Appearance"), Description("The type of shape to be drawn."), Browsable(True), DefaultValue(GetType(Shapes), "Line")>
    Public Property Shape() As Shapes
        Get
            Return _shape
        End Get
        Set(value As Shapes)
            _shape = value
            ' Redraws the whole buffer and repaints; the bitmap itself is kept because the size is
            ' unchanged.
            RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    Private _fillColor As Color = Color.Transparent
    ''' <summary>
    ''' Starts as the shared system brush, which must not be disposed; the FillColor setter skips
    ''' disposal for it and owns every brush it creates.
    ''' </summary>
    Private _fillBrush As Brush = Brushes.Transparent
    Private _showOutline As Boolean = True
    Private _showIndicator As Boolean
    Private _indicatorWidth As Integer = 8
    Private _indicatorColor As Color = Color.Red
    Private _indicatorBrush As Brush = New SolidBrush(Color.Red)
    Private _indicatorMinimumValue As Integer
    Private _indicatorMaximumValue As Integer = 100
    Private _indicatorHorizontalValue As Integer
    Private _indicatorVerticalValue As Integer

    <Category(""), Description(""), Browsable(True), DefaultValue(GetType(Color), "Transparent")>
    Public Property FillColor() As Color
        Get
            Return _fillColor
        End Get
        Set(value As Color)
            _fillColor = value
            If _fillBrush IsNot Brushes.Transparent Then _fillBrush.Dispose()
            ' Always creates a new brush, even for a transparent colour, so the shared system
            ' brush is only held before the first set.
            _fillBrush = New SolidBrush(_fillColor)
            RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(True)>
    Public Property ShowOutline() As Boolean
        Get
            Return _showOutline
        End Get
        Set(value As Boolean)
            _showOutline = value
            RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category("Appearance"), Description(""), Browsable(True), DefaultValue(False)>
    Public Property ShowIndicator() As Boolean
        Get
            Return _showIndicator
        End Get
        Set(value As Boolean)
            _showIndicator = value
            RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(8)>
    Public Property IndicatorWidth() As Integer
        Get
            Return _indicatorWidth
        End Get
        Set(value As Integer)
            _indicatorWidth = value
            ' The position is recomputed even while the marker is hidden, so showing it later
            ' needs no extra step; only the visible case triggers a rebuild.
            CalculateIndicatorPosition()
            If _showIndicator Then RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category("Appearance"), Description(""), Browsable(True), DefaultValue(GetType(Color), "Red")>
    Public Property IndicatorColor() As Color
        Get
            Return _indicatorColor
        End Get
        Set(value As Color)
            _indicatorColor = value
            ' The previous brush is always one this control created, starting with the red
            ' SolidBrush from the field initialiser, so it is disposed before replacement.
            _indicatorBrush.Dispose()
            _indicatorBrush = New SolidBrush(_indicatorColor)
            RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(0)>
    Public Property IndicatorMinimumValue() As Integer
        Get
            Return _indicatorMinimumValue
        End Get
        Set(value As Integer)
            _indicatorMinimumValue = value
            CalculateIndicatorPosition()
            If _showIndicator Then RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(100)>
    Public Property IndicatorMaximumValue() As Integer
        Get
            Return _indicatorMaximumValue
        End Get
        Set(value As Integer)
            _indicatorMaximumValue = value
            CalculateIndicatorPosition()
            If _showIndicator Then RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(0)>
    Public Property IndicatorHorizontalValue() As Integer
        Get
            Return _indicatorHorizontalValue
        End Get
        Set(value As Integer)
            _indicatorHorizontalValue = value
            CalculateIndicatorPosition()
            If _showIndicator Then RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(0)>
    Public Property IndicatorVerticalValue() As Integer
        Get
            Return _indicatorVerticalValue
        End Get
        Set(value As Integer)
            _indicatorVerticalValue = value
            CalculateIndicatorPosition()
            If _showIndicator Then RecreateBackBuffer(invalidateControl:=True)
        End Set
    End Property

    Private Sub RecreateBackBuffer(Optional invalidateControl As Boolean = False)
        ' The bitmap is only reallocated when the size changes. A zero width or height would make
        ' the Bitmap constructor throw, so nothing is rebuilt then.
        If Width <= 0 OrElse Height <= 0 Then Return
        If backBuffer Is Nothing OrElse backBufferWidth <> Width OrElse backBufferHeight <> Height Then
            backBufferWidth = Width
            backBufferHeight = Height
            If backBuffer IsNot Nothing Then backBuffer.Dispose()
            backBuffer = New Bitmap(backBufferWidth, backBufferHeight, Imaging.PixelFormat.Format32bppPArgb)
            ' A new size changes the pixels-per-unit scale, so the marker offset is recalculated
            ' before drawing.
            CalculateIndicatorPosition()
        End If

        ' Shapes.None draws nothing and only clears the buffer.
        Select Case _shape
            Case Shapes.None
                Using G As Graphics = Graphics.FromImage(backBuffer)
                    G.Clear(BackColor)
                End Using
            Case Shapes.Line
                Recreate_Line()
            Case Shapes.Circle
                Recreate_Circle()
        End Select

        If _showIndicator Then
            Recreate_Indicator()
        End If

        If invalidateControl Then
            Invalidate()
        End If
    End Sub

    Private Sub Recreate_Line()
        Using G As Graphics = Graphics.FromImage(backBuffer)
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            G.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            G.Clear(BackColor)

            ' A diagonal from the top-left pixel to the bottom-right pixel. The -1 keeps the end
            ' inside the bitmap, and a control one pixel high yields a horizontal line.
            G.DrawLine(_foreThemePen, 0, 0, backBufferWidth - 1, backBufferHeight - 1)
        End Using
    End Sub

    Private Sub Recreate_Circle()
        Using G As Graphics = Graphics.FromImage(backBuffer)
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            G.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            G.Clear(_backThemeColor)
            ' Compared by ARGB value, so any colour with exactly Color.Transparent's value also
            ' skips the fill, while the outline is still drawn.
            If Not _fillColor.ToArgb.Equals(Color.Transparent.ToArgb) Then
                ' The -1 on width and height keeps the right and bottom edges of the ellipse
                ' inside the bitmap.
                G.FillEllipse(_fillBrush, 0, 0, backBufferWidth - 1, backBufferHeight - 1)
            End If
            If _showOutline Then
                G.DrawEllipse(_foreThemePen, 0, 0, backBufferWidth - 1, backBufferHeight - 1)
            End If
        End Using
    End Sub

    Private Sub Recreate_Indicator()
        Using G As Graphics = Graphics.FromImage(backBuffer)
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            G.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

            ' Converts the centre-relative offset back to bitmap coordinates. Example: a 200x100
            ' buffer, range 0 to 100, horizontal value 50, vertical value 20 and width 8 give
            ' indicatorX = 100-8 = 92 and indicatorY = -(20+8) = -28. The 8-pixel circle is then
            ' drawn at (92+4+100, -28+4+50) = (196, 26).
            G.FillEllipse(_indicatorBrush, indicatorX + _indicatorWidth \ 2 + backBufferWidth \ 2, indicatorY + _indicatorWidth \ 2 + backBufferHeight \ 2, _indicatorWidth, _indicatorWidth)
        End Using
    End Sub

    ''' <summary>
    ''' Only the range uses the minimum; the value itself is not offset by it. Maximum equal to
    ''' minimum would make the divisor zero, so the previous position is kept.
    ''' </summary>
    Private Sub CalculateIndicatorPosition()
        If _indicatorMaximumValue = _indicatorMinimumValue Then Return
        ' The horizontal value is scaled by the buffer width over the range; the vertical value is
        ' negated, so larger values move the marker upward.
        indicatorX = CInt(_indicatorHorizontalValue * 1.0F / (_indicatorMaximumValue - _indicatorMinimumValue) * backBufferWidth) - _indicatorWidth
        indicatorY = -(CInt(_indicatorVerticalValue * 1.0F / (_indicatorMaximumValue - _indicatorMinimumValue) * backBufferHeight) + _indicatorWidth)
    End Sub

#End Region

End Class
End Namespace
