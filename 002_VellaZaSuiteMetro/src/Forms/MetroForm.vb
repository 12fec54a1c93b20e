Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports VellaZa.Suite.Metro.Forms.Controls
Imports VellaZa.Suite.Metro.Themes

Namespace Forms
''' <summary>
''' Borderless base form of the Metro look. It draws its own caption (Text and the clickable
''' TextDescription), border and watermark, holds the caption button strip at the top right and
''' the sizers along its edges, and can be dragged by its caption or by any control handed to
''' AddFormDragger.
''' </summary>
Public Class MetroForm
    Inherits Form

#Region "Declarations"

    ''' <summary>
    ''' Height of the caption band. The form can be dragged by it, and the side sizers start below it.
    ''' </summary>
    Private Const CAPTION_HEIGHT As Integer = 30
    Private Const SNAP_DISTANCE As Integer = 10
    Private Const CAPTION_FLAGS As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.NoPadding Or TextFormatFlags.SingleLine

    Protected Friend WithEvents WindowSizerBottom As WindowSizer
    Protected Friend WithEvents WindowSizerRight As WindowSizer
    Protected Friend WithEvents WindowSizerLeft As WindowSizer
    Protected Friend WithEvents WindowSizerBottomRight As WindowSizer
    Protected Friend WithEvents WindowButtons As Controls.WindowButtons
    ''' <summary>
    ''' Moves the particles while Particles is set and the form is shown.
    ''' </summary>
    Protected Friend WithEvents tmrParticles As Timer

    Private WithEvents themeSubscription As MetroBackend.Subscription

    Private ReadOnly formDraggers As New List(Of Control)
    Private dragControl As Control
    Private dragStart As Point
    Private descriptionPressed As Boolean

    Private ReadOnly particlePositions As New List(Of PointF)
    Private ReadOnly particleRandom As New Random()

    Public Event WindowActivityChanged(sender As Object, e As WindowActivityChangedEventArgs)
    Public Event ThemeChanged(sender As Object, e As MetroBackend.PropertyChangedEventArgs)
    Public Event CaptionDescriptionClick(sender As Object, e As CaptionDescriptionEventArgs)

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.BackColor = MetroBackend.ActiveTheme.Colors.WindowBackColor

        SuspendLayout()
        WindowSizerBottom = New WindowSizer() With {.Name = "WindowSizerBottom", .SizingDirection = WindowSizer.SizingDirections.Bottom}
        WindowSizerRight = New WindowSizer() With {.Name = "WindowSizerRight", .SizingDirection = WindowSizer.SizingDirections.Right}
        WindowSizerLeft = New WindowSizer() With {.Name = "WindowSizerLeft", .SizingDirection = WindowSizer.SizingDirections.Left}
        WindowSizerBottomRight = New WindowSizer() With {.Name = "WindowSizerBottomRight", .SizingDirection = WindowSizer.SizingDirections.BottomRight}
        WindowButtons = New Controls.WindowButtons() With {.Name = "WindowButtons"}
        tmrParticles = New Timer() With {.Interval = 40}
        Me.Controls.AddRange(New Control() {WindowSizerBottom, WindowSizerRight, WindowSizerLeft, WindowSizerBottomRight, WindowButtons})
        AddHandler WindowButtons.CloseButton.Clicked, AddressOf CloseButton_Clicked
        AddHandler WindowButtons.MinimiseButton.Clicked, AddressOf MinimiseButton_Clicked
        AddHandler WindowButtons.MenuButton.Clicked, AddressOf MenuButton_Clicked
        ResumeLayout(False)

        If Not DesignMode Then
            themeSubscription = New MetroBackend.Subscription(Me)
            MetroBackend.AddSubscription(themeSubscription)
        End If

        UpdateWindowButtons()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If themeSubscription IsNot Nothing Then MetroBackend.RemoveSubscription(themeSubscription)
        If disposing AndAlso tmrParticles IsNot Nothing Then tmrParticles.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Properties"

    Private _isActive As Boolean
    ''' <summary>
    ''' True between the form's Activated and Deactivate.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property IsActive As Boolean
        Get
            Return _isActive
        End Get
    End Property

    Private _formStyle As FormStyles = FormStyles.Sizeable
    ''' <summary>
    ''' Borderless draws no border, ThinHeader draws no caption text, and Toolbox, Popup, ThinHeader
    ''' and StyleErrorDialog offer no minimise button.
    ''' </summary>
    <Category("Appearance"), DefaultValue(GetType(FormStyles), "Sizeable")>
    Public Property FormStyle As FormStyles
        Get
            Return _formStyle
        End Get
        Set(value As FormStyles)
            _formStyle = value
            UpdateWindowButtons()
            Invalidate()
        End Set
    End Property

    Private _sizable As Boolean = True
    ''' <summary>
    ''' Shows the sizers along the left, right and bottom edges.
    ''' </summary>
    <Category("Behavior"), DefaultValue(True)>
    Public Property Sizable As Boolean
        Get
            Return _sizable
        End Get
        Set(value As Boolean)
            _sizable = value
            For Each sizer As WindowSizer In {WindowSizerBottom, WindowSizerRight, WindowSizerLeft, WindowSizerBottomRight}
                sizer.Visible = value
            Next
        End Set
    End Property

    Private _textDescription As String = ""
    ''' <summary>
    ''' Drawn after the caption text; clicking it raises CaptionDescriptionClick.
    ''' </summary>
    <Category("Appearance"), DefaultValue("")>
    Public Property TextDescription As String
        Get
            Return _textDescription
        End Get
        Set(value As String)
            _textDescription = value
            Invalidate()
        End Set
    End Property

    Private _textLeftEdge As Integer = 16
    <Category("Appearance"), DefaultValue(16)>
    Public Property TextLeftEdge As Integer
        Get
            Return _textLeftEdge
        End Get
        Set(value As Integer)
            _textLeftEdge = value
            Invalidate()
        End Set
    End Property

    Private _textTopEdge As Integer = 5
    <Category("Appearance"), DefaultValue(5)>
    Public Property TextTopEdge As Integer
        Get
            Return _textTopEdge
        End Get
        Set(value As Integer)
            _textTopEdge = value
            Invalidate()
        End Set
    End Property

    Private _showCaptionGradient As Boolean = True
    <Category("Appearance"), DefaultValue(True)>
    Public Property ShowCaptionGradient As Boolean
        Get
            Return _showCaptionGradient
        End Get
        Set(value As Boolean)
            _showCaptionGradient = value
            Invalidate()
        End Set
    End Property

    Private _windowButtonsVisible As Boolean = True
    <Category("Appearance"), DefaultValue(True)>
    Public Property WindowButtonsVisible As Boolean
        Get
            Return _windowButtonsVisible
        End Get
        Set(value As Boolean)
            _windowButtonsVisible = value
            UpdateWindowButtons()
        End Set
    End Property

    Private _windowButtonsBackColorAccented As Boolean
    ''' <summary>
    ''' Fills the caption button strip with the accent colour and draws its glyphs in the accent
    ''' text colour.
    ''' </summary>
    <Category("Appearance"), DefaultValue(False)>
    Public Property WindowButtonsBackColorAccented As Boolean
        Get
            Return _windowButtonsBackColorAccented
        End Get
        Set(value As Boolean)
            _windowButtonsBackColorAccented = value
            WindowButtons.BackTheme = If(value, AccentedColors.Accent, AccentedColors.BackColor)
            WindowButtons.ForeTheme = If(value, AccentedColors.AccentText, AccentedColors.ControlText)
        End Set
    End Property

    Private _closeBox As Boolean = True
    ''' <summary>
    ''' Enables the close button of the caption button strip.
    ''' </summary>
    <Category("Window Style"), DefaultValue(True)>
    Public Property CloseBox As Boolean
        Get
            Return _closeBox
        End Get
        Set(value As Boolean)
            _closeBox = value
            UpdateWindowButtons()
        End Set
    End Property

    Private _menuButton As Boolean
    ''' <summary>
    ''' Shows a drop-down button in the caption button strip that opens MenuButtonContextMenuStrip.
    ''' </summary>
    <Category("Window Style"), DefaultValue(False)>
    Public Property MenuButton As Boolean
        Get
            Return _menuButton
        End Get
        Set(value As Boolean)
            _menuButton = value
            UpdateWindowButtons()
        End Set
    End Property

    <Category("Window Style"), DefaultValue(GetType(ContextMenuStrip), Nothing)>
    Public Property MenuButtonContextMenuStrip As ContextMenuStrip

    Private _busy As Boolean
    ''' <summary>
    ''' Shows the wait cursor over the form while True.
    ''' </summary>
    <Browsable(False), DefaultValue(False)>
    Public Property Busy As Boolean
        Get
            Return _busy
        End Get
        Set(value As Boolean)
            _busy = value
            UseWaitCursor = value
        End Set
    End Property

    ''' <summary>
    ''' Snaps the form to the edges of the screen's working area while it is dragged.
    ''' </summary>
    <Category("Behavior"), DefaultValue(True)>
    Public Property DesktopSnapping As Boolean = True

    ''' <summary>
    ''' Kept for the designer; a borderless form has no system menu to show.
    ''' </summary>
    <Category("Window Style"), DefaultValue(True)>
    Public Property EnableSystemMenu As Boolean = True

    Private _particles As ParticleTypes = ParticleTypes.None
    ''' <summary>
    ''' Particles drawn drifting over the form's background while it is shown.
    ''' </summary>
    <Category("Appearance"), DefaultValue(GetType(ParticleTypes), "None")>
    Public Property Particles As ParticleTypes
        Get
            Return _particles
        End Get
        Set(value As ParticleTypes)
            _particles = value
            particlePositions.Clear()
            tmrParticles.Enabled = (value <> ParticleTypes.None) AndAlso Visible
            Invalidate()
        End Set
    End Property

    Private _toolRenderer As Themes.Renderers.MetroToolStripRender
    ''' <summary>
    ''' A Metro renderer for the form's menus and tool strips.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ToolRenderer As ToolStripRenderer
        Get
            If _toolRenderer Is Nothing Then _toolRenderer = New Themes.Renderers.MetroToolStripRender()
            Return _toolRenderer
        End Get
    End Property

#End Region

#Region "Watermark"

    Private _watermarkImage, _watermarkImageProcessed As Image
    Private _watermarkImageProcessedOwned As Boolean
    Private _watermarkImageOpacity As Single = 1.0F
    Private _watermarkImageBrightness As Single = 1.0F
    Private _watermarkImageSaturation As Single = 1.0F
    Private _watermarkImageOffset As Point = Point.Empty
    Private _watermarkImageLayout As ImageLayouts = ImageLayouts.None
    Private _watermarkStartup As WatermarkStartups = WatermarkStartups.BottomRight

    ''' <summary>
    ''' An image drawn behind the form's controls, at WatermarkStartup's place moved by
    ''' WatermarkImageOffset, or stretched over the client area.
    ''' </summary>
    <Category("Watermark"), DefaultValue(GetType(Image), Nothing)>
    Public Property WatermarkImage As Image
        Get
            Return _watermarkImage
        End Get
        Set(value As Image)
            _watermarkImage = value
            ProcessWatermarkImage()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(1.0F)>
    Public Property WatermarkImageOpacity As Single
        Get
            Return _watermarkImageOpacity
        End Get
        Set(value As Single)
            _watermarkImageOpacity = value
            ProcessWatermarkImage()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(1.0F)>
    Public Property WatermarkImageBrightness As Single
        Get
            Return _watermarkImageBrightness
        End Get
        Set(value As Single)
            _watermarkImageBrightness = value
            ProcessWatermarkImage()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(1.0F)>
    Public Property WatermarkImageSaturation As Single
        Get
            Return _watermarkImageSaturation
        End Get
        Set(value As Single)
            _watermarkImageSaturation = value
            ProcessWatermarkImage()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(GetType(Point), "0,0")>
    Public Property WatermarkImageOffset As Point
        Get
            Return _watermarkImageOffset
        End Get
        Set(value As Point)
            _watermarkImageOffset = value
            Invalidate()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(GetType(ImageLayouts), "None")>
    Public Property WatermarkImageLayout As ImageLayouts
        Get
            Return _watermarkImageLayout
        End Get
        Set(value As ImageLayouts)
            _watermarkImageLayout = value
            Invalidate()
        End Set
    End Property

    <Category("Watermark"), DefaultValue(GetType(WatermarkStartups), "BottomRight")>
    Public Property WatermarkStartup As WatermarkStartups
        Get
            Return _watermarkStartup
        End Get
        Set(value As WatermarkStartups)
            _watermarkStartup = value
            Invalidate()
        End Set
    End Property

    Private Sub ProcessWatermarkImage()
        ' As in TabberPanel, only factors below 1 are applied; otherwise the image is drawn as it is.
        If _watermarkImageProcessedOwned Then _watermarkImageProcessed.Dispose()
        _watermarkImageProcessedOwned = _watermarkImage IsNot Nothing AndAlso (_watermarkImageOpacity < 1 OrElse _watermarkImageSaturation < 1 OrElse _watermarkImageBrightness < 1)
        If _watermarkImageProcessedOwned Then
            _watermarkImageProcessed = Utility.Image.SetOpacitySaturationBrightness(_watermarkImage, _watermarkImageOpacity, _watermarkImageSaturation, _watermarkImageBrightness)
        Else
            _watermarkImageProcessed = _watermarkImage
        End If
        Invalidate()
    End Sub

#End Region

#Region "Form Dragging"

    ''' <summary>
    ''' Lets the form be dragged with the left mouse button from each of the controls. Passing the
    ''' form itself makes its whole surface a dragger; its caption band always is one.
    ''' </summary>
    Public Sub AddFormDragger(ParamArray controls As Control())
        For Each c As Control In controls
            If c Is Nothing OrElse formDraggers.Contains(c) Then Continue For
            formDraggers.Add(c)
            ' The form's own mouse events reach the dragger through its On... overrides.
            If c IsNot Me Then
                AddHandler c.MouseDown, AddressOf FormDragger_MouseDown
                AddHandler c.MouseMove, AddressOf FormDragger_MouseMove
                AddHandler c.MouseUp, AddressOf FormDragger_MouseUp
            End If
        Next
    End Sub

    Public Sub RemoveFormDragger(ParamArray controls As Control())
        For Each c As Control In controls
            If c Is Nothing OrElse Not formDraggers.Remove(c) Then Continue For
            If c IsNot Me Then
                RemoveHandler c.MouseDown, AddressOf FormDragger_MouseDown
                RemoveHandler c.MouseMove, AddressOf FormDragger_MouseMove
                RemoveHandler c.MouseUp, AddressOf FormDragger_MouseUp
            End If
            If dragControl Is c Then dragControl = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves the form with the mouse for as long as the left button stays down; for a control's
    ''' MouseDown or MouseMove handler.
    ''' </summary>
    Public Sub PerformDrag()
        Utility.Forms.PerformDrag(Me)
    End Sub

    Private Sub FormDragger_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            dragControl = DirectCast(sender, Control)
            dragStart = e.Location
        End If
    End Sub

    ''' <summary>
    ''' The dragger moves with the form, so moving the form by the pointer's distance from where it
    ''' went down keeps the pointer over the same spot of the dragger.
    ''' </summary>
    Private Sub FormDragger_MouseMove(sender As Object, e As MouseEventArgs)
        If dragControl Is sender AndAlso e.Button = MouseButtons.Left Then
            Dim newLocation As New Point(Left + e.X - dragStart.X, Top + e.Y - dragStart.Y)
            If DesktopSnapping Then newLocation = SnapToWorkingArea(newLocation)
            Location = newLocation
        End If
    End Sub

    Private Sub FormDragger_MouseUp(sender As Object, e As MouseEventArgs)
        If dragControl Is sender Then dragControl = Nothing
    End Sub

    Private Function SnapToWorkingArea(newLocation As Point) As Point
        Dim area As Rectangle = Screen.FromPoint(newLocation).WorkingArea
        If Math.Abs(newLocation.X - area.Left) < SNAP_DISTANCE Then newLocation.X = area.Left
        If Math.Abs(newLocation.X + Width - area.Right) < SNAP_DISTANCE Then newLocation.X = area.Right - Width
        If Math.Abs(newLocation.Y - area.Top) < SNAP_DISTANCE Then newLocation.Y = area.Top
        If Math.Abs(newLocation.Y + Height - area.Bottom) < SNAP_DISTANCE Then newLocation.Y = area.Bottom - Height
        Return newLocation
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the control of that name, searched through all child controls, and brings it in front
    ''' of its siblings, as a Tabber does with the panel of its selected tab.
    ''' </summary>
    Public Sub ActivateControlByName(name As String)
        Dim found As Control() = Me.Controls.Find(name, True)
        If found.Length = 0 Then Exit Sub
        found(0).Visible = True
        found(0).BringToFront()
    End Sub

    ''' <summary>
    ''' The area of TextDescription on the caption; empty when none is drawn.
    ''' </summary>
    Protected ReadOnly Property CaptionDescriptionBounds As Rectangle
        Get
            If _formStyle = FormStyles.ThinHeader OrElse Not _textDescription.IsNotEmpty Then Return Rectangle.Empty
            Dim textSize As Size = TextRenderer.MeasureText(Text, MetroBackend.ActiveTheme.Fonts.Caption, System.Drawing.Size.Empty, CAPTION_FLAGS)
            Dim descriptionSize As Size = TextRenderer.MeasureText(_textDescription, MetroBackend.ActiveTheme.Fonts.Body, System.Drawing.Size.Empty, CAPTION_FLAGS)
            ' The description follows the caption on its line, bottom-aligned with it.
            Return New Rectangle(_textLeftEdge + textSize.Width + 8, _textTopEdge + textSize.Height - descriptionSize.Height, descriptionSize.Width, descriptionSize.Height)
        End Get
    End Property

    ''' <summary>
    ''' Applies the window settings to the caption button strip.
    ''' </summary>
    Private Sub UpdateWindowButtons()
        If WindowButtons Is Nothing Then Exit Sub
        WindowButtons.Visible = _windowButtonsVisible
        WindowButtons.CloseButton.Enabled = _closeBox
        WindowButtons.MenuButton.Visible = _menuButton
        Select Case _formStyle
            Case FormStyles.Toolbox, FormStyles.Popup, FormStyles.ThinHeader, FormStyles.StyleErrorDialog
                WindowButtons.MinimiseButton.Visible = False
            Case Else
                WindowButtons.MinimiseButton.Visible = MinimizeBox
        End Select
    End Sub

    Private Sub CloseButton_Clicked(sender As Object, e As Controls.WindowButtons.Button.ClickedEventArgs)
        Close()
    End Sub

    Private Sub MinimiseButton_Clicked(sender As Object, e As Controls.WindowButtons.Button.ClickedEventArgs)
        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub MenuButton_Clicked(sender As Object, e As Controls.WindowButtons.Button.ClickedEventArgs)
        If MenuButtonContextMenuStrip IsNot Nothing Then
            MenuButtonContextMenuStrip.Show(WindowButtons.MenuButton.GetButtonPoint(Global.VellaZa.Suite.Metro.Forms.Controls.WindowButtons.ButtonLocations.BottomLeft, 0, 1, 0, 0))
        End If
    End Sub

    Private Sub themeSubscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles themeSubscription.PropertyChanged
        Invalidate()
        RaiseEvent ThemeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Snow drifts down and comes back in at the top once it has left the form.
    ''' </summary>
    Private Sub tmrParticles_Tick(sender As Object, e As EventArgs) Handles tmrParticles.Tick
        If particlePositions.Count = 0 Then
            For i As Integer = 1 To 60
                particlePositions.Add(New PointF(particleRandom.Next(Width), particleRandom.Next(Height)))
            Next
        End If
        For i As Integer = 0 To particlePositions.Count - 1
            Dim p As PointF = particlePositions(i)
            p = New PointF(p.X + CSng(Math.Sin((p.Y + i * 7) / 20.0)) * 0.5F, p.Y + 0.6F + (i Mod 3) * 0.4F)
            If p.Y > Height Then p = New PointF(particleRandom.Next(Width), -4)
            particlePositions(i) = p
        Next
        Invalidate()
    End Sub

#End Region

#Region "Overrides"

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' MinimizeBox has no change event, so the strip picks it up here.
        UpdateWindowButtons()
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        tmrParticles.Enabled = (_particles <> ParticleTypes.None)
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        ' Set first, so Activated handlers already read the new state.
        _isActive = True
        MyBase.OnActivated(e)
        RaiseEvent WindowActivityChanged(Me, New WindowActivityChangedEventArgs(True))
        Invalidate()
    End Sub

    Protected Overrides Sub OnDeactivate(e As EventArgs)
        _isActive = False
        MyBase.OnDeactivate(e)
        RaiseEvent WindowActivityChanged(Me, New WindowActivityChangedEventArgs(False))
        Invalidate()
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps the caption button strip at the top right and the sizers along the edges.
    ''' </summary>
    Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
        If WindowButtons Is Nothing Then Exit Sub
        Dim w As Integer = ClientSize.Width
        Dim h As Integer = ClientSize.Height
        WindowButtons.Location = New Point(w - WindowButtons.Width, 1)
        WindowSizerLeft.SetBounds(0, CAPTION_HEIGHT, 9, h - CAPTION_HEIGHT - 11)
        WindowSizerRight.SetBounds(w - 9, CAPTION_HEIGHT, 9, h - CAPTION_HEIGHT - 11)
        WindowSizerBottom.SetBounds(2, h - 11, w - 22, 10)
        WindowSizerBottomRight.SetBounds(w - 19, h - 19, 19, 19)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim theme As BaseTheme = MetroBackend.ActiveTheme

        If _watermarkImageProcessed IsNot Nothing Then
            If _watermarkImageLayout = ImageLayouts.Stretch Then
                Dim area As Rectangle = ClientRectangle
                area.Offset(_watermarkImageOffset)
                g.DrawImage(_watermarkImageProcessed, area)
            Else
                Dim align As ContentAlignment = If(_watermarkStartup = WatermarkStartups.CenterClient, ContentAlignment.MiddleCenter, ContentAlignment.BottomRight)
                Dim position As Point = Utility.Maths.CalculatePosition(ClientRectangle, _watermarkImageProcessed, align, _watermarkImageOffset.X, _watermarkImageOffset.Y)
                g.DrawImage(_watermarkImageProcessed, position.X, position.Y, _watermarkImageProcessed.Width, _watermarkImageProcessed.Height)
            End If
        End If

        If _particles <> ParticleTypes.None Then
            For Each p As PointF In particlePositions
                g.FillEllipse(theme.Brushes.ControlLight, p.X, p.Y, 4, 4)
            Next
        End If

        If _showCaptionGradient AndAlso Width > 0 Then
            Using brush As New LinearGradientBrush(New Rectangle(0, 0, Width, CAPTION_HEIGHT), theme.Colors.ControlLightLight, Color.Transparent, LinearGradientMode.Vertical)
                g.FillRectangle(brush, 0, 0, Width, CAPTION_HEIGHT)
            End Using
        End If

        ' The caption is grey while another window is active.
        If _formStyle <> FormStyles.ThinHeader Then
            TextRenderer.DrawText(g, Text, theme.Fonts.Caption, New Point(_textLeftEdge, _textTopEdge), If(_isActive, theme.Colors.ControlText, theme.Colors.ControlGreyText), CAPTION_FLAGS)
            Dim descriptionBounds As Rectangle = CaptionDescriptionBounds
            If Not descriptionBounds.IsEmpty Then
                TextRenderer.DrawText(g, _textDescription, theme.Fonts.Body, descriptionBounds.Location, If(_isActive, theme.Colors.Accent, theme.Colors.ControlGreyText), CAPTION_FLAGS)
            End If
        End If

        If _formStyle <> FormStyles.Borderless Then
            g.DrawRectangle(If(_isActive, theme.Pens.Accent, theme.Pens.ControlDark), 0, 0, Width - 1, Height - 1)
        End If

        ' Last, so Paint handlers draw over the form's own drawing.
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        descriptionPressed = e.Button = MouseButtons.Left AndAlso CaptionDescriptionBounds.Contains(e.Location)
        If Not descriptionPressed AndAlso (e.Y < CAPTION_HEIGHT OrElse formDraggers.Contains(Me)) Then FormDragger_MouseDown(Me, e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        FormDragger_MouseMove(Me, e)
        Dim cursorWanted As Cursor = If(CaptionDescriptionBounds.Contains(e.Location), Cursors.Hand, Cursors.Default)
        If Cursor IsNot cursorWanted Then Cursor = cursorWanted
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        FormDragger_MouseUp(Me, e)
        If descriptionPressed AndAlso CaptionDescriptionBounds.Contains(e.Location) Then
            RaiseEvent CaptionDescriptionClick(Me, New CaptionDescriptionEventArgs())
        End If
        descriptionPressed = False
    End Sub

#End Region

#Region "Event Arguments And Enumerations"

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Class WindowActivityChangedEventArgs
        Inherits EventArgs

        Public Sub New(isActive As Boolean)
            Me.IsActive = isActive
        End Sub

        Public ReadOnly Property IsActive As Boolean
    End Class

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Class CaptionDescriptionEventArgs
        Inherits EventArgs
    End Class

    Public Enum FormStyles
        Sizeable
        NoSizing
        Text
        System
        ControlBox
        Toolbox
        Popup
        ThinHeader
        BorderOnly
        Borderless
        StyleErrorDialog
    End Enum

    Public Enum ImageLayouts
        None
        Stretch
    End Enum

    ''' <summary>
    ''' Where the watermark sits before WatermarkImageOffset moves it.
    ''' </summary>
    Public Enum WatermarkStartups
        BottomRight
        CenterClient
    End Enum

    Public Enum ParticleTypes
        None
        Snow
    End Enum

#End Region

End Class
End Namespace
