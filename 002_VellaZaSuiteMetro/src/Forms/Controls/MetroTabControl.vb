' Paints the tab headers itself. It draws the background, then each tab's caption in the theme
' caption font: the selected tab in ControlText, the others in Accent, each filled with BackColor
' inside the header rectangle laid out by the base control.
Imports VellaZa.Suite.Metro.MetroBackend

Namespace Forms.Controls
Public Class MetroTabControl
    Inherits TabControl

    Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The base paints only the background; with UserPaint set, the tab captions drawn below
        ' are the only foreground.
        MyBase.OnPaintBackground(e)
        PaintForeground(e)
    End Sub

    Private Sub PaintForeground(e As PaintEventArgs)
        For i As Integer = 0 To TabPages.Count - 1
            DrawTab(index:=i, g:=e.Graphics)
        Next
    End Sub


    ' Draw the tab and its text at the specified index on the specified Graphics onto
    ' which the tab and its text are drawn.
    Private Sub DrawTab(ByVal index As Integer, ByVal g As Graphics)
        Dim tp As TabPage = TabPages(index)
        ' GetTabRect returns the header bounds computed by the base TabControl, so the text
        ' follows its layout.
        Dim tr As Rectangle = GetTabRect(index)

        If SelectedIndex = index Then
            TextRenderer.DrawText(g, tp.Text, ActiveTheme.Fonts.Caption, tr, ActiveTheme.Colors.ControlText, BackColor)
        Else
            TextRenderer.DrawText(g, tp.Text, ActiveTheme.Fonts.Caption, tr, ActiveTheme.Colors.Accent, BackColor)
        End If
    End Sub

    Private Sub MetroTabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem
        Console.WriteLine(e.State.ToString)
    End Sub
End Class
End Namespace
