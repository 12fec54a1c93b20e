' Draws a radio button by hand: a 12-pixel ring, an 8-pixel dot when checked, and the caption,
' using a brush and pen cached by RecreateColors. The cache is rebuilt when the enabled state
' changes, when the theme changes (through the Subscription's PropertyChanged), and when the
' owning MetroForm's window activity changes, so OnPaint only reads it. The MetroForm link is made
' in HandleCreated and undone in HandleDestroyed. Until a handle exists the form is unknown, and
' the enabled colours fall back to the grey inactive set.
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.MetroBackend
Imports Newtonsoft.Json
Imports System.Xml.Serialization

Namespace Forms.Controls
Public Class MetroRadioButton
    Inherits RadioButton

    Friend WithEvents Subscription As Subscription
    Private textRendererLocation As Point
    Private _metroForm As MetroForm
    ''' <summary>
    ''' Read by RecreateColors instead of the base Enabled; only the shadowing Enabled property
    ''' writes it.
    ''' </summary>
    Private _enabled As Boolean = True
    Private _usesAlphaChannel As Boolean = True

    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick Or ControlStyles.SupportsTransparentBackColor, True)
        Subscription = New Subscription(Me)
        AddSubscription(Subscription)
        ' Used only by TextRenderer and by the focus rectangle; the DrawString path uses its own
        ' position of (15, 1).
        Me.textRendererLocation = New Point(14, 1)
        Me.Font = ActiveTheme.Fonts.Body
        ' Runs before any handle exists, so _metroForm is Nothing here and the first colours are
        ' the inactive grey ones.
        RecreateColors()
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        RecreateColors()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        InvokePaintBackground(Me, e)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' circle:
        e.Graphics.DrawEllipse(activeBorderPen, 1, 2, 12, 12)
        ' checked indicator:
        If Me.Checked Then
            ' The dot sits 2 pixels inside the ring: the ring is at (1,2) with size 12 and the dot
            ' at (3,4) with size 8, so both are centred on (7,8).
            e.Graphics.FillEllipse(activeFillBrush, 3, 4, 8, 8)
        End If
        ' An empty caption skips both the text and the focus rectangle.
        If Me.Text Is Nothing OrElse Me.Text.Length <= 0 Then Exit Sub
        If _usesAlphaChannel Then
            ' DrawString() allows to draw alpha values but doesn't play nice with other controls:
            e.Graphics.DrawString(Me.Text, Me.Font, activeTextBrush, 15, 1)
        Else
            ' ..however, TextRenderer respects other control's borders, etc. better, but
            ' doesn't allow to draw alpha values:
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, textRendererLocation, Me.ForeColor)
        End If
        ' The dotted rectangle starts one pixel right of and below the TextRenderer location and
        ' takes the measured size of the caption.
        If Me.ShowKeyboardCues AndAlso Me.ContainsFocus Then
            Dim rectSize As Size = TextRenderer.MeasureText(e.Graphics, Text, Font)
            ControlPaint.DrawBorder(e.Graphics, New Rectangle(textRendererLocation.X + 1, textRendererLocation.Y + 1, rectSize.Width, rectSize.Height), ActiveTheme.Colors.AccentLightLight, ButtonBorderStyle.Dotted)
        End If
    End Sub

#Region "Enabled/Disabled Handling"

    <Category(""), DefaultValue(True), Description(""), Browsable(True)>
    Public Shadows Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(value As Boolean)
            _enabled = value
            ' Also sets the base so the control really stops taking input; RecreateColors then
            ' reads the new _enabled.
            MyBase.Enabled = _enabled
            RecreateColors()
            Invalidate()
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), XmlIgnore, JsonIgnore>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

#End Region

    <Category("Appearance"), DefaultValue(True)>
    <Description("If ForeColor uses any alpha values, then set to true so DrawString() is used for drawing the text but at the cost of the rendering not being quite 'right'.")>
    <Browsable(True)>
    Public Property UsesAlphaChannel As Boolean
        Get
            Return _usesAlphaChannel
        End Get
        Set(value As Boolean)
            Me._usesAlphaChannel = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub MetroRadioButton_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If TypeOf FindForm() Is MetroForm Then
            _metroForm = CType(FindForm(), MetroForm)
            ' Registers this control as a drag handle of the form; HandleDestroyed removes it, so
            ' each handle creation is paired with one removal.
            _metroForm.AddFormDragger(Me)
            AddHandler _metroForm.WindowActivityChanged, New MetroForm.WindowActivityChangedEventHandler(AddressOf MetroRadioButton_WindowActivityChanged)
            ' Needed now that _metroForm is known, since earlier calls chose colours as if no
            ' active form existed.
            RecreateColors()
        End If
    End Sub

    Private Sub MetroRadioButton_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        If _metroForm IsNot Nothing Then
            RemoveHandler _metroForm.WindowActivityChanged, New MetroForm.WindowActivityChangedEventHandler(AddressOf MetroRadioButton_WindowActivityChanged)
            _metroForm.RemoveFormDragger(Me)
        End If
    End Sub

    Private Sub MetroRadioButton_WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)
        RecreateColors()
    End Sub

#Region "Theme handling"

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        RecreateColors()
    End Sub

    Private activeTextBrush As Brush
    Private activeFillBrush As Brush
    Private activeBorderPen As Pen

    Private Sub RecreateColors()
        If _enabled Then
            ' With no MetroForm, or an inactive one, both text and dot go grey. For example, an
            ' enabled and checked button on an inactive window gets ControlGreyText for both and
            ' the ControlDarkDark ring.
            activeTextBrush = If(_metroForm IsNot Nothing AndAlso _metroForm.IsActive, ActiveTheme.Brushes.ControlText, ActiveTheme.Brushes.ControlGreyText)
            activeFillBrush = If(_metroForm IsNot Nothing AndAlso _metroForm.IsActive, ActiveTheme.Brushes.Accent, ActiveTheme.Brushes.ControlGreyText)
            activeBorderPen = ActiveTheme.Pens.ControlDarkDark
        Else
            activeTextBrush = ActiveTheme.Brushes.ControlGreyText
            activeFillBrush = ActiveTheme.Brushes.AccentDisabled
            activeBorderPen = ActiveTheme.Pens.Control
        End If
        ' A disabled parent overrides the enabled colours even when this control's own flag is
        ' True; the dot colour only changes if the button is checked, since an unchecked dot is
        ' never drawn.
        If Not Me.Parent Is Nothing AndAlso (Not Me.Parent.Enabled) Then
            activeBorderPen = ActiveTheme.Pens.Control
            activeTextBrush = ActiveTheme.Brushes.ControlGreyText
            If Me.Checked Then
                activeFillBrush = ActiveTheme.Brushes.AccentDisabled
            End If
        End If
        Invalidate()
    End Sub

#End Region

End Class
End Namespace
