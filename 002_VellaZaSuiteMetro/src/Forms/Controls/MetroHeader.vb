' Draws header text in a theme font chosen by HeaderSize, using a GDI+ StringFormat whose
' alignment follows TextAlign and a brush chosen by RecreateColors. The HeaderSize and TextAlign
' setters, RecreateColors and OnResize all end in RecreateBuffer. RecreateBuffer resizes the
' layout rectangle to the whole control and invalidates, so drawing happens only in OnPaint. The
' brush is the accent colour when the control is enabled and its form is active or it is in the
' designer. It is grey text when the form is inactive, and the disabled accent when this control
' or its parent is disabled.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports VellaZa.Suite.Metro.Utility

Namespace Forms.Controls
    <DefaultProperty("Text"), DefaultEvent("Click"), ToolboxItem(True)>
    Partial Public Class MetroHeader
        Inherits MetroBaseLabelControl

#Region "Collection Members"
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Enum HeaderSizes
            ''' <summary>
            ''' Header1 to Header4 take the values 0 to 3, and the aliases below reuse those values,
            ''' so Level1 and Large act exactly as Header1 and H2 as Header2, including in the
            ''' HeaderSize setter.
            ''' </summary>
            Header1
            Header2
            Header3
            Header4
            ' Other names for the sizes above.
            Level1 = Header1
            Large = Header1
            H2 = Header2
        End Enum
#End Region

#Region "Class Members"
        ''' <summary>
        ''' OnPaint passes this StringFormat to DrawString, and the TextAlign setter rewrites its
        ''' Alignment and LineAlignment; a new StringFormat starts as Near/Near, which matches
        ''' TopLeft.
        ''' </summary>
        Dim textFormat As StringFormat

        ''' <summary>
        ''' The initializer runs before the constructor body; the constructor and every
        ''' RecreateBuffer call replace it with a full Width by Height rectangle, the box OnPaint
        ''' lays text out in.
        ''' </summary>
        Dim stringLayout As New RectangleF(0, 0, Width - 1, Height - 1)

        Dim buffer As Bitmap

        ''' <summary>
        ''' bufferWidth and bufferHeight record the size RecreateBuffer last used to build
        ''' stringLayout.
        ''' </summary>
        Dim bufferWidth As Integer

        Dim bufferHeight As Integer

        ''' <summary>
        ''' Header3 matches the DefaultValue attribute and the font the constructor assigns.
        ''' </summary>
        Dim _headerSize As HeaderSizes = HeaderSizes.Header3

        ''' <summary>
        ''' OnPaint fills the text with this brush; only the constructor and RecreateColors assign
        ''' it.
        ''' </summary>
        Dim activeColorBrush As Brush
#End Region

        Public Sub New()
            MyBase.New()
            InitializeComponent()
            ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer routes all drawing
            ' through OnPaint into an off-screen buffer, and SupportsTransparentBackColor permits
            ' a transparent BackColor.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

            textFormat = New StringFormat()

            stringLayout = New RectangleF(0, 0, Width, Height)

            ' The HeaderSize setter is not called here, so this font is set by hand to match the
            ' Header3 default of _headerSize.
            Font = ActiveTheme.Fonts.Header3

            activeColorBrush = ActiveTheme.Brushes.Accent

            ' RecreateColors replaces the accent brush set above according to the enabled and
            ' form-active state, then rebuilds the layout rectangle.
            RecreateColors()
        End Sub

