' Applies the suite's brightness and contrast adjustment to the images on a ToolStrip and in its
' menus. It walks the top-level items and replaces each image with the adjusted copy from
' Utility.Image.SetBrightness. How deep it goes depends on the item type, so a menu item nested
' deeper than these loops reach keeps its original image.
Namespace ExtensionMethods
    Public Module ToolStripExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Sub SetupMetroImageContrast(toolStrip As System.Windows.Forms.ToolStrip,
                                   Optional contrast As Single = 0.5,
                                   Optional brightness As Single = 0)
            ' Only buttons, split buttons and drop-down buttons are handled. Labels, separators
            ' and other item types are skipped.
            For Each item As Object In toolStrip.Items
                If TypeOf item Is System.Windows.Forms.ToolStripButton Then
                    ' A plain button has no drop-down, so only its own image changes.
                    DirectCast(item, System.Windows.Forms.ToolStripButton).Image = Utility.Image.SetBrightness(DirectCast(item, System.Windows.Forms.ToolStripButton).Image, contrast, brightness)
                ElseIf TypeOf item Is System.Windows.Forms.ToolStripSplitButton Then
                    DirectCast(item, System.Windows.Forms.ToolStripSplitButton).Image = Utility.Image.SetBrightness(DirectCast(item, System.Windows.Forms.ToolStripSplitButton).Image, contrast, brightness)
                    ' Split buttons are walked one level down. Their direct menu items are
                    ' adjusted, but the items inside those menu items are not.
                    For Each subitem As Object In DirectCast(item, System.Windows.Forms.ToolStripSplitButton).DropDownItems
                        If TypeOf subitem Is System.Windows.Forms.ToolStripMenuItem Then
                            DirectCast(subitem, System.Windows.Forms.ToolStripMenuItem).Image = Utility.Image.SetBrightness(DirectCast(subitem, System.Windows.Forms.ToolStripMenuItem).Image, contrast, brightness)
                        End If
                    Next
                ElseIf TypeOf item Is System.Windows.Forms.ToolStripDropDownButton Then
                    DirectCast(item, System.Windows.Forms.ToolStripDropDownButton).Image = Utility.Image.SetBrightness(DirectCast(item, System.Windows.Forms.ToolStripDropDownButton).Image, contrast, brightness)
                    ' Drop-down buttons are walked two levels down: each menu item, and the menu
                    ' items directly under it.
                    For Each subItem As Object In DirectCast(item, System.Windows.Forms.ToolStripDropDownButton).DropDownItems
                        If TypeOf subItem Is System.Windows.Forms.ToolStripMenuItem Then
                            DirectCast(subItem, System.Windows.Forms.ToolStripMenuItem).Image = Utility.Image.SetBrightness(DirectCast(subItem, System.Windows.Forms.ToolStripMenuItem).Image, contrast, brightness)
                            ' HasDropDownItems skips menu items that have no submenu.
                            If DirectCast(subItem, System.Windows.Forms.ToolStripMenuItem).HasDropDownItems Then
                                For Each subsubItem As Object In DirectCast(subItem, System.Windows.Forms.ToolStripMenuItem).DropDownItems
                                    If TypeOf subsubItem Is System.Windows.Forms.ToolStripMenuItem Then
                                        DirectCast(subsubItem, System.Windows.Forms.ToolStripMenuItem).Image = Utility.Image.SetBrightness(DirectCast(subsubItem, System.Windows.Forms.ToolStripMenuItem).Image, contrast, brightness)
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

    End Module
End Namespace
