' Paints tool strips and menus through the professional renderer, driven by a MetroColorTable, so
' most colors come from the active theme's accent. Most overrides pass straight to the base. The
' exceptions skip backgrounds for disabled menu items and buttons and fill the content panel with
' a solid color. The renderer keeps a reference to its color table so UpdateColors can refresh the
' palette in place. SetMenuColorProperties gives window-colored backgrounds to menus the caller
' passes in.
Namespace Themes.Renderers

    Public Class MetroToolStripRender : Inherits System.Windows.Forms.ToolStripProfessionalRenderer

        ''' <summary>
        ''' The constructor replaces the table created here. Field initializers run after
        ''' MyBase.New, so the reassignment must follow that call or it would be overwritten.
        ''' </summary>
        Private _metroColorTable As MetroColorTable = New MetroColorTable()

        ''' <summary>
        ''' Built once from MenuItemSelected during construction; UpdateColors does not rebuild it,
        ''' so it keeps the accent shade of that moment.
        ''' </summary>
        Private accentBrush As System.Drawing.SolidBrush

        Public Sub New(Optional ByVal roundEdges As Boolean = False)
            MyBase.New(New MetroColorTable())
            ' Points the field at the same table the base renderer paints with, so UpdateColors
            ' below changes what is drawn.
            _metroColorTable = CType(MyBase.ColorTable, MetroColorTable)
            MyBase.RoundedEdges = roundEdges
            Me.accentBrush = New System.Drawing.SolidBrush(MyBase.ColorTable.MenuItemSelected)
        End Sub

        ''' <summary>
        ''' Accepts any mix of objects. Context menus get a window-colored background. Drop-down and
        ''' split buttons have their direct menu items and separators set to the window color.
        ''' Nested submenus are not walked, and other object types are skipped without error.
        ''' </summary>
        Public Sub SetMenuColorProperties(ByVal ParamArray strips() As Object)

            For Each strp As Object In strips

                If TypeOf strp Is System.Windows.Forms.ContextMenuStrip Then
                    DirectCast(strp, System.Windows.Forms.ContextMenuStrip).BackColor = System.Drawing.SystemColors.Window
                ElseIf TypeOf strp Is System.Windows.Forms.ToolStripDropDownButton Then
                    For Each lsp As Object In DirectCast(strp, System.Windows.Forms.ToolStripDropDownButton).DropDownItems
                        If TypeOf lsp Is System.Windows.Forms.ToolStripMenuItem Then
                            DirectCast(lsp, System.Windows.Forms.ToolStripMenuItem).BackColor = System.Drawing.SystemColors.Window
                        End If

                        If TypeOf lsp Is System.Windows.Forms.ToolStripSeparator Then
                            DirectCast(lsp, System.Windows.Forms.ToolStripSeparator).BackColor = System.Drawing.SystemColors.Window
                        End If
                    Next
                ElseIf TypeOf strp Is System.Windows.Forms.ToolStripSplitButton Then
                    For Each lsp As Object In DirectCast(strp, System.Windows.Forms.ToolStripSplitButton).DropDownItems
                        If TypeOf lsp Is System.Windows.Forms.ToolStripMenuItem Then
                            DirectCast(lsp, System.Windows.Forms.ToolStripMenuItem).BackColor = System.Drawing.SystemColors.Window
                        End If

                        If TypeOf lsp Is System.Windows.Forms.ToolStripSeparator Then
                            DirectCast(lsp, System.Windows.Forms.ToolStripSeparator).BackColor = System.Drawing.SystemColors.Window
                        End If
                    Next
                End If
            Next

        End Sub

        ''' <summary>
        ''' These overrides only forward to the base renderer, which draws from the color table.
        ''' </summary>
        Protected Overrides Sub OnRenderArrow(ByVal e As System.Windows.Forms.ToolStripArrowRenderEventArgs)
            MyBase.OnRenderArrow(e)
        End Sub

        Protected Overrides Sub OnRenderItemCheck(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)
            MyBase.OnRenderItemCheck(e)
        End Sub

        Protected Overrides Sub OnRenderItemImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)
            MyBase.OnRenderItemImage(e)
        End Sub

        Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
            MyBase.OnRenderItemText(e)
        End Sub

        Protected Overrides Sub OnRenderOverflowButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderOverflowButtonBackground(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripStatusLabelBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderToolStripStatusLabelBackground(e)
        End Sub

#Region "Background"

        ''' <summary>
        ''' Disabled menu items get no background, so hovering over them shows no selection
        ''' highlight.
        ''' </summary>
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            If e.Item.Enabled Then MyBase.OnRenderMenuItemBackground(e)
        End Sub

        ''' <summary>
        ''' Buttons follow the same rule: a disabled button draws no hover or pressed background.
        ''' </summary>
        Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            If e.Item.Enabled = True Then
                MyBase.OnRenderButtonBackground(e)
            End If
        End Sub

        Protected Overrides Sub OnRenderSplitButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderSplitButtonBackground(e)
        End Sub

        Protected Overrides Sub OnRenderItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderItemBackground(e)
        End Sub

        Protected Overrides Sub OnRenderImageMargin(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            MyBase.OnRenderImageMargin(e)
        End Sub

        Protected Overrides Sub OnRenderSeparator(ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs)
            MyBase.OnRenderSeparator(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            MyBase.OnRenderToolStripBorder(e)
        End Sub

        Protected Overrides Sub OnRenderGrip(ByVal e As System.Windows.Forms.ToolStripGripRenderEventArgs)
            MyBase.OnRenderGrip(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripPanelBackground(ByVal e As System.Windows.Forms.ToolStripPanelRenderEventArgs)
            MyBase.OnRenderToolStripPanelBackground(e)
        End Sub

        Protected Overrides Sub OnRenderStatusStripSizingGrip(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            MyBase.OnRenderStatusStripSizingGrip(e)
        End Sub

        Protected Overrides Sub OnRenderLabelBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderLabelBackground(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripContentPanelBackground(ByVal e As System.Windows.Forms.ToolStripContentPanelRenderEventArgs)
            ' Fills the whole clip with Orange instead of calling the base, so the table's content
            ' panel gradient is never drawn.
            e.Graphics.Clear(Color.Orange)
        End Sub

        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            MyBase.OnRenderToolStripBackground(e)
        End Sub

#End Region

        Protected Overrides Sub OnRenderDropDownButtonBackground(e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderDropDownButtonBackground(e)
        End Sub

        ''' <summary>
        ''' Refreshes the shared color table from the active theme; strips that are already painted
        ''' show the change only once they repaint.
        ''' </summary>
        Public Sub UpdateColors()
            _metroColorTable.UpdateColors()
        End Sub

    End Class

End Namespace
