Namespace Utility

	''' <summary>
	''' Functions for obtaining modified System.Drawing.Color values.
	''' </summary>
	<System.Xml.Serialization.XmlType("Suite.Core.Utility.Color")>
	Public NotInheritable Class Color

		''' <summary>
		''' Determine the luminosity of a color and return a color (black or white) that best
		''' contrasts with the luminosity.
		''' </summary>
		''' <param name="source">The source color.</param>
		''' <returns>A System.Drawing.Color that should be easy to see against
		''' the source color.</returns>
		Public Shared Function GetContrastingColor(source As System.Drawing.Color) As System.Drawing.Color
			' CInt widens each Byte before multiplying so the squares cannot overflow. The weights
			' give perceived brightness, and the square root brings it back to a 0 to 255 scale.
			' For example, pure red (255,0,0) gives about 139, and pure blue gives about 86.
			Dim value As Double = (Math.Sqrt(((CInt(source.R) * source.R * 0.299) + (CInt(source.G) * source.G * 0.587) + CInt(source.B) * source.B * 0.114)))

			' Above 130 black text is chosen, so pure red gets black and pure blue gets white.
			If (value > 130) Then
				Return System.Drawing.Color.Black
			Else
				Return System.Drawing.Color.White
			End If
		End Function

		''' <summary>
		''' Increases or decreases brightness.
		''' </summary>
		''' <param name="color">The color.</param>
		''' <param name="rgbAmount">The RGB amount.</param>
		''' <returns>The modified color.</returns>
		Public Shared Function ChangeColorBrightness(ByVal color As System.Drawing.Color, ByVal rgbAmount As Integer) As System.Drawing.Color
			' Each channel is clamped to 0 to 255 so FromArgb never throws, and alpha is kept. For
			' example, R=250 with +20 gives 255, and a negative amount darkens.
			Return System.Drawing.Color.FromArgb(
			 color.A,
			 Math.Min(Math.Max(0, color.R + rgbAmount), 255),
			 Math.Min(Math.Max(0, color.G + rgbAmount), 255),
			 Math.Min(Math.Max(0, color.B + rgbAmount), 255))
		End Function

		''' <summary>
		''' Returns a random color.
		''' </summary>
		''' <returns>System.Drawing.Color</returns>
		Public Shared Function GetRandomColor() As System.Drawing.Color
			' The three-argument FromArgb makes the result fully opaque.
			Return System.Drawing.Color.FromArgb(Helpers.Random.Next(0, 256), Helpers.Random.Next(0, 256), Helpers.Random.Next(0, 256))
		End Function

		''' <summary>
		''' Convert a color into a hex string.
		''' </summary>
		''' <param name="color">The color of interest.</param>
		''' <returns>A string that stores a hex value.</returns>
		Public Shared Function ColorToHex(color As System.Drawing.Color) As String
			Return ColorToHex(color, "")
		End Function

		''' <summary>
		''' Convert a color into a hex string and prepend the hex
		''' value by a given string.
		''' </summary>
		''' <param name="color">The system color.</param>
		''' <param name="prefix">The string to prepend.</param>
		''' <returns>The prefix followed by the hex value.</returns>
		Public Shared Function ColorToHex(ByVal color As System.Drawing.Color, ByVal prefix As String) As String
			' Alpha is ignored, so only six hex digits are produced.
			Dim red As String = Hex(color.R)
			Dim green As String = Hex(color.G)
			Dim blue As String = Hex(color.B)
			' Hex returns one digit below 16. Padding keeps two digits per channel, so (5,200,16)
			' gives "05C810".
			If (red.Length < 2) Then red = String.Format("0{0}", red)
			If (green.Length < 2) Then green = String.Format("0{0}", green)
			If (blue.Length < 2) Then blue = String.Format("0{0}", blue)
			Return String.Format("{0}{1}{2}{3}", prefix, red, green, blue)
		End Function

		''' <summary>
		''' Remove 'Color []' from the given string.
		''' </summary>
		''' <param name="colorString">The string to modify.</param>
		''' <returns>The modified string.</returns>
		Public Shared Function RemoveColorTag(ByVal colorString As String) As String
			Dim Result As String = ""
			If (colorString IsNot Nothing AndAlso (colorString.Length > 0)) Then
				' This strips the wrapper that Color.ToString adds, so "Color [Red]" becomes
				' "Red". CompareMethod.Text makes the match case-insensitive.
				Result = Replace(colorString, "Color [", "", 1, -1, CompareMethod.Text)
				' Every "]" is removed, not just the closing one.
				Result = Replace(Result, "]", "", 1, -1, CompareMethod.Text)
			End If
			' Null or empty input gives an empty string.
			Return Result
		End Function

	End Class

End Namespace
