' A settings dialog that copies the shared Startup.AppSettings values into its controls when it
' loads and copies them back on Save. It shows one of four stacked panels at a time, chosen by the
' menu links or the F2–F5 keys through the ActivePanel setter. On Save, GuiToSettings runs first
' and then App.Settings.Save. The load handler fills the combo box items before SettingsToGui
' selects one, and it restores the panel last. The edition and BatteryEvents feature flags decide
' which notification controls are enabled and whether a purchase notice appears.
Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Core
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms.Controls
Imports XBDS.Types
Imports XBDS.Types.SettingsClasses

Namespace Forms
Friend Class Settings

#Region "Properties"

#Region "GUI interaction"

    ''' <summary>
    ''' Cleared while SettingsToGui pushes stored values into the controls and set again afterwards,
    ''' so change handlers can tell loading apart from user edits.
    ''' </summary>
    Dim userFired As Boolean
    ''' <summary>
    ''' The menu link for the current panel. Both the ActivePanel setter and SetAccents compare
    ''' every menu link against it to choose highlight colours.
    ''' </summary>
    Dim activeLinkLabel As LinkLabel

    ''' <summary>
    ''' Starts as Startup until the load handler assigns the panel remembered in AppSettings.
    ''' </summary>
    Dim _activePanel As SettingsClasses.Gui.SettingsPanels = SettingsClasses.Gui.SettingsPanels.Startup
    ''' <summary>
    ''' The setter picks the menu link and panel that belong to the value. It shows or hides the
    ''' purchase notice, recolours the menu links and raises the panel. Then it records the choice
    ''' in AppSettings so the next opening returns to the same panel.
    ''' </summary>
    Private Property ActivePanel As SettingsClasses.Gui.SettingsPanels
        Get
            Return _activePanel
        End Get
        Set(value As SettingsClasses.Gui.SettingsPanels)
            Dim panel As MetroPanel = Nothing
            Select Case value
                Case SettingsClasses.Gui.SettingsPanels.Startup
                    Me.activeLinkLabel = Me.lnkMenu_Startup
                    panel = Me.panelStartup
                    ' Only the Startup panel moves keyboard focus, to the start-minimised
                    ' checkbox.
                    Me.ActivateControl(Me.chkStartup_StartMinimised)

                Case SettingsClasses.Gui.SettingsPanels.Interface
                    Me.activeLinkLabel = Me.lnkMenu_Interface
                    panel = Me.panelInterface

                Case SettingsClasses.Gui.SettingsPanels.Advanced
                    Me.activeLinkLabel = Me.lnkMenu_Advanced
                    panel = Me.panelAdvanced

                Case SettingsClasses.Gui.SettingsPanels.Notifications
                    Me.activeLinkLabel = Me.lnkMenu_Notifications
                    panel = Me.panelNotifications

            End Select

            ' For example, the Free edition with the Notifications panel shows the notice with the
            ' purchase address stored in its Tag. Every other combination hides the notice.
            If Common.Features.Edition = Common.Features.Editions.Free AndAlso value = SettingsClasses.Gui.SettingsPanels.Notifications Then
                Me.ToggleNotice(True, Common.Help.OnlineDocumentation.DOMAIN_PRODUCT_PURCHASE)

            Else
                Me.ToggleNotice(False)

            End If

            ' The active link gets accent-coloured text on a white background. Every other link
            ' gets white text on a transparent background.
            For Each linkLabel As LinkLabel In Me.graMenu.Controls.OfType(Of LinkLabel)
                With linkLabel
                    .ActiveLinkColor = If(linkLabel Is Me.activeLinkLabel, MetroBackend.ActiveTheme.Colors.Accent, Color.White)
                    .LinkColor = If(linkLabel Is Me.activeLinkLabel, MetroBackend.ActiveTheme.Colors.Accent, Color.White)
                    .BackColor = If(linkLabel Is Me.activeLinkLabel, Color.White, Color.Transparent)
                End With
            Next

            ' The chosen panel is raised first and the menu and bottom bar after it, so those two
            ' stay on top in z-order.
            panel.BringToFront()
            Me.graMenu.BringToFront()
            Me.graBottom.BringToFront()

            ' The choice is written to the in-memory AppSettings straight away, whether the dialog
            ' is later saved or cancelled.
            Startup.AppSettings.Gui.LastSelectedSettingsPanel = value
            _activePanel = value

        End Set
    End Property

    Dim activateControl_control As Control

#End Region

#End Region


