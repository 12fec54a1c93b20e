' Draws a tab strip, plus an optional caption made of text and an image, into an off-screen 32bpp
' premultiplied bitmap, and OnPaint only copies that bitmap to the screen. Property setters,
' collection changes and mouse, keyboard and resize handlers call Recalculate. Recalculate
' recreates the bitmap when the size changes and then runs one of four layout routines, chosen by
' style and orientation. Each routine repaints the bitmap and stores every laid-out tab's Zone,
' which the mouse, drag and GetTabAtPoint code then hit-test. Assigning SelectedTab raises a
' cancellable TabChanging, pushes the tab's panel and watermark to the hosting MetroForm, and then
' raises TabChanged. The tabChangeReason field is shared state: a caller sets it before the
' assignment, and it is reset to Unknown afterwards.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports VellaZa.Suite.Metro.Utility
Imports Image = System.Drawing.Image
Imports Button = VellaZa.Suite.Metro.Utility.Image

Namespace Forms.Controls
<DefaultProperty("Tabs")>
<DefaultEvent("CaptionClick")>
<Serializable()>
Partial Public Class Tabber
    Inherits MetroBaseControl

#Region " Declarations "
    ''' <summary>
    ''' Marker coordinates compared against a tab's WatermarkImageOffset in the SelectedTab setter
    ''' to decide how the offset is copied to the form.
    ''' </summary>
    Private Const WATERMARK_OFFSET_NOTSET_X As Integer = -9549
    Private Const WATERMARK_OFFSET_NOTSET_Y As Integer = -9829

    ''' <summary>
    ''' Hit area of the caption, written by RedrawCaption and set to Rectangle.Empty when no caption
    ''' is drawn; MouseMove and MouseClick test the pointer against it.
    ''' </summary>
    Private captionRectangle As Rectangle
    ''' <summary>
    ''' Set to User by a mouse click just before SelectedTab is assigned, carried into both change
    ''' event args, and reset to Unknown after the change or a cancel, so keyboard, wheel and drag
    ''' changes report Unknown.
    ''' </summary>
    Private tabChangeReason As ChangeReasons = ChangeReasons.Unknown

    ''' <summary>
    ''' Created in the constructor only outside design mode.
    ''' </summary>
    Private highlightColorRamp As ColorRamp
    ''' <summary>
    ''' Everything visible is painted into this bitmap; the width and height fields below record the
    ''' size it was created at, so Recalculate can detect a resize and rebuild it.
    ''' </summary>
    Private buffer As Bitmap
    Private bitmapWidth As Integer
    Private bitmapHeight As Integer
    ''' <summary>
    ''' Recalculate exits at once while this is True, so property setters called from the
    ''' constructor do no layout until the constructor clears it.
    ''' </summary>
    Private isInitialising As Boolean = True

    Public Event CaptionHover As CaptionHoverEventHandler

    Public Event CaptionClick As CaptionClickEventHandler

    Public Event TabHover As TabHoverEventHandler

    Public Event TabChanging As TabChangingEventHandler

    Public Event TabChanged As TabChangedEventHandler

#End Region

