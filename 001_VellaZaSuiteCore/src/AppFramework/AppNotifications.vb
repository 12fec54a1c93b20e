' Keeps the App passed to the constructor and returns that same reference through Parent to code
' in the same assembly.
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Controls

Namespace AppFramework

    Public Class AppNotifications

        Protected Friend _parent As App

        Sub New(ByVal app As App)
            ' Stored as given with no null check, so Parent returns Nothing if the constructor was
            ' given Nothing.
            _parent = app
        End Sub

        <Xml.Serialization.XmlIgnore>
        Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        Public Sub Queue(ByVal text As String)
        End Sub


    End Class

End Namespace
