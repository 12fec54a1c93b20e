' Shows the battery state of the selected controller and hosts the application menu, systray
' commands and function-key shortcuts. Load builds the custom title-bar buttons, the tool strip
' renderer and the battery image list, then applies startup settings such as advanced view,
' minimising, the menu hint and an optional first refresh. Double-click, F5, BrowserBack, the
' refresh timer, enabling monitoring and auto-refresh all refresh through
' refreshWindowButton.PerformClick, which asks Core.Devices to update batteries and then the
' device list. Assigning SelectedDevice or SelectedDeviceType redraws through ShowDevice, which
' sets the labels, the large battery image, the systray icon and the animated theme accent.
Imports System.IO
Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Controls.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.FileSystem
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls
Imports VellaZa.Suite.Metro.Themes
Imports VellaZa.Suite.Metro.Themes.Renderers
Imports Newtonsoft.Json
Namespace Forms
''' <summary>
''' Main Window
''' </summary>
Public Class Main
#Region "Custom Window Buttons"
    ''' <summary>
    ''' Created in Load and declared WithEvents, so its Clicked handler attaches on assignment; the
    ''' other refresh paths call PerformClick on it, so they rely on Load having run.
    ''' </summary>
    Private WithEvents refreshWindowButton As Controls.WindowButtons.TextButton
    Private WithEvents menuWindowButton As Controls.WindowButtons.SettingsButton
#End Region

#Region "Variables / Enums"
    ''' <summary>
    ''' Kept so ThemeChanged can recolour it; it stays Nothing until Load assigns it, which is why
    ''' ThemeChanged checks for Nothing.
    ''' </summary>
    Private renderer As MetroToolStripRender
    ''' <summary>
    ''' Both sizes share the width; the advanced height is 109 pixels taller (337 - 228) to expose
    ''' the device list area.
    ''' </summary>
    Private basicWindowSize As New Size(472, 228), advancedWindowSize As New Size(472, 337)
    ''' <summary>
    ''' True for the whole of Load, including the optional auto-refresh, and cleared on Load's last
    ''' line.
    ''' </summary>
    Friend IsStartingUp As Boolean = True
    ''' <summary>
    ''' No device is selected at first, so ShowDevice shows the placeholder text until a list item
    ''' is selected.
    ''' </summary>
    Private _selectedDeviceType As Types.Device.DeviceTypes = Types.Device.DeviceTypes.Gamepad, _selectedDevice As Types.Device
    ''' <summary>
    ''' The setter redraws on every assignment, even when the value does not change.
    ''' </summary>
    Friend Property SelectedDeviceType As Types.Device.DeviceTypes
        Get
            Return _selectedDeviceType
        End Get
        Set
            _selectedDeviceType = Value
            ShowDevice(_selectedDeviceType)
        End Set
    End Property
    ''' <summary>
    ''' Redraws with the current device type; lvwDevices_SelectedIndexChanged assigns this on each
    ''' selection change, Nothing included.
    ''' </summary>
    Friend Property SelectedDevice As Types.Device
        Get
            Return _selectedDevice
        End Get
        Set
            _selectedDevice = Value
            ShowDevice(_selectedDeviceType)
        End Set
    End Property
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Lets the first activation after showing keep any theme animation that is still running.
    ''' </summary>
    Private isFirstActivation As Boolean = True
    ''' <summary>
    ''' Direction of the menu hint fade; it starts False, so the fade started in Load runs downward.
    ''' </summary>
    Private highlightMenuFadingIn As Boolean

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = My.Resources.Logo32.ToIcon

        picBatteryLevel.Image = My.Resources.glossy_battery_unknown_128.Opacity(0.5)

        Dim accent As Color = MetroBackend.ActiveTheme.Colors.Accent
        ' The accent is replaced before ToolTip reads it on the next line, so tooltip subtitles
        ' take ControlLightLight until ShowDevice animates the accent elsewhere.
        MetroBackend.ActiveTheme.Colors.Accent = MetroBackend.ActiveTheme.Colors.ControlLightLight
        ToolTip.SubtitleColor = MetroBackend.ActiveTheme.Colors.Accent

        refreshWindowButton = New Controls.WindowButtons.TextButton("REFRESH", "Refresh devices [Key: F5]")
        menuWindowButton = New Controls.WindowButtons.SettingsButton("Menu [Key: F8]")
        ' Spacers sit before each custom button; the buttons are added in the order spacer, menu,
        ' spacer, refresh.
        WindowButtons.Buttons.Add(New Controls.WindowButtons.SpacerButton())
        WindowButtons.Buttons.Add(menuWindowButton)
        WindowButtons.Buttons.Add(New Controls.WindowButtons.SpacerButton())
        WindowButtons.Buttons.Add(refreshWindowButton)

        renderer = New VellaZa.Suite.Metro.Themes.Renderers.MetroToolStripRender(False)
        ' Set on ToolStripManager, so every tool strip and context menu in the application draws
        ' with this renderer.
        System.Windows.Forms.ToolStripManager.Renderer = renderer

        Me.Size = basicWindowSize

        ' Keys follow "style_battery:state", one set per icon style, so a lookup can be built from
        ' the icon style and the battery state; the disconnected entries are added at half
        ' opacity.
        With imlImages.Images
            .Add("glossy_battery:disconnected", My.Resources._16_plug_delete.Opacity(0.5))
            .Add("glossy_battery:wired", My.Resources._16_plug)
            .Add("glossy_battery:unknown", My.Resources.glossy_battery_unknown_16)
            .Add("glossy_battery:full", My.Resources.glossy_battery_full_16)
            .Add("glossy_battery:medium", My.Resources.glossy_battery_medium_16)
            .Add("glossy_battery:low", My.Resources.glossy_battery_low_16)
            .Add("glossy_battery:empty", My.Resources.glossy_battery_empty_16)
            .Add("flat_battery:disconnected", My.Resources.flat_usb_disconnected_16.Opacity(0.5))
            .Add("flat_battery:wired", My.Resources.flat_usb_16)
            .Add("flat_battery:unknown", My.Resources.flat_battery_unknown_16)
            .Add("flat_battery:full", My.Resources.flat_battery_full_16)
            .Add("flat_battery:medium", My.Resources.flat_battery_medium_16)
            .Add("flat_battery:low", My.Resources.flat_battery_low_16)
            .Add("flat_battery:empty", My.Resources.flat_battery_empty_16)
        End With

        AddFormDragger(picBatteryLevel)

        ' Centring happens only on first launch; on later launches the form keeps the position it
        ' starts with.
        If Startup.App.Statistics.IsFirstLaunch Then Me.SetPosition(FormPosition.Center)

        Common.Settings.Apply()

        ' ToggleAdvanced resizes the form and loads the device list; the menu check is set to
        ' match so that the first F2 or menu click hides the list again.
        If Startup.AppSettings.Gui.AdvancedVisible Then
            ToggleAdvanced(True)
            ctxMenu_DeviceList.Checked = True
        End If

        ' Uses Or, so both the setting and the command-line check run; any one of the four
        ' parameter words is enough to start minimised.
        If (Startup.AppSettings.Startup.StartMinimised Or Startup.App.Parameters.Contains("minimize", "minimise", "hidden", "hide")) Then
            ' The running accent animation is completed first so the window does not minimise
            ' partway through it.
            MetroBackend.ActiveTheme.FinishAnimation()
            Me.WindowState = FormWindowState.Minimized
            ' Outside the Free edition a one-shot timer then moves the window to the tray via
            ' Systray.ToggleWindow.
            If Common.Features.Edition <> Common.Features.Editions.Free Then tmrMinimiseOnStartup.Enabled = True
        End If

        ' The plugin check runs from a one-shot timer instead of here, so the form finishes
        ' loading before it may close itself.
        tmrRegisteredPluginVersionCheck.Enabled = True
        If Startup.App.Statistics.IsFirstLaunch AndAlso Common.Features.Edition = Common.Features.Editions.Free Then tmrFirstTimeLaunch.Enabled = True

        ' The menu hint shows on every start until the menu has been opened once;
        ' menuWindowButton_Clicked clears it.
        If Startup.AppSettings.Startup.HasUsedMenu = False Then
            picMenuIndicator.Visible = True
            tmrHighlightMenu.Enabled = True
        End If

        If Common.Features.Edition AndAlso Not String.IsNullOrWhiteSpace(Startup.AppSettings.Advanced.StartupPhrase) Then Core.Notifications.Say(Startup.AppSettings.Advanced.StartupPhrase)

        ' The auto-refresh runs while IsStartingUp is still True.
        If Startup.AppSettings.Devices.AutoRefresh Then refreshWindowButton.PerformClick()

        IsStartingUp = False

    End Sub

    Private Sub Main_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick

        refreshWindowButton.PerformClick()

    End Sub

    Private Sub Main_CaptionDescriptionClick(sender As Object, e As CaptionDescriptionEventArgs) Handles Me.CaptionDescriptionClick

        Common.Forms.ShowEditions(Nothing)

    End Sub

    ''' <summary>
    ''' Each shortcut calls PerformClick on the matching menu item or button, so it goes through the
    ''' same handler as a mouse click; F10 is matched but does nothing.
    ''' </summary>
    Private Sub Main_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode
            Case Keys.F2
                ctxMenu_DeviceList.PerformClick()
            Case Keys.F3
                ctxMenu_InputTester.PerformClick()
            Case Keys.F4
                ctxMenu_CheckForUpdate.PerformClick()
            Case Keys.F5, Keys.BrowserBack
                refreshWindowButton.PerformClick()
            Case Keys.F6
                ctxMenu_FreewareEdition.PerformClick()
            Case Keys.F7, Keys.Help
                ctxMenu_Help_About.PerformClick()
            Case Keys.F8
                menuWindowButton.PerformClick()
            Case Keys.F9
                ctxMenu_ViewLog.PerformClick()
            Case Keys.F10
            Case Keys.F11
                If True Then
                    Me.WindowState = FormWindowState.Minimized
                End If
            Case Keys.F12
                ' F12 also moves the window to the tray outside the Free edition, with the same
                ' offsets as tmrMinimiseOnStartup_Tick.
                If True Then
                    Me.WindowState = FormWindowState.Minimized
                    If Common.Features.Edition <> Common.Features.Editions.Free Then Startup.App.Systray.ToggleWindow(-16, -39)
                End If
        End Select

    End Sub

    Private Sub Main_WindowActivityChanged(sender As Object, e As WindowActivityChangedEventArgs) Handles Me.WindowActivityChanged

        ' Later activation changes end any theme animation at once, so the accent does not keep
        ' fading while focus moves between windows.
        If isFirstActivation = True Then
            isFirstActivation = False
        Else
            If MetroBackend.ActiveTheme.IsAnimating Then MetroBackend.ActiveTheme.FinishAnimation()
        End If

        ' An inactive window shows the battery image in greyscale at 0.4 opacity; the inequality
        ' checks skip assignments that would not change anything.
        If e.IsActive Then
            If picBatteryLevel.ImageSaturation <> 1 Then
                picBatteryLevel.ImageSaturation = 1
                picBatteryLevel.ImageOpacity = 1
            End If
        Else
            If picBatteryLevel.ImageSaturation <> 0 Then
                picBatteryLevel.ImageSaturation = 0
                picBatteryLevel.ImageOpacity = 0.4
            End If
        End If

    End Sub

    Private Sub Main_ThemeChanged(sender As Object, e As MetroBackend.PropertyChangedEventArgs) Handles Me.ThemeChanged

        If Not renderer Is Nothing Then
            renderer.UpdateColors()
        End If

    End Sub

    ''' <summary>
    ''' Timers are stopped so none can tick again while the form is closing, which matters for
    ''' tmrRefresh and tmrHighlightMenu because they are not one-shot.
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Core.Notifications.Dispose()

        tmrRefresh.Enabled = False
        tmrMinimiseOnStartup.Enabled = False
        tmrRegisteredPluginVersionCheck.Enabled = False
        tmrHighlightMenu.Enabled = False
        tmrFirstTimeLaunch.Enabled = False

        RemoveFormDragger(picBatteryLevel)

    End Sub
#End Region

#Region "Menu Buttons"
    ''' <summary>
    ''' Battery states are updated before the device list is rebuilt, in this fixed order.
    ''' </summary>
    Private Sub refreshWindowButton_Clicked(sender As Object, e As Controls.WindowButtons.Button.ClickedEventArgs) Handles refreshWindowButton.Clicked

        Core.Devices.UpdateBatteries()
        Core.Devices.UpdateDeviceList()

    End Sub

    Private Sub menuWindowButton_Clicked(sender As Object, e As VellaZa.Suite.Metro.Forms.Controls.WindowButtons.Button.ClickedEventArgs) Handles menuWindowButton.Clicked

        ' The first menu use stops the hint fade, hides the indicator and saves the flag so the
        ' hint does not return on later starts.
        If Startup.AppSettings.Startup.HasUsedMenu = False Then
            tmrHighlightMenu.Enabled = False
            picMenuIndicator.Visible = False
            Startup.AppSettings.Startup.HasUsedMenu = True
        End If

        ' Holding Shift opens the menu at the mouse cursor instead of below the menu button.
        If My.Computer.Keyboard.ShiftKeyDown = False Then
            ctxMenu.Show(menuWindowButton.GetButtonPoint(VellaZa.Suite.Metro.Forms.Controls.WindowButtons.ButtonLocations.BottomLeft, 0, 1, 0, 0))
        Else
            ctxMenu.Show(Cursor.Position)
        End If

    End Sub

    Private Sub ctxMenu_DeviceList_Click(sender As Object, e As EventArgs) Handles ctxMenu_DeviceList.Click

        ' The check mark is flipped first and then drives the size, so the menu state and
        ' AdvancedVisible stay in step.
        ctxMenu_DeviceList.Checked = Not ctxMenu_DeviceList.Checked
        ToggleAdvanced(ctxMenu_DeviceList.Checked)

    End Sub

    Private Sub ctxMenu_DeviceCapabilities_Click(sender As Object, e As EventArgs) Handles ctxMenu_DeviceCapabilities.Click

        Common.Forms.ShowDeviceCapabilities()

    End Sub

    Private Sub ctxMenu_InputTester_Click(sender As Object, e As EventArgs) Handles ctxMenu_InputTester.Click

        Common.Forms.ShowInputTester()

    End Sub

    Private Sub ctxMenu_ViewLog_Click(sender As Object, e As EventArgs) Handles ctxMenu_ViewLog.Click

        Startup.App.Forms.ShowLog(Me)

    End Sub

    ''' <summary>
    ''' Clears every mock device, unchecks all items under the Connect submenu and disables this
    ''' item.
    ''' </summary>
    Private Sub ctxMenu_Debug_Connect_DisconnectAll_Click(sender As Object, e As EventArgs) Handles ctxMenu_Debug_Connect_DisconnectAll.Click

        ctxMenu_Debug_Connect.CheckmarkChildren(False, Nothing)
        ctxMenu_Debug_Connect_DisconnectAll.Enabled = False
        Core.Devices.ClearAllMockDevices()

    End Sub

    Private Sub ctxMenu_Settings_Click(sender As Object, e As EventArgs) Handles ctxMenu_Settings.Click

        Common.Forms.ShowSettings()

    End Sub

    Private Sub ctxMenu_BackupRestore_Click(sender As Object, e As EventArgs) Handles ctxMenu_BackupRestore.Click

        ' Free edition users get a message and nothing else runs.
        If Common.Features.Edition = Common.Features.Editions.Free Then
            Common.Messages.FreeEdition.NotAvailableInFreeEdition()
            Exit Sub
        End If

        Startup.Setup_BackupRestore()

        Startup.App.Forms.ShowBackupRestore(Me)

        ' After the dialog closes, a pending restart flag closes the main window.
        If Startup.App.Settings.System.RestartRequired Then Me.Close()

    End Sub

    Private Async Sub ctxMenu_CheckForUpdate_Click(sender As Object, e As EventArgs) Handles ctxMenu_CheckForUpdate.Click

        ' Awaited so the update check does not block the UI thread while it runs.
        Await Startup.App.Updates.Check()

    End Sub

    Private Sub ctxMenu_Help_Changelog_Click(sender As Object, e As EventArgs) Handles ctxMenu_Help_Changelog.Click

        Shell.Launch(Startup.App.Locations.File.Custom("Application-Changelog"))

    End Sub

    Private Sub ctxMenu_Help_Website_Click(sender As Object, e As EventArgs) Handles ctxMenu_Help_Website.Click

        Startup.App.Locations.Web.Custom("Application").LaunchInBrowser(Nothing)

    End Sub

    Private Sub ctxMenu_Help_About_Click(sender As Object, e As EventArgs) Handles ctxMenu_Help_About.Click

        Startup.App.Forms.ShowAbout(Me)

    End Sub

    Private Sub ctxMenu_FreewareEdition_Click(sender As Object, e As EventArgs) Handles ctxMenu_FreewareEdition.Click

        Common.Forms.ShowEditions(Nothing)

    End Sub
