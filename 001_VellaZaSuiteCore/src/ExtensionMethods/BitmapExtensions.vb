Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices

Namespace ExtensionMethods
Public Module BitmapExtensions

#Region "Methods "

#Region "Conversion "

	''' <summary>
	''' Returns an <see cref="Icon"/> created from this <seealso cref="Bitmap"/>.
	''' </summary>
	''' <returns>The <see cref="Icon"/> this method creates.</returns>
	<Extension()>
	Public Function ToIcon(ByVal bitmap As Bitmap) As Icon
		If bitmap Is Nothing Then Return Nothing
		' The returned Icon is a copy that owns its handle; the native handle from GetHicon is
		' released here.
		Dim hIcon As IntPtr = bitmap.GetHicon
		Try
			Using temp As Icon = Icon.FromHandle(hIcon)
				Return CType(temp.Clone, Icon)
			End Using
		Finally
			Utility.Win32.User32.DestroyIcon(hIcon)
		End Try
	End Function

	''' <summary>
	''' Returns an <see cref="Icon"/> created from this <seealso cref="Bitmap"/>.
	''' </summary>
	''' <returns>The <see cref="Icon"/> this method creates.</returns>
	<Extension()>
	Public Function AsIcon(ByVal bitmap As Bitmap) As Icon
		' Forwards to ToIcon, so Nothing gives Nothing here as well.
		Return bitmap.ToIcon
	End Function

