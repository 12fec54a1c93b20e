' A panel that fills itself with the theme colour and hosts up to three right-aligned buttons
' (okay, cancel, auxiliary), each visible only while its text is set. Setting a button text or
' resizing the panel runs RecalculateButtons, which shows or hides each button and lays them out
' from the right edge. Once the handle exists and the containing form is a MetroForm, the form's
' activation events switch the fill between the accent colour and a grey. Theme changes from the
' subscription reapply that choice. Each button click is re-raised as the matching footer event,
' and SetupDefaultButtons wires the form's Enter and Esc buttons from the texts set when it is
' called.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms.Design
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls

<DefaultProperty("ButtonOkayText"), DefaultEvent("OkayClicked")>
Partial Public Class MetroFooter
    Inherits Panel

    ''' <summary>
    ''' Created in the constructor only when DesignMode is false; its PropertyChanged handler
    ''' reapplies the accents when the theme changes.
    ''' </summary>
    Friend WithEvents Subscription As MetroBackend.Subscription

    Public Event OkayClicked(sender As Object, e As OkayClickedEventArgs)
    Public Event CancelClicked(sender As Object, e As CancelClickedEventArgs)
    Public Event AuxillaryClicked(sender As Object, e As AuxillaryClickedEventArgs)

    ''' <summary>
    ''' Set in HandleCreated only when the containing form is a MetroForm. It stays Nothing
    ''' otherwise, which turns off the activation-based accent handling.
    ''' </summary>
    Private _metroForm As MetroForm

    Protected Friend _themeColor As AccentedColors = AccentedColors.Accent
    ''' <summary>
    ''' Fill colour read by OnPaint; written by both ThemeColor and SetAccents.
    ''' </summary>
    Protected Friend _themeForeColor As Color
    ''' <summary>
    ''' A new brush is built, and the old one disposed, on each ThemeColor assignment; the last one
    ''' is released when the footer is disposed.
    ''' </summary>
    Protected Friend _themeForeColorBrush As SolidBrush

    Private _buttonOkayText As String = ""
    Private _buttonCancelText As String = ""
    Private _buttonAuxillaryText As String = ""

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.ContainerControl Or ControlStyles.SupportsTransparentBackColor, True)
        UpdateStyles()

        ' The buttons start hidden and have no horizontal position until a resize or text change
        ' calls RecalculateButtons. Top 7 and the right anchor keep them pinned to the top-right
        ' while the panel grows.
        _buttonOkay = New MetroButton With {.Visible = False, .Top = 7, .Anchor = AnchorStyles.Right Or AnchorStyles.Top}
        _buttonCancel = New MetroButton With {.Visible = False, .Top = 7, .Anchor = AnchorStyles.Right Or AnchorStyles.Top}
        _buttonAuxillary = New MetroButton With {.Visible = False, .Top = 7, .Anchor = AnchorStyles.Right Or AnchorStyles.Top}

        Controls.AddRange({_buttonOkay, _buttonCancel, _buttonAuxillary})

        If Not DesignMode() Then
            Subscription = New MetroBackend.Subscription(Me)
            AddSubscription(Subscription)
        End If

        ' Resolves the fill colour and creates the brush, so OnPaint has a colour before any form
        ' activation arrives.
        ThemeColor = AccentedColors.Accent
    End Sub

#End Region

#Region "Overriden Procedures"

    Protected Overrides Sub OnResize(eventargs As EventArgs)
        MyBase.OnResize(eventargs)
        ' Re-lays out the buttons against the new right edge.
        RecalculateButtons()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The whole surface is the theme colour; the base then only raises Paint.
        e.Graphics.Clear(_themeForeColor)
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Private Procedures"

    ''' <summary>
    ''' Runs each time a handle is created and only attaches to the form when it is a MetroForm. A
    ''' footer on any other form keeps the colour set by ThemeColor.
    ''' </summary>
    Private Sub MetroFooter_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If TypeOf FindForm() Is MetroForm Then
            _metroForm = CType(FindForm(), MetroForm)
            MetroForm.AddFormDragger(Me)
            AddHandler _metroForm.Activated, AddressOf Form_Activated
            AddHandler _metroForm.Deactivate, AddressOf Form_Deactivated
            AddHandler _metroForm.FormClosed, AddressOf Form_Closed
        End If
    End Sub

    Private Sub Form_Activated(sender As Object, e As EventArgs)
        SetAccents(True)
    End Sub

    Private Sub Form_Deactivated(sender As Object, e As EventArgs)
        SetAccents(False)
    End Sub

    ''' <summary>
    ''' Unhooks the form events that HandleCreated attached once the form has closed, so a cancelled close keeps them.
    ''' </summary>
    Private Sub Form_Closed(sender As Object, e As FormClosedEventArgs)
        RemoveHandler _metroForm.Activated, AddressOf Form_Activated
        RemoveHandler _metroForm.Deactivate, AddressOf Form_Deactivated
        RemoveHandler _metroForm.FormClosed, AddressOf Form_Closed
    End Sub

    Private Sub MetroFooter_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _themeForeColorBrush?.Dispose()
        _themeForeColorBrush = Nothing
    End Sub

    Private Sub _buttonOkay_Click(sender As Object, e As EventArgs) Handles _buttonOkay.Click
        ' Each click raises a new args object that carries no data, so handlers tell the three
        ' buttons apart by event, not by args.
        RaiseEvent OkayClicked(Me, New OkayClickedEventArgs)
    End Sub

    Private Sub _buttonCancel_Click(sender As Object, e As EventArgs) Handles _buttonCancel.Click
        RaiseEvent CancelClicked(Me, New CancelClickedEventArgs)
    End Sub

    Private Sub _buttonAuxillary_Click(sender As Object, e As EventArgs) Handles _buttonAuxillary.Click
        RaiseEvent AuxillaryClicked(Me, New AuxillaryClickedEventArgs)
    End Sub

    Private Sub Subscription_PropertyChanged(e As MetroBackend.PropertyChangedEventArgs) Handles Subscription.PropertyChanged
        ' Without a known MetroForm there is no activity state to follow, so theme changes leave
        ' the fill untouched until ThemeColor is set again.
        If _metroForm IsNot Nothing AndAlso TypeOf _metroForm Is MetroForm Then
            SetAccents(_metroForm.IsActive)
        End If
    End Sub

    ''' <summary>
    ''' Call after the button texts are set: it reads them at call time, and the text setters do not
    ''' re-run it. With Okay empty and Cancel set to 'Close', Enter triggers Close and no Esc button
    ''' is assigned. With both set, Okay turns bold and takes Enter while Cancel takes Esc. Nothing
    ''' happens if the footer is not yet on a form.
    ''' </summary>
    Public Sub SetupDefaultButtons()
        Dim frm As Form = _metroForm
        If frm Is Nothing Then frm = FindForm()
        If frm Is Nothing Then Return

        If _buttonOkayText.IsEmpty AndAlso _buttonCancelText.IsNotEmpty Then
            ' The bold font takes the okay button's font name and size, so both buttons share the
            ' same face.
            _buttonCancel.Font = New Font(_buttonOkay.Font.Name, _buttonOkay.Font.Size, FontStyle.Bold)
            frm.AcceptButton = _buttonCancel
        Else
            If _buttonOkayText.IsNotEmpty Then
                _buttonOkay.Font = New Font(_buttonOkay.Font.Name, _buttonOkay.Font.Size, FontStyle.Bold)
                frm.AcceptButton = _buttonOkay
            End If

            If _buttonCancelText.IsNotEmpty Then
                frm.CancelButton = _buttonCancel
            End If
        End If
    End Sub

    Private Sub RecalculateButtons()
        If _buttonOkay IsNot Nothing Then _buttonOkay.Visible = _buttonOkayText.IsNotEmpty
        If _buttonCancel IsNot Nothing Then _buttonCancel.Visible = _buttonCancelText.IsNotEmpty
        If _buttonAuxillary IsNot Nothing Then _buttonAuxillary.Visible = _buttonAuxillaryText.IsNotEmpty

        ' Positions are computed for hidden buttons too, so each button keeps its slot. With Width
        ' 400 and 75-wide buttons, Cancel sits at 319, Okay at 240 and Auxiliary at 161. A footer
        ' with only Okay text shows it at 240, leaving a gap where Cancel would be.
        If _buttonCancel IsNot Nothing Then
            _buttonCancel.Left = Width - _buttonCancel.Width - 6
        End If
        If _buttonOkay IsNot Nothing Then
            ' Okay is placed relative to Cancel, and Auxiliary relative to Okay, so this order of
            ' steps matters; each button sits 4 pixels left of the one to its right.
            _buttonOkay.Left = _buttonCancel.Left - _buttonOkay.Width - 4
        End If
        If _buttonAuxillary IsNot Nothing Then
            _buttonAuxillary.Left = _buttonOkay.Left - _buttonAuxillary.Width - 4
        End If
    End Sub

