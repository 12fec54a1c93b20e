Imports VellaZa.Suite.Core.Utility
Namespace ExtensionMethods
    Public Module ImageExtensions

        ''' <summary>
        ''' Creates an Icon from an Image object.
        ''' </summary>
        ''' <param name="image">Represents the Image object to convert.</param>
        ''' <returns>Represents the converted Icon object.</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function ToIcon(image As System.Drawing.Image) As System.Drawing.Icon
            ' Nothing passes through as Nothing here, whereas ToHIcon throws.
            If image Is Nothing Then Return Nothing
            ' Throws InvalidCastException for any Image that is not a Bitmap, such as a Metafile.
            ' The Bitmap conversion returns an owned copy and releases the handle from GetHicon.
            Return BitmapExtensions.ToIcon(DirectCast(image, System.Drawing.Bitmap))
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function Opacity(ByRef image As System.Drawing.Image, ByVal alpha As Single) As System.Drawing.Image
            ' ByRef is never reassigned here. Passing a non-Bitmap Image fails at the cast.
            Return ExtensionMethods.BitmapExtensions.Opacity(DirectCast(image, System.Drawing.Bitmap), alpha)
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToGreyscale(ByRef image As System.Drawing.Image) As System.Drawing.Image
            Return ExtensionMethods.BitmapExtensions.ToGreyscale(DirectCast(image, System.Drawing.Bitmap))
        End Function

        ''' <summary>
        ''' Gets a Windows hIcon for the image.
        ''' </summary>
        ''' <param name="value">Represents the image to convert.</param>
        ''' <returns>The hIcon equivalent of the image.</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function ToHIcon(value As System.Drawing.Image) As System.IntPtr
            If value Is Nothing Then Throw New System.ArgumentNullException(NameOf(value), String.Format("{0} cannot be null (Nothing in Visual Basic).", NameOf(value)))
            ' The caller owns the returned HICON and must release it with DestroyIcon. Non-Bitmap
            ' images throw at the cast.
            Return DirectCast(value, System.Drawing.Bitmap).GetHicon
        End Function

        ''' <summary>
        ''' Not an extension method. Contrast and brightness are forwarded unchanged, with defaults
        ''' 0.5 and 0.
        ''' </summary>
        Public Function SetupMetroImageContrast(image As System.Drawing.Image,
                                               Optional contrast As Single = 0.5,
                                               Optional brightness As Single = 0) As System.Drawing.Image
            Return Utility.Image.SetBrightness(image, contrast, brightness)
        End Function

        Public Function SetOpacitySaturationBrightness(image As System.Drawing.Image,
                                                       Optional opacity As Single = 1,
                                                       Optional saturation As Single = 1,
                                                       Optional brightness As Single = 1) As System.Drawing.Image
            Return Utility.Image.SetOpacitySaturationBrightness(image, opacity, saturation, brightness)
        End Function
    End Module

End Namespace
