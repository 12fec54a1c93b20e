Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Xml.Serialization
Imports VellaZa.Suite.Controls.GradientPanel

Namespace AppFramework.Theming.BaseControls.Custom

    ''' <summary>
    ''' Theme settings for the custom GradientPanel. The XmlType name identifies this class in
    ''' serialized theme data, so changing it stops existing theme files from mapping back to it.
    ''' </summary>
    <Serializable>
    <XmlType("AppFramework.Theming.BaseControls.Custom.GradientPanel")>
    <Designer(GetType(Controls.GradientPanel.GradientPanelDesigner))>
    Public Class GradientPanel : Inherits BaseControl
        ''' <summary>
        ''' _origin is set after the base constructor has run, so it replaces whatever the base
        ''' assigned.
        ''' </summary>
        Public Sub New()

            ' Passes the base the Controls.GradientPanel type. That is also the type Apply casts
            ' its argument to, so the two must stay the same class. The icon resource and the
            ' "Container" string go to the base unchanged.
            MyBase.New(GetType(Controls.GradientPanel), My.Resources._16_VSToolBox_GradientPanel, "Container")

            _origin = Origins.Custom

        End Sub


        ''' <summary>
        ''' XmlSerializer does not write a member whose value equals its DefaultValue, and on reload
        ''' that member keeps its field initialiser. Each initialiser in this class must therefore
        ''' equal its DefaultValue attribute, or a saved default comes back as a different value.
        ''' </summary>
        Private _displayGradient As Boolean = True

        ''' <summary>
        ''' Category puts this setting, like every other one in this class, under the single
        ''' "Appearance (GradientPanel)" heading in the property grid. XmlAttribute writes the value
        ''' as an attribute named after the property. DefaultValue(True) leaves that attribute out
        ''' when the value is True, and it is also the value the grid resets to.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(True),
         XmlAttribute,
         Description("")>
        Public Property DisplayGradient() As Boolean
            Get
                Return _displayGradient
            End Get
            Set(value As Boolean)
                ' Setters only store the value. Nothing reaches a live control until Apply copies
                ' it across, so changing a setting after Apply has run leaves that control as it
                ' was.
                _displayGradient = value
            End Set
        End Property


        Private _gradientAngle As Integer = 0

        ''' <summary>
        ''' The Integer literal 0 matches the Integer property type, so an angle of 0 compares equal
        ''' to the default and is left out of the saved XML.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(0),
         XmlAttribute,
         Description("")>
        Public Property GradientAngle() As Integer
            Get
                Return _gradientAngle
            End Get
            Set(value As Integer)
                ' Any Integer, negative or above 360 included, is stored as given. This class does
                ' no wrapping or clamping of the angle, and Apply passes it on unchanged.
                _gradientAngle = value
            End Set
        End Property


        Private _gradientDirection As LinearGradientMode = LinearGradientMode.Vertical

        ''' <summary>
        ''' In the type-and-string form, the default is built by converting "Vertical" to
        ''' LinearGradientMode. That gives the same member as the field initialiser, so a Vertical
        ''' setting is not written out.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(System.Drawing.Drawing2D.LinearGradientMode), "Vertical"),
         XmlAttribute,
         Description("")>
        Public Property GradientDirection() As LinearGradientMode
            Get
                Return _gradientDirection
            End Get
            Set(value As LinearGradientMode)
                _gradientDirection = value
            End Set
        End Property


        Private _startColor As Color = Color.White

        ''' <summary>
        ''' DisplayName changes only the label shown in the property grid. The XML attribute still
        ''' takes the property name StartColor, so renaming the property, not the label, is what
        ''' would break existing theme data.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "White"),
         DisplayName("Color, Start Gradient"),
         XmlAttribute,
         Description("")>
        Public Property StartColor() As Color
            Get
                Return _startColor
            End Get
            Set(value As Color)
                _startColor = value
            End Set
        End Property


        ''' <summary>
        ''' SystemColors values follow the Windows colour scheme at run time; the "ScrollBar"
        ''' default string converts back to this same system colour.
        ''' </summary>
        Private _middleColor As Color = SystemColors.ScrollBar

        ''' <summary>
        ''' Because the default is a system colour rather than a fixed shade, a theme that leaves
        ''' this setting untouched omits it from the XML. On reload it takes the initialiser again,
        ''' which follows the colour scheme of the machine it is loaded on.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "ScrollBar"),
         DisplayName("Color, Middle Gradient"),
         XmlAttribute,
         Description("")>
        Public Property MiddleColor() As Color
            Get
                Return _middleColor
            End Get
            Set(value As Color)
                _middleColor = value
            End Set
        End Property


        ''' <summary>
        ''' The "230,230,230" default string converts to the same opaque RGB colour as this
        ''' initialiser, so the two stay equal.
        ''' </summary>
        Private _endColor As Color = Color.FromArgb(230, 230, 230)

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "230,230,230"),
         DisplayName("Color, End Gradient"),
         XmlAttribute,
         Description("")>
        Public Property EndColor() As Color
            Get
                Return _endColor
            End Get
            Set(value As Color)
                _endColor = value
            End Set
        End Property


        ''' <summary>
        ''' No range check is done here; any Integer is stored and later written to the control
        ''' unchanged.
        ''' </summary>
        Private _highlightAlpha As Integer = 200

        ''' <summary>
        ''' 200 is both the initialiser and the DefaultValue, so an alpha left at 200 is omitted
        ''' from the XML and comes back from the initialiser on reload.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(200),
         XmlAttribute,
         Description("")>
        Public Property HighlightAlpha() As Integer
            Get
                Return _highlightAlpha
            End Get
            Set(value As Integer)
                _highlightAlpha = value
            End Set
        End Property


        Private _highlightBottom As Integer = 4

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(4),
         XmlAttribute,
         Description("")>
        Public Property HighlightBottom() As Integer
            Get
                Return _highlightBottom
            End Get
            Set(value As Integer)
                ' HighlightBottom is stored unchecked, like HighlightAlpha, so a negative or very
                ' large value goes to the control exactly as given.
                _highlightBottom = value
            End Set
        End Property


        ''' <summary>
        ''' Color.White here and the "White" string default both give the known colour White, so
        ''' they compare equal and an unchanged highlight colour is not saved.
        ''' </summary>
        Private _highlightColor As Color = Color.White

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "White"),
         XmlAttribute,
         Description("")>
        Public Property HighlightColor() As Color
            Get
                Return _highlightColor
            End Get
            Set(value As Color)
                _highlightColor = value
            End Set
        End Property


        Private _borderColor As Color = Color.Black

        ''' <summary>
        ''' The "Black" string converts to the known colour Black, the same value as the field
        ''' initialiser, so the default test succeeds for an untouched border colour.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "Black"),
         XmlAttribute,
         Description("")>
        Public Property BorderColor() As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
            End Set
        End Property


        Private _borderHighlight As Color = SystemColors.ControlDark

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "ControlDark"),
         XmlAttribute,
         Description("")>
        Public Property BorderHighlight() As Color
            Get
                Return _borderHighlight
            End Get
            Set(value As Color)
                _borderHighlight = value
            End Set
        End Property


        Private _borderLowlight As Color = SystemColors.ControlLightLight

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "ControlLightLight"),
         XmlAttribute,
         Description("")>
        Public Property BorderLowlight() As Color
            Get
                Return _borderLowlight
            End Get
            Set(value As Color)
                _borderLowlight = value
            End Set
        End Property


        ''' <summary>
        ''' The field starts at the enum's zero value, while its DefaultValue is given by name as
        ''' "None". The two match only while None is that zero member. The same holds for
        ''' _borderStyle with "None" and for _panelStyle with "Normal".
        ''' </summary>
        Private _borders As Controls.GradientPanel.BordersFlag = 0

        ''' <summary>
        ''' The Editor attribute makes the property grid open GradientPanelBordersEditor for this
        ''' value instead of the enum's usual drop-down.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Controls.GradientPanel.BordersFlag), "None"),
         XmlAttribute,
         Description(""),
         Editor(GetType(GradientPanelBordersEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property Borders() As Controls.GradientPanel.BordersFlag
            Get
                Return _borders
            End Get
            Set(value As Controls.GradientPanel.BordersFlag)
                _borders = value
            End Set
        End Property


        ''' <summary>
        ''' Etched is both the initialiser and the DefaultValue, so a theme that keeps the etched
        ''' style stores nothing for it.
        ''' </summary>
        Private _bordersStyle As System.Windows.Forms.Border3DStyle = System.Windows.Forms.Border3DStyle.Etched

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Border3DStyle), "Etched"),
         XmlAttribute,
         Description("")>
        Public Property BordersStyle() As Border3DStyle
            Get
                Return _bordersStyle
            End Get
            Set(value As Border3DStyle)
                _bordersStyle = value
            End Set
        End Property


        Private _borderStyle As BorderFlags = 0

        ''' <summary>
        ''' This is a different setting from BordersStyle above. This one holds a BorderFlags value
        ''' and is copied to the control's BorderStyle, while BordersStyle holds a Border3DStyle and
        ''' goes to the control's BordersStyle.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(BorderFlags), "None"),
         XmlAttribute,
         Description("")>
        Public Property BorderStyle() As BorderFlags
            Get
                Return _borderStyle
            End Get
            Set(value As BorderFlags)
                _borderStyle = value
            End Set
        End Property


        ''' <summary>
        ''' There is no initialiser, so the value starts at 0, which matches DefaultValue(0).
        ''' </summary>
        Private _overlayAlpha As Integer

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(0),
         XmlAttribute,
         Description("")>
        Public Property OverlayAlpha() As Integer
            Get
                Return _overlayAlpha
            End Get
            Set(value As Integer)
                _overlayAlpha = value
            End Set
        End Property


        Private _overlayColor As Color = Color.White

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "White"),
         XmlAttribute,
         Description("")>
        Public Property OverlayColor() As Color
            Get
                Return _overlayColor
            End Get
            Set(value As Color)
                _overlayColor = value
            End Set
        End Property


        Private _panelStyle As Controls.GradientPanel.GradientStyle = 0

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Controls.GradientPanel.GradientStyle), "Normal"),
         XmlAttribute,
         Description("")>
        Public Property PanelStyle() As Controls.GradientPanel.GradientStyle
            Get
                Return _panelStyle
            End Get
            Set(value As Controls.GradientPanel.GradientStyle)
                _panelStyle = value
            End Set
        End Property


        Private _text3D As Boolean

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(False),
         XmlAttribute,
         Description("")>
        Public Property Text3D() As Boolean
            Get
                Return _text3D
            End Get
            Set(value As Boolean)
                _text3D = value
            End Set
        End Property


        Private _textColor As Color = Color.Black

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "Black"),
         XmlAttribute,
         Description("")>
        Public Property TextColor() As Color
            Get
                Return _textColor
            End Get
            Set(value As Color)
                _textColor = value
            End Set
        End Property


        Private _textRenderingHint As TextRenderingHint = TextRenderingHint.SystemDefault

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(TextRenderingHint), "SystemDefault"),
         XmlAttribute,
         Description("")>
        Public Property TextRenderingHint() As TextRenderingHint
            Get
                Return _textRenderingHint
            End Get
            Set(value As TextRenderingHint)
                _textRenderingHint = value
            End Set
        End Property


        Private _textShadowColor As Color = Color.Black

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "Black"),
         XmlAttribute,
         Description("")>
        Public Property TextShadowColor() As Color
            Get
                Return _textShadowColor
            End Get
            Set(value As Color)
                _textShadowColor = value
            End Set
        End Property


        Private _titleBodyOffset As Point = Point.Empty

        ''' <summary>
        ''' The "0,0" string converts to a Point whose X and Y are both 0, which equals Point.Empty,
        ''' so an offset that was never moved is not written out.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Point), "0,0"),
         XmlAttribute,
         Description("")>
        Public Property TitleBodyOffset() As Point
            Get
                Return _titleBodyOffset
            End Get
            Set(value As Point)
                _titleBodyOffset = value
            End Set
        End Property


        Private _titleColor As Color = SystemColors.ControlText

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(Color), "ControlText"),
         XmlAttribute,
         Description("")>
        Public Property TitleColor() As Color
            Get
                Return _titleColor
            End Get
            Set(value As Color)
                _titleColor = value
            End Set
        End Property


        ''' <summary>
        ''' Only a family name is kept here, not a Font object. Apply combines it with TitleFontSize
        ''' and TitleFontStyle to build the Font it assigns.
        ''' </summary>
        Private _titleFont As String = ""

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(""),
         XmlAttribute,
         Description("")>
        Public Property TitleFont() As String
            Get
                Return _titleFont
            End Get
            Set(value As String)
                _titleFont = value
            End Set
        End Property


        ''' <summary>
        ''' The DefaultValue literal is a Single (12.0F) to match the property type; an Integer 12
        ''' would never compare equal to a Single value.
        ''' </summary>
        Private _titleFontSize As Single = 12

        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(12.0F),
         XmlAttribute,
         Description("")>
        Public Property TitleFontSize() As Single
            Get
                Return _titleFontSize
            End Get
            Set(value As Single)
                _titleFontSize = value
            End Set
        End Property


        Private _titleFontStyle As FontStyle = FontStyle.Bold

        ''' <summary>
        ''' FontStyle values can be combined, so a setting such as Bold together with Italic is
        ''' stored as one value and passed as a whole to the Font that Apply builds.
        ''' </summary>
        <Category("Appearance (GradientPanel)"),
         Browsable(True),
         DefaultValue(GetType(FontStyle), "Bold"),
         XmlAttribute,
         Description("")>
        Public Property TitleFontStyle() As FontStyle
            Get
                Return _titleFontStyle
            End Get
            Set(value As FontStyle)
                _titleFontStyle = value
            End Set
        End Property

        ''' <summary>
        ''' The base settings are applied first. After that, each GradientPanel value is written
        ''' only where it differs from the control, so values already in place cause no property
        ''' change. The cast throws InvalidCastException for any other control type, but only after
        ''' the base Apply has already changed that control.
        ''' </summary>
        Public Overrides Sub Apply(control As Object)

            ' Because the base runs first, for any property that both the base and this method
            ' set, the value from this class is the one left on the control.
            MyBase.Apply(control)

            ' CType on a reference type is a cast, not a conversion. A Controls.GradientPanel or a
            ' subclass of it passes through. A Nothing argument, if the base lets it through,
            ' comes out as Nothing, and the first member access below then throws
            ' NullReferenceException.
            Dim transform As Controls.GradientPanel = CType(control, Controls.GradientPanel)

            ' Each block reads the control's current value and writes only when it differs. For
            ' example, with _gradientAngle at 45 and the control at 45 nothing is assigned, while
            ' with the control at 90 the setter runs with 45.
            If _displayGradient <> transform.DisplayGradient Then _
                transform.DisplayGradient = _displayGradient

            If _gradientAngle <> transform.GradientAngle Then _
                transform.GradientAngle = _gradientAngle

            If _gradientDirection <> transform.GradientDirection Then _
                transform.GradientDirection = _gradientDirection

            ' Color equality compares the name and known-colour state as well as ARGB. Color.White
            ' and Color.FromArgb(255, 255, 255) are unequal, so a matching shade can still be
            ' rewritten.
            If _startColor <> transform.StartColor Then _
                transform.StartColor = _startColor

            If _middleColor <> transform.MiddleColor Then _
                transform.MiddleColor = _middleColor

            If _endColor <> transform.EndColor Then _
                transform.EndColor = _endColor

            If _highlightAlpha <> transform.HighlightAlpha Then _
                transform.HighlightAlpha = _highlightAlpha

            If _highlightBottom <> transform.HighlightBottom Then _
                transform.HighlightBottom = _highlightBottom

            If _highlightColor <> transform.HighlightColor Then _
                transform.HighlightColor = _highlightColor

            If _borderColor <> transform.BorderColor Then _
                transform.BorderColor = _borderColor

            If _borderHighlight <> transform.BorderHighlight Then _
                transform.BorderHighlight = _borderHighlight

            If _borderLowlight <> transform.BorderLowlight Then _
                transform.BorderLowlight = _borderLowlight

            ' Enum values compare by their underlying number, so any change to the chosen border
            ' value, however small, triggers the assignment.
            If _borders <> transform.Borders Then _
                transform.Borders = _borders

            If _bordersStyle <> transform.BordersStyle Then _
                transform.BordersStyle = _bordersStyle

            If _borderStyle <> transform.BorderStyle Then _
                transform.BorderStyle = _borderStyle

            If _overlayAlpha <> transform.OverlayAlpha Then _
                transform.OverlayAlpha = _overlayAlpha

            ' The control names this property OverlayColour, while the setting keeps the name
            ' OverlayColor.
            If _overlayColor <> transform.OverlayColour Then _
                transform.OverlayColour = _overlayColor

            If _panelStyle <> transform.PanelStyle Then _
                transform.PanelStyle = _panelStyle

            If _text3D <> transform.Text3D Then _
                transform.Text3D = _text3D

            If _textColor <> transform.TextColor Then _
                transform.TextColor = _textColor

            If _textRenderingHint <> transform.TextRenderingHint Then _
                transform.TextRenderingHint = _textRenderingHint

            If _textShadowColor <> transform.TextShadowColor Then _
                transform.TextShadowColor = _textShadowColor

            If _titleColor <> transform.TitleColor Then _
                transform.TitleColor = _titleColor

            If _titleBodyOffset <> transform.TitleBodyOffset Then _
                transform.TitleBodyOffset = _titleBodyOffset

            ' An empty TitleFont keeps the panel's font family; the size and style always apply.
            Dim titleFontName As String = If(_titleFont <> "", _titleFont, transform.TitleFont.Name)
            ' The font is rebuilt when any one of name, size or style differs. Example: TitleFont
            ' empty, size 12, style Bold, and the panel showing a 9pt Regular title. The name
            ' matches but 9 differs from 12, so a new 12pt Bold font of the panel's own family is
            ' assigned. A panel already at 12pt Bold in that family is left alone. The new Font is
            ' created in points, while Size is read in the current font's own unit.
            If titleFontName <> transform.TitleFont.Name OrElse _titleFontSize <> transform.TitleFont.Size OrElse _titleFontStyle <> transform.TitleFont.Style Then _
                transform.TitleFont = New Font(titleFontName, _titleFontSize, _titleFontStyle)

        End Sub

        ''' <summary>
        ''' The preview built on the first call is returned on every later call, and editorSize is
        ''' ignored then. On the first call the base creates the instance and this code stretches it
        ''' to the editor's right edge: an editorSize.Width of 400 with a Left of 12 gives a Width
        ''' of 388. The height stays as the base set it.
        ''' </summary>
        Public Overrides Function CreateEditorInstance(editorSize As Size) As System.Windows.Forms.Control

            ' Only the field is tested. Nothing in this class clears it, so once a preview exists
            ' every later call takes this branch.
            If _editorControlInstance IsNot Nothing Then
                Return _editorControlInstance
            Else
                ' The base's return value is discarded. The next line relies on the base call
                ' having stored the new control in _editorControlInstance, because it dereferences
                ' that field directly.
                MyBase.CreateEditorInstance(editorSize)
                ' Left is read after the base has placed the control, so the stretch keeps the
                ' base's left margin and only the width changes.
                _editorControlInstance.Width = editorSize.Width - _editorControlInstance.Left
                ' The new control is returned through the EditorControlInstance property, while
                ' the cached path above returns the field itself.
                Return EditorControlInstance
            End If

        End Function

    End Class

End Namespace
