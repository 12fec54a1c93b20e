' Holds theme settings for the custom list view: the constructor pairs Controls.ListView with its
' image resource and opaque window colors, two properties store the alternate line color and the
' grid line flag, and Apply copies them onto a live control after the base settings.
' CreateEditorInstance resizes the base editor to fill the given area.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.Custom

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.Custom.ListView")>
	Public Class ListView : Inherits BaseControl
		Public Sub New()

			MyBase.New(GetType(Controls.ListView), My.Resources._16_VSToolBox2017_ListView)

			_origin = Origins.Custom

			Me.SupportsTransparency = False
			Me.BackColor = SystemColors.Window
			Me.ForeColor = SystemColors.WindowText

		End Sub

		Private _alternateLineColor As Color = Color.Empty

		<Category("Appearance (ListView)"),
		 Browsable(True),
		 DefaultValue(GetType(Color), "Empty"),
		 XmlAttribute,
		 DisplayName("Alternate Line Color"),
		 Description("")>
		Public Property AlternateLineColor() As Color
			Get
				Return _alternateLineColor
			End Get
			Set(value As Color)
				_alternateLineColor = value
			End Set
		End Property

		Private _gridLines As Boolean

		<Category("Appearance (ListView)"),
		 Browsable(True),
		 DefaultValue(False),
		 DisplayName("Grid Lines"),
		 Description("")>
		Public Property GridLines As Boolean
			Get
				Return _gridLines
			End Get
			Set(value As Boolean)
				_gridLines = value
			End Set
		End Property

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As Controls.ListView = CType(control, Controls.ListView)

			' Each setting is written only when it differs from the control, but the empty default
			' still counts as a value, so it overwrites and clears a color already set on the
			' control.
			If _alternateLineColor <> transform.AlternateLineColor Then _
				transform.AlternateLineColor = _alternateLineColor

			' The cast goes through the WinForms base type, so this sets the standard GridLines
			' property and bypasses any member of that name declared on Controls.ListView.
			If _gridLines <> CType(transform, System.Windows.Forms.ListView).GridLines Then _
				CType(transform, System.Windows.Forms.ListView).GridLines = _gridLines

		End Sub

		Public Overrides Function CreateEditorInstance(editorSize As Size) As System.Windows.Forms.Control
			MyBase.CreateEditorInstance(editorSize)
			_editorControlInstance.Size = editorSize
			Return EditorControlInstance
		End Function

	End Class

End Namespace
