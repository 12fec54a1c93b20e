Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A combo box whose items carry text, an image, a text colour and any data. Separator items
    ''' head a section of the list and cannot be selected. SelectedItemChanged reports the item left
    ''' and the item chosen whenever a different item becomes selected.
    ''' </summary>
    Public Class ComboBoxEx : Inherits ComboBox

        ''' <summary>
        ''' Item heights: Standard and DropDownList leave room for a 16 pixel image, Condensed fits
        ''' the text only.
        ''' </summary>
        Public Enum ComboBoxStyles
            Standard
            Condensed
            DropDownList
        End Enum

        Public Event SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs)

        Private ReadOnly _items As ComboBoxExItemCollection
        Private _comboBoxStyle As ComboBoxStyles = ComboBoxStyles.Standard
        Private _dropDownBackStartColor As Color = SystemColors.Window
        Private _dropDownBackEndColor As Color = SystemColors.Window
        Private _highlightOverrideColor As Color = Color.Empty
        Private _selectedItem As ComboBoxExBaseItem
        Private _selectedIndex As Integer = -1

        Public Sub New()
            _items = New ComboBoxExItemCollection(Me)
            DrawMode = DrawMode.OwnerDrawVariable
            DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            ' Mono sizes the drop-down list by ItemHeight, so it must match the measured items.
            ItemHeight = MeasureItemHeight()
        End Sub

#Region "Properties"
        ''' <summary>
        ''' The items of the list. Only ComboBoxExItem and ComboBoxExItemSeparator are held.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Shadows ReadOnly Property Items As ComboBoxExItemCollection
            Get
                Return _items
            End Get
        End Property

        <Category("Appearance"), DefaultValue(GetType(ComboBoxStyles), "Standard")>
        Public Property ComboBoxStyle As ComboBoxStyles
            Get
                Return _comboBoxStyle
            End Get
            Set(value As ComboBoxStyles)
                _comboBoxStyle = value
                ItemHeight = MeasureItemHeight()
                RefreshItems()
            End Set
        End Property

        ''' <summary>
        ''' The colour at the top of each item's background in the drop-down list.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(Color), "Window")>
        Public Property DropDownBackStartColor As Color
            Get
                Return _dropDownBackStartColor
            End Get
            Set(value As Color)
                _dropDownBackStartColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The colour at the bottom of each item's background in the drop-down list.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(Color), "Window")>
        Public Property DropDownBackEndColor As Color
            Get
                Return _dropDownBackEndColor
            End Get
            Set(value As Color)
                _dropDownBackEndColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The background of the highlighted item; Empty uses the system highlight colour.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(Color), "Empty")>
        Public Property HighlightOverrideColor As Color
            Get
                Return _highlightOverrideColor
            End Get
            Set(value As Color)
                _highlightOverrideColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The Data of the selected item, or Nothing when no item is selected.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property SelectedItemData As Object
            Get
                Dim item = TryCast(SelectedItem, ComboBoxExBaseItem)
                Return If(item Is Nothing, Nothing, item.Data)
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' The first item that can be selected, or Nothing.
        ''' </summary>
        Public Function GetFirstItem() As ComboBoxExBaseItem
            Return _items.OfType(Of ComboBoxExItem).FirstOrDefault()
        End Function

        Public Sub SelectFirstItem()
            Dim item = GetFirstItem()
            If item IsNot Nothing Then SelectedIndex = _items.IndexOf(item)
        End Sub

        ''' <summary>
        ''' Selects the first item whose Data equals data; when there is none, selects the item at
        ''' defaultIndex (-1 for no selection).
        ''' </summary>
        Public Sub SelectItemByData(data As Object, defaultIndex As Integer)
            For i As Integer = 0 To _items.Count - 1
                If TypeOf _items(i) Is ComboBoxExItem AndAlso Object.Equals(_items(i).Data, data) Then
                    SelectedIndex = i
                    Return
                End If
            Next
            SelectedIndex = defaultIndex
        End Sub

        ''' <summary>
        ''' A fully transparent image, for items that should be indented like items with images.
        ''' </summary>
        Public Shared Function GetTransparentImageBySize(width As Integer, height As Integer) As Image
            Return New Bitmap(width, height, Imaging.PixelFormat.Format32bppArgb)
        End Function
#End Region

#Region "Selection and drawing"
        ''' <summary>
        ''' A separator cannot be selected: the selection moves on to the next item in the direction
        ''' it came from, or back when there is none.
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            Dim index As Integer = SelectedIndex
            If index >= 0 AndAlso TypeOf _items(index) Is ComboBoxExItemSeparator Then
                Dim [step] As Integer = If(index < _selectedIndex, -1, 1)
                Dim target As Integer = index + [step]
                While target >= 0 AndAlso target < _items.Count AndAlso TypeOf _items(target) Is ComboBoxExItemSeparator
                    target += [step]
                End While
                If target < 0 OrElse target >= _items.Count Then target = If(_selectedIndex < _items.Count, _selectedIndex, -1)
                SelectedIndex = target
                Return
            End If

            _selectedIndex = index
            MyBase.OnSelectedIndexChanged(e)

            Dim newItem = If(index >= 0, _items(index), Nothing)
            If newItem IsNot _selectedItem Then
                Dim oldItem = _selectedItem
                _selectedItem = newItem
                If newItem IsNot Nothing Then RaiseEvent SelectedItemChanged(Me, New SelectedItemChangedEventArgs(oldItem, newItem))
            End If
        End Sub

        Protected Overrides Sub OnMeasureItem(e As MeasureItemEventArgs)
            MyBase.OnMeasureItem(e)
            e.ItemHeight = MeasureItemHeight()
        End Sub

        Private Function MeasureItemHeight() As Integer
            Return If(_comboBoxStyle = ComboBoxStyles.Condensed, Font.Height + 2, Math.Max(16, Font.Height) + 4)
        End Function

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            ItemHeight = MeasureItemHeight()
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 OrElse e.Index >= _items.Count Then
                e.DrawBackground()
                Return
            End If

            Dim item As ComboBoxExBaseItem = _items(e.Index)
            Dim inEditBox As Boolean = (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit
            Dim selected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected AndAlso TypeOf item Is ComboBoxExItem
            Dim bounds As Rectangle = e.Bounds

            If selected Then
                Using brush As New SolidBrush(If(_highlightOverrideColor.IsEmpty, SystemColors.Highlight, _highlightOverrideColor))
                    e.Graphics.FillRectangle(brush, bounds)
                End Using
            ElseIf inEditBox Then
                Using brush As New SolidBrush(BackColor)
                    e.Graphics.FillRectangle(brush, bounds)
                End Using
            ElseIf bounds.Width > 0 AndAlso bounds.Height > 0 Then
                Using brush As New LinearGradientBrush(bounds, _dropDownBackStartColor, _dropDownBackEndColor, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, bounds)
                End Using
            End If

            If TypeOf item Is ComboBoxExItemSeparator Then
                Dim textSize As Size = TextRenderer.MeasureText(e.Graphics, item.Text, Font)
                TextRenderer.DrawText(e.Graphics, item.Text, Font, New Point(bounds.Left + 2, bounds.Top + (bounds.Height - textSize.Height) \ 2), SystemColors.GrayText)
                Dim y As Integer = bounds.Top + bounds.Height \ 2
                Using pen As New Pen(SystemColors.ControlDark)
                    e.Graphics.DrawLine(pen, bounds.Left + textSize.Width + 4, y, bounds.Right - 2, y)
                End Using
                Return
            End If

            Dim textLeft As Integer = bounds.Left + 2
            If item.Image IsNot Nothing Then
                Dim size As Integer = Math.Min(16, bounds.Height - 2)
                e.Graphics.DrawImage(item.Image, New Rectangle(bounds.Left + 2, bounds.Top + (bounds.Height - size) \ 2, size, size))
                textLeft += size + 4
            End If

            Dim foreColor As Color = If(selected, SystemColors.HighlightText, If(item.ForeColor.IsEmpty, Me.ForeColor, item.ForeColor))
            TextRenderer.DrawText(e.Graphics, item.Text, Font, New Rectangle(textLeft, bounds.Top, bounds.Right - textLeft, bounds.Height), foreColor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)

            If (e.State And DrawItemState.Focus) = DrawItemState.Focus AndAlso Not inEditBox Then e.DrawFocusRectangle()
        End Sub
#End Region

#Region "Nested types"
        ''' <summary>
        ''' What every item has. ToString gives Text, so the base list shows and sorts by it.
        ''' </summary>
        Public MustInherit Class ComboBoxExBaseItem
            Public Property Text As String
            Public Property Image As Image
            Public Property ForeColor As Color = Color.Empty
            Public Property Data As Object

            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        ''' <summary>
        ''' An item that can be selected.
        ''' </summary>
        Public Class ComboBoxExItem : Inherits ComboBoxExBaseItem
            Public Sub New(text As String)
                Me.Text = text
            End Sub

            Public Sub New(text As String, image As Image)
                Me.New(text)
                Me.Image = image
            End Sub

            Public Sub New(text As String, image As Image, data As Object)
                Me.New(text, image)
                Me.Data = data
            End Sub

            Public Sub New(text As String, image As Image, foreColor As Color, data As Object)
                Me.New(text, image, data)
                Me.ForeColor = foreColor
            End Sub
        End Class

        ''' <summary>
        ''' A heading line between groups of items; it cannot be selected.
        ''' </summary>
        Public Class ComboBoxExItemSeparator : Inherits ComboBoxExBaseItem
            Public Sub New(text As String)
                Me.Text = text
            End Sub
        End Class

        ''' <summary>
        ''' The items of a ComboBoxEx, kept in the base combo box's own list.
        ''' </summary>
        Public Class ComboBoxExItemCollection : Implements IEnumerable(Of ComboBoxExBaseItem)
            Private ReadOnly _owner As ComboBoxEx

            Friend Sub New(owner As ComboBoxEx)
                _owner = owner
            End Sub

            Private ReadOnly Property BaseItems As ComboBox.ObjectCollection
                Get
                    Return DirectCast(_owner, ComboBox).Items
                End Get
            End Property

            Public ReadOnly Property Count As Integer
                Get
                    Return BaseItems.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(index As Integer) As ComboBoxExBaseItem
                Get
                    Return DirectCast(BaseItems(index), ComboBoxExBaseItem)
                End Get
            End Property

            Public Function Add(item As ComboBoxExBaseItem) As ComboBoxExBaseItem
                BaseItems.Add(item)
                Return item
            End Function

            Public Function Add(text As String, image As Image) As ComboBoxExItem
                Return DirectCast(Add(New ComboBoxExItem(text, image)), ComboBoxExItem)
            End Function

            ''' <summary>
            ''' Adds an item whose Data is key.
            ''' </summary>
            Public Function Add(key As Object, text As String, image As Image) As ComboBoxExItem
                Return DirectCast(Add(New ComboBoxExItem(text, image, key)), ComboBoxExItem)
            End Function

            Public Function Add(text As String, image As Image, foreColor As Color, data As Object) As ComboBoxExItem
                Return DirectCast(Add(New ComboBoxExItem(text, image, foreColor, data)), ComboBoxExItem)
            End Function

            Public Function IndexOf(item As ComboBoxExBaseItem) As Integer
                Return BaseItems.IndexOf(item)
            End Function

            Public Sub Clear()
                BaseItems.Clear()
                _owner._selectedItem = Nothing
                _owner._selectedIndex = -1
            End Sub

            Public Function GetEnumerator() As IEnumerator(Of ComboBoxExBaseItem) Implements IEnumerable(Of ComboBoxExBaseItem).GetEnumerator
                Return BaseItems.Cast(Of ComboBoxExBaseItem).GetEnumerator()
            End Function

            Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
                Return GetEnumerator()
            End Function
        End Class

        ''' <summary>
        ''' OldItem is Nothing when nothing was selected before.
        ''' </summary>
        Public Class SelectedItemChangedEventArgs : Inherits EventArgs
            Public Sub New(oldItem As ComboBoxExBaseItem, newItem As ComboBoxExBaseItem)
                Me.OldItem = oldItem
                Me.NewItem = newItem
            End Sub

            Public ReadOnly Property OldItem As ComboBoxExBaseItem
            Public ReadOnly Property NewItem As ComboBoxExBaseItem
        End Class
#End Region

    End Class
End Namespace
