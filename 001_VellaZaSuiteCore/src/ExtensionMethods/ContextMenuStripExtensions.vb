' Passes the images of a context menu's items through Utility.Image.SetBrightness with the given
' contrast and brightness, and writes each result back to the item's Image.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace ExtensionMethods
Public Module ContextMenuStripExtensions

#Region "Helpers "

	''' <summary>
	''' Set the Contrast and Brightness of the icon associated with the <see cref="ToolStripMenuItem"/>.
	''' </summary>
	<Extension()>
	Public Sub SetupMetroImageContrast(ByVal menu As ContextMenuStrip, Optional ByVal contrast As Single = 0.5, Optional ByVal brightness As Single = 0)
		For Each item As Object In menu.Items
			' Only ToolStripMenuItem entries are changed; separators and other item kinds are
			' skipped.
			If (TypeOf (item) Is ToolStripMenuItem) Then

				DirectCast(item, ToolStripMenuItem).Image = Utility.Image.SetBrightness(DirectCast(item, ToolStripMenuItem).Image,
																						contrast,
																						brightness)

				If (DirectCast(item, ToolStripMenuItem)).DropDownItems.Count > 0 Then
					' Only one level of drop-down items is visited, so items nested deeper keep
					' their original images.
					For Each subItem In DirectCast(item, ToolStripMenuItem).DropDownItems
						If (TypeOf (subItem) Is ToolStripMenuItem) Then

							DirectCast(subItem, ToolStripMenuItem).Image = Utility.Image.SetBrightness(DirectCast(subItem, ToolStripMenuItem).Image,
																									   contrast,
																									   brightness)

						End If
					Next
				End If

			End If
		Next

	End Sub

#End Region

End Module
End Namespace