#End Region

	''' <summary>
	''' Applies a gauss blur to an image.
	''' </summary>
	<Extension()>
	Public Sub GaussianBlur(ByRef bitmap As Bitmap, ByVal alphaEdgesOnly As Boolean, ByVal blurSize As Size)

		' Reads from an unmodified copy and writes to the bitmap, so each average takes in only
		' original neighbours.
		Dim source As New Bitmap(bitmap)
		Try
			For x As Integer = 0 To bitmap.Width - 1
				For y As Integer = 0 To bitmap.Height - 1
					If Not alphaEdgesOnly Then
						bitmap.SetPixel(x, y, Average(source, blurSize, bitmap.PhysicalDimension, x, y))
					ElseIf source.GetPixel(x, y).A <> 255 Then
						bitmap.SetPixel(x, y, Average(source, blurSize, bitmap.PhysicalDimension, x, y))
					End If
				Next
			Next
		Finally
			source.Dispose()
		End Try
	End Sub

	Private Function Average(ByRef bitmap As Bitmap, ByVal size As Size, ByVal imageSize As SizeF, ByVal pixelX As Integer, ByVal pixelY As Integer) As Color
		Dim turnedPixels As New List(Of Color)
		' CInt rounds half to even, so widths 3 and 5 both give a half-width of 2, a window from
		' x-2 to x+2.
		For x As Integer = pixelX - CInt(size.Width / 2) To pixelX + CInt(size.Width / 2)
			For y As Integer = pixelY - CInt(size.Height / 2) To pixelY + CInt(size.Height / 2)
				' Neighbours outside the image are skipped, so pixels at the edges average fewer
				' samples.
				If x >= 0 And x < imageSize.Width And y >= 0 And y < imageSize.Height Then
					turnedPixels.Add(bitmap.GetPixel(x, y))
				End If
			Next
		Next
		Dim a As Integer
		Dim r As Integer
		Dim g As Integer
		Dim b As Integer
		For Each pixel As Color In turnedPixels
			a += pixel.A
			r += pixel.R
			g += pixel.G
			b += pixel.B
		Next
		' Each channel sum divided by the count gives a Double that is rounded back to Integer:
		' 510 over 4 is 127.5 and becomes 128.
		Return Color.FromArgb(a / turnedPixels.Count, r / turnedPixels.Count, g / turnedPixels.Count, b / turnedPixels.Count)
	End Function

	''' <summary>
	''' Tint this <seealso cref="Bitmap"/> with the specified <seealso cref="Color"/>.
	''' </summary>
	''' <param name="bitmap">The image used as source.</param>
	''' <param name="tintColor">The <see cref="Color"/> used for tinting the specified image.</param>
	''' <returns>The tinted <see cref="Bitmap"/>.</returns>
	<Extension()>
	Public Function Tint(ByRef bitmap As Bitmap, ByVal tintColor As Color) As Bitmap
		If bitmap Is Nothing Then Return Nothing
		' Color.Empty returns the input bitmap itself, not a new one, so disposing the result also
		' disposes the source.
		If tintColor.Equals(Color.Empty) Then Return bitmap
		Dim width As Integer = bitmap.Width
		Dim height As Integer = bitmap.Height
		Dim clone As New Bitmap(width, height, format:=PixelFormat.Format32bppPArgb)
		' Each channel byte is divided by 100 and added through the translation row in the 0 to 1
		' colour scale: R = 50 adds 0.5, R = 200 adds 2.0.
		Dim r As Single = (tintColor.R / 100)
		Dim g As Single = (tintColor.G / 100)
		Dim b As Single = (tintColor.B / 100)
		Dim ColorMatrix As Single()() = New Single()() {New Single() {1, 0, 0, 0,
							0},
			New Single() {0, 1, 0, 0,
							0},
			New Single() {0, 0, 1, 0,
							0},
			New Single(4) {},
			New Single() {r, g, b, 1,
							1}}
		Dim mColorMatrix As New ColorMatrix(ColorMatrix)
		Dim attributes As New ImageAttributes
		attributes.SetColorMatrix(mColorMatrix, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)
		Using gr As Graphics = Graphics.FromImage(clone)
			' Source and destination rectangles match, so the image is drawn one to one without
			' scaling.
			gr.DrawImage(bitmap, New Rectangle(0, 0, width, height), 0, 0, width, height, GraphicsUnit.Pixel, attributes)
		End Using
		' A new bitmap is returned; the caller owns it and the source is left as it was.
		Return clone
	End Function

	''' <summary>
	''' Changes the given <seealso cref="Bitmap"/> opacity
	''' </summary>
	''' <param name="bitmap">The image used as source</param>
	''' <param name="alpha">The new opacity level, value between <c>0.00</c> and <c>1.00</c></param>
	''' <returns><seealso cref="Bitmap"/></returns>
	<Extension()>
	Public Function Opacity(ByRef bitmap As Bitmap, ByVal alpha As Single) As Bitmap

		If bitmap Is Nothing Then Return Nothing
		Dim width As Integer = bitmap.Width
		Dim height As Integer = bitmap.Height
		Dim output As New Bitmap(width, height, format:=PixelFormat.Format32bppPArgb)
		Dim CM As New ColorMatrix()
		' Matrix33 scales alpha only: 0.5 turns alpha 200 into 100 and leaves the colour channels
		' as they were.
		CM.Matrix33 = alpha
		Dim IA As New ImageAttributes()
		IA.SetColorMatrix(CM)
		Using g As Graphics = Graphics.FromImage(output)
			g.Clear(Color.Transparent)
			g.DrawImage(bitmap, New Rectangle(0, 0, width, height), 0, 0, width, height, GraphicsUnit.Pixel, IA)
		End Using

		Return output

	End Function

	''' <summary>
	''' Converts the supplied <seealso cref="Bitmap"/> image to greyscale.
	''' </summary>
	<Extension()>
	Public Function ToGreyscale(ByRef bitmap As Bitmap) As Bitmap
		' Unlike Tint and Opacity, which return Nothing, this method throws on Nothing.
		If bitmap Is Nothing Then Throw New ArgumentNullException("image", "image is null (Nothing in Visual Basic).")
		Dim width As Integer = bitmap.Width
		Dim height As Integer = bitmap.Height
		Dim output As New Bitmap(width, height, format:=PixelFormat.Format32bppPArgb)
		Using g As Graphics = Graphics.FromImage(output)
			' The weights in each column sum to 1.0, so white stays 255 and pure red becomes about
			' 76. All three outputs get the same value, and the identity alpha row keeps
			' transparency.
			Dim ColorMatrix As New ColorMatrix(New Single()() _
			{New Single() {0.3F, 0.3F, 0.3F, 0, 0},
			 New Single() {0.59F, 0.59F, 0.59F, 0, 0},
			 New Single() {0.11F, 0.11F, 0.11F, 0, 0},
			 New Single() {0, 0, 0, 1, 0},
			 New Single() {0, 0, 0, 0, 1}})
			Dim Attributes As New ImageAttributes()
			Attributes.SetColorMatrix(ColorMatrix)
			g.DrawImage(bitmap, New Rectangle(0, 0, width, height), 0, 0, width, height, GraphicsUnit.Pixel, Attributes)
		End Using
		Return output
	End Function

#End Region

End Module
End Namespace
