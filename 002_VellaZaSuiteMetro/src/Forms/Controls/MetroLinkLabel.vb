' Draws a link-style label with an optional image placed by ImageAlign and text that gains an
' underline and the hover colour while the mouse is over it. When the handle is created or the
' parent changes, the control finds its form and subscribes once to its Activated and Deactivate
' events. Those events swap the drawn image between the original and a copy made when Image is
' set, and destroying the handle removes the subscription. RecreateColors sets the normal and
' hover colours from the enabled state, the parent's enabled state and form activity, and reruns
' on ForeColor and Enabled changes. Clicks are re-raised through a Click event that hides the
' inherited one, and PerformClick raises the same event.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports VellaZa.Suite.Metro.Utility
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Namespace Forms.Controls
    <DefaultProperty("Text"), DefaultEvent("Click"), ToolboxItem(True)>
    Partial Public Class MetroLinkLabel
        Inherits MetroBaseLabelControl

#Region "Class Members"
        ''' <summary>
        ''' OnPaint passes these flags for alignment; they stay Default, top-left, until
        ''' OnTextAlignChanged recomputes them.
        ''' </summary>
        Dim textAlignFlags As TextFormatFlags = TextFormatFlags.Default
        ''' <summary>
        ''' The constructor and RecreateBuffer, on every resize, replace this with a Width by Height
        ''' rectangle, the box the text is aligned in.
        ''' </summary>
        Dim stringLayout As New Rectangle(0, 0, Width - 1, Height - 1)
        ''' <summary>
        ''' OnFontChanged builds this underlined copy of Font, and OnPaint uses it while the mouse
        ''' is over the control.
        ''' </summary>
        Dim highlightedFont As Font
        Dim buffer As Bitmap
        Dim bufferWidth As Integer
        Dim bufferHeight As Integer
        ''' <summary>
        ''' This hides Control.Click; handlers attached to it through a MetroLinkLabel reference are
        ''' raised by OnClick and by PerformClick.
        ''' </summary>
        Public Shadows Event Click As ClickEventHandler
        ''' <summary>
        ''' OnPaint draws with activeColor and hoverColor; RecreateColors sets the two brushes
        ''' alongside them.
        ''' </summary>
        Dim activeColor As Color
        Dim activeColorBrush As Brush
        Dim hoverColor As Color
        Dim hoverColorBrush As Brush

        ''' <summary>
        ''' This is set only when the containing form is not a MetroForm, and it backs the
        ''' ParentForm property declared below.
        ''' </summary>
        Dim _ParentForm As Form

        '*** Image Control (Same as MetroButton) ***
        Dim _image As System.Drawing.Image, _imageWidth As Integer, _imageHeight As Integer
        ''' <summary>
        ''' This is the image actually drawn: _image while the form is active, and _imageInactive
        ''' after the form deactivates.
        ''' </summary>
        Dim _imageProcessed As System.Drawing.Image, _imageProcessedWidth As Integer, _imageProcessedHeight As Integer
        ''' <summary>
        ''' The Image setter derives this copy from _image, and it is disposed whenever a new image
        ''' replaces it.
        ''' </summary>
        Dim _imageInactive As System.Drawing.Image, _imageInactiveWidth As Integer, _imageInactiveHeight As Integer

        Dim isMouseOver As Boolean
        ''' <summary>
        ''' This flag prevents subscribing to the form's events more than once, and only the
        ''' handle-destroyed handler clears it.
        ''' </summary>
        Dim formEventsAlreadyAdded As Boolean
#End Region

