''' <summary>
''' Functions that retrieve information about the current state of the computer
''' and to ascertain whether it is acceptable to notify a user through the 
''' taskbar or the systray.
''' </summary>
<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.UserNotification")>
Public Class UserNotification

	''' <summary>
	''' Determines whether a notification will interrupt the user.
	''' </summary>
	''' <returns>Returns a value in the 
	''' UserNotificationStates enumeration that can be used to
	''' ascertain whether a notification will interrupt the user.</returns>
	Public Shared Function UserNotificationState() As UserNotificationStates
		' This is filled by the native call through the ByRef parameter.
		Dim pQueryUserNotificationState As UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE

		' Call the external function.
		Dim result As Integer = UnsafeNativeMethods.SHQueryUserNotificationState(pQueryUserNotificationState)
		' The function returns an HRESULT, and only 0 (S_OK) is treated as success. Any
		' failure is reported as Error.
		If (result = 0) Then
			Select Case pQueryUserNotificationState
				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_ACCEPTS_NOTIFICATIONS
					Return UserNotificationStates.AcceptsNotifications

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_APP
					Return UserNotificationStates.App

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_BUSY
					Return UserNotificationStates.Busy

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_NOT_PRESENT
					Return UserNotificationStates.NotPresent

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_PRESENTATION_MODE
					Return UserNotificationStates.PresentationMode

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_QUIET_TIME
					Return UserNotificationStates.QuietTime

				Case UnsafeNativeMethods.QUERY_USER_NOTIFICATION_STATE.QUNS_RUNNING_D3D_FULL_SCREEN
					Return UserNotificationStates.RunningDirect3dFullScreen

			End Select
		End If
		' This is also reached when the shell returns a state not listed above.
		Return UserNotificationStates.Error
	End Function

	''' <summary>
	''' Specifies whether a notification will interrupt the user.
	''' </summary>
	<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.UserNotification.UserNotificationStates")>
	Public Enum UserNotificationStates
		''' <summary>
		''' An error has occured.
		''' </summary>
		[Error] = 0

		''' <summary>
		''' No User is present.
		''' </summary>
		NotPresent = 1

		''' <summary>
		''' If you are a computer game or wide-screen application, it is busy
		''' and should not disturb the user.
		''' </summary>
		Busy = 2

		''' <summary>
		''' A full-screen Direct3D application is running. It might be the
		''' same application as Busy. 
		''' </summary>
		RunningDirect3dFullScreen = 3

		''' <summary>
		''' Presentation, accessibility, or NetMeeting
		''' applications in full-screen mode are running.
		''' If you are a standard application,
		''' delay your display of UI elements
		''' until you receive another QuietTime message.
		'''</summary>
		PresentationMode = 4

		''' <summary>
		''' This is mapped from QUNS_ACCEPTS_NOTIFICATIONS, which has the same number.
		''' </summary>
		AcceptsNotifications = 5

		''' <summary>
		''' The system is in quiet mode.
		''' Delay your display of UI elements
		''' until you receive another AcceptsNotifications
		''' message. This value is only returned on Windows Vista
		''' and later.
		''' </summary>
		QuietTime = 6

		''' <summary>
		''' This is mapped from QUNS_APP, which has the same number.
		''' </summary>
		App = 7

	End Enum

	<System.Xml.Serialization.XmlType("VellaZa.Suite.Core.User.UnsafeNativeMethods")>
	Friend Class UnsafeNativeMethods

		''' <summary>
		''' This is resolved from shell32.dll at first call. If the export is missing, the call
		''' throws instead of returning an error code.
		''' </summary>
		<System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="SHQueryUserNotificationState")>
		Friend Shared Function SHQueryUserNotificationState(ByRef pquns As QUERY_USER_NOTIFICATION_STATE) As Integer
		End Function

		''' <summary>
		''' The numbers must match the native values exactly, because the shell writes them into
		''' this enum. UserNotificationStates reuses 1 to 7, and 0 is kept for Error.
		''' </summary>
		Friend Enum QUERY_USER_NOTIFICATION_STATE As Integer

			QUNS_NOT_PRESENT = 1
			' A full-screen application is running or Presentation Settings is open. Wait 
			' until the presentation is over before notifying users.
			QUNS_BUSY = 2
			' A full-screen Direct3D application is running. It might be the
			' same application as QUNS_BUSY. 
			QUNS_RUNNING_D3D_FULL_SCREEN = 3
			' Presentation, accessibility, or NetMeeting applications in full-screen mode
			' are running. If you are a standard application, delay your display of UI elements
			' until you receive another QUERY_USER_NOTIFICATION_STATE message.
			QUNS_PRESENTATION_MODE = 4
			QUNS_ACCEPTS_NOTIFICATIONS = 5
			' The system is in quiet mode. Delay your display of UI elements
			' until you receive another QUERY_USER_NOTIFICATION_STATE message. This value
			' is only returned on Windows Vista and later.
			QUNS_QUIET_TIME = 6
			QUNS_APP = 7
		End Enum
	End Class
End Class
