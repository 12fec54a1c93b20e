' Draws a themed check box entirely in OnPaint: an outlined 12x12 box, a square or triangular mark
' for the checked or indeterminate state, the caption, and an optional word-wrapped description
' under the caption. RecreateColors caches the text, fill and border colors in fields. It runs
' again whenever enablement, the host form's activation or a subscribed property changes. When the
' parent changes or the handle is created, the control finds its form and hooks either a
' MetroForm's WindowActivityChanged event or a plain form's Activated and Deactivate events, and
' it unhooks them when the handle is destroyed. Hovering over an unchecked box runs a color ramp
' forwards, and leaving runs it backwards; each ramp step supplies the brush painted inside the
' box.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports VellaZa.Suite.Metro.Utility
Imports Newtonsoft.Json

Namespace Forms.Controls
Public Class MetroCheckBox
    Inherits CheckBox

#Region " Fields "

    ''' <summary>
    ''' Built around this control in the constructor and registered with AddSubscription; its
    ''' PropertyChanged event makes the control rebuild its colors.
    ''' </summary>
    Friend WithEvents Subscription As Subscription

    ''' <summary>
    ''' Declared WithEvents so ColorRamp_ColorChanging receives each ramp step. RecreateColors
    ''' creates it on its first call.
    ''' </summary>
    Private WithEvents ColorRamp As ColorRamp
    Private mouseHovering As Boolean
    ''' <summary>
    ''' Set while the backward ramp runs after the mouse leaves. It is cleared when the ramp reports
    ''' its last index, and after that OnPaint stops drawing the hover fill.
    ''' </summary>
    Private mouseHoveringOut As Boolean
    ''' <summary>
    ''' Set when the box becomes unchecked, so that the next MouseLeave skips the fade-out once.
    ''' </summary>
    Private mouseHoveringClicked As Boolean
    ''' <summary>
    ''' OnPaint draws this inside an unchecked box only while hovering or fading out. It holds
    ''' either the current ramp brush or clearedBrush.
    ''' </summary>
    Private hoverBrush As Brush
    Private clearedBrush As SolidBrush
    Private _metroForm As MetroForm
    Private _ParentForm As Form
    Private _enabled As Boolean = True
    ''' <summary>
    ''' X of 16 puts the caption to the right of the 12-pixel box with a small gap.
    ''' </summary>
    Private _textOffset As New Point(16, 1)
    Private _textDescription As String = ""
    ''' <summary>
    ''' The Y value is added to the measured caption height, so the description starts below the
    ''' caption.
    ''' </summary>
    Private _textDescriptionOffset As New Point(16, 5)

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' With UserPaint set, OnPaint draws everything. Double buffering matters because every
        ' ramp step calls Invalidate.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                 ControlStyles.SupportsTransparentBackColor, True)
        Subscription = New Subscription(Me)
        AddSubscription(Subscription)

        Font = ActiveTheme.Fonts.Body

        ' Also creates the ColorRamp, which the mouse handlers use without a null check.
        RecreateColors()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returning False suppresses the default focus rectangle; OnPaint draws its own dotted border
    ''' instead.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowFocusCues As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Paints the background, including a transparent parent's, because with UserPaint and
        ' AllPaintingInWmPaint nothing else erases the area.
        InvokePaintBackground(Me, e)

        If _enabled Then
            e.Graphics.DrawRectangle(activeBorderPen, 0, 2, 12, 12)
        Else
            e.Graphics.DrawRectangle(activeBorderPen, 0, 2, 12, 12)
        End If
        ' The inner fill covers x 1 to 11 and leaves the 1-pixel outline. The 9x9 mark at (2,4)
        ' then sits 1 pixel inside the fill.
        e.Graphics.FillRectangle(ActiveTheme.Brushes.WindowBackColor, 1, 3, 11, 11)

        If CheckState = CheckState.Checked Then
            e.Graphics.FillRectangle(activeFillBrush, 2, 4, 9, 9)
        ElseIf CheckState = CheckState.Indeterminate Then
            ' Indeterminate fills the upper-left half of the mark area as a triangle with corners
            ' (2,4), (11,4) and (2,13).
            e.Graphics.FillPolygon(activeFillBrush,
                                   {
                                       New Point(2, 4),
                                       New Point(11, 4),
                                       New Point(2, 13)
                                   })
        ElseIf hoverBrush IsNot Nothing Then
            If mouseHovering OrElse mouseHoveringOut Then
                e.Graphics.FillRectangle(hoverBrush, 2, 4, 9, 9)
            End If
        End If

        If Text IsNot Nothing AndAlso Text.Length > 0 Then
            ' The measured size positions the description and sizes the focus border around the
            ' caption.
            Dim sizeText As Size = TextRenderer.MeasureText(e.Graphics, Text, Font)
            TextRenderer.DrawText(e.Graphics, Text, Font, _textOffset, activeTextColor)
            ' With the default offset (16,5) and a caption 15 pixels high, the description
            ' rectangle starts at (16,20) and takes the remaining Width-16 by Height-20. It is
            ' drawn in the dark accent color when enabled and in grey otherwise.
            If _textDescription.IsNotEmpty Then TextRenderer.DrawText(e.Graphics,
                                                                      _textDescription,
                                                                      Font,
                                                                      New Rectangle(
                                                                          _textDescriptionOffset.X,
                                                                          sizeText.Height + _textDescriptionOffset.Y,
                                                                          Width - _textDescriptionOffset.X,
                                                                          Height - (sizeText.Height + _textDescriptionOffset.Y)),
                                                                      If(_enabled, ActiveTheme.Colors.AccentDarkDark,
                                                                         ActiveTheme.Colors.ControlGreyText),
                                                                      TextFormatFlags.WordBreak)
            If ShowKeyboardCues AndAlso ContainsFocus Then _
                     ControlPaint.DrawBorder(e.Graphics,
                                             New Rectangle(
                                                 _textOffset.X - 1,
                                                 _textOffset.Y,
                                                 sizeText.Width,
                                                 sizeText.Height),
                                             ActiveTheme.Colors.Accent,
                                             ButtonBorderStyle.Dotted)
        Else
            ' With no caption, the focus border surrounds the box itself.
            If ShowKeyboardCues AndAlso ContainsFocus Then _
                     ControlPaint.DrawBorder(e.Graphics,
                                             New Rectangle(0, 1, 14, 15),
                                             ActiveTheme.Colors.Accent,
                                             ButtonBorderStyle.Dotted)
        End If
    End Sub

    Private Sub RecreateColors()
        ' The first call creates a 32-step ramp that builds brushes. Later calls stop any running
        ' hover animation before the ramp is rebuilt.
        If ColorRamp Is Nothing Then
            ColorRamp = New ColorRamp With {.CreateRampBrushes = True, .Steps = 32}
        Else
            ColorRamp.StopAnimation()
        End If

        ' The ramp is rebuilt on every call, so a changed BackColor or theme reaches the hover
        ' colors.
        ColorRamp.StartColor = BackColor
        ColorRamp.EndColor = ActiveTheme.Colors.AccentLightLight
        ColorRamp.CreateRamp()

        If _enabled Then
            activeTextColor = ActiveTheme.Colors.ControlText
            ' The fill uses the accent color only while the host window is active, either a
            ' MetroForm reporting IsActive or a plain form that is Form.ActiveForm. Otherwise the
            ' mark is grey.
            activeFillBrush = If((_metroForm IsNot Nothing AndAlso _metroForm.IsActive) OrElse (ParentForm IsNot Nothing AndAlso Form.ActiveForm Is ParentForm), ActiveTheme.Brushes.Accent, ActiveTheme.Brushes.ControlGreyText)
            activeBorderPen = ActiveTheme.Pens.ControlDarkDark
        Else
            activeTextColor = ActiveTheme.Colors.ControlGreyText
            activeFillBrush = ActiveTheme.Brushes.AccentDisabled
            activeBorderPen = ActiveTheme.Pens.Control
        End If

        ' A disabled parent greys the border and text whatever the control's own state is. It also
        ' switches a checked mark to the disabled accent.
        If Parent IsNot Nothing AndAlso Parent.Enabled = False Then
            activeBorderPen = ActiveTheme.Pens.Control
            activeTextColor = ActiveTheme.Colors.ControlGreyText
            If Checked Then
                activeFillBrush = ActiveTheme.Brushes.AccentDisabled
            End If
        End If

        Invalidate()
    End Sub

#End Region

#Region " Methodss "

    Private formEventsAlreadyAdded As Boolean

#End Region

#Region " Extended Properties "

    Private activeTextColor As Color
    Private activeFillBrush As Brush
    Private activeBorderPen As Pen

#End Region

#Region " Properties "

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <XmlIgnore>
    <JsonIgnore>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

    <Category("")>
    <Description("")>
    <Browsable(False)>
    <XmlIgnore>
    <JsonIgnore>
    Public ReadOnly Property ParentForm As Form
        Get
            Return _ParentForm
        End Get
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(True)>
    Public Overloads Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set
            _enabled = Value
            MyBase.Enabled = _enabled
            RecreateColors()
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(Point), "16,1")>
    Public Property TextOffset As Point
        Get
            Return _textOffset
        End Get
        Set
            _textOffset = Value
            Invalidate()
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue("")>
    <Editor(GetType(ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property TextDescription As String
        Get
            Return _textDescription
        End Get
        Set
            _textDescription = Value
            ' A non-empty description turns AutoSize off, because the description is laid out
            ' inside the control's own Width and Height.
            If _textDescription.IsNotEmpty AndAlso AutoSize Then
                AutoSize = False
            Else
                Invalidate()
            End If
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(Point), "16,5")>
    Public Property TextDescriptionOffset As Point
        Get
            Return _textDescriptionOffset
        End Get
        Set
            _textDescriptionOffset = Value
            Invalidate()
        End Set
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Reruns the form hookup, so a control added before its form could be found still hooks the
    ''' form's events.
    ''' </summary>
    Private Sub MetroCheckBox_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        MetroCheckBox_ParentChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub MetroCheckBox_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' The flag prevents unhooking when nothing was hooked.
        If formEventsAlreadyAdded Then
            If _metroForm IsNot Nothing Then
                RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroForm_WindowActivityChanged
            Else
                If ParentForm IsNot Nothing Then
                    RemoveHandler _ParentForm.Activated, AddressOf ParentForm_Activated
                    RemoveHandler _ParentForm.Deactivate, AddressOf ParentForm_Deactivated
                End If
            End If
            formEventsAlreadyAdded = False
        End If
    End Sub

    ''' <summary>
    ''' Both ParentChanged and HandleCreated reach this method. RemoveHandler runs before each
    ''' AddHandler, so repeated calls leave a single subscription. For a plain form, colors refresh
    ''' on its next Activated or Deactivate event.
    ''' </summary>
    Private Sub MetroCheckBox_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        Dim frm As Form
        frm = FindForm()
        If frm IsNot Nothing Then
            If TypeOf frm Is MetroForm Then
                _metroForm = DirectCast(FindForm, MetroForm)
                RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroForm_WindowActivityChanged
                AddHandler _metroForm.WindowActivityChanged, AddressOf MetroForm_WindowActivityChanged
                formEventsAlreadyAdded = True
                RecreateColors()
            Else
                If TypeOf frm Is Form Then
                    _ParentForm = frm
                    RemoveHandler _ParentForm.Activated, AddressOf ParentForm_Activated
                    RemoveHandler _ParentForm.Deactivate, AddressOf ParentForm_Deactivated
                    AddHandler _ParentForm.Activated, AddressOf ParentForm_Activated
                    AddHandler _ParentForm.Deactivate, AddressOf ParentForm_Deactivated
                    formEventsAlreadyAdded = True
                End If
            End If
        End If
    End Sub

    Private Sub MetroCheckBox_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        RecreateColors()
    End Sub

    ''' <summary>
    ''' On uncheck, the hover state is reset and the hover brush becomes a solid BackColor brush, so
    ''' the box shows empty until the next hover.
    ''' </summary>
    Private Sub MetroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles MyBase.CheckedChanged
        If Not Checked Then
            mouseHovering = False
            mouseHoveringClicked = True
            If clearedBrush Is Nothing Then clearedBrush = New SolidBrush(BackColor)
            clearedBrush.Color = BackColor
            hoverBrush = clearedBrush
            Invalidate()
        End If
    End Sub

    Private Sub MetroCheckBox_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        ' Starts the forward ramp only for an unchecked box; the Enabled checked here is the
        ' overloaded property.
        If DesignMode = False AndAlso Enabled Then
            mouseHovering = True
            mouseHoveringOut = False
            mouseHoveringClicked = False
            If Checked = False Then
                ColorRamp.Direction = ColorRamp.Directions.Forwards
                ColorRamp.StartAnimation()
            End If
        End If
    End Sub

    Private Sub MetroCheckBox_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        If DesignMode = False AndAlso Enabled AndAlso Checked = False Then
            ' If the box was just unchecked, the flag is consumed here instead of starting the
            ' fade-out.
            If Not mouseHoveringClicked Then
                mouseHovering = False
                mouseHoveringOut = True
                ColorRamp.Direction = ColorRamp.Directions.Backwards
                ColorRamp.StartAnimation()
            Else : mouseHoveringClicked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The fill color depends on whether the host window is active, so every activation change
    ''' rebuilds the colors.
    ''' </summary>
    Private Sub MetroForm_WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)
        RecreateColors()
    End Sub

    Private Sub ParentForm_Deactivated(sender As Object, e As EventArgs)
        RecreateColors()
    End Sub

    Private Sub ParentForm_Activated(sender As Object, e As EventArgs)
        RecreateColors()
    End Sub

    Private Sub ColorRamp_ColorChanging(sender As Object, e As ColorRamp.ColorChangedEventArgs) Handles ColorRamp.ColorChanging
        ' RampIndex equal to RampTotal marks the last step; ending the fade-out there stops the
        ' hover fill.
        If e.RampTotal = e.RampIndex AndAlso mouseHoveringOut Then _
            mouseHoveringOut = False
        ' Each step's brush becomes the hover fill, and Invalidate repaints the box with it.
        hoverBrush = e.Brush
        Invalidate()
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        RecreateColors()
    End Sub

#End Region

End Class
End Namespace
