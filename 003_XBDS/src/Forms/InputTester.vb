' Polls the selected XInput gamepad on a timer and mirrors its sticks, triggers and buttons onto
' on-screen shapes, progress bars and labels, with a second timer reading battery details while
' that display is toggled on. Selection changes in cboGamepad flow into the ActiveDevice setter,
' which starts or stops the timers and clears the display when no valid pad is chosen.
' PopulateGamepads fills the combo box from the device list and preselects a pad. lastButtonState
' caches the previous button mask so button overlays are repainted only when the mask changes. In
' the Free edition the setter only stores the device and never enables the timers.
Imports XBDS.Core.XInput
Imports VellaZa.Suite
Imports VellaZa.Suite.Core
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms.Controls.WindowButtons

Namespace Forms
Friend Class InputTester
    Inherits Metro.Forms.MetroForm

    ''' <summary>
    ''' Created only outside the Free edition and otherwise left Nothing, which is why the F3
    ''' handler checks it first.
    ''' </summary>
    Private WithEvents batteryWindowButton As Metro.Forms.Controls.WindowButtons.TextButton
    ''' <summary>
    ''' Starts False, so the PerformClick at the end of Load flips it to True when the saved setting
    ''' asks for battery info.
    ''' </summary>
    Private showBatteryInfo As Boolean

    ''' <summary>
    ''' GetState writes the latest reading into this field on each update tick, and the rest of the
    ''' tick reads from it.
    ''' </summary>
    Private buttonState As XBDS.Core.XInput.XInputState
    ''' <summary>
    ''' Holds the button mask from the last repaint, so the fourteen button overlays are only
    ''' recoloured when a new reading differs from it.
    ''' </summary>
    Private lastButtonState As UShort

