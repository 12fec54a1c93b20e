' Shows a splash form with a drop shadow that opens without taking focus and sits at the
' bottom-right with an 8-pixel margin. A click or a key press closes it, and SplashText swaps the
' body text and repaints.
Imports VellaZa.Suite.Controls.Common
Imports VellaZa.Suite.Controls.Common.Form
Imports VellaZa.Suite.Controls.ExtensionMethods.FormExtensions

Namespace AppFramework.Forms
Public Class Splash

	Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
		Get
			Return True
		End Get
	End Property

	Protected Overrides ReadOnly Property CreateParams() As CreateParams
		Get
			Return GetCreateParamsForDropShadow(MyBase.CreateParams)
		End Get
	End Property

	Private Sub Splash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Form.SetPosition(Me, FormPosition.BottomRight, New General.Margin(8, 8))
	End Sub

	Private Sub Splash_Click(sender As Object, e As EventArgs) Handles graBackground.Click, MyBase.Click
		Close()
	End Sub

	Private Sub Splash_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
		Close()
	End Sub

	Friend Sub SplashText(text As String)
		graBackground.Body = text
		graBackground.Invalidate()
	End Sub

End Class
End Namespace
