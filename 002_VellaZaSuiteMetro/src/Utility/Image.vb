Imports System.Drawing.Imaging

Namespace Utility
    ''' <summary>
    ''' Image helpers for the Metro controls: colour-matrix processing and small drawn glyphs.
    ''' </summary>
    <System.Xml.Serialization.XmlType("Metro.Utility.Image")>
    Public NotInheritable Class Image

#Region "Constants"

        ''' <summary>
        ''' Luminance weights for desaturation. They sum to 1.0, so a fully desaturated neutral grey
        ''' keeps its value.
        ''' </summary>
        Const WGT_RED As Single = 0.3086F
        Const WGT_GREEN As Single = 0.6094F
        Const BLUE_WGT As Single = 0.082F

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns a new 32bpp copy of the image with the opacity, saturation and brightness
        ''' applied. A value of 1 leaves that property unchanged.
        ''' </summary>
        Public Shared Function SetOpacitySaturationBrightness(ByVal image As System.Drawing.Image, Optional ByVal opacity As Single = 1,
                                   Optional ByVal saturation As Single = 1, Optional ByVal brightness As Single = 1) As System.Drawing.Image
            Dim returnImage As Bitmap = New Bitmap(image.Width, image.Height, PixelFormat.Format32bppPArgb)

            Dim attributes As ImageAttributes = New ImageAttributes()

            Dim c As ColorMatrix = New ColorMatrix()

            ' With saturation 1, sr is 0 and the matrix is the identity. With saturation 0, every
            ' output channel becomes 0.3086R + 0.6094G + 0.082B, which is grey.
            Dim sr As Single = 1 - saturation
            c.Matrix00 = sr * WGT_RED + saturation
            c.Matrix01 = sr * WGT_RED
            c.Matrix02 = sr * WGT_RED
            c.Matrix10 = sr * WGT_GREEN
            c.Matrix11 = sr * WGT_GREEN + saturation
            c.Matrix12 = sr * WGT_GREEN
            c.Matrix20 = sr * BLUE_WGT
            c.Matrix21 = sr * BLUE_WGT
            c.Matrix22 = sr * BLUE_WGT + saturation
            c.Matrix33 = opacity
            ' Row 4 is a constant offset in 0-1 units, so the default brightness of 1 adds nothing.
            c.Matrix40 = brightness - 1
            c.Matrix41 = brightness - 1
            c.Matrix42 = brightness - 1

            attributes.SetColorMatrix(c, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)

            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(returnImage)
                g.DrawImage(image, New Rectangle(0, 0, image.Width, image.Height), 0, 0, image.Width, image.Height,
                            GraphicsUnit.Pixel,
                            attributes)
            End Using
            attributes.Dispose()

            Return returnImage
        End Function

        ''' <summary>
        ''' Returns a greyed, half-transparent copy of the image for a disabled control.
        ''' </summary>
        Public Shared Function SetDisabled(ByVal image As System.Drawing.Image) As System.Drawing.Image
            Return SetOpacitySaturationBrightness(image, 0.5F, 0, 1)
        End Function

        ''' <summary>
        ''' Fills a downward-pointing arrow whose top edge runs from (x, y) to (x + width, y) and
        ''' whose point is at the middle of the bottom edge.
        ''' </summary>
        Public Shared Sub DrawArrow(ByVal g As Graphics, ByVal brush As Brush, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            g.FillPolygon(brush, {New PointF(x, y), New PointF(x + width, y), New PointF(x + width / 2.0F, y + height)})
        End Sub

#End Region

    End Class
End Namespace
