Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.Themes

Namespace Forms.Controls
''' <summary>
''' The caption button strip at the top right of a MetroForm. The form's own buttons (menu,
''' minimise, close) sit at the right end; the buttons in Buttons follow them towards the left in the
''' order they were added. The strip sizes its width to its visible buttons and keeps its right edge.
''' </summary>
<ToolboxItem(False)>
Public Class WindowButtons
    Inherits MetroBaseControl

    Private Const GLYPH_BUTTON_WIDTH As Integer = 24
    Private Const SPACER_WIDTH As Integer = 8
    Private Const TEXT_PADDING As Integer = 16

    Private ReadOnly tipProvider As New ToolTip()
    Private hoverButton As Button
    Private pressedButton As Button

    ''' <summary>
    ''' The form's own buttons. MetroForm decides which are shown and handles their clicks.
    ''' </summary>
    Friend ReadOnly MenuButton As New GlyphButton(GlyphButton.Glyphs.Menu)
    Friend ReadOnly MinimiseButton As New GlyphButton(GlyphButton.Glyphs.Minimise)
    Friend ReadOnly CloseButton As New GlyphButton(GlyphButton.Glyphs.Close)

    Public Sub New()
        MyBase.New()
        _buttons = New ObservableCollection(Of Button)
        AddHandler _buttons.CollectionChanged, AddressOf Buttons_CollectionChanged
        MenuButton.Owner = Me
        MinimiseButton.Owner = Me
        CloseButton.Owner = Me
        ForeTheme = AccentedColors.ControlText
        Size = New Size(GLYPH_BUTTON_WIDTH, 23)
        LayoutButtons()
    End Sub

    Private _buttons As ObservableCollection(Of Button)
    ''' <summary>
    ''' The application's own buttons, laid out from the form's buttons towards the left.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Buttons As ObservableCollection(Of Button)
        Get
            Return _buttons
        End Get
    End Property

    Private Sub Buttons_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        If e.NewItems IsNot Nothing Then
            For Each b As Button In e.NewItems
                b.Owner = Me
            Next
        End If
        LayoutButtons()
    End Sub

    ''' <summary>
    ''' Every button from the right end to the left: the form's buttons, then Buttons in order.
    ''' </summary>
    Private Function AllButtons() As IEnumerable(Of Button)
        Return New Button() {CloseButton, MinimiseButton, MenuButton}.Concat(_buttons)
    End Function

    ''' <summary>
    ''' Gives each visible button its bounds and resizes the strip to fit them.
    ''' </summary>
    Friend Sub LayoutButtons()
        If _buttons Is Nothing Then Exit Sub

        Dim visibleButtons As List(Of Button) = AllButtons().Where(Function(b) b.Visible).ToList()
        Dim total As Integer = visibleButtons.Sum(Function(b) b.GetWidth(Font))
        Dim x As Integer = total
        For Each b As Button In visibleButtons
            x -= b.GetWidth(Font)
            b._bounds = New Rectangle(x, 0, b.GetWidth(Font), Height)
        Next
        For Each b As Button In AllButtons().Where(Function(hidden) Not hidden.Visible)
            b._bounds = Rectangle.Empty
        Next

        If Width <> total Then
            SetBounds(Right - total, Top, total, Height)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End If
        Invalidate()
    End Sub

    Private Function ButtonAt(location As Point) As Button
        Return AllButtons().FirstOrDefault(Function(b) b.Visible AndAlso b.Enabled AndAlso Not TypeOf b Is SpacerButton AndAlso b.Bounds.Contains(location))
    End Function

