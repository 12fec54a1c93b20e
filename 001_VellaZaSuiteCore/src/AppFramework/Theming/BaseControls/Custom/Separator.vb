' Separator-specific theme settings: a custom color and a separator style, added on top of the
' base appearance values. The constructor binds the settings to the separator control type and its
' toolbox image and marks the origin as Custom. Apply runs the base copy first and then sets the
' two separator properties.
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.Custom
    <Serializable, XmlType("AppFramework.Theming.BaseControls.Custom.Separator")>
    Public Class Separator
        Inherits BaseControl

        Private _customColor As Color = SystemColors.ActiveCaption
        Private _style As VellaZa.Suite.Controls.Separator.Styles = VellaZa.Suite.Controls.Separator.Styles.System

        Public Sub New()
            ' The two-argument base constructor leaves the category at "Common".
            MyBase.New(GetType(VellaZa.Suite.Controls.Separator), My.Resources._16_VSToolBox_Separator)
            _origin = BaseControl.Origins.Custom
            ' Sets the same colors as the base field initializers, so the ShouldSerialize checks
            ' still treat them as defaults.
            BackColor = SystemColors.Control
            ForeColor = SystemColors.ControlText
        End Sub

        <System.ComponentModel.Category("Appearance (Separator)")>
        <System.ComponentModel.DefaultValue(GetType(Color), "ActiveCaption")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property CustomColor As Color
            Get
                Return _customColor
            End Get
            Set
                _customColor = Value
            End Set
        End Property
        <System.ComponentModel.Category("Appearance (Separator)")>
        <System.ComponentModel.DefaultValue(GetType(VellaZa.Suite.Controls.Separator.Styles), "System")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property Style As VellaZa.Suite.Controls.Separator.Styles
            Get
                Return _style
            End Get
            Set
                _style = Value
            End Set
        End Property

        ''' <summary>
        ''' The base part runs first. The CType then requires a separator control and throws
        ''' InvalidCastException for any other type, after the base values have already been copied.
        ''' </summary>
        Public Overrides Sub Apply(ByVal control As Object)
            MyBase.Apply(control)
            Dim ctrl As VellaZa.Suite.Controls.Separator = CType(control, VellaZa.Suite.Controls.Separator)

            ' Each value is assigned only when it differs from the control's current value.
            If _customColor <> ctrl.SeparatorCustomColor Then
                ctrl.SeparatorCustomColor = _customColor
            End If
            If _style <> ctrl.SeparatorStyle Then
                ctrl.SeparatorStyle = _style
            End If
        End Sub
    End Class
End Namespace
