' Detects system-wide user inactivity by polling the Win32 GetLastInputInfo call on each Tick of
' the tmrIdleCheck timer. Each tick, GetIdleTime gives the milliseconds since the last input, and
' that value is compared with Interval. When idle time first goes past Interval, UserIdle is
' raised once. When it falls back, UserWakeUp is raised once, with _wasIdle holding the state
' between ticks. Enabled starts or stops the polling.
Namespace AppFramework.Forms.Controls.Components
<System.ComponentModel.DefaultEvent("UserIdle")> _
<System.ComponentModel.DefaultProperty("Interval")> _
Class UserIdle
    Inherits System.ComponentModel.Component

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class UserIdleEventArgs
        Inherits EventArgs
    End Class

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class UserWakeEventArgs
        Inherits EventArgs
    End Class

    Public Event UserIdle(sender As Object, e As EventArgs)

    Public Event UserWakeUp(sender As Object, e As EventArgs)

    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
    End Function

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Private Structure LASTINPUTINFO
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U4)> _
        Friend cbSize As Int32
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U4)> _
        Friend dwTime As Int32
    End Structure

    Private lastInputTime As Integer
    Private lastInputInformation As LASTINPUTINFO

    Private _enabled As Boolean
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Description("")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Enabled As Boolean
        Get
            Return _enabled
        End Get

        Set(value As Boolean)
            _enabled = value
            ' Only the timer is switched here; how often it ticks is separate from Interval, which
            ' is just the idle threshold in milliseconds.
            tmrIdleCheck.Enabled = _enabled
        End Set
    End Property

    ''' <summary>
    ''' 300000 ms means five minutes without input before UserIdle is raised.
    ''' </summary>
    Private _interval As Integer = 300000
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(300000)> _
    <System.ComponentModel.Description("")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Interval As Integer
        Get
            Return _interval
        End Get

        Set(value As Integer)
            _interval = value
        End Set
    End Property

    Private _wasIdle As Boolean

    Private Function GetIdleTime() As Integer
        ' GetLastInputInfo requires cbSize to hold the structure size before each call.
        lastInputInformation.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(lastInputInformation)

        If GetLastInputInfo(lastInputInformation) = False Then
            Throw New System.ComponentModel.Win32Exception()
        End If

        ' A changed input stamp means the user acted since the last check, so idle time is
        ' reported as zero and the new stamp is kept. Because lastInputTime starts at zero, the
        ' first call normally returns zero too.
        If lastInputInformation.dwTime <> lastInputTime Then
            lastInputTime = lastInputInformation.dwTime
            Return 0
        End If

        ' The mask survives TickCount wrapping: TickCount -2147483000 minus dwTime 2147483000
        ' masks to 1296 ms. The result is then clamped to Integer.MaxValue.
        Return CInt(Math.Min((CLng(Environment.TickCount) - lastInputInformation.dwTime) And &HFFFFFFFFL, Integer.MaxValue))
    End Function

    Private Sub tmrIdleCheck_Tick(sender As Object, e As EventArgs) Handles tmrIdleCheck.Tick
        ' This uses strict greater-than, so idle time exactly equal to Interval is not yet idle.
        If GetIdleTime() > _interval Then
            If Not _wasIdle Then
                _wasIdle = True
                RaiseEvent UserIdle(Me, New UserIdleEventArgs)
            End If
        Else
            If _wasIdle Then
                _wasIdle = False
                RaiseEvent UserWakeUp(Me, EventArgs.Empty)
            End If
        End If
    End Sub

End Class
End Namespace
