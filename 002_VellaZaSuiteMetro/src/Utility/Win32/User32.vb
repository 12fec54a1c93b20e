' Declares user32.dll entry points for reading and changing window attributes and window position,
' with enumerations supplying the index and flag values those calls take.
Imports System.Security
Imports System.Runtime.InteropServices

Namespace Utility.Win32
    Friend Class User32
        Friend Class UnsafeNativeMethods
            ''' <summary>
            ''' SetLastError lets callers read the failure code through Marshal.GetLastWin32Error
            ''' after GetWindowLong or SetWindowPos. SetWindowLong is declared without it.
            ''' </summary>
            <DllImport("user32.dll", SetLastError:=True)>
            Friend Shared Function GetWindowLong(hWnd As IntPtr, <MarshalAs(UnmanagedType.I4)> nIndex As WindowLongFlags) As Integer
            End Function

            <DllImport("user32.dll")>
            Friend Shared Function SetWindowLong(hWnd As IntPtr, <MarshalAs(UnmanagedType.I4)> nIndex As WindowLongFlags, dwNewLong As IntPtr) As Integer
            End Function

            <DllImport("user32.dll", SetLastError:=True)>
            Friend Shared Function SetWindowPos(hWnd As IntPtr, hWndInsertAfter As IntPtr, X As Integer, Y As Integer, cx As Integer, cy As Integer, uFlags As SetWindowPosFlags) As Boolean
            End Function
        End Class

        ''' <summary>
        ''' Negative values index standard window attributes; the small positive DWLP values are
        ''' byte offsets into a dialog's extra window memory.
        ''' </summary>
        Friend Enum WindowLongFlags
            GWL_EXSTYLE = -20
            GWLP_HINSTANCE = -6
            GWLP_HWNDPARENT = -8
            GWL_ID = -12
            GWL_STYLE = -16
            GWL_USERDATA = -21
            GWL_WNDPROC = -4
            DWLP_USER = &H8
            DWLP_MSGRESULT = &H0
            DWLP_DLGPROC = &H4
        End Enum

        ''' <summary>
        ''' Flags are combined with Or. DrawFrame and FrameChanged share 0x20, and
        ''' DoNotChangeOwnerZOrder and DoNotReposition share 0x200, so each pair names the same bit.
        ''' </summary>
        <Flags>
        Friend Enum SetWindowPosFlags As UInteger
            SynchronousWindowPosition = &H4000
            DeferErase = &H2000
            DrawFrame = &H20
            FrameChanged = &H20
            HideWindow = &H80
            DoNotActivate = &H10
            DoNotCopyBits = &H100
            IgnoreMove = &H2
            DoNotChangeOwnerZOrder = &H200
            DoNotRedraw = &H8
            DoNotReposition = &H200
            DoNotSendChangingEvent = &H400
            IgnoreResize = &H1
            IgnoreZOrder = &H4
            ShowWindow = &H40
        End Enum
    End Class
End Namespace
