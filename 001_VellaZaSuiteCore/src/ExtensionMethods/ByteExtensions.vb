Imports System.Runtime.CompilerServices
Imports System.Text

#Region " Byte Enumerable Extensions "

Namespace ExtensionMethods
Public Module ByteExtensions

#Region " Public Methods "

#Region " Essentials "

	''' <summary>
	''' Concatenates the bytes to an array of bytes and returns the combined array.
	''' </summary>
	''' <param name="array">A collection containing the arrays of bytes to combine.</param>
	''' <returns>The combined array of bytes.</returns>
	<Extension()>
	Public Function Combine(ByRef dummmy As Byte(), ByVal ParamArray array As Byte()()) As Byte()
		Dim rtn As Byte()
		Dim length As Integer
		For i As Integer = 0 To array.Length - 1
			' No element of array may be Nothing; its Length is read.
			length += array(i).Length
		Next
		' A total of 0 gives New Byte(-1), an empty array.
		rtn = New Byte(length - 1) {}
		' length is reused as the write offset for the second pass.
		length = 0
		For Each array2 As Byte() In array
			Buffer.BlockCopy(array2, 0, rtn, length, array2.Length)
			length += array2.Length
		Next
		Return rtn
	End Function

	''' <summary>
	''' Clears the specified array.
	''' </summary>
	''' <param name="bytes">The byte array to be cleared.</param>
	<Extension()>
	Public Sub Clear(ByRef bytes As Byte())
		' Zeroes the bytes in place; bytes must not be Nothing.
		For i As Integer = 0 To bytes.Length - 1
			bytes(i) = Byte.MinValue
		Next i
	End Sub

#End Region

#Region " Conversion "

	''' <summary>
	''' Returns a new <c>String</c> that consists of all Bytes instances from <paramref name="aByte"/> array concatenated as is.
	''' </summary>
	<Extension()>
	Public Function ToBasicString(ByVal aByte As Byte()) As String
		If (aByte Is Nothing) OrElse Not (aByte.Length > 0) Then Return Nothing
		Dim sb As New StringBuilder
		' Bytes are written as decimal text with no separator, so {1, 23} and {12, 3} both give
		' "123".
		For Each b As Byte In aByte : sb.Append(b.ToString) : Next : Return sb.ToString
	End Function

#End Region

#End Region

End Module
End Namespace

#End Region
