Imports System.Runtime.InteropServices

''' <summary>
''' Desktop Window Manager effects for borderless pop-ups.
''' </summary>
Public Class Dwm

	''' <summary>
	''' Whether desktop composition is on; the Metro library reads it from the system.
	''' </summary>
	Public Shared ReadOnly Property AeroEnabled As Boolean
		Get
			Return VellaZa.Suite.Metro.Utility.SystemParameters.DesktopWindowManager.IsCompositionEnabled
		End Get
	End Property

	''' <summary>
	''' Asks the window manager for a shadow around a borderless form: non-client rendering is
	''' turned on, and the frame reaches one pixel into the client area on every side.
	''' </summary>
	Public Shared Sub DropShadow(ByVal form As Form)
		Dim policy As Integer = DWMNCRP_ENABLED
		UnsafeNativeMethods.DwmSetWindowAttribute(form.Handle, DWMWA_NCRENDERING_POLICY, policy, 4)
		Dim margins As New Margins With {.Left = 1, .Right = 1, .Top = 1, .Bottom = 1}
		UnsafeNativeMethods.DwmExtendFrameIntoClientArea(form.Handle, margins)
	End Sub

	Private Const DWMWA_NCRENDERING_POLICY As Integer = 2
	Private Const DWMNCRP_ENABLED As Integer = 2

	<StructLayout(LayoutKind.Sequential)>
	Private Structure Margins
		Public Left As Integer
		Public Right As Integer
		Public Top As Integer
		Public Bottom As Integer
	End Structure

	Private Class UnsafeNativeMethods

		<DllImport("dwmapi.dll")>
		Public Shared Function DwmSetWindowAttribute(ByVal hwnd As IntPtr, ByVal attribute As Integer, ByRef value As Integer, ByVal size As Integer) As Integer
		End Function

		<DllImport("dwmapi.dll")>
		Public Shared Function DwmExtendFrameIntoClientArea(ByVal hwnd As IntPtr, ByRef margins As Margins) As Integer
		End Function

	End Class

End Class
