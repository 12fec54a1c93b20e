Namespace Utility

	''' <summary>
	''' Shared helpers.
	''' </summary>
	Public Class Helpers

		''' <summary>
		''' One generator for the whole process, so values drawn in quick succession still differ.
		''' </summary>
		Public Shared ReadOnly Property Random As New Random()

	End Class

End Namespace
