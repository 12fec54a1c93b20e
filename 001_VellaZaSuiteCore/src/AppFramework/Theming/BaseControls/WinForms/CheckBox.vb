' Theme entry for the standard WinForms CheckBox with a transparent back color. Apply adds nothing
' to the base except a cast that raises InvalidCastException when given another control type.
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.WinForms

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.WinForms.CheckBox")>
	Public Class CheckBox : Inherits BaseButtonControl
		Public Sub New()

			MyBase.New(GetType(System.Windows.Forms.CheckBox), My.Resources._16_VSToolBox2017_CheckBox)

			_origin = Origins.WinForms
			Me.BackColor = Color.Transparent
			Me.ForeColor = SystemColors.ControlText

		End Sub

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As System.Windows.Forms.CheckBox = CType(control, System.Windows.Forms.CheckBox)

		End Sub

	End Class

End Namespace
