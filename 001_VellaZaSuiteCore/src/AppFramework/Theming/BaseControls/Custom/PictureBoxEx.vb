' Holds theme settings for the custom PictureBoxEx control and adds no properties of its own.
' Apply runs the base settings and then only checks the target's type, and CreateEditorInstance
' resizes the base editor to the given area.
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.Custom

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.Custom.PictureBoxEx")>
	Public Class PictureBoxEx : Inherits BaseControl
		Public Sub New()

			MyBase.New(GetType(Controls.PictureBoxEx), My.Resources._16_VSToolBox2017_PictureBox)

			_origin = Origins.Custom

			Me.BackColor = SystemColors.Control
			Me.ForeColor = SystemColors.ControlText

		End Sub

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As Controls.PictureBoxEx = CType(control, Controls.PictureBoxEx)

		End Sub

		Public Overrides Function CreateEditorInstance(editorSize As Size) As System.Windows.Forms.Control
			MyBase.CreateEditorInstance(editorSize)
			_editorControlInstance.Size = editorSize
			Return EditorControlInstance
		End Function

	End Class

End Namespace
