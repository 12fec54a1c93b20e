Imports System.IO
Imports System.Runtime.CompilerServices

#Region "Char "

Namespace ExtensionMethods
Public Module CharExtensions

	''' <summary>
	''' Determinates whether or not the  <see cref="char"/> represents an invalid path character.
	''' </summary>
	<Extension()>
	Public Function IsInvalidPathChar(ByVal aChar As Char) As Boolean
		' Both lists are checked, so characters valid in a path but not in a file name, such as
		' the directory separators, also count as invalid.
		For Each c As Char In Path.GetInvalidPathChars()
			If aChar = c Then Return True
		Next
		For Each c As Char In Path.GetInvalidFileNameChars()
			If aChar = c Then Return True
		Next
		Return False
	End Function

End Module
End Namespace

#End Region
