' Stores the gradient, color and border settings for the custom gradient panel and pushes them
' onto a live Controls.SimpleGradientPanel. Each field initializer matches its DefaultValue
' attribute, so a new instance starts at the values the property grid treats as defaults. Apply
' runs the base settings first and then copies the five values across. CreateEditorInstance builds
' a short editor strip.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls.Custom

	<Serializable>
	<XmlType("AppFramework.Theming.BaseControls.Custom.SimpleGradientPanel")>
	Public Class SimpleGradientPanel : Inherits BaseControl
		Public Sub New()

			' Unlike the other theme classes shown, this one passes a third argument, Container,
			' to the base constructor.
			MyBase.New(GetType(Controls.SimpleGradientPanel), My.Resources._16_VSToolBox_SimpleGradientPanel, "Container")

			_origin = Origins.Custom

			Me.BackColor = SystemColors.Control
			Me.ForeColor = SystemColors.ControlText

		End Sub

		Private _gradientDirection As LinearGradientMode = LinearGradientMode.Vertical

		<Category("Appearance (SimpleGradientPanel)"),
		 Browsable(True),
		 DefaultValue(GetType(System.Drawing.Drawing2D.LinearGradientMode), "Vertical"),
		 XmlAttribute,
		 DisplayName("Gradient Direction"),
		 Description("")>
		Public Property GradientDirection() As LinearGradientMode
			Get
				Return _gradientDirection
			End Get
			Set(value As LinearGradientMode)
				_gradientDirection = value
			End Set
		End Property

		Private _startColor As Color = Color.LightGray

		<Category("Appearance (SimpleGradientPanel)"),
		 Browsable(True),
		 DefaultValue(GetType(Color), "LightGray"),
		 XmlAttribute,
		 DisplayName("Color, Start"),
		 Description("")>
		Public Property StartColor() As Color
			Get
				Return _startColor
			End Get
			Set(value As Color)
				_startColor = value
			End Set
		End Property

		Private _endColor As Color = SystemColors.Control

		<Category("Appearance (SimpleGradientPanel)"),
		 Browsable(True),
		 DefaultValue(GetType(Color), "Control"),
		 XmlAttribute,
		 DisplayName("Color, End"),
		 Description("")>
		Public Property EndColor() As Color
			Get
				Return _endColor
			End Get
			Set(value As Color)
				_endColor = value
			End Set
		End Property

		Private _borderColor As Color = SystemColors.ButtonShadow

		<Category("Appearance (SimpleGradientPanel)"),
		 Browsable(True),
		 DefaultValue(GetType(Color), "ButtonShadow"),
		 XmlAttribute,
		 DisplayName("Border Color"),
		 Description("")>
		Public Property BorderColor() As Color
			Get
				Return _borderColor
			End Get
			Set(value As Color)
				_borderColor = value
			End Set
		End Property

		Private _borderStyle As BorderStyle = BorderStyle.None

		<Category("Appearance (SimpleGradientPanel)"),
		 Browsable(True),
		 DefaultValue(GetType(BorderStyle), "None"),
		 XmlAttribute,
		 DisplayName("Border Style"),
		 Description("")>
		Public Property BorderStyle() As BorderStyle
			Get
				Return _borderStyle
			End Get
			Set(value As BorderStyle)
				_borderStyle = value
			End Set
		End Property

		Public Overrides Sub Apply(control As Object)

			MyBase.Apply(control)

			' CType throws InvalidCastException for any other control type, and MyBase.Apply has
			' already changed that control by this point.
			Dim transform As Controls.SimpleGradientPanel = CType(control, Controls.SimpleGradientPanel)

			' Each setting is assigned only when it differs from the control's current value, so
			' unchanged values cause no property writes.
			If _gradientDirection <> transform.GradientDirection Then _
				transform.GradientDirection = _gradientDirection

			If _startColor <> transform.StartColor Then _
				transform.StartColor = _startColor

			If _endColor <> transform.EndColor Then _
				transform.EndColor = _endColor

			If _borderColor <> transform.BorderColor Then _
				transform.BorderColor = _borderColor

			If _borderStyle <> transform.BorderStyle Then _
				transform.BorderStyle = _borderStyle

		End Sub

		Public Overrides Function CreateEditorInstance(editorSize As Size) As System.Windows.Forms.Control
			MyBase.CreateEditorInstance(editorSize)
			' The width is reduced by the editor's Left offset so its right edge lines up with the
			' given width, and the height is fixed. For example, a 300-wide area with Left 20
			' gives a 280 by 50 editor, whatever height was passed. This depends on the base call
			' having set _editorControlInstance.
			_editorControlInstance.Size = New Size(editorSize.Width - _editorControlInstance.Left, 50)
			Return EditorControlInstance
		End Function

	End Class

End Namespace
