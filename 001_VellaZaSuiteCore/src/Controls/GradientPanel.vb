Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms.Design

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A container that paints, from back to front: its gradient (when DisplayGradient is on,
    ''' otherwise just BackColor), the overlay, the watermark, the image, the centred TextString,
    ''' the title and body, and its borders.
    ''' </summary>
    <Designer(GetType(GradientPanel.GradientPanelDesigner))>
    Public Class GradientPanel : Inherits Panel

#Region "Enums"
        ''' <summary>
        ''' The sides that get a Border3D-style edge, drawn in BordersStyle. The values match
        ''' Border3DSide, so Left Or Right is 5.
        ''' </summary>
        <Flags>
        Public Enum BordersFlag
            ''' <summary>
            ''' The values are powers of two, so sides combine with Or; PaintBorders tests each of
            ''' Left, Top, Right and Bottom on its own. The combined values are only shorthand for
            ''' those bits.
            ''' </summary>
            None = 0
            Left = 1
            Top = 2
            Right = 4
            ''' <summary>
            ''' Left Or Top Or Right, 1 + 2 + 4 = 7, which leaves the bottom open.
            ''' </summary>
            Top_Left_Right = 7
            Bottom = 8
            ''' <summary>
            ''' All four single sides, 1 + 2 + 4 + 8 = 15.
            ''' </summary>
            All = 15
        End Enum

        ''' <summary>
        ''' Plain lines in BorderColor. GradientTopLeft draws the top and left lines fading out
        ''' towards the far corners.
        ''' </summary>
        Public Enum BorderFlags
            ''' <summary>
            ''' Unlike BordersFlag these values do not combine, because PaintBorders picks exactly
            ''' one case. Surround is a one-pixel rectangle on the client edge.
            ''' </summary>
            None
            Surround
            TopLeftRight
            GradientTopLeft
            Bottom
        End Enum

        ''' <summary>
        ''' Normal runs StartColor to EndColor in GradientDirection (or at GradientAngle when that is
        ''' not 0). Right runs StartColor, MiddleColor, EndColor from left to right; Horizontal runs
        ''' them from top to bottom, giving a band of MiddleColor across the middle; Radial puts
        ''' MiddleColor at the centre fading to EndColor, on StartColor.
        ''' </summary>
        Public Enum GradientStyle
            ''' <summary>
            ''' Normal is the only style that uses GradientAngle and GradientDirection, ignores
            ''' MiddleColor and gets no highlight band from PaintGradient.
            ''' </summary>
            Normal
            Horizontal
            Right
            Radial
        End Enum

        ''' <summary>
        ''' The values run row by row, three to a row, so OnPaintBackground gets the column as value
        ''' Mod 3 and the row as value \ 3. Reordering the members would move watermarks.
        ''' </summary>
        Public Enum ImageAlignmentFlag
            TopLeft
            TopCenter
            TopRight
            MiddleLeft
            MiddleCenter
            MiddleRight
            BottomLeft
            BottomCenter
            BottomRight
        End Enum
#End Region

        ''' <summary>
        ''' When False, OnPaintBackground still draws the overlay and the watermark over the plain
        ''' BackColor.
        ''' </summary>
        Private _displayGradient As Boolean = True
        ''' <summary>
        ''' In degrees. 0 means use _gradientDirection instead, so an angle of exactly 0 cannot be
        ''' asked for through this field.
        ''' </summary>
        Private _gradientAngle As Integer
        Private _gradientDirection As LinearGradientMode = LinearGradientMode.Vertical
        Private _startColor As Color = Color.White
        Private _middleColor As Color = SystemColors.ScrollBar
        Private _endColor As Color = Color.FromArgb(230, 230, 230)
        ''' <summary>
        ''' The setter keeps this within 0-255 because Color.FromArgb throws for an alpha outside
        ''' that range.
        ''' </summary>
        Private _highlightAlpha As Integer = 200
        ''' <summary>
        ''' Not clamped by its setter. PaintGradient skips values of 0 or less and caps larger ones
        ''' at the client height.
        ''' </summary>
        Private _highlightBottom As Integer = 4
        Private _highlightColor As Color = Color.White
        ''' <summary>
        ''' 0 by default, so no overlay is painted until an alpha is set.
        ''' </summary>
        Private _overlayAlpha As Integer
        Private _overlayColour As Color = Color.White
        Private _borderColor As Color = Color.Black
        Private _borderHighlight As Color = SystemColors.ControlDark
        Private _borderLowlight As Color = SystemColors.ControlLightLight
        Private _borders As BordersFlag = BordersFlag.None
        Private _bordersStyle As Border3DStyle = Border3DStyle.Etched
        Private _borderStyle As BorderFlags = BorderFlags.None
        Private _panelStyle As GradientStyle = GradientStyle.Normal
        Private _text3D As Boolean
        Private _textColor As Color = Color.Black
        Private _textRenderingHint As TextRenderingHint = TextRenderingHint.SystemDefault
        Private _textShadowColor As Color = Color.Black
        ''' <summary>
        ''' An empty or Nothing string draws nothing. The same holds for _title and _body, each
        ''' checked with String.IsNullOrEmpty in OnPaint.
        ''' </summary>
        Private _textString As String = ""
        Private _title As String = ""
        Private _titleColor As Color = SystemColors.ControlText
        ''' <summary>
        ''' There is no DefaultValue on TitleFont, so the designer writes this font out like any set
        ''' value.
        ''' </summary>
        Private _titleFont As Font = New Font("Arial", 12.0!, FontStyle.Bold)
        ''' <summary>
        ''' This is also the origin of the body, even when there is no title.
        ''' </summary>
        Private _titleBodyOffset As Point = Point.Empty
        Private _body As String = ""
        Private _bodyOffset As Point = Point.Empty
        Private _image As Image
        Private _imageOffset As Point = Point.Empty
        Private _watermark As Image
        Private _watermarkAlignment As ImageAlignmentFlag = ImageAlignmentFlag.MiddleCenter
        Private _watermarkOffset As Point = Point.Empty

        ''' <summary>
        ''' UserPaint with AllPaintingInWmPaint runs OnPaintBackground and OnPaint in one
        ''' double-buffered pass. ResizeRedraw repaints the whole panel on resize because the
        ''' gradient and the watermark position depend on the size.
        ''' </summary>
        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            ' Setting Transparent would throw unless SupportsTransparentBackColor had been set
            ' just above, so the order matters.
            BackColor = Color.Transparent
        End Sub

        ''' <summary>
        ''' The field is passed ByRef so each property setter can store and repaint in one call. It
        ''' invalidates even when the value is unchanged.
        ''' </summary>
        Private Sub SetAndInvalidate(Of T)(ByRef field As T, value As T)
            field = value
            Invalidate()
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Overridden only so the designer's default matches the Transparent set in the constructor
        ''' and is not written out.
        ''' </summary>
        <DefaultValue(GetType(Color), "Transparent")>
        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
            End Set
        End Property

        <Category("Gradient"), DefaultValue(True)>
        Public Property DisplayGradient As Boolean
            Get
                Return _displayGradient
            End Get
            Set(value As Boolean)
                SetAndInvalidate(_displayGradient, value)
            End Set
        End Property

        ''' <summary>
        ''' Only the Normal style reads this; any non-zero value overrides GradientDirection.
        ''' </summary>
        <Category("Gradient"), DefaultValue(0)>
        Public Property GradientAngle As Integer
            Get
                Return _gradientAngle
            End Get
            Set(value As Integer)
                SetAndInvalidate(_gradientAngle, value)
            End Set
        End Property

        ''' <summary>
        ''' Used by the Normal style only, and only while GradientAngle is 0.
        ''' </summary>
        <Category("Gradient"), DefaultValue(GetType(LinearGradientMode), "Vertical")>
        Public Property GradientDirection As LinearGradientMode
            Get
                Return _gradientDirection
            End Get
            Set(value As LinearGradientMode)
                SetAndInvalidate(_gradientDirection, value)
            End Set
        End Property

        <Category("Gradient"), DefaultValue(GetType(Color), "White")>
        Public Property StartColor As Color
            Get
                Return _startColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_startColor, value)
            End Set
        End Property

        ''' <summary>
        ''' Ignored by the Normal style.
        ''' </summary>
        <Category("Gradient"), DefaultValue(GetType(Color), "ScrollBar")>
        Public Property MiddleColor As Color
            Get
                Return _middleColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_middleColor, value)
            End Set
        End Property

        ''' <summary>
        ''' ColorConverter parses this string as the colour 230, 230, 230, the same as the field's
        ''' initial value.
        ''' </summary>
        <Category("Gradient"), DefaultValue(GetType(Color), "230, 230, 230")>
        Public Property EndColor As Color
            Get
                Return _endColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_endColor, value)
            End Set
        End Property

        <Category("Gradient"), DefaultValue(GetType(GradientStyle), "Normal")>
        Public Property PanelStyle As GradientStyle
            Get
                Return _panelStyle
            End Get
            Set(value As GradientStyle)
                SetAndInvalidate(_panelStyle, value)
            End Set
        End Property

        ''' <summary>
        ''' The opacity (0-255) of the highlight laid over the top edge of the Right, Horizontal and
        ''' Radial styles; 0 draws none.
        ''' </summary>
        <Category("Gradient"), DefaultValue(200)>
        Public Property HighlightAlpha As Integer
            Get
                Return _highlightAlpha
            End Get
            Set(value As Integer)
                ' For example, 300 is stored as 255 and -5 as 0.
                SetAndInvalidate(_highlightAlpha, Math.Min(Math.Max(0, value), 255))
            End Set
        End Property

        ''' <summary>
        ''' The height in pixels of the highlight, which fades out towards its bottom.
        ''' </summary>
        <Category("Gradient"), DefaultValue(4)>
        Public Property HighlightBottom As Integer
            Get
                Return _highlightBottom
            End Get
            Set(value As Integer)
                ' A value larger than the panel is capped to the client height when painted, and 0
                ' or less draws no highlight.
                SetAndInvalidate(_highlightBottom, value)
            End Set
        End Property

        <Category("Gradient"), DefaultValue(GetType(Color), "White")>
        Public Property HighlightColor As Color
            Get
                Return _highlightColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_highlightColor, value)
            End Set
        End Property

        ''' <summary>
        ''' The opacity (0-255) of OverlayColour laid over the whole gradient; 0 draws none.
        ''' </summary>
        <Category("Gradient"), DefaultValue(0)>
        Public Property OverlayAlpha As Integer
            Get
                Return _overlayAlpha
            End Get
            Set(value As Integer)
                ' Clamped like HighlightAlpha, so 0 still means no overlay and 255 hides the
                ' gradient completely.
                SetAndInvalidate(_overlayAlpha, Math.Min(Math.Max(0, value), 255))
            End Set
        End Property

        <Category("Gradient"), DefaultValue(GetType(Color), "White")>
        Public Property OverlayColour As Color
            Get
                Return _overlayColour
            End Get
            Set(value As Color)
                SetAndInvalidate(_overlayColour, value)
            End Set
        End Property

        ''' <summary>
        ''' The colour of the BorderStyle lines and of Flat Borders.
        ''' </summary>
        <Category("Borders"), DefaultValue(GetType(Color), "Black")>
        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_borderColor, value)
            End Set
        End Property

        ''' <summary>
        ''' The shadowed line of Borders: the outer line of Etched, the inner of Bump, the top and
        ''' left of Sunken, the bottom and right of Raised.
        ''' </summary>
        <Category("Borders"), DefaultValue(GetType(Color), "ControlDark")>
        Public Property BorderHighlight As Color
            Get
                Return _borderHighlight
            End Get
            Set(value As Color)
                SetAndInvalidate(_borderHighlight, value)
            End Set
        End Property

        ''' <summary>
        ''' The lit line of Borders, opposite BorderHighlight.
        ''' </summary>
        <Category("Borders"), DefaultValue(GetType(Color), "ControlLightLight")>
        Public Property BorderLowlight As Color
            Get
                Return _borderLowlight
            End Get
            Set(value As Color)
                SetAndInvalidate(_borderLowlight, value)
            End Set
        End Property

        ''' <summary>
        ''' The Editor attribute gives the property grid the nested GradientPanelBordersEditor for
        ''' this flags value.
        ''' </summary>
        <Category("Borders"), DefaultValue(GetType(BordersFlag), "None"), Editor(GetType(GradientPanelBordersEditor), GetType(UITypeEditor))>
        Public Property Borders As BordersFlag
            Get
                Return _borders
            End Get
            Set(value As BordersFlag)
                SetAndInvalidate(_borders, value)
            End Set
        End Property

        <Category("Borders"), DefaultValue(GetType(Border3DStyle), "Etched")>
        Public Property BordersStyle As Border3DStyle
            Get
                Return _bordersStyle
            End Get
            Set(value As Border3DStyle)
                ' PaintBorders maps each style to line colours: Flat uses BorderColor, Etched and
                ' Bump draw two lines, and the Sunken and Raised families draw one line whose
                ' colour depends on the side.
                SetAndInvalidate(_bordersStyle, value)
            End Set
        End Property

        ''' <summary>
        ''' Replaces the Panel's BorderStyle: lines in BorderColor drawn by this panel.
        ''' </summary>
        <Category("Borders"), DefaultValue(GetType(BorderFlags), "None")>
        Public Shadows Property BorderStyle As BorderFlags
            Get
                Return _borderStyle
            End Get
            Set(value As BorderFlags)
                ' Shadows hides Panel.BorderStyle. Code that reaches this control through a Panel
                ' reference gets the base property, not these painted lines.
                SetAndInvalidate(_borderStyle, value)
            End Set
        End Property

        ''' <summary>
        ''' Text drawn centred in the panel in TextColor, with a TextShadowColor shadow when Text3D
        ''' is on.
        ''' </summary>
        <Category("Text"), DefaultValue("")>
        Public Property TextString As String
            Get
                Return _textString
            End Get
            Set(value As String)
                ' This property is separate from Control.Text, which OnPaint does not draw.
                SetAndInvalidate(_textString, value)
            End Set
        End Property

        <Category("Text"), DefaultValue(False)>
        Public Property Text3D As Boolean
            Get
                Return _text3D
            End Get
            Set(value As Boolean)
                SetAndInvalidate(_text3D, value)
            End Set
        End Property

        ''' <summary>
        ''' The colour of TextString and Body.
        ''' </summary>
        <Category("Text"), DefaultValue(GetType(Color), "Black")>
        Public Property TextColor As Color
            Get
                Return _textColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_textColor, value)
            End Set
        End Property

        <Category("Text"), DefaultValue(GetType(Color), "Black")>
        Public Property TextShadowColor As Color
            Get
                Return _textShadowColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_textShadowColor, value)
            End Set
        End Property

        <Category("Text"), DefaultValue(GetType(TextRenderingHint), "SystemDefault")>
        Public Property TextRenderingHint As TextRenderingHint
            Get
                Return _textRenderingHint
            End Get
            Set(value As TextRenderingHint)
                ' OnPaint applies this to the Graphics before any drawing, so it affects
                ' TextString, Title and Body alike.
                SetAndInvalidate(_textRenderingHint, value)
            End Set
        End Property

        ''' <summary>
        ''' Drawn in TitleFont and TitleColor with its top left corner at TitleBodyOffset.
        ''' </summary>
        <Category("Text"), DefaultValue("")>
        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                SetAndInvalidate(_title, value)
            End Set
        End Property

        <Category("Text"), DefaultValue(GetType(Color), "ControlText")>
        Public Property TitleColor As Color
            Get
                Return _titleColor
            End Get
            Set(value As Color)
                SetAndInvalidate(_titleColor, value)
            End Set
        End Property

        <Category("Text")>
        Public Property TitleFont As Font
            Get
                Return _titleFont
            End Get
            Set(value As Font)
                ' Nothing falls back to the control's Font, so _titleFont always holds a font for
                ' DrawString and MeasureString in OnPaint.
                SetAndInvalidate(_titleFont, If(value, Font))
            End Set
        End Property

        <Category("Text"), DefaultValue(GetType(Point), "0, 0")>
        Public Property TitleBodyOffset As Point
            Get
                Return _titleBodyOffset
            End Get
            Set(value As Point)
                SetAndInvalidate(_titleBodyOffset, value)
            End Set
        End Property

        ''' <summary>
        ''' Text wrapped to the panel's width in Font and TextColor, below the title. BodyOffset
        ''' moves it from the title's left edge and bottom; it is kept inside the panel.
        ''' </summary>
        <Category("Text"), DefaultValue("")>
        Public Property Body As String
            Get
                Return _body
            End Get
            Set(value As String)
                SetAndInvalidate(_body, value)
            End Set
        End Property

        <Category("Text"), DefaultValue(GetType(Point), "0, 0")>
        Public Property BodyOffset As Point
            Get
                Return _bodyOffset
            End Get
            Set(value As Point)
                ' This is added to TitleBodyOffset.X and to the bottom of the title, then clamped
                ' in OnPaint to at least 4 pixels from the left and 2 from the top.
                SetAndInvalidate(_bodyOffset, value)
            End Set
        End Property

        ''' <summary>
        ''' Drawn at its own size with its top left corner at ImageOffset.
        ''' </summary>
        <Category("Image"), DefaultValue(GetType(Image), Nothing)>
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                SetAndInvalidate(_image, value)
            End Set
        End Property

        <Category("Image"), DefaultValue(GetType(Point), "0, 0")>
        Public Property ImageOffset As Point
            Get
                Return _imageOffset
            End Get
            Set(value As Point)
                ' Measured from the client area's top left corner; an image that runs past the
                ' edges is cut off there.
                SetAndInvalidate(_imageOffset, value)
            End Set
        End Property

        ''' <summary>
        ''' Drawn at its own size behind everything but the gradient, placed by WatermarkAlignment
        ''' and then moved by WatermarkOffset.
        ''' </summary>
        <Category("Image"), DefaultValue(GetType(Image), Nothing)>
        Public Property Watermark As Image
            Get
                Return _watermark
            End Get
            Set(value As Image)
                SetAndInvalidate(_watermark, value)
            End Set
        End Property

        <Category("Image"), DefaultValue(GetType(ImageAlignmentFlag), "MiddleCenter")>
        Public Property WatermarkAlignment As ImageAlignmentFlag
            Get
                Return _watermarkAlignment
            End Get
            Set(value As ImageAlignmentFlag)
                SetAndInvalidate(_watermarkAlignment, value)
            End Set
        End Property

        <Category("Image"), DefaultValue(GetType(Point), "0, 0")>
        Public Property WatermarkOffset As Point
            Get
                Return _watermarkOffset
            End Get
            Set(value As Point)
                ' Applied after the alignment, so it moves the image away from the aligned spot
                ' and can push it partly outside the panel.
                SetAndInvalidate(_watermarkOffset, value)
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Makes the buttons on this panel the form's default buttons, as in a dialog's button bar:
        ''' the rightmost button becomes the CancelButton, the one to its left the
        ''' AcceptButton, drawn in bold. A single button becomes the AcceptButton. Does nothing when
        ''' the panel is not on a form.
        ''' </summary>
        Public Sub SetupDefaultButtons()
            ' FindForm walks up the parent chain, so the panel can sit inside other containers on
            ' the form.
            Dim frm As Form = FindForm()
            If frm Is Nothing Then Return

            ' Only direct children that implement IButtonControl count, so buttons inside a child
            ' container are not found. Sorting by Left descending puts the rightmost button at
            ' index 0; buttons with equal Left keep their Controls order.
            Dim buttons = Controls.OfType(Of Control).Where(Function(c) TypeOf c Is IButtonControl).OrderByDescending(Function(c) c.Left).ToList()
            If buttons.Count = 0 Then Return

            ' With buttons at Left 200, 100 and 10, the list is 200, 100, 10: 200 becomes
            ' CancelButton, 100 becomes AcceptButton, and 10 is left alone.
            Dim accept As Control = If(buttons.Count = 1, buttons(0), buttons(1))
            ' With one button, the form's CancelButton keeps whatever it already held.
            If buttons.Count > 1 Then frm.CancelButton = DirectCast(buttons(0), IButtonControl)
            frm.AcceptButton = DirectCast(accept, IButtonControl)
            ' A new Font is built from the current one each call, so calling twice leaves the font
            ' bold.
            accept.Font = New Font(accept.Font, FontStyle.Bold)
        End Sub
