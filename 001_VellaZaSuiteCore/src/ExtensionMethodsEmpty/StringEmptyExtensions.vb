Imports System.Runtime.CompilerServices

Namespace ExtensionMethodsEmpty
Public Module StringEmptyExtensions

#Region "Methods "

#Region "IsEmpty "

	''' <summary>
	''' Indicates whether <paramref name="value">value</paramref> is <c>null</c>, or its length is 0 characters or consist only of white-space characters.
	''' </summary>
	''' <param name="value">The String to check.</param>
	''' <param name="trim"><c>true</c> if <paramref name="value"/> characters should be trimmed; otherwise, <c>false</c>.</param>
	''' <returns><c>true</c> if Value is <c>null</c>, or its length is 0, or consists only of white-space characters; otherwise, <c>false</c>.</returns>
	<Extension()>
	Public Function IsEmpty(ByVal value As String, ByVal trim As Boolean) As Boolean
		If (value Is Nothing) Then Return True
		' With trim, "   " counts as empty; without trim, the same string does not.
		If trim Then Return (value.Trim.Length = 0)
		Return (value.Length = 0)
	End Function

	''' <summary>
	''' Indicates whether <paramref name="value">value</paramref> is <c>null</c>, or its length is 0 characters.
	''' </summary>
	''' <param name="value">The String to check.</param>
	''' <returns><c>true</c> if Value is <c>null</c>, or its length is 0; otherwise, <c>false</c>.</returns>
	<Extension()>
	Public Function IsEmpty(ByVal value As String) As Boolean
		' Whitespace-only strings are not empty in this overload; use the trim overload to treat
		' them as empty.
		Return ((value Is Nothing) OrElse (value.Length = 0))
	End Function

	''' <summary>
	''' Indicates whether <paramref name="value">value</paramref> is not <c>null</c>, or its length is 0 characters or consist only of white-space characters.
	''' </summary>
	''' <param name="value">The String to check.</param>
	''' <param name="trim"><c>true</c> if <paramref name="value"/> characters should be trimmed; otherwise, <c>false</c>.</param>
	''' <returns><c>true</c> if Value is not <c>null</c>, or its length is <b>NOT</b> 0, or does <b>NOT</b> consists <b>ONLY</b> of white-space characters; otherwise, <c>false</c>.</returns>
	<Extension()>
	Public Function IsNotEmpty(ByVal value As String, ByVal trim As Boolean) As Boolean
		' With trim, "  " gives False.
		Return Not IsEmpty(value, trim)
	End Function

	''' <summary>
	''' Indicates whether <paramref name="value">value</paramref> is not <c>null</c>, or its length is 0 characters.
	''' </summary>
	''' <param name="value">The String to check.</param>
	''' <returns><c>true</c> if Value is not <c>null</c>, or its length is <b>NOT</b> 0; otherwise, <c>false</c>.</returns>
	<Extension()>
	Public Function IsNotEmpty(ByVal value As String) As Boolean
		' Negates the untrimmed check, so "  " gives True.
		Return Not IsEmpty(value)
	End Function

#End Region

#Region "IfEmpty "

	''' <summary>
	''' Indicates whether <c>value</c> is not empty and returns it with the optional <c>suffix</c> if the condition is met, or returns <c>defaultValue</c> if not.
	''' </summary>
	''' <param name="value">The <c>String</c> to check.</param>
	''' <param name="defaultValue">The fallback <c>String</c>.</param>
	''' <param name="suffix">A suffix to <c>value</c> if required.</param>
	''' <returns>Either <c>value</c> with suffix (if not is empty) or <c>defaultValue</c> otherwise.</returns>
	''' <remarks>
	''' Uses <see cref="StringEmptyExtensions.IsNotEmpty(String)"/> method to check the condition.
	''' </remarks>
	<Extension()>
	Public Function IfEmpty(ByVal value As String, ByVal defaultValue As String, Optional ByVal suffix As String = Nothing) As String
		' The untrimmed check is used, so "  " is returned, with any suffix, rather than
		' defaultValue. For example "5" with " kg" gives "5 kg".
		If IsNotEmpty(value) Then
			Return If(IsNotEmpty(suffix),
				String.Format("{0}{1}", value, suffix),
				value)
		End If

		' defaultValue is returned exactly as passed, including Nothing.
		Return defaultValue
	End Function

#End Region

#End Region

End Module

End Namespace
