Namespace Registry

	''' <summary>
	''' Common registry tasks of the current user.
	''' </summary>
	Public Class Common

		''' <summary>
		''' The per-user key whose values Windows starts at log-on.
		''' </summary>
		Private Const RUN_KEY As String = "Software\Microsoft\Windows\CurrentVersion\Run"

		''' <summary>
		''' Whether a start-with-Windows entry of this name exists for the current user.
		''' </summary>
		Public Shared Function DoesStartWithWindows(ByVal name As String) As Boolean
			Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RUN_KEY, False)
				Return key IsNot Nothing AndAlso key.GetValue(name) IsNot Nothing
			End Using
		End Function

		''' <summary>
		''' Adds (enable) or removes the start-with-Windows entry of this name; the entry starts
		''' the quoted executable with the given arguments.
		''' </summary>
		Public Shared Function StartWithWindows(ByVal name As String, ByVal executable As String, ByVal arguments As String, ByVal enable As Boolean) As Boolean
			Try
				Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RUN_KEY)
					If enable Then
						key.SetValue(name, String.Format("""{0}"" {1}", executable, arguments).TrimEnd)
					ElseIf key.GetValue(name) IsNot Nothing Then
						key.DeleteValue(name)
					End If
				End Using
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function

	End Class

End Namespace
