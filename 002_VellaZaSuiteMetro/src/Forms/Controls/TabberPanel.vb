' A panel that paints an optional watermark image and an accent border, and lets the user drag its
' MetroForm by pressing and moving on it. ProcessImage adjusts the watermark once per property
' change: it either creates an owned adjusted copy or reuses the source image, and a flag records
' which, so only owned copies are disposed. Dragging relies on the MetroForm found at
' HandleCreated: MouseDown starts a drag, MouseMove calls the form's PerformDrag and MouseUp ends
' it. Theme changes arriving through the Subscription only trigger a repaint.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports VellaZa.Suite.Metro.MetroBackend

Namespace Forms.Controls
Public Class TabberPanel
    Inherits Panel

    Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Subscription = New Subscription(Me)
        AddSubscription(Subscription)
    End Sub
    Friend WithEvents Subscription As Subscription
    ''' <summary>
    ''' Set only in HandleCreated, and only when the form is a MetroForm; while it is Nothing,
    ''' dragging never starts.
    ''' </summary>
    Private metroForm As MetroForm

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Both start at 0, so TopLeft, which falls to Case Else, draws at the corner, and TopRight
        ' keeps y at 0.
        Dim x, y As Integer
        If _watermarkImageProcessed IsNot Nothing Then
            Select Case _watermarkImageLayout
                Case ImageLayouts.TopRight
                    x = Width - _watermarkImageProcessed.Width
                Case ImageLayouts.MiddleCentre
                    ' Example: a 300x200 panel and a 100x50 image give (150-50, 100-25) = (100,
                    ' 75) before the offset is added.
                    x = (Width \ 2) - (_watermarkImageProcessed.Width \ 2)
                    y = (Height \ 2) - (_watermarkImageProcessed.Height \ 2)
                Case ImageLayouts.BottomRight
                    x = Width - _watermarkImageProcessed.Width
                    y = Height - _watermarkImage.Height
                Case Else
            End Select
            ' The offset is added after the layout position, for every layout.
            x += _watermarkImageOffset.X
            y += _watermarkImageOffset.Y
            e.Graphics.DrawImage(_watermarkImageProcessed, x, y, _watermarkImageProcessed.Width, _watermarkImageProcessed.Height)
        End If
        If BorderStyle <> Windows.Forms.BorderStyle.None Then
            ' Drawn before MyBase.OnPaint, so Paint handlers draw over both the border and the
            ' watermark.
            e.Graphics.DrawRectangle(ActiveTheme.Pens.Accent, 0, 0, Width - 1, Height - 1)
        End If
        MyBase.OnPaint(e)
    End Sub

#Region "Drag Form"

    Private _allowFormDrag As Boolean = True
    <Category(""), Description(""), Browsable(True), DefaultValue(True)>
    Public Property AllowFormDrag() As Boolean
        Get
            Return _allowFormDrag
        End Get
        Set(value As Boolean)
            ' Read only in MouseDown, so clearing it during a drag does not end that drag.
            _allowFormDrag = value
        End Set
    End Property

#End Region

    Private _borderStyle As BorderStyle = BorderStyle.None
    <Category(""), Description(""), Browsable(True), DefaultValue(GetType(BorderStyle), "None")>
    Public Shadows Property BorderStyle() As BorderStyle
        Get
            Return _borderStyle
        End Get
        Set(value As BorderStyle)
            ' Stored only here and never passed to the base Panel, so the accent rectangle in
            ' OnPaint is the only border drawn.
            _borderStyle = value
            Invalidate()
        End Set
    End Property
