' Provides a panel that draws an optional background image over its parent's painted background,
' adjusted for opacity, saturation and brightness and placed by a content alignment plus an
' offset. The image-related setters go through ProcessImage, which holds _backgroundImageProcessed
' either as the caller's image or as an owned adjusted copy, and then recompute the drawing
' position with Utility.Maths.CalculatePosition. OnPaint only draws what those setters prepared.
' The panel also keeps a themed back colour and brush, repaints on backend property changes
' through its subscription, and registers itself as a drag handle with a hosting MetroForm when
' its handle is created.
Namespace Forms.Controls
Public Partial Class MetroPanel
    Inherits Panel

    ''' <summary>
    ''' WithEvents lets Subscription_PropertyChanged receive the backend's notifications; the
    ''' subscription is created and registered in the constructor.
    ''' </summary>
    Friend WithEvents Subscription As MetroBackend.Subscription

    ''' <summary>
    ''' Set only in the HandleCreated handler and only when the hosting form is a MetroForm;
    ''' otherwise it stays Nothing.
    ''' </summary>
    Protected Friend _metroForm As MetroForm
    Private _allowFormDrag As Boolean = True
    Private _addedAsFormDragger As Boolean
    Private _isDragging As Boolean

#Region " Backend Theme "
    Public Event BackThemeChanged As BackThemeChangedEventHandler
    Public Delegate Sub BackThemeChangedEventHandler(sender As Object, e As MetroBaseControl.ThemeColorChangedEventArgs)

    ''' <summary>
    ''' These three start from the base back colour; the BackTheme setter re-resolves the colour and
    ''' replaces the brush.
    ''' </summary>
    Protected Friend _backTheme As Themes.AccentedColors = Themes.AccentedColors.BackColor
    Protected Friend _backThemeColor As Color = MyBase.BackColor
    Protected Friend _backThemeBrush As SolidBrush = New SolidBrush(MyBase.BackColor)
#End Region


#Region " Backend BackgroundImage "
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private _backgroundImageProcessed As Image
    ''' <summary>
    ''' True only when _backgroundImageProcessed is a copy made by ProcessImage; a processed image
    ''' that is the caller's own image is never disposed here.
    ''' </summary>
    Private _backgroundImageProcessedOwned As Boolean
    Private Shadows _backgroundImage As Image
    ''' <summary>
    ''' Size of the processed image, used as the draw size in OnPaint.
    ''' </summary>
    Private _backgroundRectangle As Rectangle
    Private _backgroundImagePosition As Point
    ''' <summary>
    ''' Alignment handed to CalculatePosition; the default places the image in the bottom-right
    ''' corner.
    ''' </summary>
    Private _backgroundImageLayout As ContentAlignment = ContentAlignment.BottomRight
    ''' <summary>
    ''' Extra X and Y offset for CalculatePosition, exposed as BackgroundImagePadding.
    ''' </summary>
    Private _backgroundImageOffset As Point = New Point(0, 0)
    Private _backgroundImageOpacity As Single = 1.0!
    Private _backgroundImageSaturation As Single = 1.0!
    Private _backgroundImageBrightness As Single = 1.0!
