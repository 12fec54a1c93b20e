' Applies the suite's brightness and contrast adjustment to the image of a PictureBox, in place.
Namespace ExtensionMethods
    Public Module PictureBoxExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Sub SetupMetroImageContrast(pictureBox As Windows.Forms.PictureBox,
                                           Optional contrast As Single = 0.5,
                                           Optional brightness As Single = 0)
            ' An empty PictureBox is left alone. Otherwise the returned image replaces the current
            ' one.
            If pictureBox.Image IsNot Nothing Then
                pictureBox.Image = Utility.Image.SetBrightness(pictureBox.Image, contrast, brightness)
            End If
        End Sub

    End Module
End Namespace
