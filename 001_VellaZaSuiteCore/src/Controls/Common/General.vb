Namespace Global.VellaZa.Suite.Controls.Common
    ''' <summary>
    ''' Small value types shared by the controls.
    ''' </summary>
    Public Class General

        ''' <summary>
        ''' A gap in pixels: Horizontal to the left or right edge, Vertical to the top or bottom.
        ''' </summary>
        Public Class Margin
            Public Sub New(horizontal As Integer, vertical As Integer)
                Me.Horizontal = horizontal
                Me.Vertical = vertical
            End Sub

            Public ReadOnly Property Horizontal As Integer
            Public ReadOnly Property Vertical As Integer
        End Class

    End Class
End Namespace
