' A group box that draws its own frame in a theme colour, leaving a gap in the top edge for the
' caption text. Recalculate measures the text into textSize, which OnPaint uses to place that gap.
' Recalculate runs on text, font, theme and window-activity changes. The ThemeColor setter
' resolves the colour and rebuilds the pen that draws the frame, and the subscription reapplies it
' when the theme changes. While on a MetroForm the box registers as a form dragger and listens to
' the form's activity event, and it undoes both when its handle is destroyed.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms.Design
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls

<ToolboxItem(True)>
<DefaultEvent("Click"), DefaultProperty("Text")>
Partial Public Class MetroGroupBox
    Inherits GroupBox

    Friend WithEvents Subscription As MetroBackend.Subscription

    ''' <summary>
    ''' Caption size from the last Recalculate; OnPaint reads it to size the gap in the top line.
    ''' </summary>
    Private textSize As Size
    Private _metroForm As MetroForm

    Protected Friend _themeColor As AccentedColors = AccentedColors.AccentLightLight
    Protected Friend _themeForeColor As Color = ActiveTheme.Colors.AccentLightLight
    Protected Friend _themeForeColorPen As Pen
    Protected Friend _themeForeColorBrush As SolidBrush

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)

        Subscription = New MetroBackend.Subscription(Me)
        AddSubscription(Subscription)

        ' Builds the pen and brush before the first paint. The following Recalculate(False)
        ' measures again without requesting a repaint.
        ThemeColor = _themeColor
        Recalculate(False)
    End Sub

#End Region

#Region "Overriden Procedures"

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Recalculate()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        Recalculate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' These local Width and Height hide the control's properties, so the control's size comes
        ' from ClientRectangle below. For a 60x15 caption, the gap runs from x 7 to x 65 and the
        ' top line sits at y 8.
        Dim Width As Integer = 7 + textSize.Width - 2
        Dim Height As Integer = (textSize.Height \ 2) + 1

        e.Graphics.DrawLine(_themeForeColorPen, 0, Height, 7, Height)
        e.Graphics.DrawLine(_themeForeColorPen, Width, Height, ClientRectangle.Width - 1, Height)

        ' The left, bottom and right edges start at the top-line height, so the frame hangs below
        ' the middle of the caption.
        e.Graphics.DrawLine(_themeForeColorPen, 0, Height, 0, ClientRectangle.Height - 1)
        e.Graphics.DrawLine(_themeForeColorPen, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
        e.Graphics.DrawLine(_themeForeColorPen, ClientRectangle.Width - 1, Height, ClientRectangle.Width - 1, ClientRectangle.Height - 1)

        If Text.IsNotEmpty Then
            ' The caption uses ForeColor, not the theme colour, and starts at x 7, where the gap
            ' in the top line begins.
            TextRenderer.DrawText(
                e.Graphics, Text, Font, New Point(7, 0), ForeColor
            )
        End If
    End Sub

#End Region

#Region "Private Procedures"

    Private Sub MetroGroupBox_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If TypeOf FindForm() Is MetroForm Then
            _metroForm = CType(FindForm(), MetroForm)
            MetroForm.AddFormDragger(Me)
            ' Removing the handler first keeps a single subscription when the parent changes more
            ' than once on the same form.
            RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroGroupBox_WindowActivityChanged
            AddHandler _metroForm.WindowActivityChanged, AddressOf MetroGroupBox_WindowActivityChanged
        End If
    End Sub

    Private Sub MetroGroupBox_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' Undoes the hookup from ParentChanged, so the form keeps no handler or dragger pointing
        ' at this box once its handle is gone.
        If _metroForm IsNot Nothing Then
            RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroGroupBox_WindowActivityChanged
            _metroForm.RemoveFormDragger(Me)
        End If
    End Sub

    Private Sub MetroGroupBox_WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)
        ' Only re-measures and repaints; the frame colour does not change with window activity.
        Recalculate()
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        ' Re-running the setter resolves the colour against the current theme and rebuilds the pen
        ' and brush.
        ThemeColor = _themeColor
        Invalidate()
    End Sub

    Private Sub Recalculate(Optional forceInvalidate As Boolean = True)
        Using g As Graphics = CreateGraphics()
            textSize = TextRenderer.MeasureText(g, Text, Font)
        End Using
        If forceInvalidate Then Invalidate()
    End Sub

#End Region

#Region "Properties"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

#Region "Appearance"

    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(AccentedColors), "AccentLightLight")>
    Public Property ThemeColor As AccentedColors
        Get
            Return _themeColor
        End Get
        Set(ByVal value As AccentedColors)
            _themeColor = value

            _themeForeColor = GetThemedColor(_themeColor, BackColor, ForeColor)

            ' The old pen and brush are disposed before replacements are made, since each
            ' assignment creates new GDI objects.
            If _themeForeColorBrush IsNot Nothing Then _themeForeColorBrush.Dispose()
            If _themeForeColorPen IsNot Nothing Then _themeForeColorPen.Dispose()

            _themeForeColorBrush = New SolidBrush(_themeForeColor)
            _themeForeColorPen = New Pen(_themeForeColor)

            ' Re-measures the caption and requests a repaint, so the new pen colour shows at once.
            Recalculate()
        End Set
    End Property

#End Region

#End Region

End Class

End Namespace