#End Region


    Public Sub New()
        MyBase.New()
        InitializeComponent()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)

        ' Registered at construction so backend changes reach this panel from the start.
        Subscription = New MetroBackend.Subscription(Me)
        MetroBackend.AddSubscription(Subscription)

        ' Derives the processed image and position from whatever _backgroundImage holds at this
        ' point, using Point.Empty when there is none.
        _backgroundImageProcessed = _backgroundImage
        _backgroundImagePosition = If(_backgroundImage IsNot Nothing, Utility.Maths.CalculatePosition(DisplayRectangle, _backgroundImage, _backgroundImageLayout, _backgroundImageOffset.X, _backgroundImageOffset.Y), Point.Empty)
    End Sub

    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

    <ComponentModel.Category("Behavior")>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.Description("Gets or sets if the main form can be dragged around via the control.")>
    <ComponentModel.Browsable(True)>
    Public Property AllowFormDrag As Boolean
        Get
            Return _allowFormDrag
        End Get
        Set(value As Boolean)
            ' Read only when the handle is created, so changing this later neither adds nor
            ' removes the form dragger until the handle is created again.
            _allowFormDrag = value
        End Set
    End Property

    <ComponentModel.Category("Behavior")>
    <ComponentModel.Description("Determines whether the control is currently in the process of being dragged (moved) by the user.")>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DefaultValue(False)>
    Public ReadOnly Property IsDragging As Boolean
        Get
            Return _isDragging
        End Get
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(GetType(Themes.AccentedColors), "BackColor")>
    Public Property BackTheme As Themes.AccentedColors
        Get
            Return _backTheme
        End Get
        Set(value As Themes.AccentedColors)
            ' Old theme and colour are captured first so the event can report both the before and
            ' after values.
            Dim oldTheme As Themes.AccentedColors = _backTheme
            Dim oldColor = _backThemeColor
            _backTheme = value
            ' The colour is resolved from the current BackColor and ForeColor, so it has to be
            ' resolved again whenever those change.
            _backThemeColor = MetroBackend.GetThemedColor(_backTheme, BackColor, ForeColor)
            ' The previous brush is disposed before being replaced, leaving one live brush per
            ' assignment.
            If _backThemeBrush IsNot Nothing Then _backThemeBrush.Dispose()
            _backThemeBrush = New SolidBrush(_backThemeColor)
            Invalidate()
            RaiseEvent BackThemeChanged(Me, New MetroBaseControl.ThemeColorChangedEventArgs(oldTheme, _backTheme, oldColor, _backThemeColor))
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(GetType(Image), Nothing)>
    Public Overrides Property BackgroundImage As Image
        Get
            Return _backgroundImage
        End Get
        Set(value As Image)
            _backgroundImage = value
            ' Processing comes first because the size and position below are taken from the
            ' processed image, not from the value just assigned.
            ProcessImage()
            _backgroundRectangle = If(_backgroundImageProcessed IsNot Nothing, New Rectangle(0, 0, _backgroundImageProcessed.Width, _backgroundImageProcessed.Height), Rectangle.Empty)
            _backgroundImagePosition = If(_backgroundImageProcessed IsNot Nothing, Utility.Maths.CalculatePosition(DisplayRectangle, _backgroundImageProcessed, _backgroundImageLayout, _backgroundImageOffset.X, _backgroundImageOffset.Y), Point.Empty)
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(GetType(ContentAlignment), "BottomRight")>
    Public Property BackgroundImageLayout As ContentAlignment
        Get
            Return _backgroundImageLayout
        End Get
        Set(value As ContentAlignment)
            _backgroundImageLayout = value
            ' Only the position follows the alignment; the processed image is reused as it is.
            _backgroundImagePosition = If(_backgroundImageProcessed IsNot Nothing, Utility.Maths.CalculatePosition(DisplayRectangle, _backgroundImageProcessed, _backgroundImageLayout, _backgroundImageOffset.X, _backgroundImageOffset.Y), Point.Empty)
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(GetType(Point), "0,0")>
    Public Property BackgroundImagePadding As Point
        Get
            Return _backgroundImageOffset
        End Get
        Set(value As Point)
            _backgroundImageOffset = value
            ' With no image the offset is only stored; it takes effect the next time the position
            ' is computed.
            If _backgroundImageProcessed Is Nothing Then Exit Property
            _backgroundImagePosition = Utility.Maths.CalculatePosition(DisplayRectangle, _backgroundImageProcessed, _backgroundImageLayout, _backgroundImageOffset.X, _backgroundImageOffset.Y)
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property BackgroundImageOpacity As Single
        Get
            Return _backgroundImageOpacity
        End Get
        Set(value As Single)
            _backgroundImageOpacity = value
            ' Without an image the factor is only stored, and the next BackgroundImage assignment
            ' processes with it; no clamping is applied here.
            If _backgroundImage Is Nothing Then Exit Property
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property BackgroundImageSaturation As Single
        Get
            Return _backgroundImageSaturation
        End Get
        Set(value As Single)
            _backgroundImageSaturation = value
            If _backgroundImage Is Nothing Then Exit Property
            ProcessImage()
            Invalidate()
        End Set
    End Property

    <ComponentModel.Category("Appearance")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    <ComponentModel.DefaultValue(1.0!)>
    Public Property BackgroundImageBrightness As Single
        Get
            Return _backgroundImageBrightness
        End Get
        Set(value As Single)
            _backgroundImageBrightness = value
            If _backgroundImage Is Nothing Then Exit Property
            ProcessImage()
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        ' The parent's background is drawn first, so transparent parts of the image show the
        ' parent through. Without visual styles (Mono) DrawParentBackground draws nothing, so the
        ' parent is asked to paint its background itself.
        If VisualStyles.VisualStyleRenderer.IsSupported OrElse Parent Is Nothing Then
            ButtonRenderer.DrawParentBackground(e.Graphics, e.ClipRectangle, Me)
        Else
            InvokePaintBackground(Parent, e)
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The image is drawn before MyBase.OnPaint, so Paint event handlers draw over it, and it
        ' is sized by _backgroundRectangle, which matches the processed image.
        If _backgroundImageProcessed IsNot Nothing Then e.Graphics.DrawImage(_backgroundImageProcessed, _backgroundImagePosition.X, _backgroundImagePosition.Y, _backgroundRectangle.Width, _backgroundRectangle.Height)
        MyBase.OnPaint(e)
    End Sub

    Private Sub MetroPanel_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        ' FindForm is checked by type so only a MetroForm host gets the panel as a drag handle.
        If TypeOf FindForm() Is MetroForm Then
            _metroForm = FindForm()

            If _allowFormDrag Then
                _metroForm.AddFormDragger(Me)
                ' Remembered so HandleDestroyed removes the dragger only when this panel actually
                ' added one.
                _addedAsFormDragger = True
            End If
        End If
    End Sub

    Private Sub MetroPanel_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        If _addedAsFormDragger _
            AndAlso _metroForm IsNot Nothing Then _metroForm.RemoveFormDragger(Me)
    End Sub

    Private Sub MetroPanel_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        ' Reassigning the current theme reruns the BackTheme setter, which re-resolves the colour
        ' and brush from the new BackColor and raises BackThemeChanged.
        If _backTheme = Themes.AccentedColors.BackColor Then BackTheme = Themes.AccentedColors.BackColor
        Invalidate()
    End Sub

    Private Sub MetroPanel_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' When either dimension is zero, the last computed position is kept rather than computed
        ' against an empty area.
        If DisplayRectangle.Width = 0 OrElse DisplayRectangle.Height = 0 Then Exit Sub
        _backgroundImagePosition = If(_backgroundImageProcessed IsNot Nothing, Utility.Maths.CalculatePosition(DisplayRectangle, _backgroundImageProcessed, _backgroundImageLayout, _backgroundImageOffset.X, _backgroundImageOffset.Y), Point.Empty)
        Invalidate()
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        ' Any backend property change only repaints; the themed colour is not re-resolved here.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Rebuilds _backgroundImageProcessed from the current image and factors, releasing any copy
    ''' made by the previous call.
    ''' </summary>
    Private Sub ProcessImage()
        ' Only an owned copy is disposed; when the processed image is the caller's image,
        ' disposing it would destroy the source.
        If _backgroundImageProcessedOwned AndAlso _backgroundImageProcessed IsNot Nothing Then _backgroundImageProcessed.Dispose()
        ' Only factors below 1 trigger processing: opacity 0.5 with the others at 1 yields a new
        ' owned image, while all three at 1, or brightness 1.5 with the others at 1, use the
        ' source image as it is.
        If _backgroundImage IsNot Nothing AndAlso (_backgroundImageOpacity < 1! OrElse _backgroundImageSaturation < 1! OrElse _backgroundImageBrightness < 1!) Then
            _backgroundImageProcessed = Utility.Image.SetOpacitySaturationBrightness(_backgroundImage, _backgroundImageOpacity, _backgroundImageSaturation, _backgroundImageBrightness)
            ' The helper may return the source itself, in which case ownership stays off so the
            ' source is not disposed later.
            _backgroundImageProcessedOwned = _backgroundImageProcessed IsNot _backgroundImage
        Else
            _backgroundImageProcessed = _backgroundImage
            _backgroundImageProcessedOwned = False
        End If
    End Sub
End Class
End Namespace