#Region "Image Handler"

    Private _watermarkImage, _watermarkImageProcessed As Image
    ''' <summary>
    ''' True only when _watermarkImageProcessed is a copy made by ProcessImage; when False it is
    ''' either Nothing or the caller's own image.
    ''' </summary>
    Private _watermarkImageProcessedOwned As Boolean
    Private _watermarkImageOpacity As Single = 1.0F
    Private _watermarkImageBrightness As Single = 1.0F
    Private _watermarkImageSaturation As Single = 1.0F
    Private _watermarkImageOffset As Point = Point.Empty
    Private _watermarkImageLayout As ImageLayouts = ImageLayouts.TopRight


    <Category(""), Description(""), Browsable(True), DefaultValue(GetType(Image), Nothing)>
    Public Property WatermarkImage() As Image
        Get
            Return _watermarkImage
        End Get
        Set(value As Image)
            _watermarkImage = value
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(1.0F)>
    Public Property WatermarkImageOpacity() As Single
        Get
            Return _watermarkImageOpacity
        End Get
        Set(value As Single)
            _watermarkImageOpacity = value
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(1.0F)>
    Public Property WatermarkImageBrightness() As Single
        Get
            Return _watermarkImageBrightness
        End Get
        Set(value As Single)
            _watermarkImageBrightness = value
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(1.0F)>
    Public Property WatermarkImageSaturation() As Single
        Get
            Return _watermarkImageSaturation
        End Get
        Set(value As Single)
            _watermarkImageSaturation = value
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(GetType(Point), "0,0")>
    Public Property WatermarkImageOffset() As Point
        Get
            Return _watermarkImageOffset
        End Get
        Set(value As Point)
            _watermarkImageOffset = value
            ' Offset and layout only affect placement, so no reprocessing is needed.
            Invalidate()
        End Set
    End Property

    <Category(""), Description(""), Browsable(True), DefaultValue(GetType(ImageLayouts), "TopRight")>
    Public Property WatermarkImageLayout() As ImageLayouts
        Get
            Return _watermarkImageLayout
        End Get
        Set(value As ImageLayouts)
            _watermarkImageLayout = value
            Invalidate()
        End Set
    End Property

    <Category("Behavior"), Description("Determines whether the control is currently in the process of being dragged (moved) by the user."), Browsable(False), DefaultValue(False)>
    Public ReadOnly Property IsDragging As Boolean
        Get
            Return _isDragging
        End Get
    End Property
    Private _isDragging As Boolean
#End Region

    <XmlType("Controls.Tabber.TabberPanel.ImageLayouts")>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum ImageLayouts
        TopLeft
        TopRight
        MiddleCentre
        BottomRight
    End Enum

    Private Sub TabberPanel_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If TypeOf FindForm() Is MetroForm Then metroForm = CType(FindForm(), MetroForm)
    End Sub

    Private Sub TabberPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If _allowFormDrag AndAlso metroForm IsNot Nothing Then
            ' A drag starts only when it is allowed and the owning form is a MetroForm.
            _isDragging = True
        End If
    End Sub

    Private Sub TabberPanel_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If _isDragging Then
            metroForm.PerformDrag()
        End If
    End Sub

    Private Sub TabberPanel_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        ' Cleared on every button release, even when no drag started.
        _isDragging = False
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        Invalidate()
    End Sub

    Private Sub ProcessImage()
        ReleaseProcessedImage()
        ' A copy is made only when some factor is below 1. If all three are 1 or more the source
        ' is drawn unchanged, so brightness 1.5 on its own has no visible effect.
        If _watermarkImage IsNot Nothing AndAlso (_watermarkImageOpacity < 1 OrElse _watermarkImageSaturation < 1 OrElse _watermarkImageBrightness < 1) Then
            _watermarkImageProcessed = Utility.Image.SetOpacitySaturationBrightness(_watermarkImage, _watermarkImageOpacity, _watermarkImageSaturation, _watermarkImageBrightness)
            _watermarkImageProcessedOwned = True
        Else
            ' Shares the reference with the caller; the ownership flag stays False after
            ' ReleaseProcessedImage, so this image is never disposed here.
            _watermarkImageProcessed = _watermarkImage
        End If
    End Sub

    Private Sub ReleaseProcessedImage()
        ' A shared source image is left undisposed; only copies owned by this panel are released.
        If _watermarkImageProcessedOwned AndAlso _watermarkImageProcessed IsNot Nothing Then
            _watermarkImageProcessed.Dispose()
        End If
        _watermarkImageProcessed = Nothing
        _watermarkImageProcessedOwned = False
    End Sub

    Private Sub TabberPanel_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Frees an owned copy when the panel is disposed; the source image is not touched.
        ReleaseProcessedImage()
    End Sub

End Class
End Namespace
