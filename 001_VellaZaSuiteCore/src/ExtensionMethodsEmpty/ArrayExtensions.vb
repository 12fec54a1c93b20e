#Region "ArrayEmptyExtensions "

Namespace ExtensionMethodsEmpty

''' <summary>
''' Every overload treats Nothing as empty, so callers need no separate null check before testing
''' for elements.
''' </summary>
Public Module ArrayExtensions

#Region "Methods "

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is <c>null</c> or has no elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is <c>null</c> or has no elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsEmpty(ByVal value As System.Collections.IList) As Boolean
		' OrElse short-circuits, so Count is never read when the list is Nothing.
		Return ((value Is Nothing) OrElse (value.Count = 0))
	End Function

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsNotEmpty(ByVal value As System.Collections.IList) As Boolean
		Return ((value IsNot Nothing) AndAlso (value.Count <> 0))
	End Function

#Region "Array "

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is <c>null</c> or has no elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is <c>null</c> or has no elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsEmpty(ByVal value As Array) As Boolean
		' Length counts elements across all dimensions, so a 3 by 0 array has Length 0 and counts
		' as empty.
		Return ((value Is Nothing) OrElse (value.Length = 0))
	End Function

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsNotEmpty(ByVal value As Array) As Boolean
		Return ((value IsNot Nothing) AndAlso (value.Length <> 0))
	End Function

#End Region

#Region "ICollection "

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is <c>null</c> or has no elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is <c>null</c> or has no elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsEmpty(ByVal value As System.Collections.ICollection) As Boolean
		' OrElse stops at Nothing, so Count is only read on a real collection.
		Return ((value Is Nothing) OrElse (value.Count = 0))
	End Function

	''' <summary>
	''' Determines whether <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements.
	''' </summary>
	''' <param name="value">The array to check.</param>
	''' <returns><c>true</c> if <paramref name="value">value</paramref> is is not <c>null</c> and has one or more elements; otherwise, <c>false</c>.</returns>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsNotEmpty(ByVal value As System.Collections.ICollection) As Boolean
		' Defined as the negation of IsEmpty, so the two ICollection overloads always give
		' opposite answers; a change to IsEmpty changes this one too.
		Return Not IsEmpty(value)
	End Function

#End Region

#End Region

End Module

End Namespace

#End Region
