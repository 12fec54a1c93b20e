' Paints a themed label, drawing an optional image at its own size and then the text with
' TextRenderer inside the whole client rectangle. The text format flags come from TextFlags, which
' defaults to WordBreak. When IgnoreTextFlags is set, they come instead from textFlagsComputed,
' which PositionElements derives from TextAlign. PositionElements runs at construction, on every
' layout pass and on every resize. RecreateColors picks the text colour from the theme, the
' enabled state of the control and its parent, and whether the owning form is active. OnPaint
' reads the colour, flags and image offsets that these produce.
Imports VellaZa.Suite.Metro.Utility
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design

Namespace Forms.Controls
    <DefaultProperty("Text"), DefaultEvent("Click"), ToolboxItem(True)>
    Partial Public Class MetroLabel
        Inherits MetroBaseLabelControl

#Region "Class Members"
        Dim textSize As Size
        ''' <summary>
        ''' PositionElements derives these flags from TextAlign, and they start as no flags; OnPaint
        ''' uses them only while IgnoreTextFlags is True.
        ''' </summary>
        Dim textFlagsComputed As TextFormatFlags = CType(0, System.Windows.Forms.TextFormatFlags)
        ''' <summary>
        ''' PositionElements sets these text offsets only on the axes the current TextAlign moves,
        ''' so an axis it does not touch keeps its previous value, starting at 0.
        ''' </summary>
        Dim textX, textY As Integer
        ''' <summary>
        ''' PositionElements sets the image offset only for the BottomCenter and MiddleRight values
        ''' of ImageAlign; any other alignment keeps the previous values, which start at 0,0.
        ''' </summary>
        Dim imageX, imageY As Integer
        ''' <summary>
        ''' These are the flags used while IgnoreTextFlags is False. WordBreak wraps lines at the
        ''' client width, and in this mode TextAlign has no effect on drawing.
        ''' </summary>
        Dim _textFlags As TextFormatFlags = TextFormatFlags.WordBreak
        Dim _ignoreTextFlags As Boolean
        ''' <summary>
        ''' OnPaint draws text in this colour, which only RecreateColors assigns.
        ''' </summary>
        Dim textForeColor As Color
        Dim handlersInstalled As Boolean
#End Region

#Region "Constructor"
        Public Sub New()
            MyBase.New()
            InitializeComponent()
            ' ResizeRedraw repaints the whole control on resize, so text aligned to the full
            ' client rectangle is redrawn in place. The other styles route painting through
            ' OnPaint with double buffering and allow a transparent BackColor.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            ThemeColor = _themeColor
            ' The colour and the derived flags are computed here once, so the first paint has
            ' values before any layout pass runs.
            RecreateColors()
            PositionElements()
        End Sub
#End Region

#Region "Properties"
        <Category("Appearance")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(TextFormatFlags), "WordBreak")>
        Public Property TextFlags As TextFormatFlags
            Get
                Return _textFlags
            End Get
            Set(ByVal value As TextFormatFlags)
                _textFlags = value
                ' This only invalidates, so the new flags take effect at the next paint, and only
                ' while IgnoreTextFlags is False.
                Invalidate()
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(False)>
        Public Property IgnoreTextFlags As Boolean
            Get
                Return _ignoreTextFlags
            End Get
            Set(ByVal value As Boolean)
                ' This switches OnPaint between TextFlags and the alignment-derived
                ' textFlagsComputed.
                _ignoreTextFlags = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextAlignChanged(e As EventArgs)
            MyBase.OnTextAlignChanged(e)
            ' This only repaints; textFlagsComputed is refreshed by PositionElements on the next
            ' layout or resize, not here.
            Invalidate()
        End Sub
#End Region

#Region "Drawing"
        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            ' Every layout pass runs InitialiseForParent and then recomputes the image offsets and
            ' the derived flags.
            InitialiseForParent()
            PositionElements()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            PositionElements()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The background is painted first so that the image and text are drawn on top of it.
            InvokePaintBackground(Me, e)

            If Image IsNot Nothing Then
                ' The image is drawn at its own pixel size at the PositionElements offsets, with
                ' no scaling to the control.
                e.Graphics.DrawImage(Image, imageX, imageY, Image.Width, Image.Height)
            End If

            If Not String.IsNullOrEmpty(Text) Then
                Dim textLeft As Integer = e.ClipRectangle.Left
                Dim textTop As Integer = e.ClipRectangle.Top

                ' Layout is against ClientRectangle, so alignment is relative to the whole client
                ' even when only part of it is being repainted.
                TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, textForeColor, If(_ignoreTextFlags, textFlagsComputed, _textFlags))
            End If
        End Sub

        ''' <summary>
        ''' Precedence runs as follows: a disabled control gets AccentGreyText. An enabled one in
        ''' the designer or on an active form gets GetThemedColor of _themeColor, BackColor and
        ''' ForeColor, and ControlGreyText when the form is inactive. A disabled parent then
        ''' overrides all of these with AccentGreyText.
        ''' </summary>
        Public Overrides Sub RecreateColors()
            If Enabled Then
                If DesignMode OrElse (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    textForeColor = GetThemedColor(_themeColor, BackColor, ForeColor)
                Else
                    textForeColor = ActiveTheme.Colors.ControlGreyText
                End If
            Else
                textForeColor = ActiveTheme.Colors.AccentGreyText
            End If

            If Parent IsNot Nothing AndAlso Not Parent.Enabled Then
                textForeColor = ActiveTheme.Colors.AccentGreyText
            End If

            MyBase.RecreateColors()
        End Sub

        ''' <summary>
        ''' Centring uses integer division and so rounds down; for MiddleRight, a control 100 pixels
        ''' high with a 15-pixel image gives imageY = 50 - 7 = 43.
        ''' </summary>
        Private Sub PositionElements()
            If Image IsNot Nothing Then
                Select Case ImageAlign
                    Case ContentAlignment.BottomCenter
                        imageX = (Width \ 2) - (Image.Width \ 2)
                        imageY = Height - Image.Height
                        Exit Select
                    Case ContentAlignment.MiddleRight
                        imageX = Width - Image.Width
                        imageY = (Height \ 2) - (Image.Height \ 2)
                        Exit Select
                End Select
            End If

            ' Each TextAlign value maps to the matching TextRenderer flags, and TopLeft sets
            ' neither offset. The bottom row puts textY one pixel lower than flush: with Height 40
            ' and a text height of 16, textY = 40 - 16 + 1 = 25.
            Select Case TextAlign
                Case ContentAlignment.TopLeft
                    textFlagsComputed = System.Windows.Forms.TextFormatFlags.Default
                    Exit Select
                Case ContentAlignment.TopCenter
                    textX = (Width \ 2) - (textSize.Width \ 2)
                    textFlagsComputed = TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.TopRight
                    textX = Width - textSize.Width
                    textFlagsComputed = TextFormatFlags.Right
                    Exit Select
                Case ContentAlignment.MiddleLeft
                    textY = (Height \ 2) - (textSize.Height \ 2)
                    textFlagsComputed = TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleCenter
                    textX = (Width \ 2) - (textSize.Width \ 2)
                    textY = (Height \ 2) - (textSize.Height \ 2)
                    textFlagsComputed = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleRight
                    textX = Width - textSize.Width
                    textY = (Height \ 2) - (textSize.Height \ 2)
                    textFlagsComputed = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.BottomLeft
                    textY = Height - textSize.Height + 1
                    textFlagsComputed = TextFormatFlags.Bottom
                    Exit Select
                Case ContentAlignment.BottomCenter
                    textX = (Width \ 2) - (textSize.Width \ 2)
                    textY = Height - textSize.Height + 1
                    textFlagsComputed = TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.BottomRight
                    textX = Width - textSize.Width
                    textY = Height - textSize.Height + 1
                    textFlagsComputed = TextFormatFlags.Bottom Or TextFormatFlags.Right
                    Exit Select
            End Select
        End Sub

        ''' <summary>
        ''' The result is the width of value followed by a dot, minus the width of a lone dot. Both
        ''' are measured within the control's current Width by Height, with word wrapping, no
        ''' padding and no ampersand prefix handling. For example, if "Hi." measures 20 wide and "."
        ''' measures 4, the result is 16 wide with the height of "Hi.".
        ''' </summary>
        Public Function MeasureText(ByVal targetGraphics As Graphics, ByVal value As String, ByVal textFont As Font) As Size
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.WordBreak Or TextFormatFlags.NoPadding
            Dim sz As New Size(Width, Height)
            Dim proposedSize As Size = TextRenderer.MeasureText(targetGraphics, ".", textFont, sz, flags)
            Dim measured As Size = TextRenderer.MeasureText(targetGraphics, String.Format("{0}.", value), textFont, sz, flags)

            Return New Size(measured.Width - proposedSize.Width, measured.Height)
        End Function

#End Region

#Region "Generated Controls Support Stuffs"
        Private Sub InitialiseForParent()
        End Sub
#End Region

    End Class
End Namespace
