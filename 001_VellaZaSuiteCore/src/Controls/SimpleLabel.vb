Imports System.ComponentModel

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A label that can show a colour swatch. While SwatchPicker is on, or SwatchColor is set, the
    ''' label is drawn as a block of SwatchColor with a drop-down arrow; with SwatchPicker a click
    ''' opens a list of colours headed by SwatchPickerTitle, with the default colour, a choice of
    ''' standard colours and "More colours..." for the colour dialog. Unless
    ''' AllowSwatchTransparencies is set, a chosen colour is made fully opaque.
    ''' </summary>
    Public Class SimpleLabel : Inherits Label

        ''' <summary>
        ''' This many pixels at the right are kept for the drop-down arrow, but only while
        ''' SwatchPicker is on.
        ''' </summary>
        Private Const ARROW_WIDTH As Integer = 12

        ''' <summary>
        ''' The picker menu lists these colours in this order, each under its Color.Name.
        ''' </summary>
        Private Shared ReadOnly StandardColors As Color() = {
            Color.DodgerBlue, Color.RoyalBlue, Color.Navy, Color.Teal, Color.SeaGreen, Color.ForestGreen,
            Color.Olive, Color.Goldenrod, Color.DarkOrange, Color.OrangeRed, Color.Crimson, Color.MediumVioletRed,
            Color.DarkOrchid, Color.SlateBlue, Color.SlateGray, Color.DimGray}

        ''' <summary>
        ''' While this is Empty and SwatchPicker is off, the label paints as a plain Label.
        ''' </summary>
        Private _swatchColor As Color = Color.Empty
        ''' <summary>
        ''' While this is Empty, the picker leaves out the Default entry and its separator.
        ''' </summary>
        Private _swatchDefaultColor As Color = Color.Empty
        Private _swatchPicker As Boolean
        Private _swatchPickerTitle As String = ""
        ''' <summary>
        ''' Read only in ChooseColor, so changing it affects later picks and not the current colour.
        ''' </summary>
        Private _allowSwatchTransparencies As Boolean = True
        Private _borderColor As Color = Color.Empty

#Region "Properties"
        <Category("Swatch"), DefaultValue(GetType(Color), "")>
        Public Property SwatchColor As Color
            Get
                Return _swatchColor
            End Get
            Set(value As Color)
                _swatchColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The colour offered as "Default" in the picker.
        ''' </summary>
        <Category("Swatch"), DefaultValue(GetType(Color), "")>
        Public Property SwatchDefaultColor As Color
            Get
                Return _swatchDefaultColor
            End Get
            Set(value As Color)
                _swatchDefaultColor = value
            End Set
        End Property

        <Category("Swatch"), DefaultValue(False)>
        Public Property SwatchPicker As Boolean
            Get
                Return _swatchPicker
            End Get
            Set(value As Boolean)
                _swatchPicker = value
                Invalidate()
            End Set
        End Property

        <Category("Swatch"), DefaultValue("")>
        Public Property SwatchPickerTitle As String
            Get
                Return _swatchPickerTitle
            End Get
            Set(value As String)
                _swatchPickerTitle = value
            End Set
        End Property

        <Category("Swatch"), DefaultValue(True)>
        Public Property AllowSwatchTransparencies As Boolean
            Get
                Return _allowSwatchTransparencies
            End Get
            Set(value As Boolean)
                _allowSwatchTransparencies = value
            End Set
        End Property

        ''' <summary>
        ''' A one pixel frame around the label; Empty draws none.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(Color), "")>
        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Invalidate()
            End Set
        End Property
