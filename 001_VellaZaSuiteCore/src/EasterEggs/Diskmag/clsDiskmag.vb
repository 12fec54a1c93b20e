' Defines the diskmag's data model and the entry point that opens its window. Database is the root
' object: it is loaded from and saved to JSON and holds a name, a publish date, a list of Article
' entries and a Design with the styling classes. Controller keeps one shared form and opens it,
' modal or modeless, only when none is held yet. The ShouldSerialize methods follow the
' ShouldSerialize<Property> convention, which lets designers and serializers skip an unset article
' colour or the article list.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign

Namespace EasterEggs.Diskmag
    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.Article")>
    Public Class Article

#Region "Properties"

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Published As Date

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Category As String = ""

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Author As String = ""

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Name As String = ""

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Body As String = ""

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "")>
        Public Property BodyForeColor As Color = Color.Empty

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeBodyForeColor() As Boolean

            ' Example: a new article's Empty colour gives False; after setting Color.Red it gives
            ' True.
            Return Me.BodyForeColor.IsEmpty = False

        End Function

        <Category("")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        Public Property IsVisible As Boolean = True

#End Region

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.Controller")>
    Public Class Controller

#Region "Declarations"

        ''' <summary>
        ''' This form is shared by all callers; it is set only when it was Nothing, and nothing in
        ''' this class sets it back.
        ''' </summary>
        Friend Shared _diskmagForm As Form

#End Region

#Region "Methods"

        Public Shared Sub ShowDialog(database As Database, Optional parent As System.Windows.Forms.Form = Nothing)
            ' While _diskmagForm holds a form, the call returns without showing anything.
            ' ShowDialog blocks until the dialog closes; Show below returns immediately.
            If _diskmagForm Is Nothing Then
                _diskmagForm = New Form(database)
                If parent IsNot Nothing Then
                    _diskmagForm.ShowDialog(parent)
                Else
                    _diskmagForm.ShowDialog()
                End If
            End If
        End Sub

        Public Shared Sub Show(database As Database, Optional parent As System.Windows.Forms.Form = Nothing)
            If _diskmagForm Is Nothing Then
                _diskmagForm = New Form(database)
                If parent IsNot Nothing Then
                    _diskmagForm.Show(parent)
                Else
                    _diskmagForm.Show()
                End If
            End If
        End Sub


#End Region

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.Database")>
    Public Class Database

        ''' <summary>
        ''' Name and Design are set here and _Articles by its initializer, so a new Database has no
        ''' Nothing members apart from Published, which keeps the Date default.
        ''' </summary>
        Public Sub New()
            Name = ""
            _Design = New Design()
        End Sub

#Region "Properties"

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Name As String

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Published As Date

        Private _Articles As New List(Of Article)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Articles As List(Of Article)
            Get
                Return _Articles
            End Get
            Set(ByVal value As List(Of Article))
                _Articles = value
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeArticles() As Boolean

            ' Articles is read through its property, so a list replaced with Nothing reaches the
            ' IsNotEmpty extension as-is.
            Return Me.Articles.IsNotEmpty

        End Function

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Design As Design

#End Region

#Region "Methods"

        Public Shared Function Load(fileName As String) As Database
            ' Shared factory: it builds a new Database from the file instead of filling an
            ' existing one.
            Return VellaZa.Suite.FileSystem.IO.File.Serializer.LoadJson(Of Database)(fileName, VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions.None)
        End Function

        Public Function Save(ByVal fileName As String) As Boolean
            ' The file is written indented. The returned Boolean is True exactly when SaveJson's
            ' result reports IsEmpty.
            Return VellaZa.Suite.FileSystem.IO.File.Serializer.SaveJson(Me, fileName, VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions.Indented).IsEmpty
        End Function

#End Region

    End Class

End Namespace