#End Region

#Region "Painting"
        ''' <summary>
        ''' The base call paints BackColor, or the parent's background when BackColor is
        ''' transparent. The gradient, overlay and watermark then go on top in that order.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)

            Dim bounds As Rectangle = ClientRectangle
            ' LinearGradientBrush throws for a rectangle with zero width or height, so a collapsed
            ' or minimised panel paints only its BackColor.
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return

            If _displayGradient Then PaintGradient(e.Graphics, bounds)

            If _overlayAlpha > 0 Then
                Using brush As New SolidBrush(Color.FromArgb(_overlayAlpha, _overlayColour))
                    e.Graphics.FillRectangle(brush, bounds)
                End Using
            End If

            If _watermark IsNot Nothing Then
                ' Example: BottomRight is 8, giving column 2 and row 2; MiddleCenter is 4, giving
                ' column 1 and row 1.
                Dim column As Integer = CInt(_watermarkAlignment) Mod 3
                Dim row As Integer = CInt(_watermarkAlignment) \ 3
                ' \ binds after *, so this is column times the spare width, halved. With a panel
                ' width of 300 and an image width of 100, columns 0, 1 and 2 give x = 0, 100 and
                ' 200. A watermark wider than the panel gives a negative x.
                Dim x As Integer = column * (bounds.Width - _watermark.Width) \ 2 + _watermarkOffset.X
                Dim y As Integer = row * (bounds.Height - _watermark.Height) \ 2 + _watermarkOffset.Y
                ' Drawing into a rectangle of the image's pixel size keeps it at exactly that
                ' size, whatever resolution the image file records.
                e.Graphics.DrawImage(_watermark, New Rectangle(x, y, _watermark.Width, _watermark.Height))
            End If
        End Sub

        ''' <summary>
        ''' Called only from OnPaintBackground, after the zero-size check, so bounds is never empty
        ''' here.
        ''' </summary>
        Private Sub PaintGradient(g As Graphics, bounds As Rectangle)
            Select Case _panelStyle
                Case GradientStyle.Right, GradientStyle.Horizontal
                    ' Right maps to Horizontal mode (left to right) and Horizontal to Vertical
                    ' mode (top to bottom); the style names do not match the mode names.
                    Dim mode As LinearGradientMode = If(_panelStyle = GradientStyle.Right, LinearGradientMode.Horizontal, LinearGradientMode.Vertical)
                    Using brush As New LinearGradientBrush(bounds, _startColor, _endColor, mode)
                        ' InterpolationColors replaces the two colours given to the constructor.
                        ' Positions 0, 0.5 and 1 put MiddleColor exactly halfway.
                        brush.InterpolationColors = New ColorBlend With {.Colors = {_startColor, _middleColor, _endColor}, .Positions = {0.0F, 0.5F, 1.0F}}
                        g.FillRectangle(brush, bounds)
                    End Using

                Case GradientStyle.Radial
                    ' StartColor is filled first so it shows through wherever MiddleColor or
                    ' EndColor are translucent.
                    Using background As New SolidBrush(_startColor)
                        g.FillRectangle(background, bounds)
                    End Using
                    Using path As New GraphicsPath()
                        ' The ellipse is 1.5 times the panel, shifted up and left by a quarter.
                        ' For a width of 200 it spans -50 to 250, and its centre is the panel's
                        ' centre. A corner lies at (2/3, 2/3) of the radii, and (2/3)² + (2/3)² =
                        ' 8/9 < 1, so the whole panel falls inside the ellipse and gets the path
                        ' fill.
                        path.AddEllipse(bounds.Left - bounds.Width \ 4, bounds.Top - bounds.Height \ 4, bounds.Width * 3 \ 2, bounds.Height * 3 \ 2)
                        ' A single SurroundColors entry is used for the whole rim, so the fade is
                        ' the same in every direction.
                        Using brush As New PathGradientBrush(path) With {.CenterColor = _middleColor, .SurroundColors = {_endColor}}
                            g.FillRectangle(brush, bounds)
                        End Using
                    End Using

                Case Else
                    ' If evaluates only the chosen branch, so only one brush is created and
                    ' disposed. The angle is in degrees.
                    Using brush As LinearGradientBrush = If(_gradientAngle <> 0,
                        New LinearGradientBrush(bounds, _startColor, _endColor, _gradientAngle),
                        New LinearGradientBrush(bounds, _startColor, _endColor, _gradientDirection))
                        g.FillRectangle(brush, bounds)
                    End Using
            End Select

            ' The band is painted after the fill of the Right, Horizontal or Radial style, so it
            ' lies over the gradient but under the overlay, which OnPaintBackground draws later.
            If _panelStyle <> GradientStyle.Normal AndAlso _highlightAlpha > 0 AndAlso _highlightBottom > 0 Then
                ' Capping the band's height keeps a large HighlightBottom from reaching past the
                ' panel's bottom.
                Dim band As New Rectangle(bounds.Left, bounds.Top, bounds.Width, Math.Min(_highlightBottom, bounds.Height))
                ' The band fades from HighlightAlpha at the top to alpha 0 at the bottom. The
                ' brush starts one pixel above the band and is one pixel taller, so with
                ' HighlightBottom 4 the brush spans rows -1 to 3 and the band fills rows 0 to 3.
                Using brush As New LinearGradientBrush(New Rectangle(band.Left, band.Top - 1, band.Width, band.Height + 1), Color.FromArgb(_highlightAlpha, _highlightColor), Color.FromArgb(0, _highlightColor), LinearGradientMode.Vertical)
                    g.FillRectangle(brush, band)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' OnPaint runs after OnPaintBackground, so the image, text and borders lie over the
        ''' gradient and the watermark. Child controls then paint over all of it.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)

            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = ClientRectangle
            g.TextRenderingHint = _textRenderingHint

            ' Drawn at the image's pixel size, neither scaled nor clipped to anything but the
            ' client area.
            If _image IsNot Nothing Then g.DrawImage(_image, New Rectangle(_imageOffset, _image.Size))

            ' One StringFormat serves TextString, Title and Body. HotkeyPrefix.Hide keeps an
            ' ampersand from showing in the text.
            Using format As New StringFormat With {.HotkeyPrefix = HotkeyPrefix.Hide}
                If Not String.IsNullOrEmpty(_textString) Then
                    format.Alignment = StringAlignment.Center
                    format.LineAlignment = StringAlignment.Center
                    If _text3D Then
                        Using shadow As New SolidBrush(_textShadowColor)
                            ' The shadow is drawn one pixel right and down, before the main text,
                            ' so the main text covers all of it but that offset edge.
                            g.DrawString(_textString, Font, shadow, New RectangleF(bounds.Left + 1, bounds.Top + 1, bounds.Width, bounds.Height), format)
                        End Using
                    End If
                    Using brush As New SolidBrush(_textColor)
                        g.DrawString(_textString, Font, brush, bounds, format)
                    End Using
                    ' Resetting to Near matters because the title and body share this format;
                    ' without it they would also be centred. When TextString is empty, the format
                    ' is already Near.
                    format.Alignment = StringAlignment.Near
                    format.LineAlignment = StringAlignment.Near
                End If

                ' With no title, the body starts at TitleBodyOffset.Y.
                Dim bodyTop As Single = _titleBodyOffset.Y
                If Not String.IsNullOrEmpty(_title) Then
                    Using brush As New SolidBrush(_titleColor)
                        g.DrawString(_title, _titleFont, brush, _titleBodyOffset.X, _titleBodyOffset.Y, format)
                    End Using
                    ' Measured with the same font and format, so bodyTop lands just under the
                    ' title. A title at Y 10 that measures 19 high gives bodyTop 29.
                    bodyTop += g.MeasureString(_title, _titleFont, PointF.Empty, format).Height
                End If

                If Not String.IsNullOrEmpty(_body) Then
                    ' Keeps the body at least 4 pixels in from the left. The width below keeps
                    ' another 4 free on the right, so with a width of 200 and zero offsets the
                    ' body gets x 4 and width 192.
                    Dim left As Integer = Math.Max(4, _titleBodyOffset.X + _bodyOffset.X)
                    ' Keeps the body at least 2 pixels below the top, even with a negative
                    ' BodyOffset.Y.
                    Dim top As Single = Math.Max(2, bodyTop + _bodyOffset.Y)
                    Using brush As New SolidBrush(_textColor)
                        ' Math.Max(1, …) keeps the layout rectangle positive when the body starts
                        ' at or past the panel's right or bottom edge. Text wraps within the
                        ' rectangle's width.
                        g.DrawString(_body, Font, brush, New RectangleF(left, top, Math.Max(1, bounds.Width - left - 4), Math.Max(1, bounds.Height - top)), format)
                    End Using
                End If
            End Using

            ' Borders come last so they lie over the image and the text.
            PaintBorders(g, bounds)
        End Sub

        Private Sub PaintBorders(g As Graphics, bounds As Rectangle)
            ' r and b are the last pixel column and row. Pens draw both end points, so a line at
            ' bounds.Right would fall just outside the client area.
            Dim r As Integer = bounds.Right - 1
            Dim b As Integer = bounds.Bottom - 1

            If _borders <> BordersFlag.None Then
                ' Each side gets an outer line and, for the two-line styles, an inner line one pixel in.
                Dim lit As Color = _borderLowlight, shaded As Color = _borderHighlight
                ' Sides are drawn in this fixed order, so where two sides meet, the side drawn
                ' later owns the corner pixel; Bottom, drawn last, wins at both bottom corners.
                For Each side As BordersFlag In {BordersFlag.Left, BordersFlag.Top, BordersFlag.Right, BordersFlag.Bottom}
                    If (_borders And side) = 0 Then Continue For
                    ' Only the one-line Sunken and Raised styles look at this; the other styles
                    ' use the same colours on every side.
                    Dim topLeft As Boolean = side = BordersFlag.Left OrElse side = BordersFlag.Top
                    Dim outer As Color, inner As Color = Color.Empty
                    Select Case _bordersStyle
                        Case Border3DStyle.Flat : outer = _borderColor
                        Case Border3DStyle.Etched : outer = shaded : inner = lit
                        Case Border3DStyle.Bump : outer = lit : inner = shaded
                        ' Sunken styles shade the top and left and light the bottom and right.
                        Case Border3DStyle.Sunken, Border3DStyle.SunkenOuter, Border3DStyle.SunkenInner : outer = If(topLeft, shaded, lit)
                        ' Everything else, meaning the Raised styles and Adjust, is lit on the top
                        ' and left and shaded on the bottom and right.
                        Case Else : outer = If(topLeft, lit, shaded)
                    End Select
                    DrawSide(g, side, outer, 0, r, b)
                    ' Only Etched and Bump set an inner colour; every other style leaves it Empty
                    ' and draws one line.
                    If Not inner.IsEmpty Then DrawSide(g, side, inner, 1, r, b)
                Next
            End If

            ' BorderStyle is drawn after Borders, so its lines cover any Borders line on the same
            ' pixels.
            If _borderStyle = BorderFlags.None Then Return
            Using pen As New Pen(_borderColor)
                Select Case _borderStyle
                    Case BorderFlags.Surround
                        ' DrawRectangle with width r and height b covers pixels 0 to r and 0 to b;
                        ' on a 100×50 panel that is 0 to 99 and 0 to 49, the client edge.
                        g.DrawRectangle(pen, 0, 0, r, b)
                    Case BorderFlags.TopLeftRight
                        ' Three connected lines from bottom left, up, across and down, leaving the
                        ' bottom open.
                        g.DrawLines(pen, {New Point(0, b), New Point(0, 0), New Point(r, 0), New Point(r, b)})
                    Case BorderFlags.Bottom
                        g.DrawLine(pen, 0, b, r, b)
                    Case BorderFlags.GradientTopLeft
                        ' On a panel one pixel wide r is 0; skipping it avoids a zero-width
                        ' gradient brush, which would throw.
                        If r > 0 Then
                            ' One pixel high, fading from full BorderColor at x 0 to transparent
                            ' at x r.
                            Using brush As New LinearGradientBrush(New Rectangle(0, 0, r + 1, 1), _borderColor, Color.FromArgb(0, _borderColor), LinearGradientMode.Horizontal)
                                g.FillRectangle(brush, 0, 0, r + 1, 1)
                            End Using
                        End If
                        If b > 0 Then
                            ' The left edge fades from full BorderColor at the top to transparent
                            ' at y b.
                            Using brush As New LinearGradientBrush(New Rectangle(0, 0, 1, b + 1), _borderColor, Color.FromArgb(0, _borderColor), LinearGradientMode.Vertical)
                                g.FillRectangle(brush, 0, 0, 1, b + 1)
                            End Using
                        End If
                End Select
            End Using
        End Sub

        ''' <summary>
        ''' Shared because it uses only its arguments. Inset moves a line inward and shortens it at
        ''' both ends, so inner lines at inset 1 meet at (1, 1) and (r-1, b-1) inside the outer
        ''' frame.
        ''' </summary>
        Private Shared Sub DrawSide(g As Graphics, side As BordersFlag, color As Color, inset As Integer, r As Integer, b As Integer)
            Using pen As New Pen(color)
                Select Case side
                    Case BordersFlag.Left : g.DrawLine(pen, inset, inset, inset, b - inset)
                    Case BordersFlag.Top : g.DrawLine(pen, inset, inset, r - inset, inset)
                    Case BordersFlag.Right : g.DrawLine(pen, r - inset, inset, r - inset, b - inset)
                    Case BordersFlag.Bottom : g.DrawLine(pen, inset, b - inset, r - inset, b - inset)
                End Select
            End Using
        End Sub
#End Region

#Region "Design time"
        ''' <summary>
        ''' Lets child controls be dropped onto the panel in the designer.
        ''' </summary>
        Public Class GradientPanelDesigner : Inherits ParentControlDesigner
        End Class

        ''' <summary>
        ''' The designer's editor for Borders, named by its Editor attribute.
        ''' </summary>
        Public Class GradientPanelBordersEditor : Inherits UITypeEditor
        End Class
#End Region

    End Class
End Namespace
