Imports System.Security.Principal

Namespace Utility

	Public Class Security

		''' <summary>
		''' Whether the current user runs with administrator rights. Under Mono the Windows identity
		''' maps to the Unix user, where root counts as the administrator.
		''' </summary>
		Public Shared Function IsAdministrator() As (IsAdmin As Boolean, ErrorMessage As String)
			Try
				Using identity = WindowsIdentity.GetCurrent()
					Return (New WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator), "")
				End Using
			Catch ex As Exception
				Return (False, ex.Message)
			End Try
		End Function

	End Class

End Namespace