#Region " Constructor "
    ''' <summary>
    ''' The order matters: the string format, bitmap and collection must exist before the first
    ''' Recalculate at the end, and isInitialising must be cleared just before it.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer lets OnPaint own all
        ' drawing, and ResizeRedraw invalidates on every resize, which is why Tabber_Resize passes
        ' False to Recalculate.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.ContainerControl Or _
                    ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.OptimizedDoubleBuffer, True)

        ' Text is drawn on one unclipped line, with the mnemonic underline hidden until
        ' Tabber_ChangeUICues reports that keyboard cues are shown.
        textStringFormat = New StringFormat(StringFormatFlags.FitBlackBox Or StringFormatFlags.NoClip Or StringFormatFlags.NoWrap) With {.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Hide}

        bitmapWidth = Me.Width
        bitmapHeight = Me.Height
        ' The initial buffer has the control's size at construction; Recalculate replaces it once
        ' the real size differs.
        buffer = New Bitmap(bitmapWidth, bitmapHeight, PixelFormat.Format32bppPArgb)

        If Not Me.DesignMode Then
            highlightColorRamp = New ColorRamp
        End If

        Me._tabs = New TabCollection
        Me.ItemPadding = New Padding(18, 20, 0, 0)
        Me.Font = MetroBackend.ActiveTheme.Fonts.Section
        ' Adding, removing or replacing tabs triggers a full relayout; the handler is attached
        ' only outside design mode, matching the removal in Tabber_Disposed.
        If Not Me.DesignMode Then AddHandler _tabs.CollectionChanged, AddressOf Tab_CollectionChanged
        Me.isInitialising = False

        ' First real layout, which creates the tab zones and draws the caption.
        Me.Recalculate(True)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' No drawing happens here apart from copying the bitmap, so any visible change must first be
    ''' rendered by Recalculate or RedrawCaption.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.DrawImage(Me.buffer, 0, 0, Me.bitmapWidth, Me.bitmapHeight)
    End Sub

    <System.Security.Permissions.UIPermission(System.Security.Permissions.SecurityAction.Demand, Window:=System.Security.Permissions.UIPermissionWindow.AllWindows)>
    Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean
        ' Matches the mnemonic against the caption text returned by the Text override; the
        ' non-short-circuit And evaluates IsMnemonic even when the control cannot be selected.
        If Me.CanSelect And IsMnemonic(charCode, Me.Text) Then
            Me.Focus()
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Backing field; the layout routines and mouse handlers read it directly, and writing it
    ''' bypasses the change events.
    ''' </summary>
    Private _selectedTab As Tab

    <Category("")>
    <DefaultValue(GetType(Tab), Nothing)>
    <Description("")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <XmlIgnore()>
    Public Property SelectedTab As Tab
        Get
            Return Me._selectedTab
        End Get
        Set(ByVal value As Tab)
            ' The setter does not check whether value is already selected, so callers such as
            ' SelectFirstTab compare first to avoid raising events for no change.
            Dim oldTab As Tab = Me._selectedTab
            Dim e As New TabChangingEventArgs(Me._selectedTab, value, Me.tabChangeReason)

            ' Handlers may set Cancel on the args; it is read right after the event returns.
            RaiseEvent TabChanging(Me, e)

            ' On a cancel, the selection and layout stay as they were and only the pending reason
            ' is cleared.
            If e.Cancel Then
                Me.tabChangeReason = ChangeReasons.Unknown
                Exit Property
            End If

            Me._selectedTab = value
            ' Relayout moves the selected-tab fill to the new tab before the form is updated.
            Me.Recalculate(True)

            ' The form is updated only when the control is hosted in a MetroForm and the new
            ' selection is not Nothing; clearing the selection leaves the form's panel and
            ' watermark unchanged.
            If Me.MetroForm IsNot Nothing AndAlso Me._selectedTab IsNot Nothing Then
                ' The control whose name equals PanelName is activated, unless PanelName is empty.
                If Me._selectedTab IsNot Nothing AndAlso Not Me._selectedTab.PanelName.IsEmpty Then
                    Me.MetroForm.ActivateControlByName(Me._selectedTab.PanelName)
                End If

                ' The tab's WatermarkImage replaces the form's, including when the tab has none.
                Me.MetroForm.WatermarkImage = Me._selectedTab.WatermarkImage

                ' When neither coordinate equals its marker, the offset is copied as is; otherwise
                ' it is still copied whenever it differs from the form's current offset.
                If Me._selectedTab.WatermarkImageOffset.X <> WATERMARK_OFFSET_NOTSET_X AndAlso Me._selectedTab.WatermarkImageOffset.Y <> WATERMARK_OFFSET_NOTSET_Y Then
                    Me.MetroForm.WatermarkImageOffset = Me._selectedTab.WatermarkImageOffset
                ElseIf Me.MetroForm.WatermarkImageOffset <> Me._selectedTab.WatermarkImageOffset Then
                    Me.MetroForm.WatermarkImageOffset = Me._selectedTab.WatermarkImageOffset
                End If
            End If

            ' oldTab was captured before the field changed, so handlers see both the previous and
            ' the new selection.
            RaiseEvent TabChanged(Me, New TabChangedEventArgs(oldTab, Me._selectedTab, Me.tabChangeReason))

            Me.tabChangeReason = ChangeReasons.Unknown
        End Set
    End Property

    ''' <summary>
    ''' Handlers are attached with AddHandler in the constructor rather than with Handles clauses.
    ''' </summary>
    Dim WithEvents _tabs As TabCollection

    <Category("")>
    <DefaultValue(GetType(TabCollection), Nothing)>
    <Description("")>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property Tabs As TabCollection
        Get
            ' Read-only reference; the designer serializes the tabs inside the collection, not the
            ' collection object.
            Return Me._tabs
        End Get
    End Property

    Private _text As String = ""
    <Category("Appearance")>
    <DefaultValue("")>
    <Description("")>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Overrides Property Text As String
        Get
            Return Me._text
        End Get
        Set(ByVal value As String)
            ' Only the caption is redrawn onto the existing bitmap; tab zones are not recomputed.
            Me._text = value
            Me.RedrawCaption(True)
        End Set
    End Property

    ''' <summary>
    ''' Theme brushes captured when the control is created; RecreateColors reads them again after a
    ''' theme change.
    ''' </summary>
    Private _textNormalBrush As SolidBrush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightLight, SolidBrush)
    Private _textHoverBrush As SolidBrush = CType(MetroBackend.ActiveTheme.Brushes.AccentText, SolidBrush)
    ''' <summary>
    ''' Points at either the normal or the hover brush; MouseMove and MouseLeave switch it, and
    ''' RedrawCaption draws the caption text with it.
    ''' </summary>
    Private _textCurrentBrush As SolidBrush = Me._textNormalBrush
    Private textStringFormat As StringFormat

    ''' <summary>
    ''' X shifts the horizontally centred caption; Y is the caption's absolute top edge.
    ''' </summary>
    Private _textOffset As New Point(0, 12)
    <Category("Appearance")>
    <DefaultValue(GetType(Point), "0,12")>
    <Description("")>
    <Browsable(True)>
    Public Property TextOffset As Point
        Get
            Return Me._textOffset
        End Get
        Set(ByVal value As Point)
            Me._textOffset = value
            Me.Recalculate(True)
        End Set
    End Property

    ''' <summary>
    ''' _imageHover holds a faded copy of _image; _imageCurrent shows the faded copy while the
    ''' pointer is off the caption and the full image while it is over it.
    ''' </summary>
    Private _image As Image
    Private _imageHover As Image
    Private _imageCurrent As Image

    <Category("Appearance")>
    <DefaultValue(GetType(Image), Nothing)>
    <Description("")>
    <Browsable(True)>
    Public Property Image As Image
        Get
            Return Me._image
        End Get
        Set(ByVal value As Image)
            ' The previous image is disposed unless the same object is assigned again, and the
            ' faded copy is always disposed because the setter owns it.
            If Me._image IsNot Nothing AndAlso Me._image IsNot value Then Me._image.Dispose()
            If Me._imageHover IsNot Nothing Then Me._imageHover.Dispose()

            Me._image = value

            If value IsNot Nothing Then
                ' Builds the faded copy at half opacity, with the other two factors left at 1.
                Me._imageHover = Button.SetOpacitySaturationBrightness(Me._image, 0.5!, 1.0!, 1.0!)
            End If

            ' The caption starts in its off-hover look, using the faded image.
            Me._imageCurrent = Me._imageHover
            Me.Recalculate(True)
        End Set
    End Property

    Private _backColor As Color = Color.White
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(Color), "White")>
    Public Overrides Property BackColor As Color
        Get
            Return Me._backColor
        End Get
        Set(ByVal value As Color)
            ' Both Zune layouts clear the bitmap with this color, and the Accented horizontal
            ' fade-in starts from it.
            MyBase.BackColor = value
            Me._backColor = value
            Me.Recalculate(True)
        End Set
    End Property

    Private _foreColor As Color = SystemColors.ControlText
    ''' <summary>
    ''' Used for enabled tab text in the Zune vertical layout.
    ''' </summary>
    Private _foreBrush As Brush = SystemBrushes.ControlText
    <Category("Appearance")>
    <Description("")>
    <Browsable(True)>
    <DefaultValue(GetType(SystemColors), "ControlText")>
    Public Overrides Property ForeColor As Color
        Get
            Return Me._foreColor
        End Get
        Set(ByVal value As Color)
            MyBase.ForeColor = value
            Me._foreColor = value
            ' The shared system brush is never disposed here; only a brush created by an earlier
            ' set is.
            If Me._foreBrush IsNot SystemBrushes.ControlText Then Me._foreBrush.Dispose()
            Me._foreBrush = New SolidBrush(Me._foreColor)
            Me.Recalculate(True)
        End Set
    End Property

    ''' <summary>
    ''' Vertical layouts start the first tab's text at this y coordinate.
    ''' </summary>
    Private _initialItemPadding As Integer = 52

    <Category("Appearance")>
    <DefaultValue(52)>
    <Description("")>
    <Browsable(True)>
    Public Property InitialItemPadding As Integer
        Get
            Return Me._initialItemPadding
        End Get
        Set(ByVal value As Integer)
            Me._initialItemPadding = value
            Me.Recalculate(True)
        End Set
    End Property

    ''' <summary>
    ''' In vertical layouts Left is the text x, half of Top extends each zone above its text, and
    ''' Top plus Bottom are added between rows; in horizontal layouts Left is both the leading gap
    ''' and extra zone width, and Left plus Right are added between columns.
    ''' </summary>
    Private _itemPadding As Padding

    <Category("Appearance")>
    <DefaultValue(GetType(Padding), "18,20,0,0")>
    <Description("")>
    <Browsable(True)>
    Public Property ItemPadding As Padding
        Get
            Return Me._itemPadding
        End Get
        Set(ByVal value As Padding)
            Me._itemPadding = value
            Me.Recalculate(True)
        End Set
    End Property

    ''' <summary>
    ''' Honored only by the Accented horizontal layout, which draws a 12-pixel gradient from
    ''' BackColor into the accent color along the top edge.
    ''' </summary>
    Private _showFadeIn As Boolean

    <Category("Appearance")>
    <DefaultValue(False)>
    <Description("")>
    <Browsable(True)>
    Public Property ShowFadeIn As Boolean
        Get
            Return Me._showFadeIn
        End Get
        Set(ByVal value As Boolean)
            Me._showFadeIn = value
            Me.Recalculate(True)
        End Set
    End Property

    Private _tabberStyle As TabberStyles = TabberStyles.Accented

    <Category("Appearance")>
    <DefaultValue(GetType(TabberStyles), "Accented")>
    <Description("")>
    <Browsable(True)>
    Public Property TabberStyle As TabberStyles
        Get
            Return Me._tabberStyle
        End Get
        Set(ByVal value As TabberStyles)
            Me._tabberStyle = value
            Me.Recalculate(True)
        End Set
    End Property

    ''' <summary>
    ''' Read by the Zune layouts; the Accented layouts always draw their fixed 7-pixel gradient
    ''' edge.
    ''' </summary>
    Private _tabberShadowStyle As TabberShadowStyles = TabberShadowStyles.Gradient

    <Category("Appearance")>
    <DefaultValue(GetType(TabberShadowStyles), "Gradient")>
    <Description("Whether to draw a drop-shadow separating the tabs and content, and what style to draw it in.")>
    <Browsable(True)>
    Public Property TabberShadowStyle As TabberShadowStyles
        Get
            Return Me._tabberShadowStyle
        End Get
        Set(ByVal value As TabberShadowStyles)
            Me._tabberShadowStyle = value
            Me.Recalculate(True)
        End Set
    End Property

    Private _tabberOrientation As TabberOrientations = TabberOrientations.Vertical

    <Category("Appearance")>
    <DefaultValue(GetType(TabberOrientations), "Vertical")>
    <Description("")>
    <Browsable(True)>
    Public Property TabberOrientation As TabberOrientations
        Get
            Return Me._tabberOrientation
        End Get
        Set(ByVal value As TabberOrientations)
            Me._tabberOrientation = value
            Me.Recalculate(True)
        End Set
    End Property

#End Region

#Region " Events "
    ''' <summary>
    ''' Releases the collection subscription, the foreground brush the control created, and the
    ''' bitmap.
    ''' </summary>
    Private Sub Tabber_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Not Me.DesignMode Then RemoveHandler _tabs.CollectionChanged, AddressOf Tab_CollectionChanged
        If Me._foreBrush IsNot SystemBrushes.ControlText Then Me._foreBrush.Dispose()
        If Me.buffer IsNot Nothing Then Me.buffer.Dispose()
    End Sub

    ''' <summary>
    ''' While something is dragged over the control, the tab under the cursor is selected, so its
    ''' panel is activated before the drop.
    ''' </summary>
    Private Sub Tabber_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver

        If Me.AllowDrop Then
            ' Rejects the drag only when there are no tabs; otherwise the effect chosen elsewhere
            ' is left unchanged.
            If Me._tabs.Count = 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            ' The screen cursor position is converted to client coordinates so it can be compared
            ' with the tab zones.
            Dim point As Point = Me.PointToClient(MousePosition)

            For Each tab As Tab In Me._tabs
                If tab.Zone.Contains(point) Then

                    ' The first zone hit ends the search: a hidden, disabled, text-less or already
                    ' selected tab stops it without a change.
                    If Not tab.IsVisible OrElse Not tab.IsEnabled OrElse (tab.Text Is Nothing OrElse tab.Text.Length <= 0) OrElse tab Is Me.SelectedTab Then Exit For

                    Me.SelectedTab = tab
                    Exit Sub
                End If
            Next tab
        End If

    End Sub

    Private Sub Tabber_ChangeUICues(sender As Object, e As UICuesEventArgs) Handles Me.ChangeUICues
        ' Shows or hides mnemonic underlines; a relayout is needed because text is drawn into the
        ' bitmap rather than at paint time.
        Me.textStringFormat.HotkeyPrefix = If(e.ShowKeyboard, Drawing.Text.HotkeyPrefix.Show, Drawing.Text.HotkeyPrefix.Hide)
        Me.Recalculate(True)
    End Sub

    Private Sub Tabber_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Passes False because ResizeRedraw already invalidates the control.
        Me.Recalculate(False)
    End Sub

    Private Sub Tabber_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Acts on key release, and each handled key moves the selection through the enabled,
        ' visible tabs.
        Select Case e.KeyCode
            Case Keys.Up, Keys.PageUp
                Me.SelectPreviousTab()
                e.Handled = True
            Case Keys.Down, Keys.PageDown
                Me.SelectNextTab()
                e.Handled = True
            Case Keys.Home
                Me.SelectFirstTab()
                e.Handled = True
            Case Keys.End
                Me.SelectLastTab()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Remembers that the pointer is over the caption, so CaptionHover fires once per entry and
    ''' RecreateColors can pick the matching brush.
    ''' </summary>
    Private captionHighlighted As Boolean

    Private Sub Tabber_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' Comparing a Rectangle with Nothing compares it with the all-zero default, so this is
        ' False when no caption is drawn; tab highlighting is not updated while the pointer is
        ' over the caption.
        If Me.captionRectangle <> Nothing AndAlso Me.captionRectangle.Contains(e.Location) Then
            If Not Me.captionHighlighted Then
                Me._textCurrentBrush = Me._textHoverBrush
                Me._imageCurrent = Me._image
                Me.captionHighlighted = True
                Me.RedrawCaption(True)

                RaiseEvent CaptionHover(Me, New CaptionHoverEventArgs(True))
            End If
        Else
            Me.captionHighlighted = False

            ' Detects, through the current brush, that the caption was last drawn highlighted, so
            ' the leave event and redraw happen only once.
            If Me._textCurrentBrush.Equals(Me._textHoverBrush) Then
                Me._textCurrentBrush = Me._textNormalBrush
                Me._imageCurrent = Me._imageHover
                Me.RedrawCaption(True)

                RaiseEvent CaptionHover(Me, New CaptionHoverEventArgs(False))
            End If

            ' With no tabs, a left-button drag over the strip is passed to MetroForm.PerformDrag.
            If Me._tabs.Count = 0 Then

                If e.Button = MouseButtons.Left AndAlso Me.MetroForm IsNot Nothing Then Me.MetroForm.PerformDrag()

                Exit Sub
            End If

            Dim redraw As Boolean

            For Each tab As Tab In Me._tabs
                ' Tabs that cannot be clicked, including those with empty text, never become
                ' highlighted.
                If tab Is Nothing OrElse Not tab.IsVisible OrElse Not tab.IsEnabled OrElse String.IsNullOrEmpty(tab.Text) Then Continue For

                Dim highlight As Boolean = tab.Zone.Contains(e.Location)

                ' TabHover fires only when a tab's state flips, so moving within one zone raises
                ' nothing.
                If tab.IsHighlighted <> highlight Then
                    Dim args As New TabHoverEventArgs(tab, tab.Zone.Contains(e.Location))
                    tab.IsHighlighted = args.IsHighlighted
                    redraw = True
                    RaiseEvent TabHover(Me, args)
                End If
            Next tab

            ' The bitmap is rebuilt on every move, but the control is invalidated only when some
            ' highlight changed.
            Me.Recalculate(redraw)
        End If
    End Sub

    Private Sub Tabber_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ' Only left clicks count; the caption has priority over tabs and receives the original
        ' mouse args.
        If e.Button <> MouseButtons.Left Then Exit Sub

        If Me.captionRectangle <> Nothing AndAlso Me.captionRectangle.Contains(e.Location) Then
            RaiseEvent CaptionClick(Me, e)
            Exit Sub
        End If

        For Each tab As Tab In Me._tabs
            If tab Is Nothing OrElse Not tab.IsVisible OrElse Not tab.IsEnabled OrElse tab.Text.IsEmpty Then Continue For

            If tab.Zone.Contains(e.Location) Then
                ' Marks the change as user-driven before the setter builds its event args.
                Me.tabChangeReason = ChangeReasons.User
                Me.SelectedTab = tab
                Exit For
            End If
        Next tab

        ' Relayout runs even when no tab was hit.
        Me.Recalculate(True)
    End Sub

    Private Sub Tabber_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' With nothing selected, the first tab in the list is selected whatever its state;
        ' otherwise scrolling down moves to the next tab, scrolling up to the previous one, and a
        ' zero delta does nothing.
        If Me.SelectedTab Is Nothing AndAlso Me.Tabs.Count > 0 Then
            Me.SelectedTab = Me.Tabs(0)
        ElseIf e.Delta < 0 Then
            Me.SelectNextTab()
        ElseIf e.Delta > 0 Then
            Me.SelectPreviousTab()
        End If
    End Sub

    ''' <summary>
    ''' Clears caption hover and every tab highlight when the pointer leaves; TabHover is raised
    ''' with the handler's own sender.
    ''' </summary>
    Private Sub Tabber_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Dim redraw As Boolean

        If Me._textCurrentBrush.Equals(Me._textHoverBrush) Then
            Me._textCurrentBrush = Me._textNormalBrush
            Me._imageCurrent = Me._imageHover
            redraw = True
        End If

        For Each tab As Tab In Me._tabs

            If tab IsNot Nothing AndAlso tab.IsHighlighted Then
                redraw = True
                tab.IsHighlighted = False
                RaiseEvent TabHover(sender, New TabHoverEventArgs(tab, False))
            End If

        Next tab

        If redraw Then Me.Recalculate(True)
    End Sub

#End Region

#Region " Public methods "


    ''' <summary>
    ''' Any change to the collection lays all tabs out again; changing a property on a Tab already
    ''' in the collection raises no such event.
    ''' </summary>
    Private Sub Tab_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        Me.Recalculate(True)
    End Sub

    ''' <summary>
    ''' First picks the first tab marked IsDefault that is enabled and visible; if none exists, it
    ''' picks the first enabled, visible tab that has text.
    ''' </summary>
    Public Sub SelectDefaultTab()
        If Me._tabs.Count = 0 Then Exit Sub


        For Each tab As Tab In Me._tabs
            If tab.IsDefault AndAlso tab.IsEnabled AndAlso tab.IsVisible Then

                ' Already selected, so no events are raised.
                If Me.SelectedTab Is tab Then Exit Sub

                Me.SelectedTab = tab
                Exit Sub
            End If
        Next tab

        ' No default tab found, so select the first enabled/visible one 
        For Each tab As Tab In Me._tabs
            If tab.IsEnabled AndAlso tab.IsVisible AndAlso tab.Text IsNot Nothing AndAlso tab.Text.IsNotEmpty() Then
                Me.SelectedTab = tab
                Exit For
            End If
        Next tab
    End Sub

    ''' <summary>
    ''' Matches key against PanelName case-insensitively by lowering both; for example, key
    ''' "Settings" selects an enabled, visible tab with text whose PanelName is "settings".
    ''' </summary>
    Public Sub SelectTabByKey(ByVal key As String)
        If Me._tabs.Count = 0 Then Exit Sub

        If key.IsNotEmpty Then
            key = key.ToLower
            For Each tab As Tab In Me._tabs
                If tab.PanelName.ToLower = key AndAlso tab.IsEnabled AndAlso tab.IsVisible AndAlso tab.Text IsNot Nothing AndAlso tab.Text.Length > 0 Then

                    If Me.SelectedTab Is tab Then Exit For

                    Me.SelectedTab = tab
                    Exit For
                End If
            Next tab
        End If

        ' Falls back to the default tab only when nothing is selected after the search; an
        ' unmatched key leaves an existing selection as it is.
        If Me.SelectedTab Is Nothing Then Me.SelectDefaultTab()
    End Sub

    ''' <summary>
    ''' Unlike SelectDefaultTab, this accepts a tab without text.
    ''' </summary>
    Public Sub SelectFirstTab()
        For Each tab As Tab In Tabs
            If tab.IsVisible AndAlso tab.IsEnabled Then

                If Me.SelectedTab Is tab Then Exit Sub

                Me.SelectedTab = tab
                Exit Sub
            End If
        Next tab
    End Sub

    Public Sub SelectPreviousTab()
        ' IndexOf returns -1 for a missing or Nothing selection, making n = -2, so nothing
        ' happens; selecting the first tab gives n = -1 and also stops.
        Dim n As Integer = Me.Tabs.IndexOf(Me.SelectedTab) - 1
        If n < 0 Then Exit Sub

        ' Hidden or disabled tabs before the current one are skipped until an enabled, visible
        ' tab is found.
        Do While n >= 0 AndAlso (Not Me.Tabs.Item(n).IsEnabled OrElse Not Me.Tabs.Item(n).IsVisible)
            n -= 1
        Loop
        If n < 0 Then Exit Sub

        Me.SelectedTab = Me.Tabs.Item(n)
    End Sub

    Public Sub SelectNextTab()
        ' With nothing selected, IndexOf gives -1 and n = 0, so the search starts at the first
        ' tab; from the last tab n equals Count and nothing happens.
        Dim n As Integer = Me.Tabs.IndexOf(Me.SelectedTab) + 1
        If n >= Tabs.Count Then Exit Sub

        ' The upper bound goes past the end, but the guard below stops at the last index, so the
        ' search never wraps; for 4 tabs with index 1 selected, i runs 2, 3 and exits at 4.
        For i As Integer = n To Me.Tabs.Count - 1 + n
            If i >= Me.Tabs.Count Then Exit For

            If Me.Tabs.Item(i).IsEnabled AndAlso Me.Tabs.Item(i).IsVisible Then

                If Me.SelectedTab Is Tabs(i) Then Exit For

                Me.SelectedTab = Tabs(i)
                Exit Sub
            End If
        Next i
    End Sub

    Public Sub SelectLastTab()
        ' Scans from the end for the last visible, enabled tab; nothing changes if it is already
        ' selected.
        For i As Integer = Me.Tabs.Count - 1 To 0 Step -1
            Dim tab As Tab = Me.Tabs.Item(i)
            If tab.IsVisible AndAlso tab.IsEnabled Then

                If Me.SelectedTab Is tab Then Exit For

                Me.SelectedTab = tab
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Uses the zones from the most recent layout and returns the first visible tab hit, whether or
    ''' not it is enabled or has text.
    ''' </summary>
    Public Function GetTabAtPoint(ByVal point As Point) As Tab
        For Each tab As Tab In Me._tabs
            If tab.IsVisible AndAlso tab.Zone.Contains(point) Then Return tab
        Next tab

        Return Nothing
    End Function

