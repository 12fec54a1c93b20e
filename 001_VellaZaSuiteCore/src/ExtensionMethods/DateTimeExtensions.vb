#Region " DateTime Extensions "

Imports System.Runtime.CompilerServices

Namespace ExtensionMethods
Public Module DateTimeExtensions

#Region " Public Methods "

	''' <summary>
	''' Gets elapsed time on respect of the current date and time.
	''' </summary>
	<Extension()>
	Public Function Elapsed(ByVal aDateTime As Date) As TimeSpan
		' Date.Now is local time and Subtract ignores Kind, so a UTC value is off by the UTC
		' offset, and future dates give a negative span.
		Return Date.Now.Subtract(aDateTime)
	End Function

	''' <summary>
	''' Gets the Day Suffix returns the suffix of the given day (st, nd, rd, th)
	''' </summary>
	<Extension()>
	Public Function GetDaySuffix(ByVal aDateTime As Date) As String
		' 11, 12 and 13 are not listed, so they fall to "th", as in 11th, 12th and 13th.
		Select Case aDateTime.Day
			Case 1, 21, 31 : Return "st"
			Case 2, 22 : Return "nd"
			Case 3, 23 : Return "rd"
			Case Else : Return "th"
		End Select
	End Function

	''' <summary>
	''' Returns a string depending on the passed value.
	''' </summary>
	<Extension()>
	Public Function ToReadableDate(ByVal dateTime As Date) As String
		' The month name follows the current culture, while the suffix and punctuation are always
		' English.
		Return dateTime.Day.ToString + GetDaySuffix(dateTime) + " " + dateTime.ToString("MMMM") + ", " + dateTime.ToString("yyyy") + "."
	End Function

#End Region

End Module
End Namespace

#End Region