#Region "Properties"


        <Category("Apperance")>
        <Description("Gets or sets the size of the header.")>
        <Browsable(True)>
        <DefaultValue(GetType(HeaderSizes), "Header3")>
        Public Property HeaderSize As HeaderSizes
            Get
                Return _headerSize
            End Get
            Set(ByVal value As HeaderSizes)
                _headerSize = value

                ' Assigning Font here means a change of HeaderSize discards any Font set directly;
                ' a value outside Header1 to Header4 leaves Font as it was.
                Select Case _headerSize
                    Case HeaderSizes.Header1
                        Font = ActiveTheme.Fonts.Header1
                    Case HeaderSizes.Header2
                        Font = ActiveTheme.Fonts.Header2
                    Case HeaderSizes.Header3
                        Font = ActiveTheme.Fonts.Header3
                    Case HeaderSizes.Header4
                        Font = ActiveTheme.Fonts.Header4
                End Select

                RecreateBuffer()
            End Set
        End Property

        <Category("Apperance")>
        <Description("Gets or sets the alignment of text in the label.")>
        <Browsable(True)>
        <DefaultValue(GetType(ContentAlignment), "TopLeft")>
        Public Overrides Property TextAlign As ContentAlignment
            Get
                Return MyBase.TextAlign
            End Get
            Set(ByVal value As ContentAlignment)
                MyBase.TextAlign = value
                ' Mono's Label constructor sets TextAlign (TopLeft) before this class's constructor
                ' has made textFormat, whose defaults already match TopLeft.
                If textFormat Is Nothing Then Return

                ' The ContentAlignment row sets LineAlignment (Top Near, Middle Center, Bottom
                ' Far) and the column sets Alignment (Left Near, Center Center, Right Far). For
                ' example, MiddleRight gives Alignment Far and LineAlignment Center, so the text
                ' sits right-aligned and vertically centred in stringLayout.
                Select Case value
                    Case ContentAlignment.TopLeft
                        textFormat.Alignment = StringAlignment.Near
                        textFormat.LineAlignment = StringAlignment.Near
                        Exit Select
                    Case ContentAlignment.TopCenter
                        textFormat.Alignment = StringAlignment.Center
                        textFormat.LineAlignment = StringAlignment.Near
                        Exit Select
                    Case ContentAlignment.TopRight
                        textFormat.Alignment = StringAlignment.Far
                        textFormat.LineAlignment = StringAlignment.Near
                        Exit Select
                    Case ContentAlignment.MiddleLeft
                        textFormat.Alignment = StringAlignment.Near
                        textFormat.LineAlignment = StringAlignment.Center
                        Exit Select
                    Case ContentAlignment.MiddleCenter
                        textFormat.Alignment = StringAlignment.Center
                        textFormat.LineAlignment = StringAlignment.Center
                        Exit Select
                    Case ContentAlignment.MiddleRight
                        textFormat.Alignment = StringAlignment.Far
                        textFormat.LineAlignment = StringAlignment.Center
                        Exit Select
                    Case ContentAlignment.BottomLeft
                        textFormat.Alignment = StringAlignment.Near
                        textFormat.LineAlignment = StringAlignment.Far
                        Exit Select
                    Case ContentAlignment.BottomCenter
                        textFormat.Alignment = StringAlignment.Center
                        textFormat.LineAlignment = StringAlignment.Far
                        Exit Select
                    Case ContentAlignment.BottomRight
                        textFormat.Alignment = StringAlignment.Far
                        textFormat.LineAlignment = StringAlignment.Far
                        Exit Select
                End Select

                RecreateBuffer()
            End Set
        End Property

        <Category("Apperance")>
        <Description("Gets or sets a value indicating whether the control can respond to user interaction.")>
        <Browsable(True)>
        <DefaultValue(True)>
        Public Overloads Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
                Invalidate()
            End Set
        End Property

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Precedence runs as follows: a disabled control gets AccentDisabled. An enabled one gets
        ''' Accent in the designer or when its form is active, and ControlGreyText otherwise. The
        ''' form counts as active when _metroForm reports IsActive or ParentForm is Form.ActiveForm.
        ''' </summary>
        Public Overrides Sub RecreateColors()
            If Enabled Then
                If DesignMode OrElse (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    activeColorBrush = ActiveTheme.Brushes.Accent
                Else
                    activeColorBrush = ActiveTheme.Brushes.ControlGreyText
                End If
            Else
                activeColorBrush = ActiveTheme.Brushes.AccentDisabled
            End If

            ' A disabled parent overrides every choice above, so children of a disabled container
            ' always show the disabled accent.
            If Parent IsNot Nothing AndAlso Not Parent.Enabled Then
                activeColorBrush = ActiveTheme.Brushes.AccentDisabled
            End If

            ' RecreateBuffer invalidates, so the new brush is used on the next paint; the base
            ' class then does its own colour work.
            RecreateBuffer()

            MyBase.RecreateColors()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ' stringLayout must follow the control size, or the text would be aligned within the
            ' old bounds.
            RecreateBuffer()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Only text is drawn here, and it is positioned by textFormat inside stringLayout,
            ' which spans the whole control.
            e.Graphics.DrawString(Text, Font, activeColorBrush, stringLayout, textFormat)
        End Sub

#End Region

#Region "Generated Controls Support Stuffs"

        ''' <summary>
        ''' HeaderSize, TextAlign, RecreateColors and OnResize all call this, and it only resizes
        ''' stringLayout to Width by Height and invalidates, so each change shows at the next paint.
        ''' </summary>
        Private Sub RecreateBuffer()
            bufferWidth = Width
            bufferHeight = Height

            stringLayout = New RectangleF(0, 0, bufferWidth, bufferHeight)

            Me.Invalidate()
        End Sub

#End Region
    End Class
End Namespace
