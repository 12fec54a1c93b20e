' Small shared color helpers: one picks a contrasting color per channel and one shifts brightness
' within bounds.
Imports System.Drawing.Drawing2D

Namespace Utility

    <System.Xml.Serialization.XmlType("Metro.Utility.Color")>
    Public Class ColorHelper

#Region "Methods"

        ''' <summary>
        ''' Each channel flips to 0 or 255 at a threshold of 128, and the result is fully opaque.
        ''' Example: (200, 50, 128) becomes (0, 255, 0).
        ''' </summary>
        Public Shared Function GetContrastingColor(ByVal sourceColor As System.Drawing.Color) As System.Drawing.Color
            Dim red As Integer = sourceColor.R
            Dim green As Integer = sourceColor.G
            Dim blue As Integer = sourceColor.B

            red = If(red < 128, 255, 0)
            green = If(green < 128, 255, 0)
            blue = If(blue < 128, 255, 0)

            Return System.Drawing.Color.FromArgb(red, green, blue)
        End Function

        ''' <summary>
        ''' Adds the amount to each channel, clamps each to 0..255 and keeps alpha. Example: (250,
        ''' 10, 100) with +20 gives (255, 30, 120).
        ''' </summary>
        Public Shared Function ChangeColorBrightness(color As System.Drawing.Color, rgbAmount As Integer) As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(color.A, _
                                    Math.Min(Math.Max(0, color.R + CInt(rgbAmount)), 255), _
                                    Math.Min(Math.Max(0, color.G + CInt(rgbAmount)), 255), _
                                    Math.Min(Math.Max(0, color.B + CInt(rgbAmount)), 255))
        End Function

#End Region

    End Class

End Namespace