#End Region

#Region " Private methods "

    ''' <summary>
    ''' Draws the caption only when both text and image are set, on the bitmap as it stands; layout
    ''' routines call it right after filling the background, and the Text setter calls it alone.
    ''' </summary>
    Private Sub RedrawCaption(forceRedraw As Boolean)
        Using g As Graphics = Graphics.FromImage(Me.buffer)
            Dim textSize As SizeF
            If Me._text IsNot Nothing AndAlso Me._text.Length > 0 AndAlso Me._image IsNot Nothing Then

                textSize = g.MeasureString(Me._text, Me.Font, Me.Width)
                ' Centres text plus image together, then adds TextOffset.X: for Width 200, text
                ' width 60 and image width 16, x = 100 - 30 - 8 = 62 before the offset, and y is
                ' TextOffset.Y.
                Dim captionLoc As New Point(CInt(Me.Width / 2.0! - (textSize.Width / 2.0) - (Me._image.Width / 2)) + Me._textOffset.X, Me._textOffset.Y)
                ' Spans the text and the image, and is two pixels taller than the image.
                Me.captionRectangle = New Rectangle(captionLoc.X, captionLoc.Y, textSize.Width + Me._image.Width, Me._image.Height + 2)

                ' Filling with the accent color erases the caption drawn before, so hover and
                ' normal looks can replace each other without a full relayout.
                g.FillRectangle(MetroBackend.ActiveTheme.Brushes.Accent, Me.captionRectangle)
                g.DrawString(Me._text, Me.Font, Me._textCurrentBrush, captionLoc, Me.textStringFormat)
                ' The image sits one pixel after the measured text and two pixels lower than it.
                g.DrawImage(Me._imageCurrent, captionLoc.X + textSize.Width + 1, captionLoc.Y + 2, Me._image.Width, Me._image.Height)
            ElseIf Me.captionRectangle <> Nothing Then
                ' Clearing the rectangle stops the mouse code from hit-testing a caption that is
                ' no longer drawn.
                Me.captionRectangle = Rectangle.Empty
            End If
        End Using

        ' Layout routines pass False because Recalculate invalidates once at the end.
        If forceRedraw Then Me.Invalidate()
    End Sub

    Friend Overloads Sub Recalculate(forceRedraw As Boolean)
        ' Skipped during construction, and skipped for a zero-sized control, which keeps the old
        ' bitmap and zones.
        If Me.isInitialising Then Exit Sub

        If Me.Width = 0 OrElse Me.Height = 0 Then Exit Sub

        If Me._tabs Is Nothing Then Me._tabs = New TabCollection

        'if current bitmap dimension are different than new one then redim buffer
        If Me.buffer Is Nothing OrElse Me.bitmapWidth <> Me.Width OrElse Me.bitmapHeight <> Me.Height Then

            If Me.buffer IsNot Nothing Then Me.buffer.Dispose()

            Me.bitmapWidth = Me.Width
            Me.bitmapHeight = Me.Height
            Me.buffer = New Bitmap(Me.bitmapWidth, Me.bitmapHeight, PixelFormat.Format32bppPArgb)
        End If

        ' Four routines, one for each style and orientation pair; each repaints the whole bitmap
        ' and resets the zones of the tabs it lays out.
        Select Case Me._tabberStyle
            Case TabberStyles.Accented

                If Me._tabberOrientation = TabberOrientations.Vertical Then
                    Me.Recalculate_AccentedVertical()
                Else
                    Me.Recalculate_AccentedHorizontal()
                End If

            Case TabberStyles.Zune

                If Me._tabberOrientation = TabberOrientations.Vertical Then
                    Me.Recalculate_ZuneVertical()
                Else
                    Me.Recalculate_ZuneHorizontal()
                End If
        End Select

        If forceRedraw Then Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Tabs are stacked top to bottom over an accent background, each zone spanning the full width.
    ''' </summary>
    Private Sub Recalculate_AccentedVertical()

        Using g As Graphics = Graphics.FromImage(Me.buffer)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.FillRectangle(MetroBackend.ActiveTheme.Brushes.Accent, 0, 0, Me.Width, Me.Height)
            Me.RedrawCaption(False)

            If Me.Tabs.Count > 0 Then
                Dim textSize As SizeF
                Dim brush As SolidBrush
                Dim current_x As Integer = Me._itemPadding.Left
                Dim current_y As Integer = Me._initialItemPadding

                For Each tab As Tab In Me.Tabs

                    ' Not binds tighter than AndAlso, so hidden tabs are skipped only outside
                    ' design mode; in the designer they are still laid out.
                    If tab Is Nothing OrElse Not Me.DesignMode AndAlso Not tab.IsVisible Then Continue For

                    If Not tab.IsSeparator Then
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        ' Example: with InitialItemPadding 52, Top 20, Bottom 0 and text height
                        ' 20, the zone starts at y 42, is 40 high, and the next row's text starts
                        ' at 52 + 20 + 20 = 92.
                        tab.Zone = New Rectangle(0, current_y - CInt(Me._itemPadding.Top / 2), Me.Width, CInt(textSize.Height + Me._itemPadding.Top))

                        ' The selected tab gets the lightest accent fill, a highlighted one a
                        ' lighter fill, and any other tab no fill, so the background shows
                        ' through.
                        If Me._selectedTab Is tab Then
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        ElseIf Not tab.IsHighlighted Then
                            brush = Brushes.Transparent
                        Else
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        End If

                        g.DrawString(tab.Text, Me.Font, If(tab.IsEnabled, MetroBackend.ActiveTheme.Brushes.AccentText, MetroBackend.ActiveTheme.Brushes.AccentGreyText),
                                     New Point(current_x, current_y), Me.textStringFormat)
                    Else
                        ' A separator draws nothing and gets no new zone, and it advances by half
                        ' its text height; for height 20, current_y grows by Top + 10 + Bottom.
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        textSize = New Size(CInt(textSize.Width), textSize.Height \ 2)
                    End If

                    current_y += Me._itemPadding.Top + textSize.Height + Me._itemPadding.Bottom
                Next tab
            End If

            ' A 7-pixel accent-to-dark gradient along the right edge, drawn last so it covers the
            ' right end of the tab fills.
            Dim rx As Integer = Me.Width - 7

            Using lgb As New LinearGradientBrush(New Rectangle(rx, 1, 7, Me.Height - 2), MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.AccentDarkDark, LinearGradientMode.Horizontal)
                g.FillRectangle(lgb, rx, 1, 7, Me.Height - 1)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Tabs are placed left to right, each zone as tall as the control and as wide as its text plus
    ''' Left.
    ''' </summary>
    Private Sub Recalculate_AccentedHorizontal()

        Using g As Graphics = Graphics.FromImage(Me.buffer)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.FillRectangle(MetroBackend.ActiveTheme.Brushes.Accent, 0, 0, Me.Width, Me.Height)
            Me.RedrawCaption(False)

            If Me._tabs.Count > 0 Then
                Dim textSize As SizeF
                Dim brush As SolidBrush
                Dim current_x As Integer = Me._itemPadding.Left

                For Each tab As Tab In Me.Tabs
                    If Not Me.DesignMode AndAlso Not tab.IsVisible Then Continue For

                    If Not tab.IsSeparator Then
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        tab.Zone = New Rectangle(current_x, 0, CInt(textSize.Width + Me._itemPadding.Left), Me.Height)

                        If Me._selectedTab Is tab Then
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        ElseIf Not tab.IsHighlighted Then
                            brush = Brushes.Transparent
                        Else
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        End If

                        ' Example: Left 18, Right 0 and text width 50 give a zone at x 18, 68
                        ' wide, with text at 34 - 25 + 18 = 27; the next tab starts at 18 + 18 +
                        ' 50 + 0 = 86, and text bottoms sit 15 pixels above the control's bottom.
                        g.DrawString(tab.Text, Me.Font, If(tab.IsEnabled, MetroBackend.ActiveTheme.Brushes.AccentText, MetroBackend.ActiveTheme.Brushes.AccentGreyText), New Point(tab.Zone.Width \ 2 - CInt(textSize.Width) \ 2 + current_x, CInt(Me.Height - textSize.Height - 15)), Me.textStringFormat)
                    Else
                        ' Here a separator advances by its full text width plus padding; only its
                        ' height is halved, and that has no effect horizontally.
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        textSize = New Size(CInt(textSize.Width), textSize.Height \ 2)
                    End If

                    current_x += Me._itemPadding.Left + textSize.Width + Me._itemPadding.Right
                Next tab
            End If

            ' A 7-pixel gradient strip along the bottom edge, drawn over the tab fills.
            Dim ry As Integer = Me.Height - 7

            Using lgb As New LinearGradientBrush(New Rectangle(0, ry, Me.Width, 7), MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.AccentDarkDark, LinearGradientMode.Vertical)
                g.FillRectangle(lgb, 0, ry, Me.Width, 7)
            End Using

            If Me._showFadeIn Then
                Using lgb As New LinearGradientBrush(New Rectangle(0, 0, Me.Width, 12), Me.BackColor, MetroBackend.ActiveTheme.Colors.Accent, LinearGradientMode.Vertical)
                    g.FillRectangle(lgb, 0, 0, Me.Width, 12)
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Like the Accented vertical layout, but on a BackColor background, with enabled text in the
    ''' foreground brush and disabled text in system grey.
    ''' </summary>
    Private Sub Recalculate_ZuneVertical()

        Using g As Graphics = Graphics.FromImage(Me.buffer)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.Clear(Me.BackColor)
            Me.RedrawCaption(False)

            If Me.Tabs.Count > 0 Then
                Dim textSize As SizeF
                Dim brush As SolidBrush
                Dim current_x As Integer = Me._itemPadding.Left
                Dim current_y As Integer = Me._initialItemPadding

                For Each tab As Tab In Me.Tabs

                    If Not Me.DesignMode AndAlso Not tab.IsVisible Then Continue For

                    If Not tab.IsSeparator Then
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)

                        tab.Zone = New Rectangle(0, current_y - CInt(Me._itemPadding.Top / 2), Me.Width, CInt(textSize.Height + Me._itemPadding.Top))

                        If Me._selectedTab Is tab Then
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        ElseIf Not tab.IsHighlighted Then
                            brush = Brushes.Transparent
                        Else
                            brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLight, SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        End If

                        g.DrawString(tab.Text, Me.Font, If(tab.IsEnabled, Me._foreBrush, SystemBrushes.GrayText),
                                     New Point(current_x, current_y), Me.textStringFormat)
                    Else
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        textSize = New Size(CInt(textSize.Width), textSize.Height \ 2)
                    End If

                    current_y += Me._itemPadding.Top + textSize.Height + Me._itemPadding.Bottom
                Next tab
            End If

            ' Only Gradient and Line draw an edge here; None and GradientCentred leave the right
            ' edge bare.
            Select Case Me._tabberShadowStyle
                Case TabberShadowStyles.Gradient
                    Dim shadowRectWidth As Integer = Me.Width - 7
                    ' Reached only through Recalculate's Zune branch, so the style test inside
                    ' chooses the white-to-silver colors.
                    Using lgb As New LinearGradientBrush(New Rectangle(shadowRectWidth, 1, 7, Me.Height - 2),
                                                          If(Me._tabberStyle = TabberStyles.Accented, MetroBackend.ActiveTheme.Colors.Accent, Color.White),
                                                          If(Me._tabberStyle = TabberStyles.Accented, MetroBackend.ActiveTheme.Colors.AccentDarkDark, Color.Silver), LinearGradientMode.Horizontal)
                        g.FillRectangle(lgb, shadowRectWidth, 1, 7, Me.Height - 2)
                    End Using
                Case TabberShadowStyles.Line
                    ' A one-pixel line on the last column of the bitmap.
                    g.DrawLine(MetroBackend.ActiveTheme.Pens.ControlDarkDark, Me.bitmapWidth - 1, 0, Me.bitmapWidth - 1, Me.bitmapHeight - 1)
            End Select
        End Using
    End Sub

    Private Sub Recalculate_ZuneHorizontal()
        ' Space reserved at the bottom for the shadow: 5 pixels for either gradient, 1 for a line,
        ' 0 for None; tab zones stop this far above the bottom.
        Dim shadowPadding As Integer = 0

        Select Case Me._tabberShadowStyle
            Case TabberShadowStyles.Gradient, TabberShadowStyles.GradientCentred
                shadowPadding = 5
            Case TabberShadowStyles.Line
                shadowPadding = 1
        End Select

        Using g As Graphics = Graphics.FromImage(Me.buffer)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.Clear(Me.BackColor)
            Me.RedrawCaption(False)

            If Me._tabs.Count > 0 Then
                Dim textSize As SizeF
                Dim brush As SolidBrush = Nothing
                Dim current_x As Integer = Me._itemPadding.Left
                Dim current_y As Integer = Me._initialItemPadding

                For Each tab As Tab In Me.Tabs

                    If Not Me.DesignMode AndAlso Not tab.IsVisible Then
                        Continue For
                    ElseIf Not tab.IsSeparator Then
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        ' Example: with shadowPadding 5 and a control 40 pixels high, each zone is
                        ' 35 high and the shadow occupies rows 35 to 39.
                        tab.Zone = New Rectangle(current_x, 0, CInt(textSize.Width + Me._itemPadding.Left), Me.Height - shadowPadding)

                        ' The selected tab is filled only under the Accented style; a highlighted
                        ' unselected tab gets a style-dependent light fill.
                        If Me._selectedTab Is tab Then
                            If Me._tabberStyle = TabberStyles.Accented Then
                                brush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightest, SolidBrush)
                                g.FillRectangle(brush, tab.Zone)
                            End If
                        ElseIf tab.IsHighlighted = False Then
                            brush = Brushes.Transparent
                        Else
                            brush = CType(If(Me._tabberStyle = TabberStyles.Accented, MetroBackend.ActiveTheme.Brushes.AccentLight, MetroBackend.ActiveTheme.Brushes.AccentLightest), SolidBrush)
                            g.FillRectangle(brush, tab.Zone)
                        End If

                        If Me._tabberStyle = TabberStyles.Accented Then
                            ' Tab text is drawn in lower case, centred in the zone, with its
                            ' bottom at the top of the shadow area.
                            g.DrawString(tab.Text.ToLower, Me.Font, If(tab.IsEnabled, MetroBackend.ActiveTheme.Brushes.ControlText, MetroBackend.ActiveTheme.Brushes.ControlGreyText),
                                         New Point(tab.Zone.Width \ 2 - CInt(textSize.Width) \ 2 + current_x, CInt(Me.Height - textSize.Height - shadowPadding)), Me.textStringFormat)
                        Else
                            Dim textBrush As Brush

                            If tab.IsEnabled Then
                                ' In the Zune look, the selected tab's text is darkest, other
                                ' enabled tabs use a dark grey, and disabled tabs a light grey.
                                textBrush = If(Me._selectedTab Is tab, MetroBackend.ActiveTheme.Brushes.ControlText, MetroBackend.ActiveTheme.Brushes.ControlDarkDark)

                            Else
                                textBrush = MetroBackend.ActiveTheme.Brushes.ControlLightLight
                            End If

                            g.DrawString(tab.Text.ToLower, Me.Font, textBrush, New Point(tab.Zone.Width \ 2 - CInt(textSize.Width) \ 2 + current_x, CInt(Me.Height - textSize.Height - shadowPadding)), Me.textStringFormat)
                        End If
                    Else
                        textSize = g.MeasureString(tab.Text, Me.Font, Me.Width)
                        textSize = New Size(CInt(textSize.Width), textSize.Height \ 2)
                    End If

                    current_x += Me._itemPadding.Left + textSize.Width + Me._itemPadding.Right
                Next tab
            End If

            Select Case Me._tabberShadowStyle
                Case TabberShadowStyles.Line
                    ' The line sits exactly shadowPadding (1) pixel above the bottom, across the
                    ' full width.
                    g.DrawLine(MetroBackend.ActiveTheme.Pens.Accent, 0, Me.bitmapHeight - shadowPadding, Me.bitmapWidth - 1, Me.bitmapHeight - shadowPadding)
                Case TabberShadowStyles.Gradient, TabberShadowStyles.GradientCentred
                    Dim shadowRectY As Integer = Me.Height - shadowPadding
                    ' Vertical fade from the theme's dark control color down to BackColor.
                    Using lgb As New LinearGradientBrush(New Rectangle(0, shadowRectY, Me.Width, shadowPadding), MetroBackend.ActiveTheme.Colors.ControlDark, Me.BackColor, LinearGradientMode.Vertical)
                        g.FillRectangle(lgb, 0, shadowRectY, Me.Width, shadowPadding)

                        ' The centred variant overlays a horizontal white, transparent, white
                        ' blend, so the shadow fades toward both ends and stays visible only in
                        ' the middle.
                        If Me._tabberShadowStyle = TabberShadowStyles.GradientCentred Then
                            Using lgb2 As New LinearGradientBrush(New Rectangle(0, shadowRectY, Me.Width, shadowPadding), Color.White, Color.White, LinearGradientMode.Horizontal)
                                Dim colorBlend As New ColorBlend() With {.Colors = New Color() {Color.White, Color.Transparent, Color.White}, .Positions = New Single() {0.0F, 0.5F, 1.0F}}

                                lgb2.InterpolationColors = colorBlend
                                g.FillRectangle(lgb2, 0, shadowRectY, Me.Width, shadowPadding)
                            End Using
                        End If
                    End Using
            End Select
        End Using
    End Sub

    ''' <summary>
    ''' Reads the caption brushes from the active theme again, keeps the caption's current hover
    ''' state, and redraws everything.
    ''' </summary>
    Public Overrides Sub RecreateColors()
        Me._textNormalBrush = CType(MetroBackend.ActiveTheme.Brushes.AccentLightLight, SolidBrush)
        Me._textHoverBrush = CType(MetroBackend.ActiveTheme.Brushes.AccentText, SolidBrush)
        Me._textCurrentBrush = If(Me.captionHighlighted, Me._textHoverBrush, Me._textNormalBrush)

        Me.Recalculate(True)
    End Sub

#End Region

#Region " Nested types "

    ''' <summary>
    ''' Per-tab settings read by the Tabber; Zone and IsHighlighted are Friend and left out of
    ''' serialization because the layout and mouse code set them.
    ''' </summary>
    <Serializable()>
    Public Class Tab

#Region " Declarations "
        ''' <summary>
        ''' The key becomes PanelName, which SelectTabByKey matches and the SelectedTab setter
        ''' activates on the form.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal key As String)
            Me._text = text
            Me._panelName = key
        End Sub
        Public Sub New(ByVal text As String)
            Me._text = text
        End Sub
        Public Sub New()
        End Sub

