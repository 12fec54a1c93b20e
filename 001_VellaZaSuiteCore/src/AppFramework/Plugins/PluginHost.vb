Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

Namespace AppFramework.Plugins
    ''' <summary>
    ''' The class provided to the plugin constructor to provide access to
    ''' important objects
    ''' </summary>
    Public Class PluginHost

        ''' <summary>
        ''' This is set once in the constructor and passed as the sender of every event below.
        ''' </summary>
        Private _App As App

#Region "Constructor"
        Public Sub New(app As App)
            Me._App = app
        End Sub
#End Region

        'XmlIgnore because of infinite recursion when serializing
        ''' <summary>
        ''' Gets the application
        ''' </summary>
        <XmlIgnore()>
        <JsonIgnore>
        <IgnoreDataMember>
        Public ReadOnly Property App() As App
            Get
                Return _App
            End Get
        End Property

#Region "Events"

        ''' <summary>
        ''' The events are Public so plugins can subscribe. The raising methods are Friend, so only
        ''' code in this assembly can raise them.
        ''' </summary>
        Public Event ShowingBackupRestore(sender As Object, e As EventArgs)

        ''' <summary>
        ''' Raises the <see cref="ShowingBackupRestore" /> event
        ''' </summary>
        ''' <param name="e">An <see cref="EventArgs" /> containing event data.</param>
        Friend Sub OnShowingBackupRestore(ByVal e As EventArgs)
            ' The sender is the App, not this host. Handlers run synchronously on the caller's
            ' thread, and nothing happens when no handler is attached.
            RaiseEvent ShowingBackupRestore(_App, e)
        End Sub


        Public Event ShowingLog(sender As Object, e As EventArgs)

        ''' <summary>
        ''' Raises the <see cref="ShowingLog" /> event
        ''' </summary>
        ''' <param name="e">An <see cref="EventArgs" /> containing event data.</param>
        Friend Sub OnShowingLog(ByVal e As EventArgs)
            RaiseEvent ShowingLog(_App, e)
        End Sub

        Public Event ShowingAbout(sender As Object, e As EventArgs)

        ''' <summary>
        ''' Raises the <see cref="ShowingAbout" /> event
        ''' </summary>
        ''' <param name="e">An <see cref="EventArgs" /> containing event data.</param>
        Friend Sub OnShowingAbout(ByVal e As EventArgs)
            RaiseEvent ShowingAbout(_App, e)
        End Sub

        Public Event ShowingThemeEditor(sender As Object, e As EventArgs)

        Friend Sub OnShowingThemeEditor(e As EventArgs)
            RaiseEvent ShowingThemeEditor(_App, e)
        End Sub

        Public Event ShowingLanguageEditor(sender As Object, e As EventArgs)

        Friend Sub OnShowingLanguageEditor(e As EventArgs)
            RaiseEvent ShowingLanguageEditor(_App, e)
        End Sub

#End Region


    End Class
End Namespace
