' Holds the theme settings for one kind of control: the control type it targets, a toolbox image,
' a category and appearance values such as colors and a background image. Property-grid attributes
' and ShouldSerialize methods decide what the designer shows and which values get written, so
' defaults are left out. CreateEditorInstance builds one preview control of the target type and
' caches it. Apply copies colors and background settings onto a live control, assigning only the
' values that differ. ControlPool builds, on first use, a shared list with one settings object per
' supported control type and hands it out read-only.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Namespace AppFramework.Theming.BaseControls


    <Serializable, XmlType("AppFramework.Theming.BaseControls.BaseControl")>
    Public Class BaseControl
        ''' <summary>
        ''' Type that CreateEditorInstance passes to Activator.CreateInstance, so it must have a
        ''' public parameterless constructor and derive from Control for the cast there to work.
        ''' </summary>
        Private _baseType As Type
        ''' <summary>
        ''' Protected Friend so that subclass constructors can supply the image while the public
        ''' BaseImage property stays read-only.
        ''' </summary>
        Protected friend _baseImage As Image
        Private _baseCategory As String = "Common"
        ''' <summary>
        ''' Cached preview control; once it is set, CreateEditorInstance returns it unchanged.
        ''' </summary>
        Protected friend _editorControlInstance As Control
        Private _name As String = ""
        ''' <summary>
        ''' Subclass constructors set this, for example Separator sets Custom; outside code can only
        ''' read it through Origin.
        ''' </summary>
        Protected friend _origin As Origins = Origins.None
        Private _group As String = "Global"
        Private _enabled As Boolean = True
        ''' <summary>
        ''' These two defaults are the values that ShouldSerializeBackColor and
        ''' ShouldSerializeForeColor compare against, so they must change together.
        ''' </summary>
        Private _backColor As Color = SystemColors.Control
        Private _ForeColor As Color = SystemColors.ControlText
        Private _backgroundImage As Image
        Private _backgroundImageLayout As ImageLayout
        Private _supportsTransparency As Boolean = True
        Private _font As String = ""
        ''' <summary>
        ''' Matches DefaultValue(8.0!) on FontSize, so the property grid treats 8 as unchanged.
        ''' </summary>
        Private _fontSize As Single = 8
        Private _fontStyle As FontStyle = FontStyle.Regular

        Public Sub New(type As Type, image As Image, category As String)
            _baseType = type
            _baseImage = image
            _baseCategory = category
        End Sub

        ''' <summary>
        ''' Leaves the category at its initializer value "Common".
        ''' </summary>
        Public Sub New(type As Type, image As Image)
            _baseType = type
            _baseImage = image
        End Sub

        Public Sub New(type As Type)
            _baseType = type
        End Sub

        ''' <summary>
        ''' Used by serializers and by ControlPool; BaseType stays Nothing until it is assigned.
        ''' </summary>
        Public Sub New()
            _origin = Origins.None
        End Sub


        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        Public Property BaseType As Type
            Get
                Return _baseType
            End Get
            Set
                _baseType = Value
            End Set
        End Property
        ''' <summary>
        ''' ShouldSerializeX methods follow the component-model naming pattern: the designer and
        ''' serializers call them to decide whether to persist X and whether to show it as changed.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <System.ComponentModel.Browsable(False)>
        Public Function ShouldSerializeBaseType() As Boolean
            Return Not _baseType Is Nothing
        End Function

        ''' <summary>
        ''' Read-only, so XmlSerializer does not write it; the image comes only from the
        ''' constructor.
        ''' </summary>
        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property BaseImage As Image
            Get
                Return _baseImage
            End Get
        End Property
        <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <System.ComponentModel.Browsable(False)>
        Public Function ShouldSerializeBaseImage() As Boolean
            Return Not _baseImage Is Nothing
        End Function

        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue("Common")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property BaseCategory As String
            Get
                Return _baseCategory
            End Get
        End Property

        ''' <summary>
        ''' Excluded from JSON, XML and data-contract serialization, so a loaded theme starts with
        ''' no preview control and CreateEditorInstance builds a new one.
        ''' </summary>
        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.DisplayName("Dummy Control")>
        <System.ComponentModel.Description("Emulate a fully populated control. These settings are not persisted with the theme.")>
        <System.ComponentModel.Browsable(True)>
        <Newtonsoft.Json.JsonIgnore>
        <System.Xml.Serialization.XmlIgnore>
        <System.Runtime.Serialization.IgnoreDataMember>
        Public ReadOnly Property EditorControlInstance As Control
            Get
                Return _editorControlInstance
            End Get
        End Property

        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.ParenthesizePropertyName(True)>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property Name As String
            Get
                Return _name
            End Get
            Set
                _name = Value
            End Set
        End Property
        ''' <summary>
        ''' Read-only, so its value comes only from constructors.
        ''' </summary>
        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue(GetType(Origins), "None")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        <XmlAttribute>
        Public ReadOnly Property Origin As Origins
            Get
                Return _origin
            End Get
        End Property
        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue("Global")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property Group As String
            Get
                Return _group
            End Get
            Set
                _group = Value
            End Set
        End Property
        <System.ComponentModel.Category("(Design)")>
        <System.ComponentModel.DefaultValue(True)>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set
                _enabled = Value
            End Set
        End Property
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DisplayName("Color, Background")>
        <System.ComponentModel.Description("")>
        <XmlAttribute>
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set
                _backColor = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
        Public Function ShouldSerializeBackColor() As Boolean
            ' Compares ARGB values rather than Color objects, because Color equality also checks
            ' the name. A Color built from the same ARGB as SystemColors.Control is then treated
            ' as the default and is not written.
            Return Not _backColor.ToArgb.Equals(SystemColors.Control.ToArgb)
        End Function
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DisplayName("Color, Foreground")>
        <System.ComponentModel.Description("")>
        <XmlAttribute>
        Public Property ForeColor As Color
            Get
                Return _ForeColor
            End Get
            Set
                _ForeColor = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
        Public Function ShouldSerializeForeColor() As Boolean
            Return Not _ForeColor.ToArgb.Equals(SystemColors.ControlText.ToArgb)
        End Function
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.DisplayName("Background Image")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property BackgroundImage() As Image
            Get
                Return _backgroundImage
            End Get
            Set(ByVal Value As Image)
                _backgroundImage = Value
            End Set
        End Property
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        <System.ComponentModel.Browsable(False)>
        Public Function ShouldSerializeBackgroundImage() As Boolean
            ' Written only when an image is set; Nothing is the implied default.
            Return Not _backgroundImage Is Nothing
        End Function
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.DefaultValue(GetType(ImageLayout), "None")>
        <System.ComponentModel.DisplayName("Background Image Layout")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        Public Property BackgroundImageLayout As ImageLayout
            Get
                ' The field has no initializer, so it starts as ImageLayout.None (0), which agrees
                ' with the DefaultValue attribute.
                Return _backgroundImageLayout
            End Get
            Set
                _backgroundImageLayout = Value
            End Set
        End Property
        <System.ComponentModel.Category("")>
        <System.ComponentModel.DefaultValue(True)>
        <System.ComponentModel.DisplayName("Supports Transparency")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(False)>
        <XmlAttribute>
        Public Property SupportsTransparency As Boolean
            Get
                Return _supportsTransparency
            End Get
            Set
                _supportsTransparency = Value
            End Set
        End Property
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.DefaultValue("")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property Font() As String
            Get
                ' A font family name kept as a string, separate from FontSize and FontStyle, not a
                ' Font object.
                Return _font
            End Get
            Set(ByVal Value As String)
                _font = Value
            End Set
        End Property
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.DefaultValue(8.0!)>
        <System.ComponentModel.DisplayName("Font Size")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property FontSize() As Single
            Get
                Return _fontSize
            End Get
            Set(ByVal Value As Single)
                _fontSize = Value
            End Set
        End Property
        <System.ComponentModel.Category("Appearance (Base)")>
        <System.ComponentModel.DefaultValue(GetType(FontStyle), "Regular")>
        <System.ComponentModel.DisplayName("Font Style")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.Browsable(True)>
        <XmlAttribute>
        Public Property FontStyle() As FontStyle
            Get
                Return _fontStyle
            End Get
            Set(ByVal Value As FontStyle)
                _fontStyle = Value
            End Set
        End Property

        ''' <summary>
        ''' Creates the preview control on the first call and returns the cached one afterwards, so
        ''' later calls ignore a new editorSize. The width is half the editor width using integer
        ''' division, for example 601 gives 300, and the height is the new control's own default
        ''' height.
        ''' </summary>
        Public Overridable Function CreateEditorInstance(ByVal editorSize As Size) As Control
            If _editorControlInstance IsNot Nothing Then Return _editorControlInstance
            _editorControlInstance = CType(Activator.CreateInstance(BaseType), Control)
            ' Captions the preview with the type's short name, for example "Button Preview".
            _editorControlInstance.Text = BaseType.Name + " Preview"
            _editorControlInstance.Size = New Size(editorSize.Width \ 2, _editorControlInstance.Size.Height)
            Return _editorControlInstance
        End Function

        ''' <summary>
        ''' Objects that are not a Control are ignored without error. Each value is compared before
        ''' it is assigned, so properties that already match are not set again.
        ''' </summary>
        Public Overridable Sub Apply(ByVal control As Object)

            If TypeOf control Is Control Then

                Dim ctrl = CType(control, Control)

                ' ARGB comparison, as in ShouldSerializeBackColor, so a named color and an unnamed
                ' color with the same ARGB count as equal and no assignment happens.
                If Not ctrl.BackColor.ToArgb.Equals(BackColor.ToArgb) Then
                    ctrl.BackColor = BackColor
                End If

                If Not ctrl.ForeColor.ToArgb.Equals(ForeColor.ToArgb) Then
                    ctrl.ForeColor = ForeColor
                End If

                ' Reference comparison: an identical-looking but separate Image instance is still
                ' assigned.
                If Not ctrl.BackgroundImage Is BackgroundImage Then
                    ctrl.BackgroundImage = BackgroundImage
                End If
                If Not ctrl.BackgroundImageLayout = BackgroundImageLayout Then
                    ctrl.BackgroundImageLayout = BackgroundImageLayout
                End If
            End If
        End Sub

        ''' <summary>
        ''' Marks where a control type comes from; each subclass sets it in its constructor.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum Origins
            None = 0
            WinForms = 1
            Custom = 2
        End Enum
    End Class
    ''' <summary>
    ''' Shared registry of the control types that themes can style, with one settings object per
    ''' type.
    ''' </summary>
    Public Class ControlPool

        Private Shared _list As List(Of BaseControl)

        Public Shared ReadOnly Property List As System.Collections.ObjectModel.ReadOnlyCollection(Of BaseControl)
            Get
                ' The list is built on the first read and reused on every later read.
                If (_list Is Nothing) Then
                    CreatePool()
                End If
                ' The read-only wrapper stops callers from adding or removing entries, but the
                ' BaseControl objects it holds are the shared instances and can still be changed.
                Return _list.AsReadOnly()
            End Get
        End Property

        Private Shared Sub CreatePool()
            ' Order here is the order callers see. The first entry is a plain BaseControl built
            ' with the parameterless constructor, so its BaseType is Nothing.
            _list = New List(Of BaseControl) From {
            (New BaseControl) _
            , (New WinForms.Form) _
            , (New WinForms.Button) _
            , (New WinForms.CheckBox) _
            , (New WinForms.Label) _
            , (New WinForms.LinkLabel) _
            , (New WinForms.RadioButton) _
            , (New WinForms.RichTextBox) _
            , (New Custom.GradientPanel) _
            , (New Custom.ListView) _
            , (New Custom.PictureBoxEx) _
            , (New Custom.Separator) _
            , (New Custom.SimpleGradientPanel)
        }
        End Sub
    End Class

End Namespace
