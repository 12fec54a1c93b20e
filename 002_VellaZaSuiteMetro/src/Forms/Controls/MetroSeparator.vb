' Paints a separator as a solid fill in one cached brush: the fore theme's brush while the control
' is enabled on an active Metro form, otherwise the active theme's grey text brush. RecreateColors
' picks that brush, and OnPaint only reads it.
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls
<ToolboxItem(True)>
Public Class MetroSeparator
    Inherits MetroBaseControl

#Region "Enums"

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum Modes
        Normal
        Contrast
        Light
        LightLight
        Dark
        DarkDark
    End Enum

#End Region ' Enums

#Region "Fields"
    Private activeFillBrush As Brush

#End Region ' Fields

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.ContainerControl Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or
                 ControlStyles.AllPaintingInWmPaint, True)

        BackColor = Color.Transparent
        ForeTheme = AccentedColors.Accent
        ' Picks the brush before the first paint, since FillRectangle throws on a Nothing brush.
        RecreateColors()
    End Sub

#End Region ' Constructors

#Region "Methods | Protecteds"

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Fills just the clip rectangle, and ResizeRedraw makes a resize repaint all of it.
        e.Graphics.FillRectangle(activeFillBrush, e.ClipRectangle)
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Methods | Publics"

    Public Overrides Sub RecreateColors()
        ' A missing or inactive form, or a disabled control, falls back to grey.
        activeFillBrush = If(_metroForm IsNot Nothing AndAlso _metroForm.IsActive AndAlso Enabled, _foreThemeBrush, MetroBackend.ActiveTheme.Brushes.ControlGreyText)
        MyBase.RecreateColors()
    End Sub

    ' A new fore theme replaces the brush held above, so it is picked up again.
    Private Sub MetroSeparator_ForeThemeChanged(sender As Object, e As ThemeColorChangedEventArgs) Handles Me.ForeThemeChanged
        RecreateColors()
    End Sub

#End Region ' Methods | Publics

End Class
End Namespace