#End Region

#Region "Public Procedures"

    ''' <summary>
    ''' Active uses the ThemeColor accent resolved against the current BackColor and ForeColor;
    ''' inactive uses the theme's grey text colour. Only the fill colour changes here; the brush
    ''' keeps the colour set by ThemeColor.
    ''' </summary>
    Public Sub SetAccents(active As Boolean)
        _themeForeColor = If(active,
            GetThemedColor(_themeColor, BackColor, ForeColor),
            ActiveTheme.Colors.AccentGreyText
        )
        Invalidate()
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
    <DefaultValue(GetType(AccentedColors), "Accent")>
    Public Property ThemeColor As AccentedColors
        Get
            Return _themeColor
        End Get
        Set(ByVal value As AccentedColors)
            _themeColor = value

            ' The colour is resolved against BackColor and ForeColor as they are now, and later
            ' changes to those are not picked up until ThemeColor or SetAccents runs again. No
            ' repaint is requested here.
            _themeForeColor = GetThemedColor(_themeColor, BackColor, ForeColor)
            _themeForeColorBrush?.Dispose()
            _themeForeColorBrush = New SolidBrush(_themeForeColor)
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue("")>
    Public Property ButtonOkayText As String
        Get
            Return _buttonOkayText
        End Get
        Set(ByVal value As String)
            _buttonOkayText = value

            _buttonOkay.Text = _buttonOkayText

            ' Re-lays out when the button may need showing or hiding. Changing between two non-empty texts
            ' leaves positions unchanged.
            If (_buttonOkayText.IsNotEmpty() AndAlso Not _buttonOkay.Visible) _
            OrElse _buttonOkayText.IsEmpty() Then
                RecalculateButtons()
            End If
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue("")>
    Public Property ButtonCancelText As String
        Get
            Return _buttonCancelText
        End Get
        Set(ByVal value As String)
            _buttonCancelText = value

            _buttonCancel.Text = _buttonCancelText

            ' Follows the same re-layout rule as ButtonOkayText.
            If (_buttonCancelText.IsNotEmpty() AndAlso Not _buttonCancel.Visible) _
            OrElse _buttonCancelText.IsEmpty() Then
                RecalculateButtons()
            End If
        End Set
    End Property

    <Category("")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue("")>
    Public Property ButtonAuxillaryText As String
        Get
            Return _buttonAuxillaryText
        End Get
        Set(ByVal value As String)
            _buttonAuxillaryText = value

            _buttonAuxillary.Text = _buttonAuxillaryText

            If (_buttonAuxillaryText.IsNotEmpty() AndAlso Not _buttonAuxillary.Visible) _
            OrElse _buttonAuxillaryText.IsEmpty() Then
                RecalculateButtons()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only in the constructor, so the WithEvents Click handlers stay attached for the
    ''' life of the footer.
    ''' </summary>
    Private WithEvents _buttonOkay As MetroButton
    <Browsable(False)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property ButtonOkay As MetroButton
        Get
            Return _buttonOkay
        End Get
    End Property

    Private WithEvents _buttonCancel As MetroButton
    <Browsable(False)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property ButtonCancel As MetroButton
        Get
            Return _buttonCancel
        End Get
    End Property

    Private WithEvents _buttonAuxillary As MetroButton
    <Browsable(False)>
    <Xml.Serialization.XmlIgnore>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property ButtonAuxillary As MetroButton
        Get
            Return _buttonAuxillary
        End Get
    End Property

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Carries no data; it gives each footer event its own args type.
    ''' </summary>
    Public Class OkayClickedEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

    Public Class CancelClickedEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

    Public Class AuxillaryClickedEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

#End Region

End Class

End Namespace
