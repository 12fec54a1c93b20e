' Pushes the current application settings onto the running GUI: accent colour, battery image,
' refresh timer interval and monitoring state. It is called after the settings dialog returns OK
' and reads the main form, so that form must already exist.
Imports Microsoft
Imports System.Xml.Serialization
Imports VellaZa.Suite.Metro, VellaZa.Suite.Core
Imports VellaZa.Suite.Core.ExtensionMethods

Namespace Common
#Region "Class: Common.Settings"
  <XmlType("PadStatus.Common.Settings")>
  Friend Class Settings
    ''' <summary>
    ''' Each step compares against the current value first, so calling Apply repeatedly with
    ''' unchanged settings causes no animation or timer reset.
    ''' </summary>
    Friend Shared Sub Apply()
#Region "Process gui options"
#Region "Resolve: Accent"
#Region "Use custom color"
      If Startup.AppSettings.Gui.OverrideAccentColour Then
        ' Comparing ARGB values avoids restarting the accent animation when the colour is already
        ' in place.
        If Not Startup.AppSettings.Gui.AccentColour.ToArgb.Equals(MetroBackend.ActiveTheme.Colors.Accent.ToArgb) Then
          MetroBackend.ActiveTheme.AnimateToAccent(Startup.AppSettings.Gui.AccentColour, 225)
        End If
      Else
#End Region

#Region "Use system accent"
        ' The system accent is restored only while no device is selected, leaving any accent tied
        ' to a selected device untouched.
        If Forms.Main.SelectedDevice Is Nothing Then
          If Not MetroBackend.ActiveTheme.Colors.Accent.ToArgb.Equals(MetroBackend.ActiveTheme.Colors.AccentSystem.ToArgb) Then
            MetroBackend.ActiveTheme.AnimateToAccent(MetroBackend.ActiveTheme.Colors.AccentSystem, 150)
          End If
        End If
#End Region
      End If
#End Region

#End Region

#Region "Process tab options"
#Region "Devices"
#Region "Monitoring interval"
      ' During startup no device data exists yet, so a half-transparent unknown battery image in
      ' the chosen style is shown; later, reassigning the selected device runs its setter again to
      ' redraw with the new settings.
      If Forms.Main.IsStartingUp Then
        With Forms.Main.picBatteryLevel
          If Not Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Flat Then
            .Image = My.Resources.glossy_battery_unknown_128.Opacity(0.5F)
          Else
            .Image = My.Resources.flat_battery_unknown_128.Opacity(0.5F)
          End If
        End With
        Systray.SetImage(Types.Device.BatteryLevels.Unknown)
      Else
        Forms.Main.SelectedDevice = Forms.Main.SelectedDevice
      End If

      ' A timer interval must be positive, so zero or negative values fall back to 3000; for
      ' example a stored 0 becomes 3000 and is saved back into the settings.
      If Startup.AppSettings.Advanced.RefreshTimer <= 0 Then
        Startup.AppSettings.Advanced.RefreshTimer = 3000
      End If
      If Not Startup.AppSettings.Advanced.RefreshTimer = Forms.Main.tmrRefresh.Interval Then
        Forms.Main.tmrRefresh.Interval = Startup.AppSettings.Advanced.RefreshTimer
      End If
      ' This only turns monitoring on; turning AutoRefresh off does not stop a running timer here.
      If Startup.AppSettings.Devices.AutoRefresh Then
        If Not Forms.Main.tmrRefresh.Enabled Then
          Core.Devices.EnableMonitoring = True
        End If
      End If
#End Region
#End Region
#End Region

    End Sub
  End Class
#End Region
End Namespace
