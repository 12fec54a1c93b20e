Imports System.Runtime.InteropServices

Namespace Utility.Win32

	''' <summary>
	''' user32 functions and structures used by Session, FormExtensions and BitmapExtensions.ToIcon.
	''' </summary>
	Public Class User32

		<DllImport("user32.dll", SetLastError:=True)>
		Public Shared Function LockWorkStation() As <MarshalAs(UnmanagedType.Bool)> Boolean
		End Function

		<DllImport("user32.dll")>
		Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As <MarshalAs(UnmanagedType.Bool)> Boolean
		End Function

		Public Enum AccentStates
			ACCENT_ENABLE_BLURBEHIND = 3
			ACCENT_ENABLE_ACRYLICBLURBEHIND = 4
		End Enum

		Public Enum WindowCompositionAttributes
			WCA_ACCENT_POLICY = 19
		End Enum

		<StructLayout(LayoutKind.Sequential)>
		Public Structure AccentPolicy
			Public AccentState As AccentStates
			Public AccentFlags As Integer
			Public GradientColor As UInteger
			Public AnimationId As Integer
		End Structure

		<StructLayout(LayoutKind.Sequential)>
		Public Structure WindowCompositionAttributeData
			Public Attribute As WindowCompositionAttributes
			Public Data As IntPtr
			Public SizeOfData As Integer
		End Structure

		Public Class UnsafeNativeMethods

			<DllImport("user32.dll")>
			Public Shared Function SetWindowCompositionAttribute(ByVal hwnd As IntPtr, ByRef data As WindowCompositionAttributeData) As Integer
			End Function

		End Class

	End Class

End Namespace
