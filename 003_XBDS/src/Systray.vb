' Drives the notification-area icon. Initialize sets the starting icon and the main form's context
' menu. SetImage swaps the icon to match a battery level in the configured style. Both do nothing
' for the Unknown edition. Both need Common.Forms.Main, and SetImage also needs
' Startup.AppSettings, set beforehand.
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.ExtensionMethods

<XmlType("PadStatus.Systray")>
Friend Class Systray

  Friend Shared Sub Initialize()
    If Not Common.Features.Edition = Common.Features.Editions.Unknown Then
      Startup.App.Systray.Image = My.Resources.glossy_battery_unknown_16
      Startup.App.Systray.ContextMenuStrip = Common.Forms.Main.ctxSystray
    End If
  End Sub

  Friend Shared Sub SetImage(batteryLevel As Types.Device.BatteryLevels)
    If Not Common.Features.Edition = Common.Features.Editions.Unknown Then
      ' From a non-UI thread it posts itself to the form's thread with BeginInvoke and returns at
      ' once; the second call does the work.
      If Common.Forms.Main.InvokeRequired Then
        Dim Delegate_SetImage As New SetImageDelegate(AddressOf SetImage)
        Common.Forms.Main.BeginInvoke(Delegate_SetImage, New Object() {batteryLevel})
      Else

        ' Fallback for levels matched by no case. For example, Full with the Glossy style gives
        ' glossy_battery_full_16, and any other style gives the flat icon.
        Dim img As Bitmap = My.Resources.Logo16

        Select Case batteryLevel

          Case Types.Device.BatteryLevels.Empty
            img = If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_empty_16, My.Resources.flat_battery_empty_16)

          Case Types.Device.BatteryLevels.Low
            img = If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_low_16, My.Resources.flat_battery_low_16)

          Case Types.Device.BatteryLevels.Medium
            img = If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_medium_16, My.Resources.flat_battery_medium_16)

          Case Types.Device.BatteryLevels.Full
            img = If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_full_16, My.Resources.flat_battery_full_16)

        End Select

        Startup.App.Systray.Image = img
      End If
    End If
  End Sub

  ''' <summary>
  ''' Matches SetImage's signature so BeginInvoke can re-enter it.
  ''' </summary>
  Private Delegate Sub SetImageDelegate(batteryLevel As Types.Device.BatteryLevels)

End Class
