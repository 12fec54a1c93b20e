Imports System.Text
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

''' <summary>
''' This is bracketed because String is a keyword, so it must be referred to as [String].
''' </summary>
Public Class [String]

	''' <summary>
	''' Returns a random string.
	''' </summary>
	''' <param name="length">The length of the string.</param>
	''' <param name="limited">[True] to limit the result to A to Z; otherwise [False].</param>
	''' <returns>A string of random characters.</returns>
	Public Shared Function Random(ByVal length As Integer, ByVal limited As Boolean) As String
		' Only zero is rejected here. A negative length makes the loop run zero times and
		' yields an empty string.
		If (length = 0) Then Throw New ArgumentNullException("length", String.Format("{0} needs to be a positive integer.", NameOf(length)))

		Dim aBuilder As StringBuilder = New StringBuilder()
		Dim lowerBound, upperBound As Integer

		' The limited range is 65 to 90 (A to Z). Otherwise it is 33 to 125, printable ASCII
		' without space or tilde. The +1 below lets the upper character itself be drawn.
		lowerBound = If(limited, Asc("A"), Asc("!"))
		upperBound = If(limited, Asc("Z"), Asc("}"))
		For Loc As Integer = 1 To length
			aBuilder.Append(Chr(VellaZa.Suite.Core.Utility.Helpers.Random.Next(lowerBound, upperBound + 1)))
		Next
		Random = aBuilder.ToString()

	End Function

	''' <summary>
	''' Returns a random string.
	''' </summary>
	''' <param name="length">The length of the string.</param>
	''' <returns>A string of random characters.</returns>
	Public Shared Function Random(ByVal length As Integer) As String
		Return Random(length, False)
	End Function

	''' <summary>
	''' Parses 'text' for 'command' and returns the value
	''' of 'command'. 
	''' </summary>
	''' <param name="text">A string containing commands and their 
	''' values where commands and values are separated by and 
	''' equals sign and each set of commands and values are 
	''' separated by a tab character. For example: "Width=1200 Height=900".</param>
	''' <param name="command">The command to find in 'text'.</param>
	''' <returns>Returns a string corresponding with the value of
	''' the given command if the given command is found; otherwise
	''' an empty string is returned.</returns>
	Public Shared Function GetValue(ByVal text As String, ByVal command As String, Optional ByVal delimiter As String = vbTab, Optional ByVal equalsSign As String = "=") As String
		If (text.IsEmpty()) Then Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic) or empty.", NameOf(text)))
		If (command.IsEmpty()) Then Throw New ArgumentNullException("command", String.Format("{0} is null (Nothing in Visual Basic) or empty.", NameOf(command)))

		' Empty entries are dropped, so repeated delimiters are skipped. Entries without an
		' equals sign never match.
		Dim statements As String() = text.Split(New String() {delimiter}, StringSplitOptions.RemoveEmptyEntries)
		Dim valueLocation As Integer
		For delimiterIndex As Integer = 0 To statements.Length - 1
			valueLocation = statements(delimiterIndex).IndexOf(equalsSign)
			' The name is taken up to the first equals sign and compared case-sensitively, and
			' the first match wins. For example, "A=b=c" with command "A" returns "b=c".
			If ((valueLocation >= 0) AndAlso (statements(delimiterIndex).Substring(0, valueLocation) = command)) Then
				Return statements(delimiterIndex).Substring(valueLocation + 1)
			End If
		Next delimiterIndex
		Return ""
	End Function

	''' <summary>
	''' Sets the value of a given command in a given list of commands that closely
	''' resembles a command-line structure. The text returned uses the given
	''' delimiter (vbTab by default).
	''' </summary>
	''' <param name="text">The list of commands to modify. Each command is expected
	''' to be delimited by vbTab and have a corresponding value to its right separated
	''' by an equals sign (=).</param>
	''' <param name="command">The command to modify.</param>
	''' <param name="value">The new value of the command.</param>
	''' <returns>The modified list of commands.</returns>
	Public Shared Function SetValue(ByVal text As String, ByVal command As String, ByVal value As String, Optional ByVal delimiter As String = vbTab, Optional ByVal equalsSign As String = "=") As String
		If (text.IsEmpty()) Then Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic) or empty.", NameOf(text)))
		If (command.IsEmpty()) Then Throw New ArgumentNullException("command", String.Format("{0} is null (Nothing in Visual Basic) or empty.", NameOf(command)))

		Dim results As String = ""
		Dim items As String()
		Dim Index, Equals As Integer

		' Split keeps empty items here, so blank entries survive the rejoin.
		items = Split(text, delimiter)

		For Index = 0 To UBound(items)
			Equals = InStr(items(Index), equalsSign) - 1
			If (Equals <= 0) Then Equals = 1
			' Only the first matching item is replaced. If nothing matches, the text comes
			' back unchanged and no new entry is added. For example,
			' "Width=1200<tab>Height=900" with Height and 700 gives
			' "Width=1200<tab>Height=700".
			If (Mid(items(Index), 1, Equals) = command) Then
				' Found it.
				items(Index) = items(Index).Left(InStr(items(Index), equalsSign) - 1) & equalsSign & value
				Exit For
			End If
		Next

		' Rejoin and return.
		For Index = 0 To UBound(items)
			results = results & items(Index) & delimiter
		Next Index

		' The trailing delimiter appended after the final item is removed.
		Return results.Substring(0, results.Length - Len(delimiter))
	End Function

	''' <summary>
	''' Removes empty strings from an array of strings.
	''' </summary>
	''' <param name="stringArray">An array of strings to process.</param>
	''' <returns>The modified array of strings.</returns>
	Public Shared Function RemoveEmptyElementsFromStringArray(ByVal stringArray() As String) As String()
		If stringArray Is Nothing Then
			Return Nothing

		ElseIf (stringArray.Length = 0) Then
			' Empty input returns the same array instance. Otherwise a new array is built.
			Return stringArray

		Else
			Dim resultArrayList As ArrayList = New ArrayList(stringArray.Length)

			For Each s As String In stringArray
				If (Not String.IsNullOrEmpty(s)) Then resultArrayList.Add(s)
			Next

			resultArrayList.TrimToSize()
			' ToArray with a String type yields a real String(), so DirectCast succeeds.
			Return DirectCast(resultArrayList.ToArray(GetType(String)), String())
		End If
	End Function

End Class
