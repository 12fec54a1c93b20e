' Gives Metro controls theme colours that are resolved by MetroBackend and kept as ready-made
' brushes and pens, and ties each control to its containing MetroForm. The constructor subscribes
' to MetroBackend outside design mode, sets the paint styles and switches the fore theme to
' Accent. Each handle creation runs the parent-change logic, which records the MetroForm, listens
' for its activity changes and registers the control as a form dragger. Handle destruction undoes
' that hookup. Backend changes, colour changes and activity changes all end in RecreateColors,
' which derived controls override.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls
''' <summary>
''' Base control to inherit from for most MetroControls
''' </summary>
<ToolboxItem(False)>
Partial Public MustInherit Class MetroBaseControl
    Inherits UserControl

    ''' <summary>
    ''' Declared WithEvents so that backend property changes reach Subscription_PropertyChanged; it
    ''' stays Nothing when the constructor sees DesignMode.
    ''' </summary>
    Friend WithEvents Subscription As MetroBackend.Subscription
    Public Event BackThemeChanged(sender As Object, e As ThemeColorChangedEventArgs)
    Public Event ForeThemeChanged(sender As Object, e As ThemeColorChangedEventArgs)
    Public Event WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)

    ''' <summary>
    ''' Set only when FindForm returns a MetroForm; if the control later lands on another kind of
    ''' form, the previous value is kept.
    ''' </summary>
    Protected Friend _metroForm As MetroForm
    ''' <summary>
    ''' Gets the MetroForm the control is contained within
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Xml.Serialization.XmlIgnore()>
    <Newtonsoft.Json.JsonIgnore()>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

    ''' <summary>
    ''' Read only when the form hookup is installed, so changing it on an already hooked control
    ''' neither adds nor removes the dragger until the hookup is rebuilt.
    ''' </summary>
    Private _allowFormDrag As Boolean = True
    ''' <summary>
    ''' Gets or sets if the main form can be dragged around via the control.
    ''' </summary>
    <Category("Behavior")>
    <DefaultValue(True)>
    <Description("Gets or sets if the main form can be dragged around via the control.")>
    <Browsable(True)>
    Public Property AllowFormDrag() As Boolean
        Get
            Return _allowFormDrag
        End Get
        Set(value As Boolean)
            _allowFormDrag = value
        End Set
    End Property

    ''' <summary>
    ''' Records whether AddFormDragger was called, so that teardown removes the dragger only if it
    ''' was added.
    ''' </summary>
    Private _addedAsFormDragger As Boolean
    ''' <summary>
    ''' Stays False until the first WindowActivityChanged event arrives from the MetroForm.
    ''' </summary>
    Private _isFormActive As Boolean
    <Browsable(False)>
    Public ReadOnly Property IsFormActive() As Boolean
        Get
            Return _isFormActive
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the background theme color that should be applied.
    ''' </summary>
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(AccentedColors), "BackColor")>
    Public Property BackTheme As AccentedColors
        Get
            Return _backTheme
        End Get
        Set(value As AccentedColors)
            ' The old theme and colour are captured before being overwritten so the event can
            ' report both sides of the change.
            Dim oldTheme As AccentedColors = _backTheme
            Dim oldColor As Color = _backThemeColor
            _backTheme = value
            ' The colour is resolved against the current BackColor and ForeColor, so assigning the
            ' same theme again still picks up changed base colours; several handlers rely on that
            ' self-assignment.
            _backThemeColor = MetroBackend.GetThemedColor(_backTheme, Me.BackColor, Me.ForeColor)
            ' The previous brush and pen are disposed before they are replaced; the field
            ' initialisers guarantee they exist on the first call.
            _backThemeBrush.Dispose()
            _backThemeBrush = New SolidBrush(_backThemeColor)
            _backThemePen.Dispose()
            ' The pen takes the PenWidth in effect now; a later PenWidth change does not reach it
            ' until a theme is set again.
            _backThemePen = New Pen(_backThemeColor, _penWidth)
            Invalidate()
            RaiseEvent BackThemeChanged(Me, New ThemeColorChangedEventArgs(oldTheme, _backTheme, oldColor, _backThemeColor))
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the foreground theme color that should be applied.
    ''' </summary>
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(AccentedColors), "ForeColor")>
    Public Property ForeTheme As AccentedColors
        Get
            Return _foreTheme
        End Get
        Set(value As AccentedColors)
            Dim oldTheme As AccentedColors = _foreTheme
            Dim oldColor As Color = _foreThemeColor
            _foreTheme = value
            _foreThemeColor = MetroBackend.GetThemedColor(_foreTheme, Me.BackColor, Me.ForeColor)
            _foreThemeBrush.Dispose()
            _foreThemeBrush = New SolidBrush(_foreThemeColor)
            _foreThemePen.Dispose()
            _foreThemePen = New Pen(_foreThemeColor, _penWidth)
            Invalidate()
            RaiseEvent ForeThemeChanged(Me, New ThemeColorChangedEventArgs(oldTheme, _foreTheme, oldColor, _foreThemeColor))
        End Set
    End Property

    ''' <summary>
    ''' These initial resources exist before the constructor body runs, so the first theme
    ''' assignment can dispose them without a null check.
    ''' </summary>
    Protected Friend _backTheme As AccentedColors = AccentedColors.BackColor
    Protected Friend _backThemeColor As Color = MyBase.BackColor
    Protected Friend _backThemeBrush As New SolidBrush(MyBase.BackColor)
    Protected Friend _backThemePen As New Pen(MyBase.BackColor)
    Protected Friend _foreTheme As AccentedColors = AccentedColors.ForeColor
    Protected Friend _foreThemeColor As Color = MyBase.ForeColor
    Protected Friend _foreThemeBrush As New SolidBrush(MyBase.ForeColor)
    Protected Friend _foreThemePen As Pen = New Pen(MyBase.ForeColor)

    Private _penWidth As Integer = 1
    ''' <summary>
    ''' Gets or sets the width of any pens used on the control.
    ''' </summary>
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(1)>
    Public Property PenWidth() As Integer
        Get
            Return _penWidth
        End Get
        Set(val As Integer)
            ' Only repaints; the existing theme pens keep their old width.
            _penWidth = val
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Creates a new instance of this control
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        If Not DesignMode Then
            ' The subscription is registered with MetroBackend so its PropertyChanged event can
            ' later drive a colour refresh.
            Subscription = New MetroBackend.Subscription(Me)
            MetroBackend.AddSubscription(Subscription)
        End If

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.ContainerControl Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        ' Raises BackColorChanged, which re-applies BackTheme while it is still BackColor, so the
        ' back theme colour is recomputed against the transparent colour.
        Me.BackColor = Color.Transparent
        ' After this the fore theme no longer follows ForeColor, so ForeColorChanged stops
        ' re-resolving it unless ForeTheme is set back to ForeColor.
        ForeTheme = AccentedColors.Accent
        RecreateColors()
    End Sub

    ''' <summary>
    ''' Runs once a handle exists, so FindForm can see the containing form.
    ''' </summary>
    Private Sub MetroBaseControl_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        InitialiseForParent()
    End Sub

    Private Sub MetroBaseControl_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Acts only when the containing form is a MetroForm. For example, moving from MetroForm A
        ' to MetroForm B while hooked first unhooks A through the teardown routine, which clears
        ' the flags, and then hooks B.
        If TypeOf FindForm() Is MetroForm Then
            If handlersInstalled AndAlso FindForm() IsNot _metroForm Then
                MetroBaseControl_HandleDestroyed(Me, EventArgs.Empty)
            End If
            _metroForm = DirectCast(FindForm(), MetroForm)
            If Not handlersInstalled Then
                AddHandler _metroForm.WindowActivityChanged, AddressOf MetroBaseControl_WindowActivityChanged
                If _allowFormDrag Then
                    ' Registers the control as a dragger for the form only if AllowFormDrag is
                    ' True at this moment.
                    _metroForm.AddFormDragger(Me)
                    _addedAsFormDragger = True
                End If
                handlersInstalled = True
            End If
        End If
    End Sub

    Private Sub MetroBaseControl_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' Unhooking needs both a recorded form and an installed hookup; the flags below are reset
        ' either way, so the next parent change or handle creation installs everything again.
        If _metroForm IsNot Nothing AndAlso handlersInstalled Then
            RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroBaseControl_WindowActivityChanged
            If _addedAsFormDragger Then
                _metroForm.RemoveFormDragger(Me)
            End If
        End If
        _addedAsFormDragger = False
        handlersInstalled = False
    End Sub

    ''' <summary>
    ''' Releases the four GDI objects held for painting.
    ''' </summary>
    Private Sub MetroBaseControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _backThemeBrush.Dispose()
        _backThemePen.Dispose()
        _foreThemeBrush.Dispose()
        _foreThemePen.Dispose()
    End Sub

    Private Sub MetroBaseControl_BackColorChanged(sender As Object, e As EventArgs) Handles MyBase.BackColorChanged
        ' Only a back theme that follows BackColor needs re-resolving; the self-assignment reruns
        ' the setter, which rebuilds the brush and pen and raises BackThemeChanged.
        If _backTheme = AccentedColors.BackColor Then
            BackTheme = _backTheme
        End If
    End Sub

    Private Sub MetroBaseControl_ForeColorChanged(sender As Object, e As EventArgs) Handles MyBase.ForeColorChanged
        If _foreTheme = AccentedColors.ForeColor Then
            ForeTheme = _foreTheme
        End If
    End Sub

    Private Sub MetroBaseControl_WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)
        ' Stores the new activity state before the redraw so that an overridden RecreateColors can
        ' read IsFormActive.
        _isFormActive = e.IsActive
        RecreateColors()
        RaiseEvent WindowActivityChanged(sender, e)
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        ' Re-assigning both current themes makes MetroBackend resolve their colours again, then
        ' RecreateColors repaints.
        BackTheme = _backTheme
        ForeTheme = _foreTheme
        RecreateColors()
    End Sub

    ''' <summary>
    ''' Use this method to call a redraw after setting required variables for colors
    ''' </summary>
    Public Overridable Sub RecreateColors()
        ' The base version only repaints; overrides prepare their own colour fields and should
        ' still end with a redraw.
        Invalidate()
    End Sub

#Region "Parent Form Setup"

    ''' <summary>
    ''' This guards the form setup, so repeated handle creation or parent changes do not add the
    ''' dragger and handler again.
    ''' </summary>
    Private handlersInstalled As Boolean

    ''' <summary>
    ''' The form is hooked as on a parent change; a new handle on a MetroForm also recomputes the
    ''' colours.
    ''' </summary>
    Private Sub InitialiseForParent()
        ' Reuses the parent-change logic, which also covers a form that was not yet reachable when
        ' the parent changed.
        MetroBaseControl_ParentChanged(Me, EventArgs.Empty)
        If TypeOf FindForm() Is MetroForm Then RecreateColors()
    End Sub

#End Region

#Region "Helper Classes"

    ''' <summary>
    ''' A plain holder of four edge values, each 0 until it is set.
    ''' </summary>
    Public Class ImageMargin

        Public Sub New()
        End Sub

        Private _Left As Integer
        Public Property Left As Integer
            Get
                Return Me._Left
            End Get
            Set(value As Integer)
                Me._Left = value
            End Set
        End Property

        Private _Right As Integer
        Public Property Right As Integer
            Get
                Return Me._Right
            End Get
            Set(value As Integer)
                Me._Right = value
            End Set
        End Property

        Private _Top As Integer
        Public Property Top As Integer
            Get
                Return Me._Top
            End Get
            Set(value As Integer)
                Me._Top = value
            End Set
        End Property

        Private _Bottom As Integer
        Public Property Bottom As Integer
            Get
                Return Me._Bottom
            End Get
            Set(value As Integer)
                Me._Bottom = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Lists no side, left or right.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum Sides
        None
        Left
        Right
    End Enum

    ''' <summary>
    ''' Carries the theme and its resolved colour before and after a change. The Accent and
    ''' Color.Empty defaults are always replaced by the constructor.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Class ThemeColorChangedEventArgs
        Inherits EventArgs

        Public Sub New(oldTheme As AccentedColors, newTheme As AccentedColors, oldColor As Color, newColor As Color)
            Me._OldTheme = oldTheme
            Me._NewTheme = newTheme
            Me._OldColor = oldColor
            Me._NewColor = newColor
        End Sub

        Private _OldTheme As AccentedColors = AccentedColors.Accent
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property OldTheme As AccentedColors
            Get
                Return Me._OldTheme
            End Get
            Set(value As AccentedColors)
                Me._OldTheme = value
            End Set
        End Property

        Private _NewTheme As AccentedColors = AccentedColors.Accent
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property NewTheme As AccentedColors
            Get
                Return Me._NewTheme
            End Get
            Set(value As AccentedColors)
                Me._NewTheme = value
            End Set
        End Property

        Private _OldColor As Color = Color.Empty
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property OldColor As Color
            Get
                Return Me._OldColor
            End Get
            Set(value As Color)
                Me._OldColor = value
            End Set
        End Property

        Private _NewColor As Color = Color.Empty
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property NewColor As Color
            Get
                Return Me._NewColor
            End Get
            Set(value As Color)
                Me._NewColor = value
            End Set
        End Property
    End Class

#End Region

End Class

End Namespace
