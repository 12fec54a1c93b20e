' BaseButtonControl holds button-specific theme values (image, image alignment, flat style, and
' the flat-appearance border and back colours) on top of BaseControl. Apply pushes them onto any
' ButtonBase control after the base class has applied its own values. Each value is written to the
' control only when it differs from what the control already has. The ShouldSerialize functions
' return True only when a value differs from its declared default, so the designer and property
' grid leave unchanged values out.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml.Serialization

Namespace AppFramework.Theming.BaseControls
    <Serializable>
    <XmlType("AppFramework.Theming.BaseControls.BaseButtonControl")>
    Public Class BaseButtonControl
        Inherits BaseControl

        Private _image As Image
        Private _imageAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Private _flatStyle As FlatStyle = FlatStyle.Standard


        ''' <summary>
        ''' Color.Empty means no colour has been chosen. The ShouldSerialize functions and Apply
        ''' compare colours by their ARGB value, so any colour whose ARGB is 0, such as
        ''' Color.FromArgb(0, 0, 0, 0), is also treated as unchosen.
        ''' </summary>
        Private _FlatAppearanceBorderColor As Color = Color.Empty
        ''' <summary>
        ''' Defaults to 1 to match its DefaultValue attribute. With no ShouldSerialize function for
        ''' this property, that attribute alone decides whether the value counts as changed.
        ''' </summary>
        Private _flatAppearanceBorderSize As Integer = 1
        Private _FlatAppearanceCheckedBackColor As Color = Color.Empty
        Private _FlatAppearanceMouseDownBackColor As Color = Color.Empty
        Private _FlatAppearanceMouseOverBackColor As Color = Color.Empty

        ''' <summary>
        ''' The image given here goes to BaseControl only; the Image property of this class stays
        ''' Nothing until it is set.
        ''' </summary>
        Public Sub New(ByVal type As Type, ByVal image As Image)
            MyBase.New(type, image)
        End Sub
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        <Category("Appearance (BaseButton)")>
        <Description("")>
        <Browsable(True), XmlAttribute>
        Public Property Image() As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Function ShouldSerializeImage() As Boolean

            ' Any assigned image counts as non-default, because there is no DefaultValue to
            ' compare it with.
            Return (_image IsNot Nothing)
        End Function


        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(ContentAlignment), "MiddleCenter")>
        <DisplayName("Image Align")>
        <Description("")>
        <Browsable(True), XmlAttribute>
        Public Property ImageAlign() As ContentAlignment
            Get
                Return _imageAlign
            End Get
            Set(ByVal value As ContentAlignment)
                _imageAlign = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Function ShouldSerializeImageAlign() As Boolean

            ' Mirrors the DefaultValue of MiddleCenter. For example, TopLeft is serialized and
            ' MiddleCenter is not.
            Return (_imageAlign <> ContentAlignment.MiddleCenter)
        End Function


        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(FlatStyle), "Standard")>
        <Description("")>
        <Browsable(True), XmlAttribute>
        Public Property FlatStyle() As FlatStyle
            Get
                Return _flatStyle
            End Get
            Set(ByVal value As FlatStyle)
                _flatStyle = value
            End Set
        End Property

        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(Color), "Empty")>
        <Browsable(True)>
        <DisplayName("FlatStyle, Border Color")>
        <Description("")>
        <XmlAttribute>
        Public Property FlatAppearanceBorderColor() As Color
            Get
                Return _FlatAppearanceBorderColor
            End Get
            Set(ByVal value As Color)
                _FlatAppearanceBorderColor = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeFlatAppearanceBorderColor() As Boolean

            ' Comparing ARGB rather than using Color.Equals ignores whether a colour is named. An
            ' unnamed colour with ARGB 0 therefore counts as the default, while Color.Black (ARGB
            ' -16777216) is serialized.
            Return (_FlatAppearanceBorderColor.ToArgb() <> Color.Empty.ToArgb())
        End Function

        <Category("Appearance (BaseButton)")>
        <DefaultValue(1)>
        <DisplayName("FlatStyle, Border Size")>
        <Description("")>
        <Browsable(True), XmlAttribute>
        Public Property FlatAppearanceBorderSize() As Integer
            Get
                Return _flatAppearanceBorderSize
            End Get
            Set(ByVal value As Integer)
                _flatAppearanceBorderSize = value
                ' A negative size is reset to the default of 1, not clamped to 0. Setting -3
                ' stores 1, while 0 is kept as given. The stored size is therefore never negative.
                If _flatAppearanceBorderSize < 0 Then
                    _flatAppearanceBorderSize = 1
                End If
            End Set
        End Property

        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(Color), "Empty")>
        <DisplayName("FlatStyle, Checked Back Color")>
        <Browsable(True)>
        <Description("")>
        <XmlAttribute>
        Public Property FlatAppearanceCheckedBackColor() As Color
            Get
                Return _FlatAppearanceCheckedBackColor
            End Get
            Set(ByVal value As Color)
                _FlatAppearanceCheckedBackColor = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeFlatAppearanceCheckedBackColor() As Boolean

            Return (_FlatAppearanceCheckedBackColor.ToArgb() <> Color.Empty.ToArgb())
        End Function

        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(Color), "Empty")>
        <Browsable(True)>
        <DisplayName("FlatStyle, Mouse Down Back Color")>
        <Description("")>
        <XmlAttribute>
        Public Property FlatAppearanceMouseDownBackColor() As Color
            Get
                Return _FlatAppearanceMouseDownBackColor
            End Get
            Set(ByVal value As Color)
                _FlatAppearanceMouseDownBackColor = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeFlatAppearanceMouseDownBackColor() As Boolean

            Return (_FlatAppearanceMouseDownBackColor.ToArgb() <> Color.Empty.ToArgb())
        End Function

        <Category("Appearance (BaseButton)")>
        <DefaultValue(GetType(Color), "Empty")>
        <Browsable(True)>
        <DisplayName("FlatStyle, Mouse Over Back Color")>
        <Description("")>
        <XmlAttribute>
        Public Property FlatAppearanceMouseOverBackColor() As Color
            Get
                Return _FlatAppearanceMouseOverBackColor
            End Get
            Set(ByVal value As Color)
                _FlatAppearanceMouseOverBackColor = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeFlatAppearanceMouseOverBackColor() As Boolean

            Return (_FlatAppearanceMouseOverBackColor.ToArgb() <> Color.Empty.ToArgb())
        End Function

        Public Overrides Sub Apply(ByVal control As Object)

            ' The base values are applied first, so the button-specific values below are set last.
            MyBase.Apply(control)

            ' Controls that are not ButtonBase receive only the base theming.
            If TypeOf control Is ButtonBase Then
                Dim b As ButtonBase = CType(control, ButtonBase)

                ' Images are compared by reference, so a different Image object with identical
                ' pixels is still assigned.
                If (_image IsNot b.Image) Then
                    b.Image = _image
                End If
                If (_imageAlign <> b.ImageAlign) Then
                    b.ImageAlign = _imageAlign
                End If

                If _flatStyle <> b.FlatStyle Then
                    b.FlatStyle = _flatStyle
                End If

                ' Because Empty colours are also written, a theme with no chosen colour clears one
                ' set on the control. For example, a stored Empty (ARGB 0) against a control's Red
                ' (ARGB -65536) differs, so the border colour is reset to Empty.
                If _FlatAppearanceBorderColor.ToArgb() <> b.FlatAppearance.BorderColor.ToArgb() Then
                    b.FlatAppearance.BorderColor = _FlatAppearanceBorderColor
                End If
                ' The setter guarantees this value is 0 or more, since negative input was replaced
                ' by 1.
                If _flatAppearanceBorderSize <> b.FlatAppearance.BorderSize Then
                    b.FlatAppearance.BorderSize = _flatAppearanceBorderSize
                End If
                ' Same ARGB rule as the border colour: an unchosen checked colour replaces
                ' whatever checked colour the control has.
                If _FlatAppearanceCheckedBackColor.ToArgb() <> b.FlatAppearance.CheckedBackColor.ToArgb() Then
                    b.FlatAppearance.CheckedBackColor = _FlatAppearanceCheckedBackColor
                End If
                ' Same ARGB rule: the mouse-down colour is written only when its ARGB value
                ' differs from the control's.
                If _FlatAppearanceMouseDownBackColor.ToArgb() <> b.FlatAppearance.MouseDownBackColor.ToArgb() Then
                    b.FlatAppearance.MouseDownBackColor = _FlatAppearanceMouseDownBackColor
                End If
                ' Same ARGB rule for the mouse-over colour, which is the last value applied.
                If _FlatAppearanceMouseOverBackColor.ToArgb() <> b.FlatAppearance.MouseOverBackColor.ToArgb() Then
                    b.FlatAppearance.MouseOverBackColor = _FlatAppearanceMouseOverBackColor
                End If
            End If
        End Sub


    End Class
End Namespace
