' Stand-in for MetroFramework.MetroTile (MetroFramework.dll, not served by any registry): only the members
' 003_XBDS/src/ModernTitleButtons.vb uses, drawn with plain WinForms: the background colour, the tile image
' centred when UseTileImage is set, and the text in the bottom-left corner.
Namespace MetroFramework

    Public Class MetroTile
        Inherits Control

#Region " Fields "
        Private _useTileImage As Boolean
        Private _tileImage As Image
#End Region

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

#Region " Properties "
        ''' <summary>
        ''' Whether TileImage is drawn.
        ''' </summary>
        Public Property UseTileImage As Boolean
            Get
                Return _useTileImage
            End Get
            Set(value As Boolean)
                _useTileImage = value
                Invalidate()
            End Set
        End Property

        Public Property TileImage As Image
            Get
                Return _tileImage
            End Get
            Set(value As Image)
                _tileImage = value
                Invalidate()
            End Set
        End Property
#End Region

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            If _useTileImage AndAlso _tileImage IsNot Nothing Then
                ' Scaled down to fit, never up, and centred.
                Dim scale As Single = Math.Min(1.0F, Math.Min(ClientSize.Width / CSng(_tileImage.Width), ClientSize.Height / CSng(_tileImage.Height)))
                Dim w As Integer = CInt(_tileImage.Width * scale), h As Integer = CInt(_tileImage.Height * scale)
                e.Graphics.DrawImage(_tileImage, New Rectangle((ClientSize.Width - w) \ 2, (ClientSize.Height - h) \ 2, w, h))
            End If
            If Text <> "" Then
                TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(2, 0, ClientSize.Width - 4, ClientSize.Height - 2), ForeColor, TextFormatFlags.Left Or TextFormatFlags.Bottom Or TextFormatFlags.EndEllipsis)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

    End Class

End Namespace