#Region "Form Events"

    ''' <summary>
    ''' The steps run in order: theme colours and edition-dependent controls, then the form dragger,
    ''' then options and stored values, and finally the remembered panel.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.graBottom.SetupDefaultButtons()

        Me.WindowButtonsBackColorAccented = True
        Me.graMenu.BackColor = MetroBackend.ActiveTheme.Colors.Accent
        Me.graBottom.BackColor = MetroBackend.ActiveTheme.Colors.Accent
        Me.labDocumentation.BackColor = MetroBackend.ActiveTheme.Colors.Accent
        Me.ToolTip.SubtitleColor = MetroBackend.ActiveTheme.Colors.Accent

        ' Only non-Free editions replace the checkbox caption; the Free edition keeps the caption
        ' set on the control.
        If Common.Features.Edition <> Common.Features.Editions.Free Then
            Me.chkStartup_StartMinimised.Text = "Start &minimised to the system tray"
        End If

        ' The test link and both notification checkboxes are enabled only when the edition is not
        ' Free and the BatteryEvents feature is on.
        Me.lnkNotifications_ToastEvents_Test.Enabled = Common.Features.Edition <> Common.Features.Editions.Free AndAlso Common.Features.BatteryEvents
        Me.chkNotifications_ToastEvents.Enabled = Common.Features.Edition <> Common.Features.Editions.Free AndAlso Common.Features.BatteryEvents
        Me.chkNotifications_SpeakEvents.Enabled = Common.Features.Edition <> Common.Features.Editions.Free AndAlso Common.Features.BatteryEvents

        ' The edition enum name is put into the notice text, so the Free value reads "Not
        ' available in Free Edition; click for upgrade info".
        Me.lnkNotice.Text = String.Format("Not available in {0} Edition; click for upgrade info", Common.Features.Edition.ToString)

        ' No panel is active yet, so every menu link is coloured white here. The ActivePanel
        ' assignment at the end of the handler highlights the right one.
        Me.SetAccents(True)

        ' The same three controls are passed to RemoveFormDragger when the form closes; keep both
        ' lists matching.
        Me.AddFormDragger(Me.graMenu, Me.graBottom, Me.prpAdvanced_Settings)

        ' The combo box items must exist before SettingsToGui selects one by its data, so
        ' PopulateOptions has to run first.
        Me.PopulateOptions()
        Me.SettingsToGui()

        Me.ActivePanel = Startup.AppSettings.Gui.LastSelectedSettingsPanel

    End Sub

    ''' <summary>
    ''' F2–F5 switch panels. F11 and F12 call the Save and Cancel button handlers directly so the
    ''' keyboard follows the same path. Escape closes the form without setting DialogResult here.
    ''' </summary>
    Private Sub Settings_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F2 : Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Startup
            Case Keys.F3 : Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Interface
            Case Keys.F4 : Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Notifications
            Case Keys.F5 : Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Advanced
            Case Keys.F11 : Me.cmdSave_Click(Me.cmdSave, EventArgs.Empty)
            Case Keys.F12 : Me.cmdCancel_Click(Me.cmdCancel, EventArgs.Empty)
            Case Keys.Escape : Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' Accent colours are shown while the form has focus and greyed out while it does not.
    ''' </summary>
    Private Sub Settings_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.SetAccents(True)
    End Sub

    Private Sub Settings_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        Me.SetAccents(False)
    End Sub

    Private Sub Settings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.RemoveFormDragger(Me.graMenu, Me.graBottom, Me.prpAdvanced_Settings)
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' One handler serves all four menu links and picks the panel by comparing the sender with each
    ''' link.
    ''' </summary>
    Private Sub lnkMenu_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMenu_Interface.LinkClicked, lnkMenu_Advanced.LinkClicked, lnkMenu_Startup.LinkClicked, lnkMenu_Notifications.LinkClicked
        If sender Is Me.lnkMenu_Startup Then
            Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Startup

        ElseIf sender Is Me.lnkMenu_Interface Then
            Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Interface

        ElseIf sender Is Me.lnkMenu_Advanced Then
            Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Advanced

        ElseIf sender Is Me.lnkMenu_Notifications Then
            Me.ActivePanel = SettingsClasses.Gui.SettingsPanels.Notifications

        End If
    End Sub

    Private Sub labDocumentation_Click(sender As Object, e As EventArgs) Handles labDocumentation.Click
        Common.Help.Show(Common.Help.OnlineDocumentation.FORMS.HELP_SETTINGS)
    End Sub

    Private Sub lnkStartup_UnavailableInFreeEdition_Click(sender As Object, e As EventArgs)
        Common.Forms.ShowEditions(Me)
    End Sub

    ''' <summary>
    ''' Shows a toast built from a new device filled with random mock data, so no real controller is
    ''' needed for the test.
    ''' </summary>
    Private Sub chkNotifications_ToastEvents_Test_Click(sender As Object, e As EventArgs) Handles lnkNotifications_ToastEvents_Test.Click
        Dim mockDevice As New Device
        Call mockDevice.SetRandomMockData(True, True)

        Call Core.Notifications.Toast(mockDevice)

    End Sub