#End Region

#Region " Properies "

        ''' <summary>
        ''' Pushed to the hosting form whenever this tab becomes selected.
        ''' </summary>
        Private _watermarkImage As Image

        <Category("Appearance")>
        <DefaultValue(GetType(Image), Nothing)>
        <Description("")>
        <Browsable(True)>
        Public Property WatermarkImage As Image
            Get
                Return Me._watermarkImage
            End Get
            Set(ByVal value As Image)
                Me._watermarkImage = value
            End Set
        End Property

        ''' <summary>
        ''' Compared with the Tabber's marker coordinates when the tab is selected.
        ''' </summary>
        Private _watermarkImageOffset As Point = Point.Empty

        <Category("Appearance")>
        <DefaultValue(GetType(Point), "0,0")>
        <Description("")>
        <Browsable(True)>
        Public Property WatermarkImageOffset As Point
            Get
                Return Me._watermarkImageOffset
            End Get
            Set(ByVal value As Point)
                Me._watermarkImageOffset = value
            End Set
        End Property

        Private _image As Image

        <Category("Appearance")>
        <DefaultValue(GetType(Image), Nothing)>
        <Description("")>
        <Browsable(True)>
        Public Property Image As Image
            Get
                Return Me._image
            End Get
            Set(ByVal value As Image)
                Me._image = value
            End Set
        End Property

        ''' <summary>
        ''' A tab with empty text can be drawn, but it is ignored by mouse clicks, hover and drag
        ''' selection.
        ''' </summary>
        Private _text As String = ""

        <Category("Appearance")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Text As String
            Get
                Return Me._text
            End Get
            Set(ByVal value As String)
                Me._text = value
            End Set
        End Property

        Private _panelName As String = ""

        ''' <summary>
        ''' If this is the Name of an existing control, that control will automatically be activated.
        ''' </summary>
        <Category("Automation")>
        <DefaultValue("")>
        <Description("If this is the Name of an existing control, that control will automatically be activated.")>
        <Browsable(True)>
        Public Property PanelName As String
            Get
                Return Me._panelName
            End Get
            Set(ByVal value As String)
                Me._panelName = value
            End Set
        End Property

        ''' <summary>
        ''' SelectDefaultTab prefers the first enabled, visible tab with this set.
        ''' </summary>
        Private _isDefault As Boolean

        <Category("Behavior")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True)>
        Public Property IsDefault As Boolean
            Get
                Return Me._isDefault
            End Get
            Set(ByVal value As Boolean)
                Me._isDefault = value
            End Set
        End Property

        ''' <summary>
        ''' Outside design mode a hidden tab takes no space in any layout and keeps its previous
        ''' Zone.
        ''' </summary>
        Private _isVisible As Boolean = True

        <Category("Behavior")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        Public Property IsVisible As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Disabled tabs are drawn in grey text and skipped by the selection helpers and the mouse
        ''' handlers.
        ''' </summary>
        Private _isEnabled As Boolean = True

        <Category("Behavior")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        Public Property IsEnabled As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' A separator takes layout space but draws nothing and gets no zone of its own.
        ''' </summary>
        Private _isSeparator As Boolean

        <Category("Behavior")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(False)>
        Public Property IsSeparator As Boolean
            Get
                Return Me._isSeparator
            End Get
            Set(ByVal value As Boolean)
                Me._isSeparator = value
            End Set
        End Property
#End Region

#Region " Properies - Protected "
        ''' <summary>
        ''' Client-coordinate rectangle from the last layout, used for all hit testing.
        ''' </summary>
        Private _Zone As Rectangle
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        <XmlIgnore()>
        Friend Property Zone As Rectangle
            Get
                Return _Zone
            End Get
            Set(ByVal value As Rectangle)
                _Zone = value
            End Set
        End Property

        ''' <summary>
        ''' Set by the Tabber's mouse handlers; layouts give highlighted tabs a lighter fill.
        ''' </summary>
        Private _IsHighlighted As Boolean

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        <XmlIgnore()>
        Friend Property IsHighlighted As Boolean
            Get
                Return _IsHighlighted
            End Get
            Set(ByVal value As Boolean)
                _IsHighlighted = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' For text "Home" and panel "panelHome" this gives "Tab: Home, ctrlName: panelHome}", and
        ''' "&lt;null&gt;" replaces an empty or missing panel name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("Tab: {0}, ctrlName: ", Me._text) & If(Me._panelName IsNot Nothing AndAlso Me._panelName.Length > 0, Me._panelName,
                                                                        "<null>") & "}"
        End Function

