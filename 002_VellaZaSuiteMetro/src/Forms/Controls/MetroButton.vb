' Custom-drawn Windows Forms button that paints its own background overlay, an optional split
' strip with a drop-down arrow, an image, text, a border and a focus cue, all from a set of
' "active" brushes, pens and colors. RecreateColors picks those from the checked state, the
' enabled state, whether the owning form is active, and the theme. It is called from the
' constructor, property setters, enable and resize changes, form activation events and theme
' notifications, and it ends with Invalidate so OnPaint uses the new values. Mouse and Space-key
' handlers track which region the pointer is in and swap hover or pressed brushes, hit-testing
' against the rectangles that OnPaint computed on its last pass. HandleCreated and ParentChanged
' hook the form's Activated and Deactivate events once, and HandleDestroyed unhooks them.
Imports VellaZa.Suite.Metro.MetroBackend
Imports VellaZa.Suite.Metro.Utility.Image
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml.Serialization

Namespace Forms.Controls
<System.Xml.Serialization.XmlType("VellaZa.Suite.Metro.Forms.Controls.MetroButton")>
Partial Public Class MetroButton
    Inherits Button

#Region " Private & Public Vars"

    ''' <summary>
    ''' Added to the rectangle offsets in OnPaint; at 0 the fills and border start right at the
    ''' control edge.
    ''' </summary>
    Private Const PEN_PADDING As Integer = 0
    Private Const CONTAINER_PADDING_X As Integer = 1
    Private Const CONTAINER_PADDING_Y As Integer = 0

    Private displayRect As Rectangle
    ''' <summary>
    ''' All three are rebuilt on every OnPaint from SplitSide. Without a split, splitRect is
    ''' Rectangle.Empty, so its Contains test in MouseMove is never true.
    ''' </summary>
    Private buttonRect As Rectangle
    Private textRect As Rectangle
    Private splitRect As Rectangle
    ''' <summary>
    ''' These are translucent black overlays (alpha 32 for pressed, 16 for hover, 28 for checked).
    ''' They darken whatever background is painted beneath instead of replacing it, so they suit any
    ''' back color.
    ''' </summary>
    Private defaultPressedBrush As SolidBrush = New SolidBrush(Color.FromArgb(32, Color.Black))
    Private defaultHighlightedBrush As SolidBrush = New SolidBrush(Color.FromArgb(16, Color.Black))
    Private defaultCheckedBrush As SolidBrush = New SolidBrush(Color.FromArgb(28, Color.Black))
    ''' <summary>
    ''' WithEvents lets the Handles clause on Subscription_PropertyChanged receive this
    ''' subscription's notifications, which trigger a recolor.
    ''' </summary>
    Friend WithEvents Subscription As MetroBackend.Subscription
    ''' <summary>
    ''' Declaring Click here shadows Control.Click. PerformClick, a Space release and a left release
    ''' inside buttonRect raise this event.
    ''' </summary>
    Public Event Click(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised when a left release lands inside splitRect after the pointer entered the split
    ''' region, just before the optional context menu opens.
    ''' </summary>
    Public Event SplitButtonClick(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Set only when the containing form is not a MetroForm. When it is, _metroForm is set instead.
    ''' RecreateColors checks _metroForm first.
    ''' </summary>
    Private _ParentForm As Form
    Private _metroForm As MetroForm
    Private _checked As Boolean
    Private _image As Image
    Private _imageWidth As Integer
    Private _imageHeight As Integer
    ''' <summary>
    ''' This is the image OnPaint actually draws. RecreateColors points it at _image,
    ''' _imageFormInactive or _imageDisabled, and the matching size fields are cached next to each
    ''' variant.
    ''' </summary>
    Private _imageProcessed As Image
    Private _imageProcessedWidth As Integer
    Private _imageProcessedHeight As Integer
    ''' <summary>
    ''' Derived copies are built once in the Image setter. They are shown when the form is inactive
    ''' and when the control is disabled.
    ''' </summary>
    Private _imageFormInactive As Image
    Private _imageFormInactiveWidth As Integer
    Private _imageFormInactiveHeight As Integer
    Private _imageDisabled As Image
    Private _imageDisabledWidth As Integer
    Private _imageDisabledHeight As Integer
    Private _imageAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private _imagePadding As Padding
    Private _textAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private _textPadding As Padding = Padding.Empty
    ''' <summary>
    ''' None means there is no split area. Left or Right reserves a 24-pixel strip on that side in
    ''' OnPaint.
    ''' </summary>
    Private _splitSide As MetroBaseControl.Sides = MetroBaseControl.Sides.None
    Private _splitContextMenu As ContextMenuStrip
    Private _borderStyle As BorderStyles = BorderStyles.Single
    ''' <summary>
    ''' ParentChanged runs on every reparent and also from HandleCreated. This flag keeps the
    ''' Activated and Deactivate handlers from being added twice, and HandleDestroyed clears it.
    ''' </summary>
    Private formEventsAlreadyAdded As Boolean

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <System.Xml.Serialization.XmlType("VellaZa.Suite.Metro.Forms.Controls.MetroButton.Locations")>
    Private Enum Locations
        ''' <summary>
        ''' Holds the region the pointer last entered. None means the pointer has left the control.
        ''' </summary>
        None
        Split
        Button
    End Enum

    ''' <summary>
    ''' Updated only on region transitions, so MouseMove invalidates only when the hovered region
    ''' changes, not on every pixel of movement.
    ''' </summary>
    Private mouseIsInsideOf As Locations = Locations.None
    Private activeBackground As LinearGradientBrush
    ''' <summary>
    ''' Used for the split arrow. The text itself is drawn with activeTextColor through
    ''' TextRenderer.
    ''' </summary>
    Private activeTextBrush As Brush
    ''' <summary>
    ''' Fill for buttonRect: transparent, the checked tint, the hover overlay or the pressed
    ''' overlay.
    ''' </summary>
    Private activeControlBrush As Brush
    Private activeBorderPen As Pen
    ''' <summary>
    ''' Starts transparent so the split strip shows no overlay until it is hovered.
    ''' </summary>
    Private activeSplitButtonControlBrush As Brush = Brushes.Transparent
    Private activeTextColor As Color