#Region "Notifications"

    ''' <summary>
    ''' One handler serves all four test links and speaks the phrase from the text box that belongs
    ''' to the clicked link.
    ''' </summary>
    Private Sub lnkNotifications_SpeakEvents_BatteryFull_Click(sender As Object, e As EventArgs) Handles lnkNotifications_SpeakEvents_BatteryFull.Click, lnkNotifications_SpeakEvents_BatteryMedium.Click, lnkNotifications_SpeakEvents_BatteryLow.Click, lnkNotifications_SpeakEvents_BatteryEmpty.Click
        Dim testString As String = ""
        If sender Is Me.lnkNotifications_SpeakEvents_BatteryFull Then
            testString = Me.txtNotifications_SpeakEvents_BatteryFull.Text

        ElseIf sender Is Me.lnkNotifications_SpeakEvents_BatteryMedium Then
            testString = Me.txtNotifications_SpeakEvents_BatteryMedium.Text

        ElseIf sender Is Me.lnkNotifications_SpeakEvents_BatteryLow Then
            testString = Me.txtNotifications_SpeakEvents_BatteryLow.Text

        ElseIf sender Is Me.lnkNotifications_SpeakEvents_BatteryEmpty Then
            testString = Me.txtNotifications_SpeakEvents_BatteryEmpty.Text

        End If

        ' An empty phrase speaks nothing.
        If Not testString.IsEmpty Then
            Dim aDevice As New Device
            aDevice.SetRandomMockData(True, True)

            ' The lower-cased text is compared with fixed keywords. A match swaps in a canned
            ' reply or triggers an action, and any other text is spoken as typed.
            Select Case testString.ToLower
                Case "alex sample", "alex", "sample", "asample", "codeforge", "forgey", "cf"
                    testString = "Oh my. I am leaking oil just thinking about it"
                Case "xbds"
                    testString = "Xbox Device Status, what else?"
                Case "sprite"
                    testString = "Probably the best cat. IN. THE. WORLD."
                Case "scratch"
                    testString = "A full on little git"

                Case "hello"
                    testString = "Yes. Hello to you, too"
                Case "goodbye"
                    testString = "He was a skater boy. She said see you later boy"

                Case "cunt"
                    testString = "I think it's time to shut up"
                Case "fuck"
                    testString = "Not with you, I won't"
                Case "shit"
                    testString = "Right on to your salad"
                Case "piss"
                    testString = "Liquid gold"
                Case "ass"
                    testString = "I don't have one"
                Case "scat"
                    testString = "Ski-Ba-Bop-Ba-Dop-Bop"

                Case "moon"
                    testString = "You probably want the moon on a stick"
                Case "free"
                    testString = "Ain't nothing free in life. Except for the free edition of Xbox Device Status. And super AIDs"

                Case "gorillaz"
                    testString = "I approve. Your mother probably wouldn't"
                Case "sonic"
                    testString = "Stonic the bodge hog"
                Case "sega"
                    testString = "bing bing boing"
                Case "amiga"
                    testString = "Amiga rules okay"

                Case "apple", "mac", "iphone"
                    testString = "Ugh. I feel sick. And Siri sucks"

                Case "linux"
                    testString = "It is never the year of Linux"

                Case "help"
                    testString = "I am. Well, with your game pad battery levels, anyway"

                Case "brown"
                    testString = "This isn't Quake, you know"
                Case "pink"
                    testString = "And one in the stink"
                Case "stink"
                    testString = "And one in the pink"

                Case "launched"
                    ' Built from the launch counter kept in the application statistics.
                    testString = String.Format("You have launched Xbox Device Status {0} times", XBDS.Startup.App.Statistics.LaunchCount.ToString)

                Case "time"
                    ' The parts are not zero-padded, so 14:05:09 is spoken as "The time is 14 5
                    ' and 9 seconds".
                    testString = String.Format("The time is {0} {1} and {2} seconds", DateTime.Now.Hour.ToString, DateTime.Now.Minute.ToString, DateTime.Now.Second.ToString)

                Case "day"
                    testString = String.Format("Today is {0}", DateTime.Now.DayOfWeek.ToString)

                ' These keywords end the application and return before anything is spoken.
                Case "die", "exit", "quit", "shutdown"
                    XBDS.Startup.App.Exit()
                    Return

                ' Setting DialogResult closes a modally shown form. Unlike cmdSave_Click, this
                ' path neither copies the controls into AppSettings nor saves.
                Case "yes", "ok", "okay", "save", "keep"
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Return
                Case "close", "cancel", "no"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Return

            End Select


            ' The mock device is passed along, so the spoken text is built from the phrase
            ' together with the random device data.
            testString = Core.Notifications.EncodeText(testString, aDevice)
            Core.Notifications.Say(testString)
        End If
    End Sub
