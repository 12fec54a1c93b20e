' Theme entry for the WinForms Label that uses system control colors. Apply relies on the base
' settings, and its cast only raises InvalidCastException when given a control that is not a
' Label.
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.WinForms

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.WinForms.Label")>
	Public Class Label : Inherits BaseControl
		Public Sub New()

			MyBase.New(GetType(System.Windows.Forms.Label), My.Resources._16_VSToolBox2017_Label)

			_origin = Origins.WinForms
			Me.BackColor = SystemColors.Control
			Me.ForeColor = SystemColors.ControlText

		End Sub

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As System.Windows.Forms.Label = CType(control, System.Windows.Forms.Label)

		End Sub

	End Class

End Namespace
