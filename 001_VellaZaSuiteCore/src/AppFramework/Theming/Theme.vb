' Keeps named themes and applies them to an application's forms. A Theme holds ThemeInfo metadata
' and a list of BaseControl entries, saves itself as JSON, and through Apply pushes matching
' entries onto live controls. Themes owns the theme list, the active theme and a cache that maps
' each registered form to its named controls by dotted path, such as Form1.panel1.button1. Setting
' Active fills that cache when it is empty and then themes every form registered for theming.
' Apply reads only the cache, so a form absent from it is not themed.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms.Design

Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Core.AppFramework.Theming.BaseControls
Imports VellaZa.Suite.FileSystem.IO

Imports System.Runtime.Serialization

Namespace AppFramework.Theming
    ''' <summary>
    ''' Represents a theme.
    ''' </summary>
    <Serializable>
    Public Class Theme
        Public Sub New(ByVal parent As App, ByVal name As String)
            _parent = parent
            _ThemeInfo = New ThemeInfo(name, New Version(1, 0))
            _Controls = New Collections.ObjectModel.Collection(Of BaseControls.BaseControl)
        End Sub

        Public Sub New(ByVal parent As App)
            _parent = parent
            _ThemeInfo = New ThemeInfo
            _Controls = New Collections.ObjectModel.Collection(Of BaseControls.BaseControl)
        End Sub

        ''' <summary>
        ''' Leaves Parent and ThemeInfo as Nothing. ToString copes with a missing ThemeInfo.
        ''' </summary>
        Public Sub New()
            _Controls = New Collections.ObjectModel.Collection(Of BaseControls.BaseControl)
        End Sub


        ''' <summary>
        ''' Within this file it is set only by a successful Save or by Load, and it is read through
        ''' FileName.
        ''' </summary>
        Protected Friend _fileName As String = ""

        <System.Xml.Serialization.XmlIgnore>
        <Newtonsoft.Json.JsonIgnore()>
        <IgnoreDataMember>
        Public ReadOnly Property FileName() As String
            Get
                Return _fileName
            End Get
        End Property


        ''' <summary>
        ''' Excluded from XML, JSON and data-contract serialization, so a deserialized theme has no
        ''' parent until Load assigns one.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore>
        <Newtonsoft.Json.JsonIgnore()>
        <IgnoreDataMember>
        Friend _parent As App


        <System.Xml.Serialization.XmlIgnore>
        <Newtonsoft.Json.JsonIgnore()>
        <IgnoreDataMember>
        Public ReadOnly Property Parent() As App
            Get
                Return _parent
            End Get
        End Property

        Private _ThemeInfo As ThemeInfo

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property ThemeInfo() As ThemeInfo
            Get
                Return _ThemeInfo
            End Get
            Set(value As ThemeInfo)
                _ThemeInfo = value
            End Set
        End Property

        Private _BuiltIn As Boolean

        <Category("")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True)>
        Public Property BuiltIn() As Boolean
            Get
                Return _BuiltIn
            End Get
            Set(ByVal value As Boolean)
                _BuiltIn = value
            End Set
        End Property

        Private _CanEdit As Boolean = True

        <Category("")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        Public Property CanEdit() As Boolean
            Get
                Return _CanEdit
            End Get
            Set(ByVal Value As Boolean)
                _CanEdit = Value
            End Set
        End Property

        Private _Controls As Collections.ObjectModel.Collection(Of BaseControls.BaseControl)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Controls() As Collections.ObjectModel.Collection(Of BaseControls.BaseControl)
            Get
                Return _Controls
            End Get
            Set(value As Collections.ObjectModel.Collection(Of BaseControls.BaseControl))
                _Controls = value
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeControls() As Boolean
            Return _Controls IsNot Nothing AndAlso _Controls.Count > 0
        End Function

        Private _IsModified As Boolean

        <Category("")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True)>
        <System.Xml.Serialization.XmlIgnore>
        <Newtonsoft.Json.JsonIgnore()>
        <IgnoreDataMember>
        Public Property IsModified() As Boolean
            Get
                Return _IsModified
            End Get
            Set(value As Boolean)
                _IsModified = value
            End Set
        End Property

        ''' <summary>
        ''' Applies this theme's enabled entries to one form, using the cache built by
        ''' Themes.RefreshCache. The form must be a Windows.Forms.Form because it is cast to one for
        ''' the lookup. A form that is not cached, or whose cache is empty, is left unchanged. An
        ''' entry whose type name is Form is applied to the form itself. Any other entry is applied
        ''' to each cached control with the same type name whose path matches.
        ''' </summary>
        Friend Sub Apply(ByVal form As Windows.Forms.Control, Optional ByVal applyToChildren As Boolean = True)
            If _parent.Forms.Theming.ControlCache.ContainsKey(DirectCast(form, Windows.Forms.Form)) Then
                Dim cache = _parent.Forms.Theming.ControlCache(DirectCast(form, Windows.Forms.Form))

                If cache.Count <> 0 Then
                    Dim attribMatch As Boolean

                    For Each bc As BaseControl In Controls
                        If bc.Enabled Then
                            Dim attribNames As String() = bc.Name.Split(","c) 'because of the HUGE number of controls, we can't use the component name in the attribute. so the theming dialog will seperate each control with a comma. therefore the control name cannot contain a comma otherwise the regex will match too many control names. ie ", panel1, "

                            If (TypeName(bc) = "Form") Then
                                bc.Apply(form)
                            Else
                                For Each kvp As KeyValuePair(Of String, Windows.Forms.Control) In cache
                                    ' TypeName gives the class name without its namespace, so the
                                    ' theme class LinkLabel pairs with
                                    ' System.Windows.Forms.LinkLabel by name alone.
                                    If (TypeName(kvp.Value) = TypeName(bc)) Then

                                        ' An entry with an empty name applies to every cached
                                        ' control of its type. A named entry applies only to
                                        ' controls whose cache key matches one of its
                                        ' comma-separated pieces.
                                        If bc.Name.IsNotEmpty Then
                                            For Each n As String In attribNames
                                                ' A name matches a key equal to it or ending in it
                                                ' as whole path segments. For example, "panel1"
                                                ' matches "Form1.panel1" but not "Form1.groupBox1.panel10".
                                                If (n = kvp.Key) OrElse kvp.Key.EndsWith("." & n, StringComparison.Ordinal) Then
                                                    attribMatch = True
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            attribMatch = True
                                        End If

                                        If attribMatch Then
                                            bc.Apply(kvp.Value)
                                            ' Reset before the next cached control. Without it,
                                            ' one match would make every later control of the same
                                            ' type match as well.
                                            attribMatch = False
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        Public Sub Apply(ByVal bc As BaseControl)
            ' Applies an entry to its editor preview control when one exists; otherwise nothing
            ' happens.
            If bc.EditorControlInstance IsNot Nothing Then
                bc.Apply(bc.EditorControlInstance)
            End If
        End Sub


        ''' <summary>
        ''' Themes each form registered with the Theming option and skips the rest. Each form is
        ''' still subject to the cache check in Apply(form).
        ''' </summary>
        Friend Sub Apply()
            For Each frm As KeyValuePair(Of Windows.Forms.Form, AppForms.RegisterFormOptions) In _parent.Forms.Registered
                If frm.Value.HasFlag(AppForms.RegisterFormOptions.Theming) Then
                    Apply(frm.Key)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Writes the theme as JSON and returns the serializer's result string. An empty result is
        ''' treated as success, and only then does FileName change to the new path.
        ''' </summary>
        Public Function Save(ByVal fileName As String) As String
            If fileName.IsEmpty Then Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic).")

            Dim result As String = Global.VellaZa.Suite.FileSystem.IO.File.Serializer.SaveJson(Me, fileName, Global.VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions.None)

            If result.IsEmpty Then
                _fileName = fileName
            End If

            Return result
        End Function

        ''' <summary>
        ''' Gets the theme as a string.
        ''' </summary>
        ''' <returns>System.String</returns>
        Public Overrides Function ToString() As String
            ' Falls back to Untitled when there is no ThemeInfo or its name is Nothing or empty.
            If (_ThemeInfo IsNot Nothing AndAlso _ThemeInfo.Name IsNot Nothing AndAlso _ThemeInfo.Name.Length > 0) Then
                Return _ThemeInfo.Name
            End If
            Return "Untitled"
        End Function
    End Class


    <Serializable>
    Public Class ThemeInfo
        Public Sub New(ByVal name As String, ByVal version As Version)
            _Name = name
            _Version = version
        End Sub

        Public Sub New()
        End Sub


        Private _Name As String = ""

        <Category("(Theme)")>
        <DefaultValue("")>
        <ParenthesizePropertyName(True)>
        <Description("The name of the theme.")>
        <Browsable(True)>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Private _Version As New Version(0, 0, 0, 0)

        <Category("(Theme)")>
        <DefaultValue(GetType(Version), "0,0,0,0")>
        <ParenthesizePropertyName(True)>
        <Description("The version of the theme.")>
        <Browsable(True)>
        Public Property Version() As Version
            Get
                Return _Version
            End Get
            Set(ByVal value As Version)
                _Version = value
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeVersion() As Boolean
            Return Not (_Version.IsEmpty)
        End Function

        Private _Description As String = ""

        <Category("(Theme)")>
        <DefaultValue("")>
        <Description("The description for the theme.")>
        <Browsable(True)>
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Private _Author As String = ""

        <Category("Author")>
        <DefaultValue("")>
        <Description("The name of the author of the theme.")>
        <Browsable(True)>
        Public Property Author() As String
            Get
                Return _Author
            End Get
            Set(ByVal value As String)
                _Author = value
            End Set
        End Property

        Private _Email As String = ""

        <Category("Author")>
        <DefaultValue("")>
        <Description("The email address the user should use for support for the theme.")>
        <Browsable(True)>
        Public Property Email() As String
            Get
                Return _Email
            End Get
            Set(ByVal value As String)
                _Email = value
            End Set
        End Property

        Private _Website As String = ""

        <Category("Author")>
        <DefaultValue("")>
        <Description("The website address for the theme.")>
        <Browsable(True)>
        Public Property Website() As String
            Get
                Return _Website
            End Get
            Set(ByVal value As String)
                _Website = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the theme info as a string.
        ''' </summary>
        ''' <returns>System.String</returns>
        Public Overrides Function ToString() As String
            ' With a name, the text is the name, " v" and the version. For New Theme(app, "Dark")
            ' this gives Dark v1.0, since Version(1, 0).ToString() is 1.0. Without a name, the
            ' text comes from Object.ToString, which is the type name.
            If (_Name Is Nothing OrElse _Name.Length <= 0) Then
                Return MyBase.ToString()
            End If
            Return (_Name & " v" & _Version.ToString())
        End Function
    End Class


    ''' <summary>
    ''' Opt-in serialization means Json.NET writes only members marked for it, and no member in this
    ''' class is marked.
    ''' </summary>
    <Newtonsoft.Json.JsonObject(MemberSerialization:=Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class Themes
        Public Sub New(ByVal parent As App)
            _parent = parent
            _Themes = New Collections.ObjectModel.Collection(Of Theme)

            ' Maps each registered form to a dictionary from dotted control path to control. It
            ' starts empty and RefreshCache fills it.
            ControlCache = New Dictionary(Of Form, Dictionary(Of String, Control))
        End Sub


        <System.Xml.Serialization.XmlIgnore>
        Friend _parent As App

        <System.Xml.Serialization.XmlIgnore>
        Public ReadOnly Property Parent() As App
            Get
                Return _parent
            End Get
        End Property

        Private _Themes As Collections.ObjectModel.Collection(Of Theme)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property List() As Collections.ObjectModel.Collection(Of Theme)
            Get
                Return _Themes
            End Get
            Set(value As Collections.ObjectModel.Collection(Of Theme))
                _Themes = value
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeThemes() As Boolean
            Return _Themes IsNot Nothing AndAlso _Themes.Count > 0
        End Function

        Private _active As Theme

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Active() As Theme
            Get
                Return _active
            End Get
            Set(value As Theme)
                ' The new theme is stored even when it is Nothing, but only a non-null theme is
                ' applied. The cache is built only while it is completely empty, so forms
                ' registered after the first build need RefreshCache before they can be themed.
                _active = value

                If _active IsNot Nothing Then
                    If ControlCache.Count = 0 Then RefreshCache() 'This should really be implemented in the forms manager
                    _active.Apply()
                End If
            End Set
        End Property


        Protected Friend ControlCache As Dictionary(Of Form, Dictionary(Of String, Control))


        ''' <summary>
        ''' Without forceUpdate, only forms not yet cached are scanned; with it, every registered
        ''' form is scanned again. A rescan reuses the form's existing dictionary, so existing keys
        ''' keep their current control and only new paths are added.
        ''' </summary>
        Public Sub RefreshCache(Optional ByVal forceUpdate As Boolean = False)
            If _parent.Forms.Registered.Count <> 0 Then
                For Each frm As KeyValuePair(Of Form, AppForms.RegisterFormOptions) In _parent.Forms.Registered
                    If forceUpdate OrElse (Not ControlCache.ContainsKey(frm.Key)) Then
                        Dim formControlCache As Dictionary(Of String, Control) = Nothing

                        If Not ControlCache.ContainsKey(frm.Key) Then
                            formControlCache = New Dictionary(Of String, Control)
                        Else
                            formControlCache = ControlCache(frm.Key)
                        End If

                        ControlCache(frm.Key) = formControlCache

                        ' The empty starting prefix makes every path begin with the form's own
                        ' name, as in Form1.panel1.
                        GetAllControls(formControlCache, frm.Key, "")
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Walks the control tree depth first and records each named control under its dotted path.
        ''' For a form Form1 whose panel1 holds button1, the first call makes the prefix Form1. and
        ''' adds Form1.panel1. It then recurses into panel1 and adds Form1.panel1.button1. Unnamed
        ''' controls are not recorded, but their children are still visited.
        ''' </summary>
        Private Sub GetAllControls(ByRef formControlCache As Dictionary(Of String, Control), ByVal root As Control, ByVal rootName As String)
            rootName &= $"{root.Name}."

            ' A container with an empty name turns the prefix Form1. into Form1.., and that
            ' doubled dot is caught here and cut back before child paths are built.
            If rootName.EndsWith("..") Then
                rootName = rootName.RemoveRight(1)
            End If


            If root.HasChildren Then
                For Each ctrl As Control In root.Controls
                    Dim fullName As String

                    If ctrl.Name.IsNotEmpty Then
                        fullName = rootName & $"{ctrl.Name}"
                        ' When two controls share a path, the first one found keeps the key.
                        If Not formControlCache.ContainsKey(fullName) Then
                            formControlCache.Add(fullName, ctrl)
                        End If
                    End If

                    ' Recurses into every child that has children, named or not. The child then
                    ' appends its own name to the prefix passed in.
                    If ctrl.HasChildren Then
                        GetAllControls(formControlCache, ctrl, rootName)
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Reads a theme from a JSON file and attaches it to parent. An empty fileName or a missing
        ''' parent throws ArgumentNullException before the file is read. If the serializer returns
        ''' Nothing, so does Load.
        ''' </summary>
        Public Shared Function Load(ByVal fileName As String, ByVal parent As App) As Theme
            If fileName.IsEmpty() Then Throw New ArgumentNullException("fileName", $"The {NameOf(fileName)} parameter is null (Nothing in Visual Basic).")

            If parent Is Nothing Then Throw New ArgumentNullException("parent", $"The {NameOf(parent)} App is null (Nothing in Visual Basic).")

            Dim theme As Theme = Global.VellaZa.Suite.FileSystem.IO.File.Serializer.LoadJson(Of Theme)(fileName, Global.VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions.None)

            If theme Is Nothing Then
                Return Nothing
            End If

            ' Parent is ignored by serialization, so it and the file name are assigned here from
            ' the arguments. Apply on the loaded theme depends on Parent being set.
            theme._parent = parent
            theme._fileName = fileName
            Return theme

        End Function
    End Class
End Namespace
