' Shows the XInput capabilities of each connected gamepad as key/value rows in a list view, with
' one group for each device index. On load the form registers with the app, adds a Refresh window
' button and themes the information panel. In the Free edition the panel stays visible as a
' clickable prompt and the list is never built. Other editions run Setup and then
' PopulateCapabilities. Setup must come first because every row is placed by looking up its group
' in listviewGroups. Refresh, F5 or BrowserRefresh refill the list, and closing the form clears
' the shared XBDS.Common.Forms._deviceCapabilities field.
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls.WindowButtons

Imports XBDS.Core
Imports XBDS.Core.Devices
Imports XBDS.Types

Namespace Forms
Friend Class DeviceCapabilities
    Inherits MetroForm

    ''' <summary>
    ''' Filled only by Setup, so it stays Nothing in the Free edition. Rows are placed by indexing
    ''' it directly, so a device index with no entry here raises KeyNotFoundException.
    ''' </summary>
    Private listviewGroups As Dictionary(Of DeviceIndexes, ListViewGroup)
    Private WithEvents refreshWindowButton As TextButton

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DeviceCapabilities_Load(sender As Object, e As EventArgs) Handles Me.Load
        Startup.App.Forms.Register(Me, AppForms.RegisterFormOptions.HandleMessagesAfterClose)

        Me.refreshWindowButton = New TextButton("REFRESH", "Refresh the capabilities list [Key: F5]")

        Me.WindowButtons.Buttons.Add(New SpacerButton)
        Me.WindowButtons.Buttons.Add(Me.refreshWindowButton)

        Me.graInformation.TitleColor = MetroBackend.ActiveTheme.Colors.AccentDarkDark
        Me.graInformation.TextColor = MetroBackend.ActiveTheme.Colors.AccentDark
        Me.graInformation.BorderColor = MetroBackend.ActiveTheme.Colors.AccentLightLight
        Me.graInformation.EndColor = MetroBackend.ActiveTheme.Colors.AccentLightest

        ' In the Free edition Setup and PopulateCapabilities are skipped, leaving the list empty
        ' and the panel as the only content.
        If XBDS.Common.Features.Edition = XBDS.Common.Features.Editions.Free Then
            Me.graInformation.Cursor = Cursors.Hand
            Me.graInformation.Visible = True
        Else
            Setup()
            PopulateCapabilities()
        End If
    End Sub

    Private Sub DeviceCapabilities_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()

            ' Both keys go through the button's click handler, so the edition check there also
            ' covers the keyboard.
            Case Keys.BrowserRefresh, Keys.F5
                Me.refreshWindowButton.PerformClick()

        End Select
    End Sub

    Private Sub DeviceCapabilities_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every close, including Escape, so the shared field never keeps pointing at
        ' a closed form.
        XBDS.Common.Forms._deviceCapabilities = Nothing
    End Sub

    Private Sub refreshWindowButton_Clicked(sender As Object, e As Button.ClickedEventArgs) Handles refreshWindowButton.Clicked
        ' This guard matters because in the Free edition Setup never ran, and filling the list
        ' would index a dictionary that is Nothing.
        If XBDS.Common.Features.Edition <> XBDS.Common.Features.Editions.Free Then
            PopulateCapabilities()
        End If
    End Sub

    Private Sub lvwDevices_DoubleClick(sender As Object, e As MouseEventArgs) Handles lvwDevices.DoubleClick
        ' With a selection, the message shows the key on the first line and its value from column
        ' 1 below it.
        If Me.lvwDevices.SelectedItems.Count = 0 Then Return

        Startup.App.Message(
            $"{Me.lvwDevices.SelectedItems(0).Text}{vbCrLf}{vbCrLf}      {Me.lvwDevices.SelectedItems(0).SubItems(1).Text}",
            Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
    End Sub

    ' Group layouts

    Private Sub Setup()
        ' Setup list items
        Me.listviewGroups = New Dictionary(Of DeviceIndexes, ListViewGroup)
        With Me.listviewGroups
            .Add(DeviceIndexes.One, New ListViewGroup("Gamepad 1"))
            .Add(DeviceIndexes.Two, New ListViewGroup("Gamepad 2"))
            .Add(DeviceIndexes.Three, New ListViewGroup("Gamepad 3"))
            .Add(DeviceIndexes.Four, New ListViewGroup("Gamepad 4"))
        End With

        With Me.lvwDevices.Groups
            For Each item In Me.listviewGroups
                .Add(item.Value)
            Next
        End With
    End Sub

    ' Population

    Private Sub PopulateCapabilities()
        With Me.lvwDevices
            .BeginUpdate()
            .Items.Clear()

            ' Records the first device that answered the capabilities query. If it stays None, the
            ' "No Devices Connected" panel is shown. For example, if only the devices at Two and
            ' Four respond, this becomes Two, and only Two's group is left expanded.
            Dim group As DeviceIndexes = DeviceIndexes.None
            For Each device In Devices.List
                ' A device whose query fails adds no rows, so its group stays empty.
                Dim capabilities As XInput.XInputCapabilities : If XInput.GetCapabilities(device.Value.DeviceIndex, capabilities) Then
                    If group = DeviceIndexes.None Then
                        group = CType(device.Value.DeviceIndex, DeviceIndexes)
                    End If
                    AddKeyValueItem(device.Value, "Device ID", device.Value.DeviceIndex.ToString)
                    AddKeyValueItem(device.Value, "Player ID", device.Value.PlayerIndex.ToString)
                    ' Only the gamepad type gets a name. Any other type is shown as its raw number.
                    AddKeyValueItem(device.Value, "Type", If(capabilities.Type = XBDS.Core.XInput.XInputConstants.XINPUT_DEVTYPE_GAMEPAD, "Gamepad", capabilities.Type.ToString))
                    AddKeyValueItem(device.Value, "SubType", capabilities.SubType.ToString)
                    ' A zero flag value is shown as unknown rather than as 0.
                    AddKeyValueItem(device.Value, "Features", If(capabilities.Flags = 0, "- unknown -", capabilities.Flags.ToString))

                    AddKeyValueItem(device.Value, "Buttons, Supported", capabilities.Gamepad.wButtons.ToString)
                    ' Each reported trigger value is shown as the upper end of a range that starts
                    ' at 0.
                    AddKeyValueItem(device.Value, "Left Trigger, Range", $"0 - {capabilities.Gamepad.bLeftTrigger.ToString}")
                    AddKeyValueItem(device.Value, "Right Trigger, Range", $"0 - {capabilities.Gamepad.bRightTrigger.ToString}")

                    ' A zero motor value is treated as no motor, so the label drops ", Range" and
                    ' the value reads "not present".
                    If capabilities.Vibration.wLeftMotorSpeed > 0 Then
                        AddKeyValueItem(device.Value, "Left Vibration Motor, Range", $"0 - {capabilities.Vibration.wLeftMotorSpeed.ToString}")
                    Else
                        AddKeyValueItem(device.Value, "Left Vibration Motor", "- not present -")
                    End If
                    If capabilities.Vibration.wRightMotorSpeed > 0 Then
                        AddKeyValueItem(device.Value, "Right Vibration Motor, Range", $"0 - {capabilities.Vibration.wRightMotorSpeed.ToString}")
                    Else
                        AddKeyValueItem(device.Value, "Right Vibration Motor", "- not present -")
                    End If
                End If
            Next

            ' EndUpdate is called before the panel is changed, so the list repaints once for the
            ' whole refill.
            .EndUpdate()

            If group = DeviceIndexes.None Then
                Me.graInformation.Title = "No Devices Connected"
                Me.graInformation.Body = "There doesn't seem to be any devices connected. If a pad is on, press buttons on it && Refresh above."
                If Not Me.graInformation.Visible Then Me.graInformation.Visible = True
            Else
                ' First every group is collapsed, then the chosen group is reopened, and all
                ' groups stay collapsible. Swapping these two calls would collapse the chosen
                ' group as well.
                .SetGroupState(VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsible Or VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsed)
                .SetGroupState(Me.listviewGroups(group), VellaZa.Suite.Controls.ListView.ListViewGroupState.Normal Or VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsible)
                If Me.graInformation.Visible Then Me.graInformation.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each row holds the key in the first column and the value as a sub-item. Its group comes from
    ''' the device index.
    ''' </summary>
    Private Sub AddKeyValueItem(device As XBDS.Types.Device, key As String, value As String)
        Dim item As New ListViewItem(key)
        item.Group = Me.listviewGroups(device.DeviceIndex)
        item.SubItems.Add(value)
        Me.lvwDevices.Items.Add(item)
    End Sub

    Private Sub graInformation_Click(sender As Object, e As EventArgs) Handles graInformation.Click
        ' Only the Free edition reacts to a click on the panel, by opening the editions view.
        If XBDS.Common.Features.Edition = XBDS.Common.Features.Editions.Free Then
            XBDS.Common.Forms.ShowEditions(Me)
        End If
    End Sub

End Class
End Namespace
