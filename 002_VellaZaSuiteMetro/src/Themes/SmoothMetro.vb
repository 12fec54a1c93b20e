' Builds a theme whose accent comes straight from the desktop window manager colorization color,
' without the swaps MetroTheme makes, and derives lighter, darker and translucent accent shades
' from it. Control colors are translucent blacks, so they tint whatever lies beneath them rather
' than being fixed greys. The brushes are gradients built over fixed rectangles.
Namespace Themes
    Public Class SmoothMetro : Inherits BaseTheme

        Public Sub New()
            MyBase.Name = "SmoothMetro"
            MyBase.Colors.Accent = Utility.SystemParameters.DesktopWindowManager.ColorizationColor
            MyBase.Colors._accentSystem = MyBase.Colors.Accent
            MyBase.Colors.AccentLight = System.Windows.Forms.ControlPaint.Light(MyBase.Colors.Accent, 0.33)
            MyBase.Colors.AccentLightLight = System.Windows.Forms.ControlPaint.Light(MyBase.Colors.Accent, 0.65)
            ' Alpha 128 makes the dark accent half transparent, and the 0.01 darkening is slight.
            MyBase.Colors.AccentDark = System.Drawing.Color.FromArgb(128, System.Windows.Forms.ControlPaint.Dark(MyBase.Colors.Accent, 0.01))
            MyBase.Colors.AccentDarkDark = System.Drawing.Color.FromArgb(235, System.Windows.Forms.ControlPaint.Dark(MyBase.Colors.Accent, 0.1))
            ' Example: an accent of (0, 120, 215) gives a contrasting color of (255, 255, 0),
            ' which is drawn at alpha 50.
            MyBase.Colors.AccentContrast = System.Drawing.Color.FromArgb(50, Utility.ColorHelper.GetContrastingColor(MyBase.Colors.Accent))
            MyBase.Colors.AccentDisabled = System.Drawing.Color.FromArgb(70, MyBase.Colors.Accent)
            MyBase.Colors.AccentText = System.Drawing.Color.White
            MyBase.Colors.AccentGreyText = System.Drawing.Color.FromArgb(128, System.Drawing.Color.White)

            ' Over a white surface, black at alpha 45 blends to about 255 - 45 = 210 per channel,
            ' a light grey.
            MyBase.Colors.Control = System.Drawing.Color.FromArgb(45, System.Drawing.Color.Black)
            MyBase.Colors.ControlLight = System.Drawing.Color.FromArgb(25, System.Drawing.Color.Black)
            MyBase.Colors.ControlLightLight = System.Drawing.Color.FromArgb(11, System.Drawing.Color.Black)
            MyBase.Colors.ControlDark = System.Drawing.Color.FromArgb(70, System.Drawing.Color.Black)
            MyBase.Colors.ControlDarkDark = System.Drawing.Color.FromArgb(120, System.Drawing.Color.Black)
            MyBase.Colors.ControlText = System.Drawing.Color.Black
            MyBase.Colors.ControlGreyText = System.Drawing.Color.FromArgb(170, MyBase.Colors.ControlText)

            ' Each gradient brush is sized to a fixed rectangle. Areas larger than 400 by 200 or
            ' 135 by 25 repeat the gradient, because the brush tiles by default.
            MyBase.Brushes.Accent = New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Rectangle(0, 0, 400, 200), MyBase.Colors.Accent, System.Drawing.Color.White, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)

            MyBase.Brushes.Control = New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Rectangle(0, 0, 135, 25), MyBase.Colors.Control, MyBase.Colors.ControlLightLight, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            MyBase.Brushes.ControlDark = New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Rectangle(0, 0, 135, 25), MyBase.Colors.ControlDarkDark, MyBase.Colors.ControlLight, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

            MyBase.Fonts.Header1 = New System.Drawing.Font("Segoe UI", 18)
            MyBase.Fonts.Header2 = New System.Drawing.Font("Segoe UI", 16)
            MyBase.Fonts.Header3 = New System.Drawing.Font("Segoe UI", 14)
            MyBase.Fonts.Header4 = New System.Drawing.Font("Segoe UI", 12)
            MyBase.Fonts.Section = New System.Drawing.Font("Segoe UI", 10)
            MyBase.Fonts.Caption = New System.Drawing.Font("Segoe UI", 10)
            ' Body text is 8.25 points here, smaller than the Metro theme's 9.
            MyBase.Fonts.Body = New System.Drawing.Font("Segoe UI", 8.25)
            MyBase.Fonts.Glyph = New System.Drawing.Font("Webdings", 11)
        End Sub

    End Class
End Namespace
