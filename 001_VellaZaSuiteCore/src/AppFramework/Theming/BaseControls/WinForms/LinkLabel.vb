' Describes how a WinForms LinkLabel should look under a theme. It keeps a link behavior and four
' link colors alongside the settings that BaseControl holds. The constructor passes the real
' control type and a toolbox image to the base class, then sets this entry's starting back and
' fore colors. The five properties only store values, which the property grid and the XML
' serializer read and write as attributes. Apply runs the base Apply first and then copies each
' stored value onto the live System.Windows.Forms.LinkLabel.
Imports System.ComponentModel
Imports System.Windows.Forms.Design

Namespace AppFramework.Theming.BaseControls.WinForms
    ''' <summary>
    ''' Represents a LinkLabel.
    ''' </summary>
    ''' <remarks>https://msdn.microsoft.com/en-us/library/system.windows.forms.linklabel(v=vs.100).aspx</remarks>
    <Serializable, System.Xml.Serialization.XmlType("AppFramework.Theming.BaseControls.WinForms.LinkLabel")>
    Public Class LinkLabel
        Inherits BaseControl

        ''' <summary>
        ''' Marks the entry as a WinForms one, so a new entry starts from the standard system
        ''' control colors.
        ''' </summary>
        Public Sub New()
            MyBase.New(GetType(System.Windows.Forms.LinkLabel), My.Resources._16_VSToolBox2017_LinkLabel)

            _origin = Origins.WinForms

            Me.BackColor = SystemColors.Control
            Me.ForeColor = SystemColors.ControlText
        End Sub

        ''' <summary>
        '''  Gets value that indicates when the underlined style applied to link label
        '''  will be active.
        ''' </summary>
        <Category("Appearance - LinkLabel")>
        <DefaultValue(GetType(LinkBehavior), "SystemDefault")>
        <DisplayName("Link Behavior")>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlAttribute>
        Public Property LinkBehavior() As LinkBehavior
            Get
                Return _linkBehavior
            End Get
            Set(value As LinkBehavior)
                _linkBehavior = value
            End Set
        End Property

        ''' <summary>
        ''' Each backing field starts at the value named in its property's DefaultValue attribute,
        ''' and the two must change together. The property grid treats a value equal to its
        ''' DefaultValue as unmodified.
        ''' </summary>
        Private _linkBehavior As LinkBehavior = LinkBehavior.SystemDefault

        ''' <summary>
        '''  Gets or sets the color used to display normal links.
        ''' </summary>
        <Category("Appearance - LinkLabel")>
        <DefaultValue(GetType(Color), "Blue")>
        <DisplayName("Link Color")>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlAttribute>
        Public Property LinkColor() As Color
            Get
                Return _linkColor
            End Get
            Set(value As Color)
                _linkColor = value
            End Set
        End Property

        Private _linkColor As Color = Color.Blue

        ''' <summary>
        '''  Gets or sets the color used to display active links.
        ''' </summary>
        <Category("Appearance - LinkLabel")>
        <DefaultValue(GetType(Color), "Red")>
        <DisplayName("Link Color, Active")>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlAttribute>
        Public Property ActiveLinkColor() As Color
            Get
                Return _activeLinkColor
            End Get
            Set(value As Color)
                _activeLinkColor = value
            End Set
        End Property

        Private _activeLinkColor As Color = Color.Red

        ''' <summary>
        '''  Gets or sets the color used to display visited links.
        ''' </summary>
        <Category("Appearance - LinkLabel")>
        <DefaultValue(GetType(Color), "128,0,128")>
        <DisplayName("Link Color, Visited")>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlAttribute>
        Public Property VisitedLinkColor() As Color
            Get
                Return _visitedLinkColor
            End Get
            Set(value As Color)
                _visitedLinkColor = value
            End Set
        End Property

        ''' <summary>
        ''' &amp;H80 is 128, so this is the same color that the DefaultValue string 128,0,128
        ''' converts to. Likewise, &amp;H85 is 133 for the disabled color below.
        ''' </summary>
        Private _visitedLinkColor As Color = Color.FromArgb(&H80, &H0, &H80)

        ''' <summary>
        '''  Gets or sets the color used to display disabled links.
        ''' </summary>
        <Category("Appearance - LinkLabel")>
        <DefaultValue(GetType(Color), "133,133,133")>
        <DisplayName("Link Color, Disabled")>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlAttribute>
        Public Property DisabledLinkColor() As Color
            Get
                Return _disabledLinkColor
            End Get
            Set(value As Color)
                _disabledLinkColor = value
            End Set
        End Property

        Private _disabledLinkColor As Color = Color.FromArgb(&H85, &H85, &H85)

        ''' <summary>
        ''' The control must be a System.Windows.Forms.LinkLabel, or the DirectCast below throws
        ''' InvalidCastException. The shared base settings are applied before the link settings.
        ''' </summary>
        Public Overrides Sub Apply(ByVal control As Object)
            MyBase.Apply(control)


            Dim ctl As System.Windows.Forms.LinkLabel = DirectCast(control, System.Windows.Forms.LinkLabel)

            ' Each value is written only when it differs from the control's current one. Color
            ' equality also compares how a color was made, so Color.Blue and an equal ARGB color
            ' count as different and the value is still written.
            If _linkBehavior <> ctl.LinkBehavior Then ctl.LinkBehavior = _linkBehavior
            If _linkColor <> ctl.LinkColor Then ctl.LinkColor = _linkColor
            If _activeLinkColor <> ctl.ActiveLinkColor Then ctl.ActiveLinkColor = _activeLinkColor
            If _visitedLinkColor <> ctl.VisitedLinkColor Then ctl.VisitedLinkColor = _visitedLinkColor
            If _disabledLinkColor <> ctl.DisabledLinkColor Then ctl.DisabledLinkColor = _disabledLinkColor
        End Sub
    End Class
End Namespace
