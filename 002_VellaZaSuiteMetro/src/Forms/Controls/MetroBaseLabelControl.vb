Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls
''' <summary>
''' Basic label to be inherited by other MetroLabel controls
''' </summary>
<ToolboxItem(False)>
Partial Public Class MetroBaseLabelControl
    Inherits Label

    Friend WithEvents Subscription As MetroBackend.Subscription
    Public Event WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)

#Region "Declarations"

    ''' <summary>
    ''' Creates a new instance of this class
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The theme backend is subscribed to only outside design mode. Otherwise Subscription
        ' stays Nothing.
        If Not DesignMode Then
            Subscription = New MetroBackend.Subscription(Me)
            MetroBackend.AddSubscription(Subscription)
        End If

        ' SupportsTransparentBackColor must be set before BackColor becomes Transparent on the
        ' next line.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.ContainerControl Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        RecreateColors()
    End Sub

    ''' <summary>
    ''' Set only when the containing form is a plain Form rather than a MetroForm.
    ''' </summary>
    Private _ParentForm As Form
    <Category("")>
    <Description("")>
    <Browsable(False)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property ParentForm As Form
        Get
            Return _ParentForm
        End Get
    End Property

    Protected Friend _metroForm As MetroForm
    ''' <summary>
    ''' Gets the MetroForm the control is contained within
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property MetroForm As MetroForm
        Get
            Return _metroForm
        End Get
    End Property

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

    Private _addedAsFormDragger As Boolean
    Private _isFormActive As Boolean
    <Browsable(False)>
    Public ReadOnly Property IsFormActive() As Boolean
        Get
            Return _isFormActive
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Use this method to call a redraw after setting required variables for colors
    ''' </summary>
    Public Overridable Sub RecreateColors()
        Invalidate()
    End Sub

#Region "Parent Form Setup"

    Private formEventsAlreadyAdded As Boolean
    Private handlersInstalled As Boolean

    ''' <summary>
    ''' Plain forms have no WindowActivityChanged, so Activated and Deactivate just trigger a
    ''' redraw. IsFormActive is not updated on this path.
    ''' </summary>
    Private Sub MetroForm_Deactivate(sender As Object, e As EventArgs)
        Me.RecreateColors()
    End Sub

    Private Sub MetroForm_Activated(sender As Object, e As EventArgs)
        Me.RecreateColors()
    End Sub

    ''' <summary>
    ''' Get the theme color that should be applied.
    ''' </summary>
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(AccentedColors), "ForeColor")>
    Public Property ThemeColor As AccentedColors
        Get
            Return _themeColor
        End Get
        Set(value As AccentedColors)
            _themeColor = value
            ' Resolved from the current BackColor and ForeColor, so reassigning the same value
            ' refreshes the colour and brush.
            _themeForeColor = MetroBackend.GetThemedColor(_themeColor, Me.BackColor, Me.ForeColor)
            If _themeForeColorBrush IsNot Nothing Then _themeForeColorBrush.Dispose()
            _themeForeColorBrush = New SolidBrush(_themeForeColor)
            Invalidate()
        End Set
    End Property
    Protected Friend _themeColor As AccentedColors = AccentedColors.ForeColor
    ''' <summary>
    ''' Both stay unset, Empty and Nothing, until ThemeColor is assigned. Nothing in this class
    ''' assigns it, so derived classes must set it before drawing with the brush.
    ''' </summary>
    Protected Friend _themeForeColor As Color
    Protected Friend _themeForeColorBrush As SolidBrush

    Private Sub MetroBaseLabelControl_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        InitialiseForParent()
    End Sub

    Private Sub MetroBaseLabelControl_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged

        ' FindForm is Nothing while the label is not yet on a form, so nothing is hooked then.
        Dim containingForm As Form = Me.FindForm()

        If containingForm IsNot Nothing Then
            If TypeOf containingForm Is MetroForm Then

                _metroForm = DirectCast(Me.FindForm(), MetroForm)
                If Not handlersInstalled Then
                    AddHandler _metroForm.WindowActivityChanged, AddressOf MetroBaseLabelControl_WindowActivityChanged
                    If _allowFormDrag Then
                        _metroForm.AddFormDragger(Me)
                        _addedAsFormDragger = True
                    End If
                    handlersInstalled = True
                End If
            ElseIf TypeOf containingForm Is Form AndAlso Not formEventsAlreadyAdded Then

                _ParentForm = containingForm
                AddHandler _ParentForm.Activated, AddressOf MetroForm_Activated
                AddHandler _ParentForm.Deactivate, AddressOf MetroForm_Deactivate

                formEventsAlreadyAdded = True
            End If
        End If
    End Sub

    Private Sub MetroBaseLabelControl_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' Cleanup runs only if handlers were installed. Resetting the flag lets a
        ' later handle creation install them again.
        If _metroForm IsNot Nothing AndAlso handlersInstalled Then
            RemoveHandler _metroForm.WindowActivityChanged, AddressOf MetroBaseLabelControl_WindowActivityChanged
            _metroForm.RemoveFormDragger(Me)
            handlersInstalled = False
        End If
    End Sub

    Private Sub MetroBaseLabelControl_WindowActivityChanged(sender As Object, e As MetroForm.WindowActivityChangedEventArgs)
        ' The state is stored before RecreateColors so overrides can read IsFormActive.
        _isFormActive = e.IsActive
        RecreateColors()
        RaiseEvent WindowActivityChanged(sender, e)
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        ' Only repaints. Any re-resolving of theme colours is left to overrides of RecreateColors.
        RecreateColors()
    End Sub

    ''' <summary>
    ''' The form is hooked as on a parent change, where handlersInstalled keeps the dragger and
    ''' handler from being added twice; a new handle on a MetroForm also recomputes the colours.
    ''' </summary>
    Private Sub InitialiseForParent()
        MetroBaseLabelControl_ParentChanged(Me, EventArgs.Empty)
        If TypeOf Me.FindForm Is MetroForm Then RecreateColors()
    End Sub
#End Region

End Class
End Namespace