#End Region

#Region "Systray"
    Private Sub ctxSystray_ToggleWindow_Click(sender As Object, e As EventArgs) Handles ctxSystray_ToggleWindow.Click

        Startup.ToggleMainWindow()

    End Sub

    Private Sub ctxSystray_Enabled_Click(sender As Object, e As EventArgs) Handles ctxSystray_Enabled.Click

        ' Turning monitoring on refreshes at once; turning it off refreshes nothing.
        Core.Devices.EnableMonitoring = Not Core.Devices.EnableMonitoring
        If Core.Devices.EnableMonitoring Then refreshWindowButton.PerformClick()

    End Sub

    Private Sub ctxSystray_Exit_Click(sender As Object, e As EventArgs) Handles ctxSystray_Exit.Click

        Me.Close()

    End Sub
#End Region

#Region "Device/Advanced Events"
    Private Sub lvwDevices_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwDevices.SelectedIndexChanged

        ' While the selection changes the list can have no selected items, and then Nothing is
        ' assigned and the placeholder is shown; each item's Tag has to hold a Types.Device for
        ' the cast to work.
        Me.SelectedDevice = If(lvwDevices.SelectedItems.Count > 0, CType(lvwDevices.SelectedItems(0).Tag, Types.Device), Nothing)

    End Sub

    Private Sub picBatteryLevel_DoubleClick(sender As Object, e As EventArgs) Handles picBatteryLevel.DoubleClick

        If Not Common.Features.DisableEasterEggs Then Core.Notifications.SayHiddenSaying()

    End Sub

    Private Sub lnkPanel_UpgradeInformation_Click(sender As Object, e As EventArgs) Handles lnkPanel_UpgradeInformation.Click

        Common.Forms.ShowEditions(Nothing)

    End Sub
