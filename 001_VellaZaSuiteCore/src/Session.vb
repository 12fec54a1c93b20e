Imports VellaZa.Suite.Core.Utility.Win32
Imports System.ComponentModel
Imports System.Diagnostics

''' <summary>
''' Lock calls LockWorkStation, and Sleep and Hibernate call SetSuspendState. LogOff, Restart
''' and Shutdown start shutdown.exe with /l, /r and /s.
''' </summary>
Public Class Session

	<Category("")>
	<Description("")>
	<Browsable(True)>
	<DefaultValue(GetType(Backends), "ShutdownExe")>
	Public Shared Property Backend As Backends = Backends.ShutdownExe

	Public Shared Function Lock(Optional options As LockOptions = LockOptions.None) As Boolean
		Return User32.LockWorkStation()
	End Function

	Public Shared Function LogOff(Optional options As LogOffOptions = LogOffOptions.None) As Boolean
		Return Perform("/l")
	End Function

	Public Shared Function Restart(Optional options As RestartOptions = RestartOptions.None) As Boolean
		Return Perform("/r")
	End Function

	Public Shared Function Sleep(Optional options As SleepOptions = SleepOptions.None) As Boolean
		' Force passes force=True to SetSuspendState, and DisableWakeEvent stops wake events
		' from resuming the machine.
		Return System.Windows.Forms.Application.SetSuspendState(System.Windows.Forms.PowerState.Suspend, options.HasFlag(SleepOptions.Force), options.HasFlag(SleepOptions.DisableWakeEvent))
	End Function

	''' <summary>
	''' The flags combine, so Force Or DisableWakeEvent (3) passes True for both arguments.
	''' </summary>
	Public Shared Function Hibernate(Optional options As HibernateOptions = HibernateOptions.None) As Boolean
		Return System.Windows.Forms.Application.SetSuspendState(System.Windows.Forms.PowerState.Hibernate, options.HasFlag(HibernateOptions.Force), options.HasFlag(HibernateOptions.DisableWakeEvent))
	End Function

	Public Shared Function Shutdown(Optional options As ShutdownOptions = ShutdownOptions.None) As Boolean
		Return Perform("/s")
	End Function

	Private Shared Function Perform(ByVal arguments As String) As Boolean
		' The executable is found through the normal process search rules, since no folder is
		' given.
		Dim info As ProcessStartInfo = New ProcessStartInfo("shutdown.exe", arguments)
		info.CreateNoWindow = True
		info.ErrorDialog = False
		info.WindowStyle = ProcessWindowStyle.Hidden

		' True means only that shutdown.exe was started, not that the session operation
		' succeeded. Any start failure gives False.
		Try
			Using Process.Start(info)
			End Using

		Catch ex As Exception
			Return False

		End Try

		Return True
	End Function

#Region "Types"

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	Public Enum Backends

		''' <summary>
		''' (Default) The operating system's "shutdown.exe" file will be used for session operations.
		''' </summary>
		ShutdownExe

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum LockOptions

		None = &H0

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum LogOffOptions

		None = &H0

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum HibernateOptions

		None = &H0

		''' <summary>
		''' [true] to force the system to hibernate immediately after the event handlers are called;
		''' [false] to verify that the application can be hibernated. Calling this function with force
		''' set to false does not guarantee that the hibernate will not be postponed or canceled.
		''' </summary>
		Force = &H1

		''' <summary>
		''' [true] to disable the wake event; otherwise, [false].
		''' </summary>
		DisableWakeEvent = &H2

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum RestartOptions

		None = &H0

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum ShutdownOptions

		None = &H0

	End Enum

	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<Flags()>
	Public Enum SleepOptions

		None = &H0

		''' <summary>
		''' [true] to force the system to suspend immediately after the event handlers are called;
		''' [false] to verify that the application can be suspended. Calling this function with
		''' force set to false does not guarantee that the suspend will not be postponed or canceled.
		''' </summary>
		Force = &H1

		''' <summary>
		''' [true] to disable the wake event; otherwise, [false].
		''' </summary>
		DisableWakeEvent = &H2

	End Enum

#End Region

End Class
