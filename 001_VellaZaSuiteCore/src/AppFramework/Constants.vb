Namespace AppFramework

	''' <summary>
	''' Compile-time constants used in the settings classes' attributes.
	''' </summary>
	Public Class Constants

		''' <summary>
		''' The property-grid category of the settings that apply to the application as a whole.
		''' </summary>
		Public Const PROP_CAT_OVERALL As String = "Overall"

		Public Class Misc

			''' <summary>
			''' The application name used until the App constructor sets the real one.
			''' </summary>
			Public Const DEFAULT_APP_NAME As String = "Application"

		End Class

	End Class

End Namespace