#End Region

#Region "Timers"
    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick

        refreshWindowButton.PerformClick()

    End Sub

    ''' <summary>
    ''' One-shot: it disables itself before hiding the window to the tray.
    ''' </summary>
    Private Sub tmrMinimiseOnStartup_Tick(sender As Object, e As EventArgs) Handles tmrMinimiseOnStartup.Tick

        tmrMinimiseOnStartup.Enabled = False

        If Common.Features.Edition <> Common.Features.Editions.Free Then
            Startup.App.Systray.ToggleWindow(-16, -39)
        End If

    End Sub

    ''' <summary>
    ''' Opacity moves by 0.03 per tick and the timer stops at each end, flipping the direction, so
    ''' each enabling runs one fade; from 1, the 34th tick gives -0.02, which is clamped to 0.
    ''' </summary>
    Private Sub tmrHighlightMenu_Tick(sender As Object, e As EventArgs) Handles tmrHighlightMenu.Tick

        If highlightMenuFadingIn Then
            picMenuIndicator.ImageOpacity += 0.03

            If picMenuIndicator.ImageOpacity >= 1 Then
                tmrHighlightMenu.Enabled = False
                picMenuIndicator.ImageOpacity = 1
                highlightMenuFadingIn = False
            End If
        Else
            picMenuIndicator.ImageOpacity -= 0.03

            If picMenuIndicator.ImageOpacity <= 0 Then
                tmrHighlightMenu.Enabled = False
                picMenuIndicator.ImageOpacity = 0
                highlightMenuFadingIn = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' One-shot; the editions form opens only when the first-launch message returns True.
    ''' </summary>
    Private Sub tmrFirstTimeLaunch_Tick(sender As Object, e As EventArgs) Handles tmrFirstTimeLaunch.Tick

        tmrFirstTimeLaunch.Enabled = False
        If Common.Messages.Startup.FirstTimeLaunchFreewareEdition() Then Common.Forms.ShowEditions()

    End Sub

    ''' <summary>
    ''' One-shot; an invalid registered plugin version closes the main window.
    ''' </summary>
    Private Sub tmrRegisteredPluginVersionCheck_Tick(sender As Object, e As EventArgs) Handles tmrRegisteredPluginVersionCheck.Tick

        tmrRegisteredPluginVersionCheck.Enabled = False

        If Not Plugin.Handler.IsRegisteredVersionValid Then Me.Close()

    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' The type argument is only shown as label text, since battery data is always read for the
    ''' gamepad; there are three outcomes, no device, a device whose gamepad is not valid (shown as
    ''' disconnected) and a valid gamepad coloured by its level.
    ''' </summary>
    Private Sub ShowDevice(type As Types.Device.DeviceTypes)
        Dim device_type As String = "- no device on this port -", battery_type As String = "", battery_level As String = ""
        Dim accent_color As Color = MetroBackend.ActiveTheme.Colors.Accent
        Dim text_color As Color = SystemColors.ControlText
        ' Any icon style other than Glossy uses the flat image set.
        Dim level_image As Bitmap = If(Startup.AppSettings.Gui.IconStyle <> Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.flat_battery_unknown_128.Opacity(0.5), My.Resources.glossy_battery_unknown_128.Opacity(0.5))
        Dim current_level As Types.Device.BatteryLevels = Types.Device.BatteryLevels.Unknown

        If Not _selectedDevice Is Nothing Then
            If _selectedDevice.IsGamepadValid Then
                device_type = type.ToString
                battery_type = _selectedDevice.GetBatteryType(Types.Device.DeviceTypes.Gamepad)
                battery_level = _selectedDevice.GetBatteryLevel(Types.Device.DeviceTypes.Gamepad)
                current_level = _selectedDevice.GamepadBatteryLevel

                ' Levels without a case here keep the default text colour and image, and the level
                ' text from GetBatteryLevel; of the four cases, only Empty is shown at half
                ' opacity.
                Select Case _selectedDevice.GamepadBatteryLevel
                    Case Types.Device.BatteryLevels.Empty
                        text_color = Startup.AppSettings.Advanced.Colour_BatteryEmpty
                        battery_level = "Empty"
                        level_image = _selectedDevice.GetBatteryLevelImage128(Types.Device.BatteryLevels.Empty).Opacity(0.5)
                    Case Types.Device.BatteryLevels.Low
                        text_color = Startup.AppSettings.Advanced.Colour_BatteryLow
                        battery_level = "Low"
                        level_image = _selectedDevice.GetBatteryLevelImage128(Types.Device.BatteryLevels.Low)
                    Case Types.Device.BatteryLevels.Medium
                        text_color = Startup.AppSettings.Advanced.Colour_BatteryMedium
                        battery_level = "Medium"
                        level_image = _selectedDevice.GetBatteryLevelImage128(Types.Device.BatteryLevels.Medium)
                    Case Types.Device.BatteryLevels.Full
                        text_color = Startup.AppSettings.Advanced.Colour_BatteryFull
                        battery_level = "Full"
                        level_image = _selectedDevice.GetBatteryLevelImage128(Types.Device.BatteryLevels.Full)
                End Select

                ' With a valid gamepad the theme accent follows the level colour, so a Low battery
                ' also tints the window with Colour_BatteryLow.
                accent_color = text_color
            Else
                ' Without battery data the accent is the user's override colour when that option
                ' is on, otherwise the system accent.
                accent_color = If(Startup.AppSettings.Gui.OverrideAccentColour, Startup.AppSettings.Gui.AccentColour, MetroBackend.ActiveTheme.Colors.AccentSystem)
                level_image = _selectedDevice.GetBatteryLevelImage128(Types.Device.BatteryLevels.Unknown).Opacity(0.5)
                ' The systray icon gets Disconnected even though the large image uses the Unknown
                ' artwork.
                current_level = Types.Device.BatteryLevels.Disconnected
            End If
        Else
            text_color = SystemColors.ControlText
            current_level = Types.Device.BatteryLevels.Unknown
            accent_color = If(Startup.AppSettings.Gui.OverrideAccentColour, Startup.AppSettings.Gui.AccentColour, MetroBackend.ActiveTheme.Colors.AccentSystem)
        End If

        labDevice_Type.Text = device_type
        labBattery_Type.Text = battery_type
        labBattery_Level.Text = battery_level
        labBattery_Level.ForeColor = text_color
        picBatteryLevel.Image = level_image
        ' The systray icon is updated only outside the Free edition.
        If Common.Features.Edition <> Common.Features.Editions.Free Then Systray.SetImage(current_level)

        ' The accent is animated rather than set, which is why activation changes and startup
        ' minimising call FinishAnimation.
        MetroBackend.ActiveTheme.AnimateToAccent(accent_color, 260)
    End Sub

    ''' <summary>
    ''' Saves the visibility to settings, picks the matching window size and loads the device list
    ''' only when it is being shown.
    ''' </summary>
    Private Sub ToggleAdvanced(visible As Boolean)

        Startup.AppSettings.Gui.AdvancedVisible = visible
        Me.Size = If(visible, advancedWindowSize, basicWindowSize)

        If visible Then Core.Devices.UpdateDeviceList()

    End Sub
#End Region

    ''' <summary>
    ''' Queues a fixed test message through the application's notification queue.
    ''' </summary>
    Private Sub cmdNotificationTest_Click(sender As Object, e As EventArgs) Handles cmdNotificationTest.Click

        Startup.App.Notifications.Queue("Hello!")

    End Sub
End Class
End Namespace
