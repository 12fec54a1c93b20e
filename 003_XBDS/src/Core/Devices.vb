' Keeps the four controller slots, polls XInput for each slot's gamepad and headset battery state,
' and mirrors the results into the main form's list, tray menu and refresh timer. Initialize must
' run first to fill List; after that the refresh timer drives UpdateBatteries, which calls
' UpdateBattery per slot and then raises notifications and reselects a device when a level
' changes. EnableMonitoring is the one switch that keeps the timer, the tray check mark and the
' saved AutoRefresh setting in step. ErrorDuringXInputInitialisation is shared between
' UpdateBatteries and UpdateBattery to stop a polling pass as soon as XInput fails.
Imports Microsoft, System.Xml.Serialization, System.ComponentModel
Imports VellaZa.Suite.Metro, VellaZa.Suite.Controls, VellaZa.Suite.Core

Namespace Core
#Region "Class: Devices"
  <XmlType("PadStatus.Core.Devices")>
  Friend Class Devices

#Region "Constructors"
    ''' <summary>
    ''' Keyed by slot; filled with exactly four entries by Initialize and Nothing until then.
    ''' </summary>
    Friend Shared List As Dictionary(Of DeviceIndexes, Types.Device)
    ''' <summary>
    ''' Set by UpdateBattery when an XInput call throws and cleared at the start of every
    ''' UpdateBatteries pass.
    ''' </summary>
    Friend Shared ErrorDuringXInputInitialisation As Boolean

#End Region

#Region "Properties"

    ''' <summary>
    '''   Checks or unchecks the Start/Stop Monitoring menu item and system tray icon.
    '''
    ''' </summary>
    ''' <remarks>
    '''   Also sets the enabled state of <seealso cref="Forms.Main.tmrRefresh">Refresh Timer</seealso> and system tray icon.
    '''
    ''' </remarks>
    Friend Shared Property EnableMonitoring() As Boolean
      Get
        Return _enableMonitoring
      End Get
      Set(value As Boolean)
        ' The setter also saves the value as the AutoRefresh setting, so stopping monitoring here
        ' is remembered by Settings.Apply.
        _enableMonitoring = value
        Startup.AppSettings.Devices.AutoRefresh = _enableMonitoring
        With Common.Forms.Main
          .ctxSystray_Enabled.Checked = _enableMonitoring
          .tmrRefresh.Enabled = _enableMonitoring
        End With
      End Set
    End Property
    Private Shared _enableMonitoring As Boolean
#End Region

#Region "Methods"
    ''' <summary>
    '''   Initializes the device list with object instances.
    '''
    ''' </summary>
    Friend Shared Sub Initialize()
      ' Any version other than 1.4 is logged as 1.3.
      Startup.App.Logging.Add($"Using version {If(XInput.GetXInputVersion(False) = XInput.XInputVersions.XInput14, "1.4", "1.3")} of XInput.", AppFramework.Logging.Levels.Information, "Startup")
      List = New Dictionary(Of DeviceIndexes, Types.Device)
      ' Each device's DeviceIndex matches its key's enum value (One is 0 to Four is 3), and all
      ' start disconnected with an unknown level until the first poll.
      List.Add(DeviceIndexes.One, New Types.Device() With {.DeviceIndex = 0, .GamepadBatteryType = Types.Device.BatteryTypes.Disconnected, .GamepadBatteryLevel = Types.Device.BatteryLevels.Unknown})
      List.Add(DeviceIndexes.Two, New Types.Device() With {.DeviceIndex = 1, .GamepadBatteryType = Types.Device.BatteryTypes.Disconnected, .GamepadBatteryLevel = Types.Device.BatteryLevels.Unknown})
      List.Add(DeviceIndexes.Three, New Types.Device() With {.DeviceIndex = 2, .GamepadBatteryType = Types.Device.BatteryTypes.Disconnected, .GamepadBatteryLevel = Types.Device.BatteryLevels.Unknown})
      List.Add(DeviceIndexes.Four, New Types.Device() With {.DeviceIndex = 3, .GamepadBatteryType = Types.Device.BatteryTypes.Disconnected, .GamepadBatteryLevel = Types.Device.BatteryLevels.Unknown})
      With Common.Forms.Main.lvwDevices
        ' BeginUpdate and EndUpdate wrap the rebuild so the list view redraws once instead of once
        ' per row.
        .BeginUpdate()
        .Items.Clear()
        For Each _device As KeyValuePair(Of DeviceIndexes, Types.Device) In List
          ' Each device's Initialize supplies the list view item that is added as its row.
          .Items.Add(_device.Value.Initialize())
        Next
        .EndUpdate()
      End With
    End Sub


    ''' <summary>
    '''   Updates all monitored devices with battery information.
    '''
    ''' </summary>
    Friend Shared Sub UpdateBatteries()
      ' Cleared here so one failed pass does not block later passes once XInput works again.
      ErrorDuringXInputInitialisation = False
      ' Player numbers count only valid gamepads; for example, if only slots Two and Four are
      ' connected they get player numbers 1 and 2.
      Dim lastId As Integer = 1
      Dim _toastRefresh As Boolean
      For Each item As KeyValuePair(Of DeviceIndexes, Types.Device) In List
        ' A failure in UpdateBattery sets the flag, so the rest of that device's checks still run
        ' and the loop stops before the next slot.
        If ErrorDuringXInputInitialisation Then Exit For
        UpdateBattery(item.Key)
        If item.Value.IsGamepadValid Then
          item.Value.PlayerIndex = lastId
          lastId += 1
        End If
        ' A change against the stored old level triggers notifications once; storing the new level
        ' as old below stops the same change from firing again on the next poll.
        If Not item.Value.GamepadBatteryLevel = item.Value.GamepadBatteryLevelOld Then
          _toastRefresh = True
          If Startup.AppSettings.Notifications.ToastEvents Then
            Core.Notifications.Toast(item.Value)
          End If
          If Startup.AppSettings.Notifications.SpeakEvents Then
            Core.Notifications.Say(item.Value)
          End If
          item.Value._gamepadBatteryLevelOld = item.Value.GamepadBatteryLevel
          ' Reassigning the same device runs the property setter again so the shown details
          ' refresh.
          If Common.Forms.Main.SelectedDevice Is item.Value Then
            Common.Forms.Main.SelectedDevice = item.Value
          End If
        End If
      Next
      With Common.Forms.Main
        ' After any level change the selection jumps to the first valid gamepad, or is cleared
        ' when none is connected.
        If _toastRefresh Then

          Dim _device As Types.Device = Core.Devices.GetFirstValidDevice()
          If Not _device Is Nothing Then
            .SelectedDevice = _device
          Else
            .SelectedDevice = Nothing
          End If
        End If
      End With
    End Sub
    ''' <summary>
    '''   Updates a monitored device with battery information.
    '''
    ''' </summary>
    ''' <param name="deviceIndex">
    '''   The <seealso cref="DeviceIndexes"/> of the device.
    ''' 
    ''' </param>
    ''' <returns>
    '''   The updated <seealso cref="Types.Device"/>.
    ''' </returns>
    ''' <remarks>
    '''   Returns Nothing if XInput could not be queried.
    '''
    ''' </remarks>
    Friend Shared Function UpdateBattery(ByVal deviceIndex As DeviceIndexes) As Types.Device
      ' Needs List to be filled by Initialize; every DeviceIndexes value except None has an entry.
      Dim _device As Types.Device = List(deviceIndex)
      Dim _battery As XInput.XInputBatteryInformation
      If Not _device.IsMocked Then
        Try
          _device.IsGamepadValid = XInput.GetBatteryInformation(deviceIndex, XInput.BatteryDeviceType.BATTERY_DEVTYPE_GAMEPAD, _battery)
        Catch ex As System.DllNotFoundException
          ErrorDuringXInputInitialisation = True
          Common.Forms.ShowXInputNotAvailable()
          Return Nothing
        Catch ex As Exception
          ' Any other failure stops monitoring through EnableMonitoring, which also saves
          ' AutoRefresh as off.
          ErrorDuringXInputInitialisation = True
          EnableMonitoring = False
          Return Nothing
        End Try
      Else
        ' Mocked devices skip all XInput calls and keep the battery values they already hold.
        _device.IsGamepadValid = True
      End If
      If Not _device.IsMocked Then
        ' A failed query or a disconnected battery type marks the slot disconnected and returns
        ' early, so the headset is never queried for a missing gamepad.
        If Not _device.IsGamepadValid OrElse
         (_battery.BatteryType = Core.XInput.BatteryTypes.BATTERY_TYPE_DISCONNECTED) Then
          _device.Disconnect()
          Return _device
        Else
          ' The device's properties are passed ByRef, so the mapped values are written back to
          ' them when the call returns.
          ApplyBatteryInformation(_battery, _device.GamepadBatteryType, _device.GamepadBatteryLevel)
        End If
      End If
      If Not _device.IsMocked Then
        ' The same battery structure is reused; the headset query overwrites the gamepad values
        ' read above.
        _device.HasHeadset = XInput.GetBatteryInformation(deviceIndex, XInput.BatteryDeviceType.BATTERY_DEVTYPE_HEADSET, _battery)
      End If
      ' For mocked devices HasHeadset keeps its earlier value, so a mocked headset is kept only if
      ' it was already set.
      If Not _device.HasHeadset Then
        _device.DisconnectHeadset()
      Else
        If Not _device.IsMocked Then
          ApplyBatteryInformation(_battery, _device.HeadsetBatteryType, _device.HeadsetBatteryLevel)
        End If
      End If
      Return _device
    End Function


    ''' <summary>
    '''   Updates the <seealso cref="Forms.Main.lvwDevices">Device List</seealso>
    '''     for each device in the device list.
    ''' 
    ''' </summary>
    Friend Shared Sub UpdateDeviceList()
      With Common.Forms.Main.lvwDevices
        .BeginUpdate()
        For Each _device As KeyValuePair(Of DeviceIndexes, Types.Device) In List
          ' Each device refreshes its own row; rows are not added or removed here, so Initialize
          ' must have built them.
          _device.Value.UpdateListViewItem()
        Next
        .EndUpdate()
      End With
    End Sub

    ''' <summary>
    '''   Retrieves the first valid device from the device list.
    ''' </summary>
    ''' <returns>
    '''   A reference to the Types.Device valid device.
    ''' </returns>
    Friend Shared Function GetFirstValidDevice() As Types.Device
      ' Validity comes from the last poll, so the result can be stale between timer ticks; returns
      ' Nothing when no gamepad is valid.
      For Each _device As KeyValuePair(Of DeviceIndexes, Types.Device) In List
        With _device.Value
          If .IsGamepadValid Then
            Return _device.Value
          End If
        End With
      Next
      Return Nothing
    End Function

    Friend Shared Sub ClearAllMockDevices()
      For Each _device As KeyValuePair(Of DeviceIndexes, Types.Device) In List
        _device.Value.ClearMockedData()
      Next
    End Sub

    ''' <summary>
    ''' Maps XInput battery codes to the application's own enums; a code matching no case leaves the
    ''' existing value unchanged.
    ''' </summary>
    Private Shared Sub ApplyBatteryInformation(batteryInfo As XInput.XInputBatteryInformation,
                                               ByRef batteryType As Types.Device.BatteryTypes,
                                               ByRef batteryLevel As Types.Device.BatteryLevels)
      Select Case batteryInfo.BatteryType
        Case XInput.BatteryTypes.BATTERY_TYPE_DISCONNECTED : batteryType = Types.Device.BatteryTypes.Disconnected
        Case XInput.BatteryTypes.BATTERY_TYPE_WIRED : batteryType = Types.Device.BatteryTypes.Wired
        Case XInput.BatteryTypes.BATTERY_TYPE_ALKALINE : batteryType = Types.Device.BatteryTypes.Alkaline
        Case XInput.BatteryTypes.BATTERY_TYPE_NIMH : batteryType = Types.Device.BatteryTypes.NiMH
        Case XInput.BatteryTypes.BATTERY_TYPE_UNKNOWN : batteryType = Types.Device.BatteryTypes.Unknown
      End Select
      Select Case batteryInfo.BatteryLevel
        Case XInput.BatteryLevels.BATTERY_LEVEL_EMPTY : batteryLevel = Types.Device.BatteryLevels.Empty
        Case XInput.BatteryLevels.BATTERY_LEVEL_LOW : batteryLevel = Types.Device.BatteryLevels.Low
        Case XInput.BatteryLevels.BATTERY_LEVEL_MEDIUM : batteryLevel = Types.Device.BatteryLevels.Medium
        Case XInput.BatteryLevels.BATTERY_LEVEL_FULL : batteryLevel = Types.Device.BatteryLevels.Full
      End Select
    End Sub

#End Region

    ''' <summary>
    '''   A list of integers representing the index of a device.
    ''' 
    ''' </summary>
    ''' <remarks>
    '''   Represents <seealso cref="Forms.Main.lvwDevices.SelectedIndices(Integer)">SelectedIndices</seealso> index and correlates directly to XInputDevice index.
    '''     This is across XInput v1.3 and v1.4.
    ''' 
    ''' </remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    <XmlType("PadStatus.Core.>Devices.DeviceIndexes")>
    Public Enum DeviceIndexes
      ''' <summary>
      ''' Values 0 to 3 are passed straight to XInput as the user index, so they must stay equal to
      ''' the slot numbers; None has no entry in List.
      ''' </summary>
      None = -1
      One = 0
      Two = 1
      Three = 2
      Four = 3
    End Enum

  End Class
#End Region
End Namespace