#End Region

        Private ReadOnly Property ShowsSwatch As Boolean
            Get
                ' Either turning the picker on or setting any non-Empty colour switches the label
                ' to swatch painting.
                Return _swatchPicker OrElse Not _swatchColor.IsEmpty
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' The swatch mode draws no text; only this branch paints the Label's text.
            If Not ShowsSwatch Then
                MyBase.OnPaint(e)
            Else
                ' The swatch is inset by 2 pixels on each side. A 60 by 20 label with the picker
                ' gets a swatch at (2, 2) that is 60 - 4 - 12 = 44 wide and 16 high.
                Dim swatch As New Rectangle(2, 2, ClientSize.Width - 4 - If(_swatchPicker, ARROW_WIDTH, 0), ClientSize.Height - 4)
                If swatch.Width > 0 AndAlso swatch.Height > 0 Then
                    ' Empty has an alpha of 0, so a picker with no colour chosen shows the checker
                    ' pattern alone.
                    If _swatchColor.A < 255 Then
                        ' A checker pattern under the colour shows how transparent it is.
                        Using checker As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.LightGray, Color.White)
                            e.Graphics.FillRectangle(checker, swatch)
                        End Using
                    End If
                    Using brush As New SolidBrush(_swatchColor)
                        e.Graphics.FillRectangle(brush, swatch)
                    End Using
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, swatch)
                End If

                If _swatchPicker Then
                    ' The arrow starts 2 pixels into the reserved strip. It is a downward triangle
                    ' 7 pixels wide and 4 high, just above and below mid height.
                    Dim x As Integer = ClientSize.Width - ARROW_WIDTH + 2
                    Dim y As Integer = ClientSize.Height \ 2 - 1
                    ' The arrow turns grey when the label is disabled, matching OnClick, which
                    ' then does not open the picker.
                    e.Graphics.FillPolygon(If(Enabled, SystemBrushes.ControlText, SystemBrushes.GrayText),
                                           {New Point(x, y), New Point(x + 7, y), New Point(x + 3, y + 4)})
                End If
            End If

            ' The frame is drawn last in both painting modes, so it lies over the swatch or the
            ' text.
            If Not _borderColor.IsEmpty Then
                Using pen As New Pen(_borderColor)
                    e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' A click opens the picker only when the label is enabled and SwatchPicker is on;
            ' otherwise it acts as a plain Label click.
            If _swatchPicker AndAlso Enabled Then ShowPicker()
        End Sub

        Private Sub ShowPicker()
            ' A new menu is built on every click, so it always reflects the current title, default
            ' colour and check mark.
            Dim menu As New ContextMenuStrip
            If Not String.IsNullOrEmpty(_swatchPickerTitle) Then
                ' The title is a bold ToolStripLabel, so it cannot be clicked as a colour.
                menu.Items.Add(New ToolStripLabel(_swatchPickerTitle) With {.Font = New Font(menu.Font, FontStyle.Bold)})
                menu.Items.Add(New ToolStripSeparator())
            End If
            If Not _swatchDefaultColor.IsEmpty Then
                AddColorItem(menu, "Default", _swatchDefaultColor)
                menu.Items.Add(New ToolStripSeparator())
            End If
            For Each standard As Color In StandardColors
                AddColorItem(menu, standard.Name, standard)
            Next
            menu.Items.Add(New ToolStripSeparator())
            ' The dialog opens on the current colour with the custom colour area shown. Cancel
            ' leaves SwatchColor unchanged.
            menu.Items.Add("More colours...", Nothing, Sub(sender, e)
                                                          Using dialog As New ColorDialog With {.Color = _swatchColor, .FullOpen = True}
                                                              If dialog.ShowDialog(FindForm()) = DialogResult.OK Then ChooseColor(dialog.Color)
                                                          End Using
                                                      End Sub)
            ' Disposal is posted with BeginInvoke rather than run inside Closed, so it happens
            ' after the menu's own closing work has returned.
            AddHandler menu.Closed, Sub(sender, e) BeginInvoke(New Action(AddressOf menu.Dispose))
            ' The menu opens just below the label, aligned with its left edge.
            menu.Show(Me, New Point(0, Height))
        End Sub

        Private Sub AddColorItem(menu As ContextMenuStrip, text As String, swatch As Color)
            ' Each entry gets a 16 by 16 image with a 14-pixel colour square and a grey outline,
            ' inset by one pixel.
            Dim image As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(image), brush As New SolidBrush(swatch)
                g.FillRectangle(brush, 1, 1, 14, 14)
                g.DrawRectangle(Pens.Gray, 1, 1, 13, 13)
            End Using
            ' The check compares ToArgb values, so a named colour and an unnamed colour with the
            ' same ARGB both count as the current one.
            menu.Items.Add(New ToolStripMenuItem(text, image, Sub(sender, e) ChooseColor(swatch)) With {.Checked = swatch.ToArgb() = _swatchColor.ToArgb()})
        End Sub

        Private Sub ChooseColor(chosen As Color)
            ' FromArgb(255, chosen) keeps the red, green and blue values and sets alpha to 255.
            ' Going through the SwatchColor property also repaints the label.
            SwatchColor = If(_allowSwatchTransparencies, chosen, Color.FromArgb(255, chosen))
        End Sub

    End Class
End Namespace
