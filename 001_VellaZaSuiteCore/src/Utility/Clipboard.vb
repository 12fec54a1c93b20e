Imports System.Security.Permissions
Imports System.Threading

Namespace Utility

	''' <summary>
	''' Copy and paste functionality.
	''' </summary>
	<System.Xml.Serialization.XmlType("Utility.Clipboard")>
	Friend NotInheritable Class Clipboard

		''' <summary>
		''' Places text on the clipboard.
		''' </summary>
		''' <param name="text">The text to place on the clipboard.</param>
		''' <returns>[True] if the text was set; otherwise [False].</returns>
		''' <remarks>This method attempts to set the text up to ten times.</remarks>
		<UIPermission(SecurityAction.Demand, Clipboard:=UIPermissionClipboard.AllClipboard, Unrestricted:=True)>
		Public Shared Function SetText(ByVal text As String) As Boolean
			' Null or empty text clears the clipboard instead of setting it. This reports True
			' even if Clear throws.
			If (text Is Nothing OrElse (text.Length = 0)) Then

				Try
					System.Windows.Forms.Clipboard.Clear()

				Catch ex As Exception

					Exit Try
				End Try

				Return True
			End If

			Dim Tries As Integer = 10

			For x As Integer = 1 To Tries

				' Before the fifth of ten attempts the clipboard is cleared once, then there is a
				' 15 ms pause.
				If (x = 5) Then
					' Tried 4 times; try calling Clear

					Try
						System.Windows.Forms.Clipboard.Clear()
						Thread.Sleep(15)

					Catch ex As Exception

						Exit Try
					End Try
				End If

				Try
					System.Windows.Forms.Clipboard.SetText(text)
					Return True

				Catch ex As Exception

				End Try

				' In the worst case the caller is blocked for about 165 ms: ten 15 ms waits plus
				' the one after Clear.
				Thread.Sleep(15)

			Next x

			Return False
		End Function

	End Class

End Namespace
