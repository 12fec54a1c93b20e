' Holds the texts, images, version string and links that describe the application for an About
' display, tied to the owning App. The constructor records the App, creates the empty link
' collection and sets Version from the running assembly's version through TrimZeroesToString,
' replacing the empty initializer. Links are then added through AddLink and read back as AboutLink
' objects, whose ToString supplies their display text.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace AppFramework.Settings

#Region " About "

    ''' <summary>
    ''' Under opt-in JSON serialization Newtonsoft writes only members marked JsonProperty or
    ''' DataMember, and no member of this class carries either mark.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class AboutSettings

#Region " Public Properties "

        ''' <summary>
        ''' Set only by the constructor; the ignore attributes keep the owning App out of serialized
        ''' output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore, Newtonsoft.Json.JsonIgnore>
        Friend _parent As App
        <Newtonsoft.Json.JsonIgnore, System.Xml.Serialization.XmlIgnore>
        Public ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        ''' <summary>
        ''' Each DefaultValue here repeats the property's initializer, so the component model sees
        ''' the starting text as unchanged and can reset to it.
        ''' </summary>
        <Category(""), DefaultValue(""), Description(""), Browsable(True)>
        Public Property Title As String = ""

        <Category(""), DefaultValue("Application information and links..."), Description(""), Browsable(True)>
        Public Property TitleBody As String = "Application information and links..."

        <Category(""), Description(""), Browsable(True)>
        Public Property Logo48 As Image

        ''' <summary>
        ''' Follows the ShouldSerialize naming pattern that the component model uses to decide
        ''' whether Logo48 is persisted.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Browsable(False)>
        Public Function ShouldSerializeLogo48() As Boolean
            ' Reads the auto-property's backing field directly, so this is False while no image is
            ' assigned.
            Return Me._Logo48 IsNot Nothing
        End Function

        <Category(""), Description(""), Browsable(True)>
        Public Property Logo256 As Image

        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Browsable(False)>
        Public Function ShouldSerializeLogo256() As Boolean
            Return Me._Logo256 IsNot Nothing
        End Function

        <Category(""), DefaultValue(""), Description(""), Browsable(True)>
        Public Property Version As String = ""

        <Category(""), Description(""), Browsable(True)>
        Public Property ReleaseDate As DateTime

        <Category(""), DefaultValue(""), Description("The text to display within the scroller part of the About form."), Browsable(True)>
        Public Property ScrollText As String = ""

        <Category(""), DefaultValue(""), Description(""), Browsable(True)>
        Public Property Message As String = ""

        <Category(""), DefaultValue("The software provided is provided 'as is' without any express or implied warranty of any kind. Under no circumstances will Sam Taylor be held liable for any direct, indirect, incidental, special, exemplary or consequential damages."), Description(""), Browsable(True)>
        Public Property Disclaimer As String = "The software provided is provided 'as is' without any express or implied warranty of any kind. Under no circumstances will Sam Taylor be held liable for any direct, indirect, incidental, special, exemplary or consequential damages."

        ''' <summary>
        ''' Read-only auto-property backed by _Links, which the constructor creates; both
        ''' serializers ignore it, so links are not stored with settings and have to be added in
        ''' code.
        ''' </summary>
        <Newtonsoft.Json.JsonIgnore, System.Xml.Serialization.XmlIgnore>
        Public ReadOnly Property Links As Collection(Of AboutLink)

        Public Sub AddLink(text As String, url As String, Optional toolTip As String = "")
            ' A non-empty toolTip selects the three-argument constructor; otherwise the
            ' two-argument one leaves ToolTip at its empty initializer.
            If toolTip.IsNotEmpty Then
                Me.Links.Add(New AboutLink(text, url, toolTip))
            Else
                Me.Links.Add(New AboutLink(text, url))
            End If
        End Sub

#End Region

#Region " Constructors"

        Public Sub New(app As App)
            Me._parent = app
            Me._Links = New Collection(Of AboutLink)
            Me.Version = My.Application.Info.Version.TrimZeroesToString
        End Sub

#End Region

#Region " Nested Classes "

        ''' <summary>
        ''' Values come only through the constructors, and any value not supplied keeps its
        ''' empty-string initializer.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class AboutLink

#Region " Private Fields "

            Private _Text As String = ""
            Private _Url As String = ""
            Private _ToolTip As String = ""

#End Region

#Region " Public Properties "

            Public ReadOnly Property Text As String
                Get
                    Return Me._Text
                End Get
            End Property

            Public ReadOnly Property Url As String
                Get
                    Return Me._Url
                End Get
            End Property

            Public ReadOnly Property ToolTip As String
                Get
                    Return Me._ToolTip
                End Get
            End Property

#End Region

#Region " Constructors "

            Public Sub New(text As String, url As String, toolTip As String)
                Me._Text = text
                Me._Url = url
                Me._ToolTip = toolTip
            End Sub

            Public Sub New(text As String, url As String)
                Me._Text = text
                Me._Url = url
            End Sub

            Public Sub New()
            End Sub

#End Region

#Region " Public Methods "

            Public Overrides Function ToString() As String
                ' ?.Length yields Nothing when _Text is Nothing, and that comparison counts as
                ' false; so Text "Home" returns "Home", while an empty or Nothing text falls back
                ' to Object.ToString.
                If Me._Text?.Length > 0 Then
                    Return Me._Text
                End If

                Return MyBase.ToString()
            End Function

#End Region

        End Class

#End Region

    End Class

#End Region

End Namespace
