Imports System.ComponentModel

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A container split into ColumnCount × RowCount equal cells, drawn with GridColor lines. The
    ''' cells of HighlightColumn and of HighlightRow are filled with HighlightColor; Nothing
    ''' highlights no column or row. Child controls are placed freely over the cells.
    ''' </summary>
    Public Class ItemGrid : Inherits Panel

        Private _columnCount As Integer = 1
        Private _rowCount As Integer = 1
        Private _gridColor As Color = SystemColors.ScrollBar
        Private _highlightColor As Color = Color.Transparent
        Private _highlightColumn As Integer?
        Private _highlightRow As Integer?

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Values below 1 count as 1.
        ''' </summary>
        <Category("Layout"), DefaultValue(1)>
        Public Property ColumnCount As Integer
            Get
                Return _columnCount
            End Get
            Set(value As Integer)
                _columnCount = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Values below 1 count as 1.
        ''' </summary>
        <Category("Layout"), DefaultValue(1)>
        Public Property RowCount As Integer
            Get
                Return _rowCount
            End Get
            Set(value As Integer)
                _rowCount = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "ScrollBar")>
        Public Property GridColor As Color
            Get
                Return _gridColor
            End Get
            Set(value As Color)
                _gridColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "Transparent")>
        Public Property HighlightColor As Color
            Get
                Return _highlightColor
            End Get
            Set(value As Color)
                If value <> _highlightColor Then
                    _highlightColor = value
                    Invalidate(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The zero-based column to highlight, or Nothing for none.
        ''' </summary>
        <Category("Appearance")>
        Public Property HighlightColumn As Integer?
            Get
                Return _highlightColumn
            End Get
            Set(value As Integer?)
                _highlightColumn = value
                Invalidate(True)
            End Set
        End Property

        ''' <summary>
        ''' The zero-based row to highlight, or Nothing for none.
        ''' </summary>
        <Category("Appearance")>
        Public Property HighlightRow As Integer?
            Get
                Return _highlightRow
            End Get
            Set(value As Integer?)
                _highlightRow = value
                Invalidate(True)
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The left edge of column, or the right edge of the grid for column = ColumnCount.
        ''' </summary>
        Private Function ColumnEdge(column As Integer) As Integer
            Return CInt(ClientSize.Width * CLng(column) \ _columnCount)
        End Function

        Private Function RowEdge(row As Integer) As Integer
            Return CInt(ClientSize.Height * CLng(row) \ _rowCount)
        End Function

        ''' <summary>
        ''' The highlight is part of the background, so transparent children show it too.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)

            Using brush As New SolidBrush(_highlightColor)
                If _highlightColumn.HasValue Then
                    Dim left As Integer = ColumnEdge(_highlightColumn.Value)
                    e.Graphics.FillRectangle(brush, left, 0, ColumnEdge(_highlightColumn.Value + 1) - left, ClientSize.Height)
                End If
                If _highlightRow.HasValue Then
                    Dim top As Integer = RowEdge(_highlightRow.Value)
                    e.Graphics.FillRectangle(brush, 0, top, ClientSize.Width, RowEdge(_highlightRow.Value + 1) - top)
                End If
            End Using

            Using pen As New Pen(_gridColor)
                For column As Integer = 0 To _columnCount
                    Dim x As Integer = Math.Min(ColumnEdge(column), ClientSize.Width - 1)
                    e.Graphics.DrawLine(pen, x, 0, x, ClientSize.Height - 1)
                Next
                For row As Integer = 0 To _rowCount
                    Dim y As Integer = Math.Min(RowEdge(row), ClientSize.Height - 1)
                    e.Graphics.DrawLine(pen, 0, y, ClientSize.Width - 1, y)
                Next
            End Using
        End Sub

    End Class
End Namespace
