Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.CompilerServices

Namespace ExtensionMethods
Public Module EnumExtensions

#Region " Public Methods "

#Region " Essentials "

	''' <summary>
	''' Gets a dictionary filled with {enums, values} from <paramref name="value" />.
	''' </summary>
	<Extension()>
	Public Function GetNamesAndValues(Of T)(ByVal value As [Enum]) As Dictionary(Of String, T)
		' Keyed by name; when two names share a value, both map to the same name, so ContainsKey
		' stops a duplicate-key error.
		Dim result As New Dictionary(Of String, T)()
		Dim values As Array = [Enum].GetValues(value.[GetType]())
		' T must be the enum's own type or one it converts to; otherwise the loop cast fails.
		For Each v As T In values
			If Not result.ContainsKey(v.ToString()) Then
				result.Add(v.ToString(), v)
			End If
		Next v
		Return result
	End Function

	''' <summary>
	''' Adds a flag to an enumearted type, e.g.
	''' MyArray.Config.ToString.AddFlag(PresentationLayer.ProjectSection.ProjectInfo)
	''' </summary>
	''' <typeparam name="T">The Enum type</typeparam>
	''' <param name="aEnum">The value, usually a ToString value</param>
	''' <param name="append">The flag to append</param>
	''' <returns>The newly created Enumerated value</returns>
	<Extension()>
	Public Function AddFlag(Of T)(ByVal aEnum As [Enum], ByVal append As T) As T
		Dim type = aEnum.[GetType]()
		Dim value As Object = aEnum
		' FlagValue throws ArgumentException when the type is not an enum.
		Dim fv = New FlagValue(append, type)
		If fv.Signed.HasValue Then
			' Bits are combined numerically and parsed back: 1 Or 4 gives 5, even when 5 has no
			' name of its own.
			value = Convert.ToInt64(aEnum) Or CLng(fv.Signed)
		ElseIf fv.Unsigned.HasValue Then
			value = Convert.ToUInt64(aEnum) Or fv.Unsigned
		End If
		' Enum.Parse accepts the numeric string for any combination; T must match the enum type
		' for the cast to succeed.
		Return DirectCast([Enum].Parse(type, value.ToString()), T)
	End Function

	''' <summary>
	''' Removes a flag from an enumerated type, e.g.
	''' Dim example = MyArray.Config.ToString.RemoveFlag(PresentationLayer.ProjectSection.ProjectLoadFolder)
	''' </summary>
	<Extension()>
	Public Function RemoveFlag(Of T)(ByVal value As [Enum], ByVal [remove] As T) As T
		Dim type = value.[GetType]()
		Dim rtn As Object = value
		Dim fv = New FlagValue([remove], type)
		If fv.Signed.HasValue Then
			' And Not clears only the given bits: 5 And Not 4 gives 1; removing a flag that is not
			' set leaves the value unchanged.
			rtn = Convert.ToInt64(value) And Not CLng(fv.Signed)
		ElseIf fv.Unsigned.HasValue Then
			rtn = Convert.ToUInt64(value) And Not fv.Unsigned
		End If
		Return DirectCast([Enum].Parse(type, rtn.ToString()), T)
	End Function

	''' <summary>
	''' Checks if an Enumerated value has a flag, example:
	''' If MyValue.ToString.HasFlag(SpecificFlag) Then
	'''    Do Something Like
	''' End If
	''' </summary>
	<Extension()>
	Public Function HasFlag(Of T)(ByVal aEnum As [Enum], ByVal check As T) As Boolean
		Dim iType = aEnum.[GetType]()
		Dim value = New FlagValue(check, iType)
		If value.Signed.HasValue Then
			' Every bit of check must be set: value 5 with check 6 gives 4, so False. A check of 0
			' is always True.
			Return (Convert.ToInt64(aEnum) And CLng(value.Signed)) = value.Signed
		ElseIf value.Unsigned.HasValue Then
			Return (Convert.ToUInt64(aEnum) And value.Unsigned) = value.Unsigned
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Inverse HasFlag method, e.g.:
	''' If MyVar.MissingFlag(SomeFlag) then
	'''     Do Something Like
	''' End If
	''' </summary>
	<Extension()>
	Public Function MissingFlag(Of T)(ByVal aEnum As [Enum], ByVal flag As T) As Boolean
		Return Not HasFlag(Of T)(aEnum, flag)
	End Function

	''' <summary>
	''' Indicates whether or not this <seealso cref="AppFramework.App" /> should exit.
	''' </summary>
	''' <returns><c>true</c> if success; otherwise, <c>false</c>.</returns>
	<Extension()>
	Public Function ShouldExit(ByVal value As AppFramework.App.States) As Boolean
		' value.HasFlag binds to the built-in Enum.HasFlag instance method, which takes precedence
		' over the extension above. Any one of the three states means exit.
		If value.HasFlag(AppFramework.App.States.AlreadyRunning) Then Return True
		If value.HasFlag(AppFramework.App.States.InvalidExecutable) Then Return True
		If value.HasFlag(AppFramework.App.States.Expired) Then Return True
		Return False
	End Function

#End Region

#End Region

#Region " FlagValue Class "

	''' <summary>
	''' Helper class used by this Extension Method.
	''' </summary>
	Private Class FlagValue
		Private _uint64 As Type = GetType(ULong)
		Private _uint32 As Type = GetType(UInteger)
		Public Signed As Long?
		Public Unsigned As ULong?
		''' <summary>
		''' Sets an enumerated flag value to integer values
		''' </summary>
		Public Sub New(ByVal value As Object, ByVal type As Type)
			If Not type.IsEnum Then
				Throw New ArgumentException("Value provided is not an enumerated type.", "value")
			End If
			Dim compare As Type = [Enum].GetUnderlyingType(type)
			If compare.Equals(_uint32) OrElse compare.Equals(_uint64) Then
				Unsigned = CULng(Convert.ToUInt64(value))
			Else
				' Signed underlying types are widened to Long so a single Or or And path serves
				' all of them.
				Signed = CLng(Convert.ToInt64(value))
			End If
		End Sub
	End Class

#End Region

End Module
End Namespace