#Region "Properties"
    Private _activeDevice As XBDS.Types.Device
    ''' <summary>
    ''' Storing Nothing or a pad that is not valid stops polling and clears every indicator. A valid
    ''' pad starts polling, and starts the battery timer if battery info is showing. The battery
    ''' timer is left alone while the toggle is off, and the click handler enables it later.
    ''' </summary>
    Private Property ActiveDevice As XBDS.Types.Device
        Get
            Return Me._activeDevice
        End Get
        Set(value As XBDS.Types.Device)
            Me._activeDevice = value

            If Common.Features.Edition <> XBDS.Common.Features.Editions.Free Then
                Dim validDeviceSelected As Boolean = (Me._activeDevice IsNot Nothing AndAlso Me._activeDevice.IsGamepadValid)

                Me.tmrUpdate.Enabled = validDeviceSelected
                If (Me.showBatteryInfo = True) Then
                    Me.tmrBatteryStats.Enabled = validDeviceSelected
                End If

                Me.lnkGamepad_NotConnected.Visible = Not validDeviceSelected

                If validDeviceSelected Then
                    Me.shapeLeftStick.ShowIndicator = True
                    Me.shapeRightStick.ShowIndicator = True
                Else
                    ' Besides blanking the display, this sets lastButtonState to a value no
                    ' reading matches, so the first tick for the next valid pad repaints every
                    ' button overlay.
                    Me.ResetControlStates()
                End If
            End If
        End Set
    End Property
#End Region

#Region " Form "
    ''' <summary>
    ''' Order matters: the window buttons are created before the battery toggle is restored at the
    ''' end. PopulateGamepads preselects a pad before the stick ranges are set.
    ''' </summary>
    Private Sub InputTester_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Startup.App.Forms.Register(Me, VellaZa.Suite.Core.AppFramework.AppForms.RegisterFormOptions.NoRepopulateUserSettings)

#Region " Window Buttons "
        ' Add the battery information window button
        If Common.Features.Edition <> XBDS.Common.Features.Editions.Free Then
            Me.batteryWindowButton = New TextButton("BATTERY INFORMATION", "Toggle the displaying of raw battery information [Key: F3]")
            ' The spacer separates the battery toggle from the other window buttons.
            Me.WindowButtons.Buttons.Add(New SpacerButton())
            Me.WindowButtons.Buttons.Add(Me.batteryWindowButton)
        End If

#End Region

        Me.ToolTip.SubtitleColor = MetroBackend.ActiveTheme.Colors.Accent

        Me.PopulateGamepads(True)

#Region " Free Edition Options "
        Me.labFreeEditionNotice.Visible = (Common.Features.Edition = XBDS.Common.Features.Editions.Free)
        Me.lnkComparisonChart.Visible = (Common.Features.Edition = XBDS.Common.Features.Editions.Free)

        If Common.Features.Edition <> XBDS.Common.Features.Editions.Free Then
            With Me.shapeLeftStick
                ' Thumb readings are signed 16-bit values, so this range lets full deflection in
                ' either direction reach the edge of the indicator.
                .IndicatorMinimumValue = -32767
                .IndicatorMaximumValue = 32767
            End With

            With Me.shapeRightStick
                .IndicatorMinimumValue = -32767
                .IndicatorMaximumValue = 32767
            End With

            With Me.prgButtonLeftTrigger
                .StartColor = MetroBackend.ActiveTheme.Colors.AccentDarkDark
                .EndColor = MetroBackend.ActiveTheme.Colors.AccentLightest
                .BorderColor = MetroBackend.ActiveTheme.Colors.AccentLightLight
            End With

            With Me.prgButtonRightTrigger
                .StartColor = MetroBackend.ActiveTheme.Colors.AccentDarkDark
                .EndColor = MetroBackend.ActiveTheme.Colors.AccentLightest
                .BorderColor = MetroBackend.ActiveTheme.Colors.AccentLightLight
            End With
        Else
            ' Free edition never turns the indicators on, because the ActiveDevice setter skips
            ' that branch there.
            Me.shapeLeftStick.ShowIndicator = False
            Me.shapeRightStick.ShowIndicator = False
        End If
#End Region

        ' Restores the saved toggle by simulating a click, so the same path runs as for the user:
        ' the flag flips, the labels show, the setting is written back, and the battery timer
        ' starts if a valid pad is already active. The edition check guarantees the button exists.
        If (Common.Features.Edition <> Common.Features.Editions.Free AndAlso AppSettings.Devices.InputTesterShowsBatteryInfo = True) Then
            Me.batteryWindowButton.PerformClick()
        End If

    End Sub

    Private Sub InputTester_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()

            Case Keys.F3
                If Me.batteryWindowButton IsNot Nothing Then
                    Me.batteryWindowButton.PerformClick()
                End If

            Case Keys.F5, Keys.BrowserRefresh
                ' Repopulating preselects the first valid pad again rather than keeping the
                ' current one, unlike the "not connected" link.
                Me.PopulateGamepads(True)
        End Select
    End Sub

    Private Sub InputTester_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Timers are stopped before the form goes away so no further tick touches its controls.
        Me.tmrUpdate.Enabled = False
        Me.tmrBatteryStats.Enabled = False

        ' Clears the shared reference to this form kept in XBDS.Common.Forms.
        XBDS.Common.Forms._inputTester = Nothing
    End Sub

    ''' <summary>
    ''' The toggle is persisted at once. The battery timer is only switched here when a valid pad is
    ''' active; otherwise the ActiveDevice setter picks up showBatteryInfo when one is chosen.
    ''' </summary>
    Private Sub batteryWindowButton_Clicked(sender As Object, e As Button.ClickedEventArgs) Handles batteryWindowButton.Clicked
        Me.showBatteryInfo = Not Me.showBatteryInfo
        Me.batteryWindowButton.Checked = Me.showBatteryInfo
        AppSettings.Devices.InputTesterShowsBatteryInfo = Me.showBatteryInfo

        If Me._activeDevice IsNot Nothing AndAlso Me._activeDevice.IsGamepadValid = True Then
            Me.tmrBatteryStats.Enabled = Me.showBatteryInfo
        End If

        Me.labGamepad_BatteryType.Visible = Me.showBatteryInfo
        Me.labGamepad_BatteryLevel.Visible = Me.showBatteryInfo
    End Sub
#End Region

    Private Sub cboGamepad_SelectedItemChanged(sender As Object, e As VellaZa.Suite.Controls.ComboBoxEx.SelectedItemChangedEventArgs) Handles cboGamepad.SelectedItemChanged
        ' Data holds the Device that PopulateGamepads attached to each item.
        Me.ActiveDevice = DirectCast(e.NewItem.Data, XBDS.Types.Device)
    End Sub

    Private Sub tmrUpdate_Tick(sender As Object, e As EventArgs) Handles tmrUpdate.Tick
        ' Without a device there is no index to poll, so the timer turns itself off.
        If Me._activeDevice Is Nothing Then
            Me.tmrUpdate.Enabled = False
            Return
        End If

        ' The return value is not checked; the labels show whatever GetState left in buttonState.
        XBDS.Core.XInput.GetState(Me._activeDevice.DeviceIndex, Me.buttonState)

        Me.labGamepad_ThumbLX.Text = Me.buttonState.Gamepad.sThumbLX.ToString
        Me.labGamepad_ThumbLY.Text = Me.buttonState.Gamepad.sThumbLY.ToString
        Me.labGamepad_ThumbRX.Text = Me.buttonState.Gamepad.sThumbRX.ToString
        Me.labGamepad_ThumbRY.Text = Me.buttonState.Gamepad.sThumbRY.ToString
        Me.labGamepad_TriggerLeft.Text = Me.buttonState.Gamepad.bLeftTrigger.ToString
        Me.labGamepad_TriggerRight.Text = Me.buttonState.Gamepad.bRightTrigger.ToString

        Me.shapeLeftStick.IndicatorHorizontalValue = Me.buttonState.Gamepad.sThumbLX
        Me.shapeLeftStick.IndicatorVerticalValue = Me.buttonState.Gamepad.sThumbLY

        Me.shapeRightStick.IndicatorHorizontalValue = Me.buttonState.Gamepad.sThumbRX
        Me.shapeRightStick.IndicatorVerticalValue = Me.buttonState.Gamepad.sThumbRY

        ' The bar is only touched when the trigger value changes. Its border marks a pressed
        ' trigger: going from 0 to 128 sets the value and adds a FixedSingle border, and returning
        ' to 0 removes it.
        If Me.buttonState.Gamepad.bLeftTrigger <> Me.prgButtonLeftTrigger.Value Then
            Me.prgButtonLeftTrigger.Value = Me.buttonState.Gamepad.bLeftTrigger

            If Me.buttonState.Gamepad.bLeftTrigger > 0 AndAlso Me.prgButtonLeftTrigger.BorderStyle <> BorderStyle.FixedSingle Then
                Me.prgButtonLeftTrigger.BorderStyle = BorderStyle.FixedSingle
            ElseIf Me.buttonState.Gamepad.bLeftTrigger = 0 AndAlso Me.prgButtonLeftTrigger.BorderStyle = BorderStyle.FixedSingle Then
                Me.prgButtonLeftTrigger.BorderStyle = BorderStyle.None
            End If
        End If

        If Me.buttonState.Gamepad.bRightTrigger <> Me.prgButtonRightTrigger.Value Then
            Me.prgButtonRightTrigger.Value = Me.buttonState.Gamepad.bRightTrigger

            If Me.buttonState.Gamepad.bRightTrigger > 0 AndAlso Me.prgButtonRightTrigger.BorderStyle <> BorderStyle.FixedSingle Then
                Me.prgButtonRightTrigger.BorderStyle = BorderStyle.FixedSingle
            ElseIf Me.buttonState.Gamepad.bRightTrigger = 0 AndAlso Me.prgButtonRightTrigger.BorderStyle = BorderStyle.FixedSingle Then
                Me.prgButtonRightTrigger.BorderStyle = BorderStyle.None
            End If
        End If

        ' Any change to the mask repaints all overlays. For example, going from A alone to A plus
        ' B reassesses every button, not just B.
        If Me.buttonState.Gamepad.wButtons <> Me.lastButtonState Then

            Me.shapeButtonBack.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_BACK), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeButtonStart.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_START), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            ' Each d-pad overlay colours only one end of its gradient, and ResetControlStates
            ' clears the same ends.
            Me.graButtonDPadLeft.StartColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_DPAD_LEFT), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.graButtonDPadRight.EndColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_DPAD_RIGHT), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.graButtonDPadUp.StartColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_DPAD_UP), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.graButtonDPadDown.EndColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_DPAD_DOWN), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)

            Me.shapeButtonLeftShoulder.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_LEFT_SHOULDER), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeButtonRightShoulder.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_RIGHT_SHOULDER), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)

            Me.shapeButtonX.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_X), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeButtonY.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_Y), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeButtonA.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_A), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeButtonB.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_B), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)

            Me.shapeLeftStick.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_LEFT_THUMB), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)
            Me.shapeRightStick.FillColor = If(Me.buttonState.Gamepad.IsButtonPressed(ButtonFlags.XINPUT_GAMEPAD_RIGHT_THUMB), AppSettings.Advanced.InputTesterOverlayColor, Color.Transparent)

            ' The raw mask is shown as a decimal number, and it is cached so the next tick can
            ' compare against it.
            Me.labGamepad_Buttons.Text = Me.buttonState.Gamepad.wButtons.ToString()
            Me.lastButtonState = buttonState.Gamepad.wButtons
        End If
    End Sub

    ''' <summary>
    ''' Queries battery data for the gamepad at the active device's index and falls back to
    ''' placeholder text when the query fails.
    ''' </summary>
    Private Sub tmrBatteryStats_Tick(sender As Object, e As EventArgs) Handles tmrBatteryStats.Tick
        Dim batteryStats As XInputBatteryInformation

        If XBDS.Core.XInput.GetBatteryInformation(Me._activeDevice.DeviceIndex, XBDS.Core.XInput.BatteryDeviceType.BATTERY_DEVTYPE_GAMEPAD, batteryStats) = True Then
            ' The raw bytes are cast to enums for readable names. A byte with no matching member
            ' prints as its number.
            Me.labGamepad_BatteryType.Text = CType(batteryStats.BatteryType, XBDS.Core.XInput.BatteryTypes).ToString
            Me.labGamepad_BatteryLevel.Text = CType(batteryStats.BatteryLevel, XBDS.Core.XInput.BatteryLevels).ToString
        Else
            Me.labGamepad_BatteryType.Text = "- no device -"
            Me.labGamepad_BatteryLevel.Text = "- no device -"
        End If
    End Sub

#Region " Player Panels "
    ''' <summary>
    ''' Rescans the devices and then reselects the pad that was active before, instead of keeping
    ''' the automatic preselection.
    ''' </summary>
    Private Sub lnkGamepad_NotConnected_Click(sender As Object, e As EventArgs) Handles lnkGamepad_NotConnected.Click
        Dim previousDevice = Me._activeDevice
        Me.PopulateGamepads(True)
        Me.cboGamepad.SelectItemByData(previousDevice, -1)
    End Sub

    Private Sub FreeEdition_Click(sender As Object, e As EventArgs) Handles lnkComparisonChart.Click, labFreeEditionNotice.Click
        XBDS.Common.Forms.ShowEditions(Me)
    End Sub
#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns every indicator, label and bar to its idle look. ActiveDevice calls this when no
    ''' valid pad is selected.
    ''' </summary>
    Private Sub ResetControlStates()
        Me.shapeButtonA.FillColor = Color.Transparent
        Me.shapeButtonB.FillColor = Color.Transparent
        Me.shapeButtonX.FillColor = Color.Transparent
        Me.shapeButtonY.FillColor = Color.Transparent

        Me.shapeButtonBack.FillColor = Color.Transparent
        Me.shapeButtonStart.FillColor = Color.Transparent
        Me.shapeButtonLeftShoulder.FillColor = Color.Transparent
        Me.shapeButtonRightShoulder.FillColor = Color.Transparent

        Me.shapeLeftStick.FillColor = Color.Transparent
        Me.shapeRightStick.FillColor = Color.Transparent

        Me.graButtonDPadLeft.StartColor = Color.Transparent
        Me.graButtonDPadRight.EndColor = Color.Transparent
        Me.graButtonDPadUp.StartColor = Color.Transparent
        Me.graButtonDPadDown.EndColor = Color.Transparent

        Me.shapeLeftStick.ShowIndicator = False
        Me.shapeRightStick.ShowIndicator = False

        Me.prgButtonLeftTrigger.Value = 0
        Me.prgButtonLeftTrigger.BorderStyle = BorderStyle.None

        Me.prgButtonRightTrigger.Value = 0
        Me.prgButtonRightTrigger.BorderStyle = BorderStyle.None

        Me.labGamepad_ThumbLX.Text = "-"
        Me.labGamepad_ThumbLY.Text = "-"
        Me.labGamepad_ThumbRX.Text = "-"
        Me.labGamepad_ThumbRY.Text = "-"
        Me.labGamepad_TriggerLeft.Text = "-"
        Me.labGamepad_TriggerRight.Text = "-"
        Me.labGamepad_Buttons.Text = "-"
        ' A mask with every bit set never matches a real reading, so the next tick repaints.
        Me.lastButtonState = UShort.MaxValue
        Me.labGamepad_BatteryType.Text = "- no device -"
        Me.labGamepad_BatteryLevel.Text = "- no device -"
    End Sub

    ''' <summary>
    ''' Rebuilds the list from XBDS.Core.Devices.List, one item per device with the Device attached
    ''' as Data. Invalid pads get a faded error icon. The first valid pad in list order is
    ''' remembered for preselection.
    ''' </summary>
    Private Sub PopulateGamepads(Optional preselectFirstValidDevice As Boolean = True)
        Dim firstValidDevice As XBDS.Types.Device = Nothing
        With Me.cboGamepad
            ' BeginUpdate and EndUpdate bracket the rebuild so the box is not redrawn per item.
            .BeginUpdate()
            .Items.Clear()

            For Each g In XBDS.Core.Devices.List
                ' Items are numbered from one, so DeviceIndex 0 appears as "Gamepad 1".
                Dim listItem As New Controls.ComboBoxEx.ComboBoxExItem(String.Format("Gamepad {0}", (g.Value.DeviceIndex + 1).ToString))
                listItem.Data = g.Value
                Dim defaultItem = listItem
                With defaultItem
                    .Image = If(g.Value.IsGamepadValid = False, My.Resources.plug_usb_error.Opacity(0.25F), My.Resources.plug_usb)
                End With

                If firstValidDevice Is Nothing AndAlso g.Value.IsGamepadValid = True Then
                    firstValidDevice = g.Value
                End If

                .Items.Add(defaultItem)
            Next

            .EndUpdate()
            ' With a valid pad, for example the second of four, that pad is selected. With none,
            ' the first item is selected, so the ActiveDevice setter clears the display.
            If preselectFirstValidDevice Then
                If firstValidDevice IsNot Nothing Then
                    Me.cboGamepad.SelectItemByData(firstValidDevice, -1)
                Else
                    Me.cboGamepad.SelectedIndex = 0
                End If
            End If
        End With
    End Sub
#End Region
End Class
End Namespace