#Region "Constructor"
        Public Sub New()
            MyBase.New()
            InitializeComponent()

            SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

            stringLayout = New Rectangle(0, 0, Width, Height)

            Font = ActiveTheme.Fonts.Body

            activeColorBrush = ActiveTheme.Brushes.Accent

            RecreateColors()
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' ParentForm here is this class's own property, so the inactive-form test sees only a
        ''' non-MetroForm recorded in _ParentForm, while a MetroForm is tested through _metroForm.
        ''' DesignMode gives the themed colour to activeColor only. In the designer, the hover
        ''' colour and both brushes stay ControlGreyText unless a form is active.
        ''' </summary>
        Public Overloads Overrides Sub RecreateColors()
            If Enabled Then
                If DesignMode OrElse (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    activeColor = GetThemedColor(_themeColor, BackColor, ForeColor)
                Else
                    activeColor = ActiveTheme.Colors.ControlGreyText
                End If

                If (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    hoverColor = GetThemedColor(_themeColor, BackColor, ForeColor)
                Else
                    hoverColor = ActiveTheme.Colors.ControlGreyText
                End If

                If (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    activeColorBrush = GetThemedBrush(_themeColor, BackColor, ForeColor)
                Else
                    activeColorBrush = ActiveTheme.Brushes.ControlGreyText
                End If

                If (_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm) Then
                    hoverColorBrush = GetThemedBrush(_themeColor, BackColor, ForeColor)
                Else
                    hoverColorBrush = ActiveTheme.Brushes.ControlGreyText
                End If
            Else
                ' For a disabled control, normal text uses AccentGreyText and hover uses
                ' AccentDisabled, so hovering still changes the colour.
                activeColor = ActiveTheme.Colors.AccentGreyText
                hoverColor = ActiveTheme.Colors.AccentDisabled
                activeColorBrush = ActiveTheme.Brushes.AccentDisabled
                hoverColorBrush = ActiveTheme.Brushes.AccentDisabled
            End If

            ' A disabled parent overrides only the normal colour and brush, and hoverColor keeps
            ' the value chosen above.
            If Parent IsNot Nothing AndAlso Not Parent.Enabled Then
                activeColor = ActiveTheme.Colors.AccentDisabled
                activeColorBrush = ActiveTheme.Brushes.AccentDisabled
            End If

            ' RecreateBuffer invalidates, so the new colours appear on the next paint.
            RecreateBuffer()

            MyBase.RecreateColors()
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            ' The colours depend on ForeColor, and the Enabled handler below rebuilds them for the
            ' same reason.
            RecreateColors()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            RecreateColors()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            ' The hover font keeps only Bold from the current style, adds Underline and uses the
            ' same name and size, so italic or strikeout is dropped; it is built before the base
            ' handler is called.
            If Font.Style.HasFlag(FontStyle.Bold) Then
                highlightedFont = New Font(Font.Name, Font.Size, FontStyle.Bold Or FontStyle.Underline)
            Else
                highlightedFont = New Font(Font.Name, Font.Size, FontStyle.Underline)
            End If
            MyBase.OnFontChanged(e)
        End Sub

        Protected Overrides Sub OnTextAlignChanged(e As EventArgs)
            MyBase.OnTextAlignChanged(e)
            ' The flags are reset first, so a value that matches no case falls back to Default,
            ' top-left.
            textAlignFlags = TextFormatFlags.Default
            ' The row gives the vertical flag (Middle VerticalCenter, Bottom Bottom) and the
            ' column the horizontal one (Center HorizontalCenter, Right Right); for example,
            ' BottomRight gives Bottom Or Right.
            Select Case TextAlign
                Case ContentAlignment.TopLeft
                    textAlignFlags = TextFormatFlags.Default
                    Exit Select
                Case ContentAlignment.TopCenter
                    textAlignFlags = TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.TopRight
                    textAlignFlags = TextFormatFlags.Right
                    Exit Select
                Case ContentAlignment.MiddleLeft
                    textAlignFlags = TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleCenter
                    textAlignFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleRight
                    textAlignFlags = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.BottomLeft
                    textAlignFlags = TextFormatFlags.Bottom
                    Exit Select
                Case ContentAlignment.BottomCenter
                    textAlignFlags = TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.BottomRight
                    textAlignFlags = TextFormatFlags.Bottom Or TextFormatFlags.Right
                    Exit Select
            End Select
        End Sub


#End Region

#Region "Drawing"
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            ' The base call raises the inherited Click, then the shadowed Click is raised with
            ' EventArgs.Empty rather than e, so both sets of handlers run once per click.
            MyBase.OnClick(e)
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ' This keeps stringLayout equal to the new size.
            RecreateBuffer()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The test reads this class's Image property, which is _image, but the bitmap drawn is
            ' _imageProcessed, chosen by form activation.
            If Image IsNot Nothing Then

                Dim posX, posY As Integer

                ' posX and posY start at 0, so TopLeft, and any axis an alignment does not set,
                ' stays at the top or left edge. Centring uses integer division: with Height 30
                ' and a 16-pixel image, posY = 15 - 8 = 7.
                Select Case ImageAlign
                    Case ContentAlignment.MiddleLeft
                        posY = Height \ 2 - _imageProcessedHeight \ 2
                        Exit Select
                    Case ContentAlignment.BottomLeft
                        posY = Height - _imageProcessedHeight
                        Exit Select
                    Case ContentAlignment.TopCenter
                        posX = Width \ 2 - _imageProcessedWidth \ 2
                        Exit Select
                    Case ContentAlignment.MiddleCenter
                        posX = Width \ 2 - _imageProcessedWidth \ 2
                        posY = Height \ 2 - _imageProcessedHeight \ 2
                        Exit Select
                    Case ContentAlignment.BottomCenter
                        posX = Width \ 2 - _imageProcessedWidth \ 2
                        posY = Height - _imageProcessedHeight
                        Exit Select
                    Case ContentAlignment.TopRight
                        posX = Width - _imageProcessedWidth
                        Exit Select
                    Case ContentAlignment.MiddleRight
                        posX = Width - _imageProcessedWidth
                        posY = Height \ 2 - _imageProcessedHeight \ 2
                        Exit Select
                    Case ContentAlignment.BottomRight
                        posX = Width - _imageProcessedWidth
                        posY = Height - _imageProcessedHeight
                        Exit Select
                End Select

                ' The image is drawn at the stored size of the original, and the inactive copy is
                ' recorded with the same size.
                e.Graphics.DrawImage(_imageProcessed, posX, posY, _imageProcessedWidth, _imageProcessedHeight)

            End If

            If Text.IsNotEmpty Then
                ' Hovering switches both font and colour together, from Font with activeColor to
                ' highlightedFont with hoverColor, aligned inside stringLayout by textAlignFlags.
                TextRenderer.DrawText(e.Graphics, Text, If(Not isMouseOver, Font, highlightedFont), stringLayout, If(Not isMouseOver, activeColor, hoverColor), textAlignFlags)
            End If
        End Sub

        'Property
        <Category("")>
        <Description("")>
        <Browsable(False)>
        <XmlIgnore>
        <JsonIgnore>
        Public ReadOnly Property ParentForm As Form
            Get
                ' This hides the inherited ParentForm and returns only the form recorded in
                ' ParentChanged when that form is not a MetroForm, otherwise Nothing.
                Return _ParentForm
            End Get
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(System.Drawing.Image), Nothing)>
        Public Overloads Property Image As System.Drawing.Image
            Get
                Return _image
            End Get
            Set(ByVal value As System.Drawing.Image)
                ' The setter stores the new image and its size, and the image is drawn directly
                ' until a Deactivate event swaps in the inactive copy.
                _image = value

                _imageWidth = If(_image IsNot Nothing, _image.Width, 0)
                _imageHeight = If(_image IsNot Nothing, _image.Height, 0)

                _imageProcessed = value
                _imageProcessedWidth = _imageWidth
                _imageProcessedHeight = _imageHeight

                ' The previous inactive copy is disposed because this setter created it; the image
                ' passed in is not disposed here.
                If _imageInactive IsNot Nothing Then _imageInactive.Dispose()
                ' The inactive copy comes from Utility.Image.SetOpacitySaturationBrightness with
                ' arguments 1, 0 and 1, and it is Nothing when the image is cleared.
                _imageInactive = If(_image IsNot Nothing, Utility.Image.SetOpacitySaturationBrightness(value, 1.0F, 0.0F, 1.0F), Nothing)
                _imageInactiveWidth = _imageWidth
                _imageInactiveHeight = _imageHeight

                Invalidate()
            End Set
        End Property

        Private Sub MetroLinkLabel_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated
            ' This runs the same form hookup as a parent change, once a handle exists.
            MetroLinkLabel_ParentChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub MetroLinkLabel_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
            ' This uses the MetroForm if one was recorded, otherwise the plain form in
            ' _ParentForm. RemoveHandler with a new delegate to the same method on this instance
            ' matches the one added, so the subscriptions are removed, and clearing the flag lets
            ' a recreated handle subscribe again.
            Dim frm As Form = If(_metroForm, Me.ParentForm)
            If formEventsAlreadyAdded AndAlso frm IsNot Nothing Then
                RemoveHandler frm.Activated, New EventHandler(AddressOf MetroForm_Activated)
                RemoveHandler frm.Deactivate, New EventHandler(AddressOf MetroForm_Deactivate)
                formEventsAlreadyAdded = False
            End If
        End Sub

        Private Sub MetroLinkLabel_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
            ' FindForm walks up to the containing form. A MetroForm is stored in _metroForm and
            ' passes this control to AddFormDragger, and any other form is stored in _ParentForm.
            ' Both branches subscribe only while the flag is clear, so moving to another form
            ' while subscribed keeps the old subscription.
            Dim frm As Form = Me.FindForm()
            If TypeOf frm Is MetroForm AndAlso Not formEventsAlreadyAdded Then
                _metroForm = DirectCast(frm, MetroForm)
                Me.MetroForm.AddFormDragger(Me)
                AddHandler frm.Activated, New EventHandler(AddressOf MetroForm_Activated)
                AddHandler frm.Deactivate, New EventHandler(AddressOf MetroForm_Deactivate)
                formEventsAlreadyAdded = True
            Else
                If frm IsNot Nothing AndAlso (Not formEventsAlreadyAdded) Then
                    _ParentForm = frm
                    AddHandler _ParentForm.Activated, New EventHandler(AddressOf MetroForm_Activated)
                    AddHandler _ParentForm.Deactivate, New EventHandler(AddressOf MetroForm_Deactivate)
                    formEventsAlreadyAdded = True
                End If
            End If
        End Sub

        Private Sub MetroLinkLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
            ' The hover state drives the font and colour choice in OnPaint, and invalidating
            ' triggers the repaint.
            isMouseOver = True
            Invalidate()
        End Sub

        Private Sub MetroLinkLabel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
            isMouseOver = False
            Invalidate()
        End Sub

        Private Sub MetroForm_Deactivate(ByVal sender As Object, ByVal e As EventArgs)
            ' This only swaps the image reference, with no invalidate here, so the change shows at
            ' the next paint.
            _imageProcessed = _imageInactive
        End Sub

        Private Sub MetroForm_Activated(ByVal sender As Object, ByVal e As EventArgs)
            _imageProcessed = _image
        End Sub


        ''' <summary>
        ''' This raises only the shadowed Click, not the inherited one or OnClick, and a disabled
        ''' control is skipped unless ignoreEnabledState is True.
        ''' </summary>
        Public Sub PerformClick(Optional ByVal ignoreEnabledState As Boolean = False)
            If ignoreEnabledState OrElse Enabled Then
                RaiseEvent Click(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Resizes and RecreateColors call this, and afterwards the recorded buffer size and
        ''' stringLayout both equal the control size.
        ''' </summary>
        Private Sub RecreateBuffer()
            bufferWidth = Width
            bufferHeight = Height

            stringLayout = New Rectangle(0, 0, bufferWidth, bufferHeight)

            Invalidate()
        End Sub

        ''' <summary>
        ''' The delegate has the same signature as EventHandler and is used for the shadowed Click.
        ''' </summary>
        Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)
#End Region


    End Class
End Namespace
