' Theme settings for a WinForms Form. Opacity and TransparencyKey are stored here, and Apply
' copies them onto a live form after the base settings run.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.WinForms

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.WinForms.Form")>
	Public Class Form : Inherits BaseControl
		Public Sub New()

			MyBase.New(GetType(System.Windows.Forms.Form), My.Resources._16_VSToolBox_Form)

			_origin = Origins.WinForms
			Me.SupportsTransparency = False

		End Sub

		Private _opacity As Double = 1.0

		<Category("Appearance (Form)"),
		 Browsable(True),
		 DefaultValue(1.0),
		 XmlAttribute,
		 Description("")>
		Public Property Opacity() As Double
			Get
				Return _opacity
			End Get
			Set(value As Double)
				_opacity = value
			End Set
		End Property

		Private _transparencyKey As Color = Color.Empty

		''' <summary>
		''' The empty string given to DefaultValue converts to Color.Empty, which matches the
		''' field's initial value.
		''' </summary>
		<Category("Appearance (Form)"),
		 Browsable(True),
		 DefaultValue(GetType(Color), ""),
		 XmlAttribute,
		 Description("")>
		Public Property TransparencyKey() As Color
			Get
				Return _transparencyKey
			End Get
			Set(value As Color)
				_transparencyKey = value
			End Set
		End Property

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			Dim transform As System.Windows.Forms.Form = CType(control, System.Windows.Forms.Form)

			If _opacity <> transform.Opacity Then _
				transform.Opacity = _opacity

			' An empty key counts as unset and is skipped, so this theme never clears a
			' TransparencyKey already on the form. Opacity, by contrast, is always brought in line
			' with the stored value.
			If Not _transparencyKey.IsEmpty Then _
				transform.TransparencyKey = _transparencyKey

		End Sub

	End Class

End Namespace
