' Theme entry for the standard WinForms Button with a transparent back color. Apply adds nothing
' to the base except a cast that raises InvalidCastException when given another control type.
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.WinForms

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.WinForms.Button")>
	Public Class Button : Inherits BaseButtonControl
		Public Sub New()

			MyBase.New(GetType(System.Windows.Forms.Button), My.Resources._16_VSToolBox2017_Button)

			_origin = Origins.WinForms
			Me.BackColor = Color.Transparent
			Me.ForeColor = SystemColors.ControlText

		End Sub

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As System.Windows.Forms.Button = CType(control, System.Windows.Forms.Button)

		End Sub

	End Class

End Namespace