#End Region
    End Class

    ''' <summary>
    ''' Its collection change notifications drive the Tabber's relayout through
    ''' Tab_CollectionChanged.
    ''' </summary>
    <Serializable()>
    Public Class TabCollection
        Inherits ObjectModel.ObservableCollection(Of Tab)

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>
    ''' Passed with TabHover each time a tab's highlight state flips.
    ''' </summary>
    Public Class TabHoverEventArgs
        Inherits EventArgs

        Private _Tab As Tab

        Public Property Tab As Tab
            Get
                Return _Tab
            End Get
            Set(ByVal value As Tab)
                _Tab = value
            End Set
        End Property

        Private _IsHighlighted As Boolean

        Public Property IsHighlighted As Boolean
            Get
                Return _IsHighlighted
            End Get
            Set(ByVal value As Boolean)
                _IsHighlighted = value
            End Set
        End Property

        Public Sub New(ByVal tab As Tab, ByVal isHighlighted As Boolean)
            Me.Tab = tab
            Me.IsHighlighted = isHighlighted
        End Sub

        Public Overrides Function ToString() As String
            Return If(Me.Tab Is Nothing, "Tab: <null>", String.Format("Tab: {0}, IsHighlighted: {1}", Me.Tab.Text, Me.IsHighlighted.ToString))
        End Function
    End Class

    ''' <summary>
    ''' Raised before a selection change; setting Cancel to True makes the SelectedTab setter keep
    ''' the current tab.
    ''' </summary>
    Public Class TabChangingEventArgs
        Inherits EventArgs

        Private _OldTab As Tab

        Public Property OldTab As Tab
            Get
                Return _OldTab
            End Get
            Set(ByVal value As Tab)
                _OldTab = value
            End Set
        End Property

        Private _NewTab As Tab

        Public Property NewTab As Tab
            Get
                Return _NewTab
            End Get
            Set(ByVal value As Tab)
                _NewTab = value
            End Set
        End Property

        Private _Cancel As Boolean

        Public Property Cancel As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property

        Private _ChangeReason As ChangeReasons = ChangeReasons.Unknown

        Public Property ChangeReason As ChangeReasons
            Get
                Return _ChangeReason
            End Get
            Set(ByVal value As ChangeReasons)
                _ChangeReason = value
            End Set
        End Property

        Public Sub New(ByVal oldTab As Tab, ByVal newTab As Tab, ByVal changeReason As ChangeReasons)
            Me.OldTab = oldTab
            Me.NewTab = newTab
            Me.ChangeReason = changeReason
        End Sub

        Public Overrides Function ToString() As String
            Return If(Me.NewTab IsNot Nothing, String.Format("New: {0}, ", Me.NewTab.Text), "New: <null>, ") & If(Me.OldTab IsNot Nothing, String.Format("Old: {0}", Me.OldTab.Text), "Old: <null>")
        End Function
    End Class

    ''' <summary>
    ''' Raised after the new tab is stored, the layout is redone and the form is updated.
    ''' </summary>
    Public Class TabChangedEventArgs
        Inherits EventArgs

        Private _OldTab As Tab

        Public Property OldTab As Tab
            Get
                Return _OldTab
            End Get
            Set(ByVal value As Tab)
                _OldTab = value
            End Set
        End Property

        Private _NewTab As Tab

        Public Property NewTab As Tab
            Get
                Return _NewTab
            End Get
            Set(ByVal value As Tab)
                _NewTab = value
            End Set
        End Property

        Private _ChangeReason As ChangeReasons = ChangeReasons.Unknown

        Public Property ChangeReason As ChangeReasons
            Get
                Return _ChangeReason
            End Get
            Set(ByVal value As ChangeReasons)
                _ChangeReason = value
            End Set
        End Property

        Public Sub New(ByVal oldTab As Tab, ByVal newTab As Tab, ByVal changeReason As ChangeReasons)
            Me.OldTab = oldTab
            Me.NewTab = newTab
            Me.ChangeReason = changeReason
        End Sub

        Public Overrides Function ToString() As String
            Return If(Me.NewTab IsNot Nothing, String.Format("New: {0}, ", Me.NewTab.Text), "New: <null>, ") & If(Me.OldTab IsNot Nothing, String.Format("Old: {0}", Me.OldTab.Text), "Old: <null>")
        End Function
    End Class

    ''' <summary>
    ''' Raised once when the pointer enters the caption (True) and once when it leaves (False).
    ''' </summary>
    Public Class CaptionHoverEventArgs
        Inherits EventArgs

        Private _IsHighlighted As Boolean

        Public Property IsHighlighted As Boolean
            Get
                Return Me._IsHighlighted
            End Get
            Set(ByVal value As Boolean)
                Me._IsHighlighted = value
            End Set
        End Property

        Public Sub New(ByVal isHighlighted As Boolean)
            Me.IsHighlighted = isHighlighted
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("IsHighlighted: {0}", Me.IsHighlighted.ToString)
        End Function
    End Class

    ''' <summary>
    ''' CaptionClick carries the left-button click's original mouse args.
    ''' </summary>
    Public Delegate Sub CaptionClickEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub CaptionHoverEventHandler(ByVal sender As Object, ByVal e As CaptionHoverEventArgs)

    ''' <summary>
    ''' The Tabber's mouse click handler sets User; other selection paths leave Unknown.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum ChangeReasons
        Unknown = 0
        User = 1
        Application = 2
    End Enum

    Public Delegate Sub TabChangedEventHandler(ByVal sender As Object, ByVal e As TabChangedEventArgs)
    Public Delegate Sub TabChangingEventHandler(ByVal sender As Object, ByVal e As TabChangingEventArgs)
    Public Delegate Sub TabHoverEventHandler(ByVal sender As Object, ByVal e As TabHoverEventArgs)

    ''' <summary>
    ''' With TabberStyles, picks which of the four layout routines Recalculate runs.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum TabberOrientations
        Vertical = 0
        Horizontal = 1
    End Enum

    ''' <summary>
    ''' Honored only by the Zune layouts; GradientCentred is drawn only in the Zune horizontal
    ''' layout, and None reserves no bottom space there.
    ''' </summary>
    Public Enum TabberShadowStyles
        None
        Gradient
        GradientCentred
        Line
    End Enum

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Enum TabberStyles
        Accented
        Zune
    End Enum
#End Region

End Class
End Namespace