#End Region

#Region " Constructors & Destructors & Clone & Equals...& GetHashCode"

    ''' <summary>
    ''' InitializeComponent runs first. The control then turns on user painting with double
    ''' buffering and a transparent back color, so the translucent overlays show the parent behind
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or
                 ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.Selectable Or
                 ControlStyles.SupportsTransparentBackColor Or
                 ControlStyles.UserPaint, True)

        displayRect = New Rectangle(0, 0, Width, Height)
        ' The font comes from the theme, not from the inherited ambient font.
        Font = ActiveTheme.Fonts.Body

        ' Must run before the first paint, because activeControlBrush and activeBorderPen start as
        ' Nothing. No form is known yet, so the inactive look is chosen until ParentChanged or
        ' HandleCreated recolors.
        RecreateColors()
        ' Notifications from this subscription reach Subscription_PropertyChanged, which calls
        ' RecreateColors.
        Subscription = New Subscription(Me)
        AddSubscription(Subscription)
    End Sub

#End Region

#Region " Click Event Handlers"

    ''' <summary>
    ''' Space is routed through the mouse handlers so a keyboard press shows the pressed look, just
    ''' like the mouse. The synthetic event sits at (0,0). The release is handled in OnKeyUp.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(kevent As KeyEventArgs)
        ' The synthetic event goes to MetroButton_MouseDown, which decides by mouseIsInsideOf and
        ' not by coordinates. If the pointer is outside the control (None), nothing changes except
        ' a repaint.
        If kevent.KeyCode = Keys.Space Then
            MetroButton_MouseDown(Me, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        End If
        MyBase.OnKeyDown(kevent)
    End Sub

    ''' <summary>
    ''' The Space release restores the hover look and raises the declared Click. The base call
    ''' raises the inherited Control.Click.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(kevent As KeyEventArgs)
        If kevent.KeyCode = Keys.Space Then
            ' Restores the hover overlay only for the region under the pointer. The Click below is
            ' raised whatever the region.
            If mouseIsInsideOf = Locations.Button Then activeControlBrush = defaultHighlightedBrush
            If mouseIsInsideOf = Locations.Split Then activeSplitButtonControlBrush = defaultHighlightedBrush
            Invalidate()
            RaiseEvent Click(Me, EventArgs.Empty)
        End If

        MyBase.OnKeyUp(kevent)
    End Sub

    ''' <summary>
    ''' Raises the Click declared here, not Control.Click. A disabled button does nothing unless
    ''' ignoreEnabledState is True.
    ''' </summary>
    Public Overloads Sub PerformClick(Optional ignoreEnabledState As Boolean = False)
        If Not ignoreEnabledState AndAlso Not Enabled Then Exit Sub
        RaiseEvent Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Reuses the ParentChanged logic once the handle exists, so the form is found even if the
    ''' parent chain was incomplete earlier. The flag stops a double hookup.
    ''' </summary>
    Private Sub MetroButton_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        MetroButton_ParentChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub MetroButton_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' The ParentForm property returns _ParentForm, so this prefers the ordinary form and falls
        ' back to the MetroForm, matching whichever one ParentChanged hooked.
        Dim attachedForm As Form = If(ParentForm, _metroForm)
        If formEventsAlreadyAdded = True AndAlso attachedForm IsNot Nothing Then
            RemoveHandler attachedForm.Activated, AddressOf MetroForm_Activated
            RemoveHandler attachedForm.Deactivate, AddressOf MetroForm_Deactivate
            formEventsAlreadyAdded = False
        End If
    End Sub

    Private Sub MetroButton_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' FindForm walks up the parent chain. If the control is not on a form yet it returns
        ' Nothing, and then only the recolor below runs.
        Dim frmToAttach As Form = FindForm()
        If TypeOf frmToAttach Is MetroForm Then
            _metroForm = DirectCast(frmToAttach, MetroForm)
            MetroForm.AddFormDragger(Me)

            ' For a MetroForm, activity is later read from IsActive in RecreateColors.
            If formEventsAlreadyAdded = False Then
                AddHandler frmToAttach.Activated, AddressOf MetroForm_Activated
                AddHandler frmToAttach.Deactivate, AddressOf MetroForm_Deactivate
                formEventsAlreadyAdded = True
            End If
        ElseIf frmToAttach IsNot Nothing Then
            ' For an ordinary Form, RecreateColors judges activity by comparing Form.ActiveForm
            ' with _ParentForm.
            If formEventsAlreadyAdded = False Then
                _ParentForm = frmToAttach
                AddHandler _ParentForm.Activated, AddressOf MetroForm_Activated
                AddHandler _ParentForm.Deactivate, AddressOf MetroForm_Deactivate
                formEventsAlreadyAdded = True
            End If
        End If

        ' Recoloring here makes the active or inactive look match the new form right away.
        RecreateColors()
    End Sub

    Private Sub MetroButton_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' splitRect comes from the last paint. Any point outside it, including the one-pixel edges
        ' outside buttonRect, counts as the button region.
        If splitRect.Contains(e.Location) Then
            If mouseIsInsideOf <> Locations.Split Then
                activeControlBrush = Brushes.Transparent
                activeSplitButtonControlBrush = defaultHighlightedBrush
                mouseIsInsideOf = Locations.Split
                Invalidate()
            End If
        ElseIf mouseIsInsideOf <> Locations.Button Then
            activeControlBrush = defaultHighlightedBrush
            activeSplitButtonControlBrush = Brushes.Transparent
            mouseIsInsideOf = Locations.Button
            Invalidate()
        End If
    End Sub

    Private Sub MetroButton_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        ' Leaving the control drops both the hover and pressed looks and returns to the checked
        ' tint or to transparency.
        activeControlBrush = If(_checked, defaultCheckedBrush, Brushes.Transparent)
        activeSplitButtonControlBrush = Brushes.Transparent
        mouseIsInsideOf = Locations.None
        Invalidate()
    End Sub

    Private Sub MetroButton_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' Only the left button changes the look. The region comes from the last MouseMove, not
        ' from e.Location.
        If e.Button = MouseButtons.Left Then
            Select Case mouseIsInsideOf
                Case Locations.Split
                    activeSplitButtonControlBrush = defaultPressedBrush
                    Exit Select
                Case Locations.Button
                    activeControlBrush = defaultPressedBrush
                    Exit Select
            End Select

            Invalidate()
        End If
    End Sub

    Private Sub MetroButton_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If e.Button = MouseButtons.Left Then
            ' The release restores the hover look, not the resting look, because the pointer is
            ' assumed to still be over the region. MouseLeave resets it if not.
            Select Case mouseIsInsideOf
                Case Locations.Split
                    activeSplitButtonControlBrush = defaultHighlightedBrush
                    Exit Select
                Case Locations.Button
                    activeControlBrush = defaultHighlightedBrush
                    Exit Select
            End Select

            Invalidate()

            ' A release only counts as a click if the pointer is still inside the same region
            ' where it entered. Otherwise a release inside the control falls back to OnClick, which raises the
            ' inherited Control.Click and not the Click event declared in this class.
            If mouseIsInsideOf = Locations.Split AndAlso splitRect.Contains(e.Location) Then
                RaiseEvent SplitButtonClick(Me, EventArgs.Empty)

                If _splitContextMenu IsNot Nothing Then
                    ' The menu opens one pixel below the control. It is left-aligned for a left
                    ' split and right-aligned otherwise: with Width 120 and a menu 80 wide it
                    ' opens at x 40.
                    _splitContextMenu.Show(Me, If(SplitSide = MetroBaseControl.Sides.Left, 0, Width - _splitContextMenu.Width), Height + 1)
                End If
            ElseIf mouseIsInsideOf = Locations.Button AndAlso buttonRect.Contains(e.Location) Then
                RaiseEvent Click(Me, EventArgs.Empty)
            ElseIf ClientRectangle.Contains(e.Location) Then
                OnClick(e)
            End If
        End If
    End Sub

    Private Sub MetroForm_Deactivate(sender As Object, e As EventArgs)
        RecreateColors()
    End Sub

    ''' <summary>
    ''' Activation and deactivation only swap the text color and the image between their active and
    ''' inactive variants.
    ''' </summary>
    Private Sub MetroForm_Activated(sender As Object, e As EventArgs)
        RecreateColors()
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        RecreateColors()
    End Sub

#End Region

#Region " Paint Methods "

    ''' <summary>
    ''' Switching Enabled selects the disabled text color, border pen and image.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        RecreateColors()
    End Sub

    ''' <summary>
    ''' ResizeRedraw repaints anyway, and OnPaint rebuilds the layout rectangles at the new size.
    ''' </summary>
    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        displayRect = New Rectangle(0, 0, Width, Height)
        RecreateColors()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The background is painted first because the fill brushes below are translucent and are
        ' drawn over it.
        InvokePaintBackground(Me, e)

        ' Example with Width 100 and Height 30: None gives buttonRect (1,0,98,29). Right gives
        ' buttonRect (1,0,75,29) with the split strip starting at x 76. The bottom row and the
        ' outer columns are left for the border.
        Select Case _splitSide
            Case MetroBaseControl.Sides.Left
                buttonRect = New Rectangle(24, 0 + PEN_PADDING, Width - 1 - 21, Height - 0 - PEN_PADDING - 1)
                splitRect = New Rectangle(0 + PEN_PADDING, 0 + PEN_PADDING, 24, Height)
                Exit Select
            Case MetroBaseControl.Sides.Right
                buttonRect = New Rectangle(1, 0 + PEN_PADDING, Width - 1 - 24, Height - 0 - PEN_PADDING - 1)
                splitRect = New Rectangle(Width - 24 - PEN_PADDING, 0 + PEN_PADDING, Width - 24, Height)
                Exit Select
            Case MetroBaseControl.Sides.None
                buttonRect = New Rectangle(1 + PEN_PADDING, 0 + PEN_PADDING, Width - 1 - PEN_PADDING - 1, Height - 0 - PEN_PADDING - 1)
                splitRect = Rectangle.Empty
                Exit Select
        End Select

        ' textRect is buttonRect shrunk by TextPadding. With a left split it is also moved 13
        ' pixels left: buttonRect.X of 24 gives x 11 when padding is zero.
        textRect = New Rectangle(buttonRect.X + _textPadding.Left + (If(_splitSide = MetroBaseControl.Sides.Left, -13, 0)), buttonRect.Y + _textPadding.Top, buttonRect.Width - _textPadding.Left - _textPadding.Right, buttonRect.Height - _textPadding.Top - _textPadding.Bottom)

        ' The split overlay is painted only when a split exists, and the button overlay is painted
        ' next to it.
        If Not splitRect.Equals(Rectangle.Empty) Then
            e.Graphics.FillRectangle(activeSplitButtonControlBrush, splitRect)
        End If
        e.Graphics.FillRectangle(activeControlBrush, buttonRect)

        If _splitSide = MetroBaseControl.Sides.Left Then
            ' The divider sits at x 23, inset one pixel top and bottom. The 7x4 arrow is
            ' vertically centred: for Height 30 its y is 30\2-2 = 13.
            e.Graphics.DrawLine(activeBorderPen, 23, 1, 23, Height - 2)
            DrawArrow(e.Graphics, activeTextBrush, 9, Height \ 2 - 2, 7, 4)
        ElseIf _splitSide = MetroBaseControl.Sides.Right Then
            e.Graphics.DrawLine(activeBorderPen, Width - 24, 1, Width - 24, Height - 2)
            DrawArrow(e.Graphics, activeTextBrush, Width - 16, Height \ 2 - 2, 7, 4)
        End If

        ' Left alignments offset x from buttonRect.Left, while centre and right alignments compute
        ' x from buttonRect.Width alone. Example with buttonRect 98x29, a 16x16 image and no
        ' padding: MiddleCenter gives x 49-8+1 = 42 and y 14-8+1 = 7, and the default MiddleLeft
        ' gives x 2 and y 6.
        If _imageProcessed IsNot Nothing Then
            Dim imageX As Integer = 1
            Dim imageY As Integer = 1

            Select Case _imageAlign
                Case ContentAlignment.TopLeft
                    imageX = buttonRect.Left + 1 + _imagePadding.Left
                    imageY = buttonRect.Top + 1 + _imagePadding.Top
                    Exit Select
                Case ContentAlignment.TopCenter
                    imageX = buttonRect.Width \ 2 - _imageProcessedWidth \ 2 + _imagePadding.Left - _imagePadding.Right
                    imageY = buttonRect.Top + 1 + _imagePadding.Top - _imagePadding.Bottom
                    Exit Select
                Case ContentAlignment.TopRight
                    imageX = buttonRect.Width - _imageProcessedWidth - 1 - _imagePadding.Right
                    imageY = buttonRect.Top + 1 + _imagePadding.Top
                    Exit Select
                Case ContentAlignment.MiddleLeft
                    imageX = buttonRect.Left + 1 + _imagePadding.Left
                    imageY = buttonRect.Height \ 2 - _imageProcessedHeight \ 2
                    Exit Select
                Case ContentAlignment.MiddleCenter
                    imageX = buttonRect.Width \ 2 - _imageProcessedWidth \ 2 + _imagePadding.Left - _imagePadding.Right + 1
                    imageY = buttonRect.Height \ 2 - _imageProcessedHeight \ 2 + _imagePadding.Top - _imagePadding.Bottom + 1
                    Exit Select
                Case ContentAlignment.MiddleRight
                    imageX = buttonRect.Width - _imageProcessedWidth - 1 - _imagePadding.Right
                    imageY = buttonRect.Height \ 2 - _imageProcessedHeight \ 2
                    Exit Select
                Case ContentAlignment.BottomLeft
                    imageX = buttonRect.Left + 1 + _imagePadding.Left
                    imageY = buttonRect.Height - _imageProcessedHeight - 1 + _imagePadding.Top - _imagePadding.Bottom
                    Exit Select
                Case ContentAlignment.BottomCenter
                    imageX = buttonRect.Width \ 2 - _imageProcessedWidth \ 2 + _imagePadding.Left
                    imageY = buttonRect.Height - _imageProcessedHeight - 1 + _imagePadding.Top - _imagePadding.Bottom
                    Exit Select
                Case ContentAlignment.BottomRight
                    imageX = buttonRect.Width - _imageProcessedWidth - 1 + _imagePadding.Left - _imagePadding.Right
                    imageY = buttonRect.Height - _imageProcessedHeight - 1 + _imagePadding.Top - _imagePadding.Bottom
                    Exit Select
            End Select

            e.Graphics.DrawImage(_imageProcessed, imageX, imageY, _imageProcessedWidth, _imageProcessedHeight)
        End If

        ' Empty text draws nothing. MiddleCenter has no Case, so it keeps the initial centred
        ' flags.
        If ExtensionMethods.IsNotEmpty(Text) Then
            Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Select Case _textAlign
                Case ContentAlignment.TopLeft
                    flags = TextFormatFlags.Default
                    Exit Select
                Case ContentAlignment.TopCenter
                    flags = TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.TopRight
                    flags = TextFormatFlags.Right
                    Exit Select
                Case ContentAlignment.MiddleLeft
                    flags = TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleRight
                    flags = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.BottomLeft
                    flags = TextFormatFlags.Bottom
                    Exit Select
                Case ContentAlignment.BottomCenter
                    flags = TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.BottomRight
                    flags = TextFormatFlags.Bottom Or TextFormatFlags.Right
                    Exit Select
            End Select

            TextRenderer.DrawText(e.Graphics, Text, Font, textRect, activeTextColor, flags)
        End If

        ' The border is drawn after the fills so it stays on top. BorderStyles.None draws none.
        ' The width and height are reduced by one because DrawRectangle covers one pixel beyond
        ' them.
        Select Case _borderStyle
            Case BorderStyles.Single
                e.Graphics.DrawRectangle(activeBorderPen, 0 + PEN_PADDING, 0 + PEN_PADDING, Width - (0 + PEN_PADDING) - 1, Height - (0 + PEN_PADDING) - 1)
                Exit Select
        End Select

        ' The dotted accent focus cue appears only when keyboard cues are on and focus is in this
        ' control. It is inset within buttonRect.
        If ShowKeyboardCues AndAlso ContainsFocus Then
            ControlPaint.DrawBorder(e.Graphics,
                                    New Rectangle(buttonRect.Left + 1, buttonRect.Top + 2, buttonRect.Width - 2, buttonRect.Height - 3),
                                    ActiveTheme.Colors.Accent,
                                    ButtonBorderStyle.Dotted)
        End If
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Returns Nothing when the button sits on a MetroForm; that case is exposed through the
    ''' MetroForm property instead.
    ''' </summary>
    <Browsable(False)>
    <XmlIgnore()>
    <JsonIgnore()>
    <Category("")>
    <Description("")>
    Public ReadOnly Property ParentForm As Form
        Get
            Return _ParentForm
        End Get
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <XmlIgnore()>
    <JsonIgnore()>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(False)>
    <Description("")>
    Public Property Checked As Boolean
        Get
            Return _checked
        End Get
        Set(value As Boolean)
            ' RecreateColors resets the fill to the checked tint or to transparency, replacing any
            ' hover or pressed overlay.
            _checked = value
            RecreateColors()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <Description("")>
    <DefaultValue(GetType(Image), Nothing)>
    Public Overloads Property Image As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            ' Only the derived copies are disposed here. The previous original image is left to
            ' whoever supplied it.
            If _imageFormInactive IsNot Nothing Then _imageFormInactive.Dispose()
            If _imageDisabled IsNot Nothing Then _imageDisabled.Dispose()
            _image = value
            If _image IsNot Nothing Then
                _imageWidth = _image.Width
                _imageHeight = _image.Height
                ' The original is a placeholder here; RecreateColors below picks the variant that
                ' fits the current enabled and form-active state.
                _imageProcessed = _image
                _imageProcessedWidth = _imageProcessed.Width
                _imageProcessedHeight = _imageProcessed.Height
                _imageFormInactive = SetOpacitySaturationBrightness(_image, 1.0F, 0, 1.0F)
                _imageFormInactiveWidth = _imageFormInactive.Width
                _imageFormInactiveHeight = _imageFormInactive.Height
                _imageDisabled = SetDisabled(_image)
                _imageDisabledWidth = _imageDisabled.Width
                _imageDisabledHeight = _imageDisabled.Height
            Else
                ' With no image, every size resets to 0 and OnPaint skips image drawing.
                _imageProcessed = Nothing
                _imageFormInactive = Nothing
                _imageDisabled = Nothing
                _imageWidth = 0
                _imageHeight = 0
                _imageProcessedWidth = 0
                _imageProcessedHeight = 0
                _imageFormInactiveWidth = 0
                _imageFormInactiveHeight = 0
                _imageDisabledWidth = 0
                _imageDisabledHeight = 0
            End If

            RecreateColors()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(ContentAlignment), "MiddleLeft")>
    <Description("")>
    Public Overloads Property ImageAlign As ContentAlignment
        Get
            Return _imageAlign
        End Get
        Set(value As ContentAlignment)
            _imageAlign = value
            ' The value is also pushed to the base property, but OnPaint positions the image from
            ' _imageAlign.
            MyBase.ImageAlign = _imageAlign
            Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(Padding), "0,0,0,0")>
    <Description("")>
    Public Property ImagePadding As Padding
        Get
            Return _imagePadding
        End Get
        Set(value As Padding)
            _imagePadding = value
            Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(ContentAlignment), "MiddleCenter")>
    <Description("")>
    Public Overloads Property TextAlign As ContentAlignment
        Get
            Return _textAlign
        End Get
        Set(value As ContentAlignment)
            _textAlign = value
            ' As with ImageAlign, the base property is kept in step, but OnPaint builds its text
            ' flags from _textAlign.
            MyBase.TextAlign = _textAlign
            Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(Padding), "0,0,0,0")>
    <Description("")>
    Public Property TextPadding As Padding
        Get
            Return _textPadding
        End Get
        Set(value As Padding)
            _textPadding = value
            Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(MetroBaseControl.Sides), "None")>
    <Description("")>
    Public Property SplitSide As MetroBaseControl.Sides
        Get
            Return _splitSide
        End Get
        Set(value As MetroBaseControl.Sides)
            _splitSide = value
            ' Only a repaint is needed, because OnPaint recomputes buttonRect and splitRect from
            ' _splitSide.
            Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Behavior")>
    <DefaultValue(GetType(ContextMenuStrip), Nothing)>
    <Description("")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property SplitContextMenu As ContextMenuStrip
        Get
            Return _splitContextMenu
        End Get
        Set(value As ContextMenuStrip)
            ' No repaint is needed; the menu is read only when the split region is clicked.
            _splitContextMenu = value
        End Set
    End Property

    <Browsable(True)>
    <Category("Appearance")>
    <DefaultValue(GetType(BorderStyles), "Single")>
    <Description("")>
    Public Property BorderStyle As BorderStyles
        Get
            Return _borderStyle
        End Get
        Set(value As BorderStyles)
            _borderStyle = value
            Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <System.Xml.Serialization.XmlType("VellaZa.Suite.Metro.Forms.Controls.MetroButton.BorderStyles")>
    Public Enum BorderStyles
        ''' <summary>
        ''' None skips the outline in OnPaint. Single draws a one-pixel frame with activeBorderPen.
        ''' </summary>
        None
        [Single]
    End Enum

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' This is the one place that chooses the fill, arrow brush, border pen, text color and drawn
    ''' image from the checked, enabled and form-active states.
    ''' </summary>
    Private Sub RecreateColors()
        If Not _checked Then
            activeControlBrush = Brushes.Transparent
        Else
            activeControlBrush = defaultCheckedBrush
        End If

        If Enabled Then
            activeTextBrush = ActiveTheme.Brushes.ControlText
            activeBorderPen = ActiveTheme.Pens.ControlDark

            Dim formActive As Boolean

            ' A MetroForm reports its own IsActive state, and an ordinary form counts as active
            ' only when it is Form.ActiveForm. With neither form known, formActive stays False.
            If _metroForm IsNot Nothing AndAlso TypeOf _metroForm Is MetroForm Then
                formActive = DirectCast(_metroForm, MetroForm).IsActive
            ElseIf _ParentForm IsNot Nothing Then
                formActive = (Form.ActiveForm Is _ParentForm)
            End If

            ' In the designer the active look is forced, whatever the form's focus.
            If formActive OrElse DesignMode Then
                activeTextColor = ForeColor
                _imageProcessed = _image
            Else
                activeTextColor = ActiveTheme.Colors.ControlGreyText
                _imageProcessed = _imageFormInactive
            End If
        Else
            activeTextBrush = ActiveTheme.Brushes.AccentGreyText
            activeBorderPen = ActiveTheme.Pens.Control

            ' The disabled text color depends on the parent's back color: a greyish background
            ' gets grey text, and a colored one gets the light accent.
            Dim backgroundIsGreyscale As Boolean = IsBackgroundGreyscale(If(Parent IsNot Nothing, Parent.BackColor, BackColor))
            activeTextColor = If(backgroundIsGreyscale, ActiveTheme.Colors.ControlGreyText, ActiveTheme.Colors.AccentLightLight)
            _imageProcessed = _imageDisabled
        End If
        Invalidate()
    End Sub

    Private Function IsBackgroundGreyscale(ByVal color As Color) As Boolean
        ' Saturation runs from 0 to 1. Color.Gray has 0 and counts as greyscale, and pure red has
        ' 1 and does not.
        Return (color.GetSaturation <= 0.2)
    End Function

#End Region

End Class
End Namespace
