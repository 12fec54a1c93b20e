Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace ExtensionMethods
Public Module ButtonExtensions

#Region " Public Methods "

#Region " Appearance "

	''' <summary>
	''' Set the Contrast and Brightness of the icon associated with the <see cref="Button"/>.
	''' </summary>
	''' <param name="button">The <see cref="Button"/> to set the icon constrast and brightness.</param>
	''' <param name="contrast">The icon contrast.</param>
	''' <param name="brightness">The icon brightness.</param>
	<Extension()>
	Public Sub SetupMetroImageContrast(ByVal button As Button, Optional ByVal contrast As Single = 0.5, Optional ByVal brightness As Single = 0)

		' Whatever SetBrightness returns becomes the button's image; the previous Image is not
		' disposed here.
		button.Image = Utility.Image.SetBrightness(button.Image,
												   contrast,
												   brightness)

	End Sub

#End Region

#End Region

End Module
End Namespace