#End Region

    Private Sub lnkNotice_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNotice.LinkClicked
        ' Passes Nothing as the owner, unlike the other editions handler, which passes this form.
        Common.Forms.ShowEditions(Nothing)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' The control values are copied into AppSettings before Save, so the stored file includes
        ' the edits.
        Me.GuiToSettings()
        XBDS.Startup.App.Settings.Save()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' AppSettings is left as loaded, apart from the remembered panel and any edits made in the
    ''' property grid, which act on the live object.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Keeps a reference to the control and gives it keyboard focus.
    ''' </summary>
    Private Sub ActivateControl(ctrl As Control)
        Me.activateControl_control = ctrl
        ctrl.Focus()

    End Sub

    Private Sub PopulateOptions()

        Me.chkStartup_StartMinimised.Checked = XBDS.Startup.AppSettings.Startup.StartMinimised
        ' This value comes from the registry, under the same application name that GuiToSettings
        ' uses to register or unregister the program, rather than from AppSettings.
        Me.chkStartup_StartWithWindows.Checked = VellaZa.Suite.Core.Registry.Common.DoesStartWithWindows("XBox Device Status")
        ' Any positive interval shows as checked. Because GuiToSettings writes back 7 or 0, a
        ' stored 30 becomes 7 after a save.
        Me.chkStartup_CheckForUpdates.Checked = (XBDS.Startup.AppSettings.Startup.CheckForUpdateIntervalInDays > 0)

        ' Each item carries its IconStyles value as data. SettingsToGui and GuiToSettings map
        ' between the combo box and the setting through that value.
        Me.cboInterface_BatteryIconStyle.Items.Add(New ComboBoxEx.ComboBoxExItem("Glossy", My.Resources.glossy_battery_full_16, SettingsClasses.Gui.IconStyles.Glossy))
        Me.cboInterface_BatteryIconStyle.Items.Add(New ComboBoxEx.ComboBoxExItem("Flat", My.Resources.flat_battery_full_16, SettingsClasses.Gui.IconStyles.Flat))
        Me.cboInterface_BatteryIconStyle.SelectedIndex = 0

    End Sub

    Private Sub SettingsToGui()
        Me.userFired = False

        Me.chkInterface_OverrideColourAccent.Checked = XBDS.Startup.AppSettings.Gui.OverrideAccentColour
        Me.swaInterface_OverrideColourAccent.SwatchColor = XBDS.Startup.AppSettings.Gui.AccentColour
        Me.cboInterface_BatteryIconStyle.SelectItemByData(XBDS.Startup.AppSettings.Gui.IconStyle, 0)

        ' While BatteryEvents is off, both boxes show as unchecked whatever is stored.
        Me.chkNotifications_ToastEvents.Checked = If(Common.Features.BatteryEvents, XBDS.Startup.AppSettings.Notifications.ToastEvents, False)
        Me.chkNotifications_SpeakEvents.Checked = If(Common.Features.BatteryEvents, XBDS.Startup.AppSettings.Notifications.SpeakEvents, False)
        Me.txtNotifications_SpeakEvents_BatteryFull.Text = XBDS.Startup.AppSettings.Notifications.Speak_BatteryFull
        Me.txtNotifications_SpeakEvents_BatteryMedium.Text = XBDS.Startup.AppSettings.Notifications.Speak_BatteryMedium
        Me.txtNotifications_SpeakEvents_BatteryLow.Text = XBDS.Startup.AppSettings.Notifications.Speak_BatteryLow
        Me.txtNotifications_SpeakEvents_BatteryEmpty.Text = XBDS.Startup.AppSettings.Notifications.Speak_BatteryEmpty

        ' The property grid edits the Advanced settings object itself, so its changes skip
        ' GuiToSettings and take effect at once.
        Me.prpAdvanced_Settings.SelectedObject = XBDS.Startup.AppSettings.Advanced

        Me.userFired = True

    End Sub
    Private Sub GuiToSettings()

        XBDS.Startup.AppSettings.Startup.StartMinimised = Me.chkStartup_StartMinimised.Checked
        ' The registry is touched only when the checkbox differs from the stored flag. For
        ' example, stored False and checked True registers the program with the "-minimise"
        ' argument, while True and True makes no call.
        If Me.chkStartup_StartWithWindows.Checked <> XBDS.Startup.AppSettings.Startup.StartWithWindows Then
            Call VellaZa.Suite.Core.Registry.Common.StartWithWindows("XBox Device Status", XBDS.Startup.App.Locations.File.Application, "-minimise", Me.chkStartup_StartWithWindows.Checked)
        End If
        XBDS.Startup.AppSettings.Startup.StartWithWindows = Me.chkStartup_StartWithWindows.Checked
        XBDS.Startup.AppSettings.Startup.CheckForUpdateIntervalInDays = If(Me.chkStartup_CheckForUpdates.Checked, 7, 0)

        XBDS.Startup.AppSettings.Gui.OverrideAccentColour = Me.chkInterface_OverrideColourAccent.Checked
        XBDS.Startup.AppSettings.Gui.AccentColour = Me.swaInterface_OverrideColourAccent.SwatchColor
        ' Reads back the enum value attached to the selected combo box item.
        XBDS.Startup.AppSettings.Gui.IconStyle = DirectCast(Me.cboInterface_BatteryIconStyle.SelectedItemData, SettingsClasses.Gui.IconStyles)

        XBDS.Startup.AppSettings.Notifications.ToastEvents = If(Common.Features.BatteryEvents, Me.chkNotifications_ToastEvents.Checked, False)
        XBDS.Startup.AppSettings.Notifications.SpeakEvents = If(Common.Features.BatteryEvents, Me.chkNotifications_SpeakEvents.Checked, False)

        ' While BatteryEvents is off, the stored spoken phrases are left unchanged.
        If Common.Features.BatteryEvents Then
            XBDS.Startup.AppSettings.Notifications.Speak_BatteryFull = Me.txtNotifications_SpeakEvents_BatteryFull.Text
            XBDS.Startup.AppSettings.Notifications.Speak_BatteryMedium = Me.txtNotifications_SpeakEvents_BatteryMedium.Text
            XBDS.Startup.AppSettings.Notifications.Speak_BatteryLow = Me.txtNotifications_SpeakEvents_BatteryLow.Text
            XBDS.Startup.AppSettings.Notifications.Speak_BatteryEmpty = Me.txtNotifications_SpeakEvents_BatteryEmpty.Text
        End If

    End Sub

    Private Sub ToggleNotice(visible As Boolean, Optional url As String = Nothing)
        ' A non-empty address replaces the link's Tag. Hiding the notice without an address keeps
        ' the previous Tag.
        If Not url.IsEmpty Then
            Me.lnkNotice.Tag = url
        End If

        Me.lnkNotice.Visible = visible
    End Sub

    ''' <summary>
    ''' When active, the menu, bottom bar and documentation label use the theme accent colour. When
    ''' inactive they use the ControlLightLight colour, and the notice link switches between the
    ''' lightest accent and grey text.
    ''' </summary>
    Private Sub SetAccents(active As Boolean, Optional overrideColor As Color? = Nothing)
        If overrideColor Is Nothing Then overrideColor = MetroBackend.ActiveTheme.Colors.Accent

        Me.labDocumentation.BackColor = If(active, MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.ControlLightLight)
        Me.graMenu.BackColor = If(active, MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.ControlLightLight)
        Me.graBottom.BackColor = If(active, MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.ControlLightLight)
        Me.lnkNotice.LinkColor = If(active, MetroBackend.ActiveTheme.Colors.AccentLightest, MetroBackend.ActiveTheme.Colors.AccentGreyText)

        ' Menu links are recoloured whenever the form goes inactive or active again. The active
        ' link is also coloured by the ActivePanel setter.
        For Each linkLabel As LinkLabel In Me.graMenu.Controls.OfType(Of LinkLabel)
            With linkLabel
                .ActiveLinkColor = If(linkLabel Is Me.activeLinkLabel, MetroBackend.ActiveTheme.Colors.Accent, Color.White)
                ' Unlike the ActivePanel setter, the active link's text turns to the light control
                ' colour while the form is inactive.
                .LinkColor = If(linkLabel Is Me.activeLinkLabel, If(active, MetroBackend.ActiveTheme.Colors.Accent, MetroBackend.ActiveTheme.Colors.ControlLightLight), Color.White)
                .BackColor = If(linkLabel Is Me.activeLinkLabel, Color.White, Color.Transparent)
            End With
        Next

    End Sub

#End Region

End Class
End Namespace
