' Formats images and colours for display: a pixel format as its bit depth, an image as PNG bytes,
' and a colour as hex, HSB or YUV text. GetContrastingColor and ChangeColorBrightness hand off to
' Utility.Color. They have no Extension attribute, so they are called as module functions rather
' than on a Color. The string results carry no prefix or units, so callers add any '#' or '%'
' themselves.
Namespace ExtensionMethods
    Public Module MediaExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToPixelFormatNumber(pixelFormat As System.Drawing.Imaging.PixelFormat) As String
            ' Starts from the enum name, so a format not listed below returns its name unchanged.
            ' Format24bppRgb gives "24".
            Dim result As String = pixelFormat.ToString
            Select Case pixelFormat
                Case System.Drawing.Imaging.PixelFormat.Format1bppIndexed : result = "1"
                Case System.Drawing.Imaging.PixelFormat.Format4bppIndexed : result = "4"
                Case System.Drawing.Imaging.PixelFormat.Format8bppIndexed : result = "8"
                Case System.Drawing.Imaging.PixelFormat.Format16bppArgb1555,
                     System.Drawing.Imaging.PixelFormat.Format16bppGrayScale,
                     System.Drawing.Imaging.PixelFormat.Format16bppRgb555,
                     System.Drawing.Imaging.PixelFormat.Format16bppRgb565 : result = "16"
                Case System.Drawing.Imaging.PixelFormat.Format24bppRgb : result = "24"
                Case System.Drawing.Imaging.PixelFormat.Format32bppArgb,
                     System.Drawing.Imaging.PixelFormat.Format32bppRgb,
                     System.Drawing.Imaging.PixelFormat.Format32bppPArgb : result = "32"
                Case System.Drawing.Imaging.PixelFormat.Format48bppRgb : result = "48"
                Case System.Drawing.Imaging.PixelFormat.Format64bppArgb,
                     System.Drawing.Imaging.PixelFormat.Format64bppPArgb : result = "64"
            End Select
            Return result
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToByteArray(bitmap As System.Drawing.Image) As Byte()
            Using memStream As System.IO.MemoryStream = New IO.MemoryStream()
                ' Encodes as PNG whatever the source format. ToArray copies the bytes out before
                ' the stream is disposed.
                bitmap.Save(memStream, System.Drawing.Imaging.ImageFormat.Png)
                Return memStream.ToArray
            End Using
        End Function

        Public Function GetContrastingColor(value As System.Drawing.Color) As System.Drawing.Color
            Return Utility.Color.GetContrastingColor(value)
        End Function

        Public Function ChangeColorBrightness(value As System.Drawing.Color, rgbAmount As Integer) As System.Drawing.Color
            Return Utility.Color.ChangeColorBrightness(value, rgbAmount)
        End Function

        ''' <summary>
        ''' Returns the Hex equivalent of a Color type.
        ''' </summary>
        ''' <param name="aColor">Color container</param>
        ''' <returns>string</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function ToHtml(aColor As System.Drawing.Color) As String
            Dim r As String = Hex(aColor.R)
            Dim g As String = Hex(aColor.G)
            Dim b As String = Hex(aColor.B)
            ' Hex drops leading zeros, so each channel is padded to two digits. Color (10, 200, 5)
            ' gives "A", "C8" and "5" and returns "0AC805", with no leading '#'.
            If r.Length < 2 Then r = "0" & r
            If g.Length < 2 Then g = "0" & g
            If b.Length < 2 Then b = "0" & b
            Return r & g & b
        End Function

        ''' <summary>
        ''' Returns the Hsb equivalent of a Color type.
        ''' </summary>
        ''' <param name="aColor">Color container</param>
        ''' <returns>string</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function ToHsb(aColor As System.Drawing.Color) As String
            ' Hue is in degrees from 0 to 360, and saturation and brightness are scaled to whole
            ' percentages. Math.Round rounds halves to even. Pure red (255, 0, 0) gives
            ' "0,100,50".
            Return String.Format("{0},{1},{2}",
                                 Math.Round(aColor.GetHue(), 0).ToString,
                                 Math.Round(aColor.GetSaturation() * 100, 0).ToString,
                                 Math.Round(aColor.GetBrightness() * 100, 0).ToString)
        End Function

        ''' <summary>
        ''' Returns the Ycc equivalent of a Color type.
        ''' </summary>
        ''' <param name="aColor">Color container</param>
        ''' <returns>string</returns>
        ''' <remarks>http://www.equasys.de/colorconversion.html</remarks>
        <System.Runtime.CompilerServices.Extension()>
        Public Function ToYuv(aColor As System.Drawing.Color) As String
            ' Integer form of the studio-range conversion. Adding 128 before shifting right by 8
            ' divides by 256 with rounding, and the offsets keep Y between 16 and 235 and centre U
            ' and V on 128. White gives Y = ((220 * 255 + 128) >> 8) + 16 = 235 and U = V = 128,
            ' so "235,128,128". Black gives "16,128,128".
            Dim y As Integer = ((((66 * aColor.R) + (129 * aColor.G) + (25 * aColor.B) + 128) >> 8) + 16)
            Dim u As Integer = ((((-38 * aColor.R) - (74 * aColor.G) + (112 * aColor.B) + 128) >> 8) + 128)
            Dim v As Integer = ((((112 * aColor.R) - (94 * aColor.G) - (18 * aColor.B) + 128) >> 8) + 128)
            Return String.Format("{0},{1},{2}",
                                 y.ToString,
                                 u.ToString,
                                 v.ToString)
        End Function

    End Module
End Namespace
