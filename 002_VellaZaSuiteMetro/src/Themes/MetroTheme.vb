' Builds the Metro theme. The accent comes from the caller or, failing that, from the desktop
' window manager's colorization color, and near-white or near-black accents are swapped for fixed
' colors. The base theme's fonts are then filled with Segoe UI sizes plus a Webdings glyph font.
Namespace Themes

    Public Class MetroTheme : Inherits BaseTheme

        Public Sub New(Optional defaultAccentColor As System.Nullable(Of System.Drawing.Color) = Nothing)

            MyBase.Name = "Metro"

            ' True only when the caller supplied an accent.
            MyBase._isDefaultColor = defaultAccentColor.HasValue

            Dim accent As System.Drawing.Color = If(defaultAccentColor.HasValue, defaultAccentColor.Value, Utility.SystemParameters.DesktopWindowManager.ColorizationColor)

            'convert dark white
            If accent.R = 217 AndAlso accent.G = 217 AndAlso accent.B = 217 Then
                accent = System.Drawing.Color.DeepSkyBlue
            End If
            'convert dark black
            If accent.R <= 16 AndAlso accent.G <= 16 AndAlso accent.B <= 16 Then
                accent = System.Drawing.Color.Silver
            End If
            'convert light white
            If accent.R >= 240 AndAlso accent.G >= 240 AndAlso accent.B >= 240 Then
                accent = System.Drawing.Color.Gainsboro
            End If

            MyBase.Colors.Accent = accent

            MyBase.Colors._accentSystem = accent

            MyBase.Fonts.Header1 = New System.Drawing.Font("Segoe UI", 18)
            MyBase.Fonts.Header2 = New System.Drawing.Font("Segoe UI", 16)
            MyBase.Fonts.Header3 = New System.Drawing.Font("Segoe UI", 14)
            MyBase.Fonts.Header4 = New System.Drawing.Font("Segoe UI", 12)
            MyBase.Fonts.Section = New System.Drawing.Font("Segoe UI", 10)
            ' Caption reuses the Section font object rather than getting its own instance.
            MyBase.Fonts.Caption = MyBase.Fonts.Section
            MyBase.Fonts.Body = New System.Drawing.Font("Segoe UI", 9)
            MyBase.Fonts.Glyph = New System.Drawing.Font("Webdings", 11)
        End Sub

    End Class

End Namespace
