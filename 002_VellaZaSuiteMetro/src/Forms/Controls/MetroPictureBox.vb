' Shows an image in one of three precomputed variants. The normal variant uses the configured
' opacity, saturation and brightness; the disabled variant is fully desaturated; and a third uses
' its own opacity and saturation for when the form is not active. Each image or factor setter
' stores its value, rebuilds all three variants through ProcessImages and invalidates, so OnPaint
' only chooses one and draws it. An inactive form takes precedence over the disabled state.
Namespace Forms.Controls
<ComponentModel.DefaultProperty("ImageContrast")>
<ComponentModel.DefaultEvent("Click")>
<ComponentModel.ToolboxItem(True)>
Public Class MetroPictureBox
    Inherits MetroBaseControl

    Private _image As Image
    ''' <summary>
    ''' Normal variant; its cached width and height serve as the draw size for all three variants.
    ''' </summary>
    Private _imageProcessed As Image
    Private _imageProcessedWidth As Integer
    Private _imageProcessedHeight As Integer

    Private _imageProcessedDisabled As Image
    Private _imageProcessedFormInactive As Image

    Private _imageOpacity As Single = 1
    Private _imageSaturation As Single = 1
    Private _imageBrightness As Single = 1

    ''' <summary>
    ''' With these defaults the image appears faded and grey while the form is inactive.
    ''' </summary>
    Private _imageFormInactiveOpacity As Single = 0.6!
    Private _imageFormInactiveSaturation As Single = 0

    Public Sub New()
        InitializeComponent()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        UpdateStyles()

        BackTheme = Themes.AccentedColors.BackColor
        ForeTheme = Themes.AccentedColors.ForeColor
    End Sub

    <ComponentModel.Category("Appearance")>
    <ComponentModel.DefaultValue(GetType(Image), Nothing)>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    Public Property Image As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
            ProcessImages()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property ImageOpacity As Single
        Get
            Return _imageOpacity
        End Get
        Set(value As Single)
            _imageOpacity = value
            ' Clamped to the range 0 to 1, so 1.3 becomes 1 and -0.2 becomes 0; saturation and
            ' brightness are passed on unclamped.
            If _imageOpacity < 0 Then _imageOpacity = 0 _
                Else If _imageOpacity > 1 Then _imageOpacity = 1
            ProcessImages()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property ImageSaturation As Single
        Get
            Return _imageSaturation
        End Get
        Set(value As Single)
            _imageSaturation = value
            ProcessImages()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property ImageBrightness As Single
        Get
            Return _imageBrightness
        End Get
        Set(value As Single)
            _imageBrightness = value
            ProcessImages()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("The opacity of the image when the form is inactive.")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(0.6!)>
    Public Property ImageFormInactiveOpacity As Single
        Get
            Return _imageFormInactiveOpacity
        End Get
        Set(value As Single)
            _imageFormInactiveOpacity = value
            ProcessImages()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("The colour saturation (intensity) of the image when the form is inactive.")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(0.0!)>
    Public Property ImageFormInactiveSaturation As Single
        Get
            Return _imageFormInactiveSaturation
        End Get
        Set(value As Single)
            _imageFormInactiveSaturation = value
            ProcessImages()
            Invalidate()
        End Set
    End Property


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Only the exact Color.Transparent value skips the clear; any other back colour fills the
        ' control with the themed colour.
        If Not BackColor.Equals(Color.Transparent) Then e.Graphics.Clear(_backThemeColor)
        ' With no image only the base painting runs, so variants left from an earlier image are
        ' not drawn.
        If _image Is Nothing Then MyBase.OnPaint(e) : Exit Sub

        Dim img As Image
        ' The inactive-form variant is checked first, so a disabled control on an inactive form
        ' still shows it.
        If Not IsFormActive Then
            img = _imageProcessedFormInactive
        ElseIf Not Enabled Then
            img = _imageProcessedDisabled
        Else
            img = _imageProcessed
        End If

        ' Drawn at the top-left corner at the normal variant's own size, not stretched to the
        ' control.
        e.Graphics.DrawImage(img, 0, 0, _imageProcessedWidth, _imageProcessedHeight)
        MyBase.OnPaint(e)
    End Sub

    Private Sub ProcessImages()
        ' Clearing the image leaves the current variants in place until the next image is
        ' processed.
        If _image Is Nothing Then Exit Sub

        ' A variant that is the source image itself is not disposed, since the caller still holds
        ' it.
        If _imageProcessed IsNot Nothing AndAlso _imageProcessed IsNot _image Then _imageProcessed.Dispose()
        If _imageProcessedDisabled IsNot Nothing AndAlso _imageProcessedDisabled IsNot _image Then _imageProcessedDisabled.Dispose()
        If _imageProcessedFormInactive IsNot Nothing AndAlso _imageProcessedFormInactive IsNot _image Then _imageProcessedFormInactive.Dispose()
        _imageProcessed = Utility.Image.SetOpacitySaturationBrightness(_image, _imageOpacity, _imageSaturation, _imageBrightness)
        _imageProcessedWidth = _imageProcessed.Width
        _imageProcessedHeight = _imageProcessed.Height

        ' The disabled variant keeps the user's opacity and brightness but forces saturation to 0.
        _imageProcessedDisabled = Utility.Image.SetOpacitySaturationBrightness(_image, _imageOpacity, 0, _imageBrightness)
        ' The inactive variant uses the inactive opacity and saturation while keeping the user's
        ' brightness.
        _imageProcessedFormInactive = Utility.Image.SetOpacitySaturationBrightness(_image, _imageFormInactiveOpacity, _imageFormInactiveSaturation, _imageBrightness)
    End Sub

End Class
End Namespace
