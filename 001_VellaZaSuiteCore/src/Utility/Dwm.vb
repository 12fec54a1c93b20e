''' <summary>
''' Desktop Window Manager effects for borderless pop-ups.
''' </summary>
Public Class Dwm

	''' <summary>
	''' Whether desktop composition is on; the Metro library reads it from the system.
	''' </summary>
	Public Shared ReadOnly Property AeroEnabled As Boolean
		Get
			Return VellaZa.Suite.Metro.Utility.SystemParameters.DesktopWindowManager.IsCompositionEnabled
		End Get
	End Property

	''' <summary>
	''' Asks the window manager for a shadow around a borderless form. Only composition draws one,
	''' and there is no managed call for it, so this leaves the form as it is.
	''' </summary>
	Public Shared Sub DropShadow(ByVal form As Form)
	End Sub

End Class
