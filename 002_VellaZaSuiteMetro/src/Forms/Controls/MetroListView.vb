' Draws a flat, vertically stacked list of items inside a scrollable control, with each item
' painted as a filled rectangle and optional text. Items are added and removed only through the
' list's own methods, which also dispose any brush an item created for its back colour. Layout
' does not happen on its own: RecalculateLayout assigns each item's rectangle and the scroll
' extent, and EndUpdate runs it and then repaints. Callers therefore wrap their changes in
' BeginUpdate and EndUpdate, and painting is skipped entirely while frozen.
Namespace Forms.Controls
Public Class MetroListView

    ''' <summary>
    ''' Backing list for Items; its order is the top-to-bottom order used for layout and drawing.
    ''' </summary>
    Private _items As List(Of MetroListViewItem)
    ''' <summary>
    ''' Set by BeginUpdate and cleared by EndUpdate; while True, OnPaint draws nothing, not even the
    ''' background.
    ''' </summary>
    Private _isFrozen As Boolean

    Public Sub New()
        InitializeComponent()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)

        _items = New List(Of MetroListViewItem)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Not _isFrozen Then
            InvokePaintBackground(Me, e)
            ' AutoScrollPosition is negative when scrolled, so with the view scrolled 40 pixels
            ' down an item laid out at y = 40 is drawn at y = 0.
            e.Graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)

            ' Items use the rectangles from the last RecalculateLayout; a newly added item keeps
            ' an empty rectangle until layout runs.
            For Each i As MetroListViewItem In _items
                e.Graphics.FillRectangle(i._backColorBrush, i.DisplayRectangle)
                If i.Text.IsNotEmpty Then TextRenderer.DrawText(e.Graphics, i.Text, Font, i._displayRectangle, i.ForeColor)
            Next

            MyBase.OnPaint(e)
        End If
    End Sub

    Private Sub MetroListView_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

        For i As Integer = 0 To Items.Count - 1
        Next

    End Sub


    <ComponentModel.Category("")>
    <ComponentModel.Description("")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Items As ObjectModel.ReadOnlyCollection(Of MetroListViewItem)
        Get
            ' Returns a read-only wrapper, so callers cannot add or remove through it and must use
            ' AddItem, RemoveItem or ClearItems.
            Return _items.AsReadOnly
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property IsFrozen As Boolean
        Get
            Return _isFrozen
        End Get
    End Property

    Public Sub BeginUpdate()
        _isFrozen = True
    End Sub
    Public Sub EndUpdate()
        _isFrozen = False
        ' Layout runs before Invalidate so the repaint uses the new rectangles and scroll size.
        RecalculateLayout()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Appends the item at the bottom without layout or repaint; its position is assigned at the
    ''' next RecalculateLayout.
    ''' </summary>
    Public Function AddItem(text As String) As MetroListViewItem
        Dim i As New MetroListViewItem(text)
        _items.Add(i)
        Return i
    End Function
    Public Function RemoveItem(item As MetroListViewItem) As Boolean
        ' An item not in the list gives False, and its brush is left alone.
        If Not _items.Contains(item) Then Return False
        ' The shared Brushes.Transparent default is compared by reference and never disposed; only
        ' a brush the item created in its BackColor setter is.
        If item._backColorBrush IsNot Brushes.Transparent Then item._backColorBrush.Dispose()
        Return _items.Remove(item)
    End Function
    Public Sub ClearItems()
        For Each i As MetroListViewItem In _items
            If i._backColorBrush IsNot Brushes.Transparent Then i._backColorBrush.Dispose()
        Next
        ' Neither ClearItems nor RemoveItem repaints or relays out, so follow with EndUpdate to
        ' see the change.
        _items.Clear()
    End Sub

    ''' <summary>
    ''' Stacks items from the top at full control width, each rectangle one pixel narrower and
    ''' shorter than its item, with the next item starting at that rectangle's bottom; items of
    ''' height 14 and 20 in a 100-pixel-wide control get (0,0,99,13) and (0,13,99,19), and the
    ''' scroll height becomes 32.
    ''' </summary>
    Public Sub RecalculateLayout()
        Dim yPos As Integer

        For Each i As MetroListViewItem In _items
            i._displayRectangle = New Rectangle(0, yPos, Width - 1, i.Height - 1)
            Console.WriteLine(i._displayRectangle.ToString)
            yPos += i._displayRectangle.Height
        Next

        ' Only a vertical scroll extent is set; a width of 0 gives no horizontal scrolling range.
        AutoScrollMinSize = New Size(0, yPos)
    End Sub

    Public Class MetroListViewItem
        Private _text As String = ""
        Private _backColor As Color = Color.Transparent
        ''' <summary>
        ''' Starts as the shared transparent brush, which must not be disposed; the BackColor setter
        ''' replaces it with a brush of the item's own.
        ''' </summary>
        Protected Friend _backColorBrush As SolidBrush = Brushes.Transparent
        ''' <summary>
        ''' The theme colour is copied once at construction, so later theme changes do not reach
        ''' existing items.
        ''' </summary>
        Private _foreColor As Color = MetroBackend.ActiveTheme.Colors.AccentDark
        Private _height As Integer = 14
        Protected Friend _displayRectangle As Rectangle

        Public Sub New(text As String)
            _text = text
        End Sub

        <ComponentModel.Category("")>
        <ComponentModel.Description("")>
        <ComponentModel.Browsable(True)>
        <ComponentModel.DefaultValue("")>
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
            End Set
        End Property

        <ComponentModel.Category("")>
        <ComponentModel.Description("")>
        <ComponentModel.Browsable(True)>
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                ' Even setting Transparent creates a new brush, so from the first assignment on
                ' the item owns its brush.
                If _backColorBrush IsNot Brushes.Transparent Then _backColorBrush.Dispose()
                _backColorBrush = New SolidBrush(_backColor)
            End Set
        End Property

        <ComponentModel.Category("")>
        <ComponentModel.Description("")>
        <ComponentModel.Browsable(True)>
        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
            End Set
        End Property

        <ComponentModel.Category("")>
        <ComponentModel.Description("")>
        <ComponentModel.Browsable(True)>
        <ComponentModel.DefaultValue(24)>
        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                ' Only read by RecalculateLayout; changing it moves nothing until layout runs
                ' again.
                _height = value
            End Set
        End Property

        <ComponentModel.Category("")>
        <ComponentModel.Description("")>
        <ComponentModel.Browsable(True)>
        <ComponentModel.DefaultValue(GetType(Rectangle), "0,0,0,0")>
        Public Property DisplayRectangle As Rectangle
            Get
                Return _displayRectangle
            End Get
            Set(value As Rectangle)
                ' A value set here is overwritten by the next RecalculateLayout.
                _displayRectangle = value
            End Set
        End Property

    End Class

End Class
End Namespace