#Region "Overrides"

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        LayoutButtons()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        LayoutButtons()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.FillRectangle(_backThemeBrush, ClientRectangle)

        ' Glyphs turn grey while the form is inactive, as the caption text does.
        Dim activeBrush As Brush = If(IsFormActive OrElse DesignMode, _foreThemeBrush, MetroBackend.ActiveTheme.Brushes.ControlGreyText)
        For Each b As Button In AllButtons()
            If Not b.Visible OrElse TypeOf b Is SpacerButton Then Continue For
            If b.Enabled AndAlso (b Is pressedButton OrElse b.Checked) Then
                e.Graphics.FillRectangle(MetroBackend.ActiveTheme.Brushes.Control, b.Bounds)
            ElseIf b.Enabled AndAlso b Is hoverButton Then
                e.Graphics.FillRectangle(MetroBackend.ActiveTheme.Brushes.ControlLight, b.Bounds)
            End If
            b.Draw(e.Graphics, If(b.Enabled, activeBrush, MetroBackend.ActiveTheme.Brushes.ControlGreyText))
        Next
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim b As Button = ButtonAt(e.Location)
        If b IsNot hoverButton Then
            hoverButton = b
            tipProvider.SetToolTip(Me, If(b IsNot Nothing, b.ToolTip, ""))
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        hoverButton = Nothing
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then
            pressedButton = ButtonAt(e.Location)
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' A button is clicked when the left button is released over the button it went down on.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim b As Button = pressedButton
        pressedButton = Nothing
        Invalidate()
        If b IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso b.Bounds.Contains(e.Location) Then b.PerformClick()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then tipProvider.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Corners of a button, clockwise from the top left.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum ButtonLocations
        TopLeft
        TopRight
        BottomRight
        BottomLeft
    End Enum

    ''' <summary>
    ''' A button of the strip. Clicked is raised when it is pressed with the mouse or PerformClick
    ''' is called while it is enabled.
    ''' </summary>
    Public MustInherit Class Button

        Public Event Clicked(sender As Object, e As ClickedEventArgs)

        Friend Owner As WindowButtons
        Friend _bounds As Rectangle

        ''' <summary>
        ''' The button's area within the strip; empty while it is hidden or not laid out.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return _bounds
            End Get
        End Property

        Private _text As String = ""
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.LayoutButtons()
            End Set
        End Property

        Public Property ToolTip As String = ""

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Private _enabled As Boolean = True
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Private _visible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Owner IsNot Nothing Then Owner.LayoutButtons()
            End Set
        End Property

        Public Sub PerformClick()
            If _enabled Then RaiseEvent Clicked(Me, New ClickedEventArgs())
        End Sub

        ''' <summary>
        ''' Returns a corner of the button in screen coordinates, for example where a drop-down menu
        ''' should open. The button's area is first grown by growWidth and growHeight, then the
        ''' corner is moved by offsetX and offsetY.
        ''' </summary>
        Public Function GetButtonPoint(location As ButtonLocations, offsetX As Integer, offsetY As Integer, growWidth As Integer, growHeight As Integer) As Point
            Dim area As New Rectangle(_bounds.X, _bounds.Y, _bounds.Width + growWidth, _bounds.Height + growHeight)
            Dim corner As Point
            Select Case location
                Case ButtonLocations.TopLeft
                    corner = area.Location
                Case ButtonLocations.TopRight
                    corner = New Point(area.Right, area.Top)
                Case ButtonLocations.BottomRight
                    corner = New Point(area.Right, area.Bottom)
                Case Else
                    corner = New Point(area.Left, area.Bottom)
            End Select
            corner.Offset(offsetX, offsetY)
            Return If(Owner IsNot Nothing, Owner.PointToScreen(corner), corner)
        End Function

        Protected Friend Overridable Function GetWidth(font As Font) As Integer
            Return GLYPH_BUTTON_WIDTH
        End Function

        ''' <summary>
        ''' Draws the button's content inside Bounds.
        ''' </summary>
        Protected Friend MustOverride Sub Draw(g As Graphics, brush As Brush)

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Class ClickedEventArgs
            Inherits EventArgs
        End Class

    End Class

    ''' <summary>
    ''' A button showing a short caption, such as "REFRESH".
    ''' </summary>
    Public Class TextButton
        Inherits Button

        Public Sub New(text As String, toolTip As String)
            Me.Text = text
            Me.ToolTip = toolTip
        End Sub

        Protected Friend Overrides Function GetWidth(font As Font) As Integer
            Return TextRenderer.MeasureText(Text, font).Width + TEXT_PADDING
        End Function

        Protected Friend Overrides Sub Draw(g As Graphics, brush As Brush)
            Using format As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.DrawString(Text, Owner.Font, brush, Bounds, format)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A button showing three bars, for opening a menu.
    ''' </summary>
    Public Class SettingsButton
        Inherits Button

        Public Sub New(toolTip As String)
            Me.ToolTip = toolTip
        End Sub

        Protected Friend Overrides Sub Draw(g As Graphics, brush As Brush)
            Dim x As Integer = Bounds.X + (Bounds.Width - 10) \ 2
            Dim y As Integer = Bounds.Y + Bounds.Height \ 2
            For Each barY As Integer In {y - 4, y - 1, y + 2}
                g.FillRectangle(brush, x, barY, 10, 2)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' An empty gap between buttons; it cannot be clicked.
    ''' </summary>
    Public Class SpacerButton
        Inherits Button

        Protected Friend Overrides Function GetWidth(font As Font) As Integer
            Return SPACER_WIDTH
        End Function

        Protected Friend Overrides Sub Draw(g As Graphics, brush As Brush)
        End Sub
    End Class

    ''' <summary>
    ''' The form's own caption buttons, drawn with lines so they do not depend on a symbol font.
    ''' </summary>
    Friend Class GlyphButton
        Inherits Button

        Friend Enum Glyphs
            Close
            Minimise
            Menu
        End Enum

        Private ReadOnly glyph As Glyphs

        Public Sub New(glyph As Glyphs)
            Me.glyph = glyph
        End Sub

        Protected Friend Overrides Sub Draw(g As Graphics, brush As Brush)
            Dim cx As Integer = Bounds.X + Bounds.Width \ 2
            Dim cy As Integer = Bounds.Y + Bounds.Height \ 2
            Select Case glyph
                Case Glyphs.Close
                    Using p As New Pen(brush, 1.6F)
                        g.DrawLine(p, cx - 4, cy - 4, cx + 4, cy + 4)
                        g.DrawLine(p, cx - 4, cy + 4, cx + 4, cy - 4)
                    End Using
                Case Glyphs.Minimise
                    g.FillRectangle(brush, cx - 5, cy + 2, 10, 2)
                Case Glyphs.Menu
                    Utility.Image.DrawArrow(g, brush, cx - 4, cy - 2, 8, 4)
            End Select
        End Sub
    End Class

#End Region

End Class
End Namespace
