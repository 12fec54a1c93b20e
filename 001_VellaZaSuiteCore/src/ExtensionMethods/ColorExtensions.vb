Imports System.Drawing
Imports System.Runtime.CompilerServices

Namespace ExtensionMethods
Public Module ColorExtensions

#Region "Methods "

	''' <summary>
	''' Indicates whether this <see cref="Color"/> structure is uninitialized.
	''' </summary>
	<Extension()>
	Public Function IsEmpty(ByVal color As Color) As Boolean
		' Compares the channels, not Color.Empty: FromArgb(0, 0, 0, 0) counts as empty, while
		' Color.Transparent (A = 0, RGB = 255) does not.
		Return ((color.A = 0) AndAlso
						(color.R = 0) AndAlso
						(color.G = 0) AndAlso
						(color.B = 0))
	End Function

	''' <summary>
	''' Indicates whether this <see cref="Color"/> structure is initialized.
	''' </summary>
	<Extension()>
	Public Function IsNotEmpty(ByVal color As Color) As Boolean
		Return ((color.A <> 0) OrElse
						(color.R <> 0) OrElse
						(color.G <> 0) OrElse
						(color.B <> 0))
	End Function

#Region "LightenColor "

	''' <summary>
	''' Lightens the specified color.
	''' </summary>
	''' <param name="color">The original color.</param>
	''' <param name="percent">The percent.</param>
	<Extension()>
	Public Function LightenColor(ByVal color As Color,
								 ByVal percent As Integer) As Color

		' 0 is rejected, not treated as no change; 100 always gives white.
		If (percent < 1) OrElse (percent > 100) Then
			Throw New ArgumentOutOfRangeException(
				paramName:="percent",
				message:="Valid range of Percent is 1 to 100.")
		End If

		Dim result As Color
		' Moves each channel toward 255 by the given share: R = 55 at 50% adds 100 and gives 155,
		' so results stay within 0 to 255.
		Dim r As Integer = color.R + CInt((255 - color.R) / 100 * percent)
		Dim g As Integer = color.G + CInt((255 - color.G) / 100 * percent)
		Dim b As Integer = color.B + CInt((255 - color.B) / 100 * percent)

		' Alpha is carried over unchanged.
		result = Color.FromArgb(alpha:=color.A,
								red:=r,
								green:=g,
								blue:=b)

		Return result
	End Function

#End Region

#End Region

End Module
End Namespace
