Namespace Utility
    ''' <summary>
    ''' Layout arithmetic shared by the Metro controls.
    ''' </summary>
    Public NotInheritable Class Maths

        ''' <summary>
        ''' Places an image of its own size inside bounds at the given alignment, then moves it by
        ''' the offset. For example, BottomRight in (0, 0, 300, 200) for a 100x50 image with offset
        ''' (-10, -10) gives (190, 140).
        ''' </summary>
        Public Shared Function CalculatePosition(ByVal bounds As Rectangle, ByVal image As System.Drawing.Image, ByVal align As ContentAlignment, ByVal offsetX As Integer, ByVal offsetY As Integer) As Point
            Dim x As Integer = bounds.X
            Dim y As Integer = bounds.Y

            Select Case align
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    x += (bounds.Width - image.Width) \ 2
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    x += bounds.Width - image.Width
            End Select

            Select Case align
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    y += (bounds.Height - image.Height) \ 2
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    y += bounds.Height - image.Height
            End Select

            Return New Point(x + offsetX, y + offsetY)
        End Function

    End Class
End Namespace
