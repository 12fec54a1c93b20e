Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits VellaZa.Suite.Metro.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.graBottom = New VellaZa.Suite.Controls.GradientPanel()
        Me.lnkNotice = New System.Windows.Forms.LinkLabel()
        Me.cmdSave = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
        Me.cmdCancel = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
        Me.panelStartup = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.chkStartup_CheckForUpdates = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.chkStartup_StartMinimised = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.chkStartup_StartWithWindows = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.panelAdvanced = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.prpAdvanced_Settings = New System.Windows.Forms.PropertyGrid()
        Me.panelNotifications = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.lnkNotifications_ToastEvents_Test = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.chkNotifications_ToastEvents = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.lnkNotifications_SpeakEvents_BatteryEmpty = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkNotifications_SpeakEvents_BatteryLow = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkNotifications_SpeakEvents_BatteryMedium = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.txtNotifications_SpeakEvents_BatteryEmpty = New System.Windows.Forms.TextBox()
        Me.labNotifications_SpeakEvents_BatteryEmpty = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.txtNotifications_SpeakEvents_BatteryLow = New System.Windows.Forms.TextBox()
        Me.labNotifications_SpeakEvents_BatteryLow = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.txtNotifications_SpeakEvents_BatteryMedium = New System.Windows.Forms.TextBox()
        Me.labNotifications_SpeakEvents_BatteryMedium = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.txtNotifications_SpeakEvents_BatteryFull = New System.Windows.Forms.TextBox()
        Me.labNotifications_SpeakEvents_BatteryFull = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.lnkNotifications_SpeakEvents_BatteryFull = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.chkNotifications_SpeakEvents = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.ToolTip = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.swaInterface_OverrideColourAccent = New VellaZa.Suite.Controls.SimpleLabel()
        Me.chkInterface_OverrideColourAccent = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
        Me.cboInterface_BatteryIconStyle = New VellaZa.Suite.Controls.ComboBoxEx()
        Me.labInterface_BatteryIconStyle = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.graMenu = New VellaZa.Suite.Controls.GradientPanel()
        Me.lnkMenu_Advanced = New System.Windows.Forms.LinkLabel()
        Me.lnkMenu_Notifications = New System.Windows.Forms.LinkLabel()
        Me.lnkMenu_Interface = New System.Windows.Forms.LinkLabel()
        Me.lnkMenu_Startup = New System.Windows.Forms.LinkLabel()
        Me.labDocumentation = New System.Windows.Forms.LinkLabel()
        Me.panelInterface = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.graBottom.SuspendLayout()
        Me.panelStartup.SuspendLayout()
        Me.panelAdvanced.SuspendLayout()
        Me.panelNotifications.SuspendLayout()
        Me.graMenu.SuspendLayout()
        Me.panelInterface.SuspendLayout()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 373)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(506, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(509, 365)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(519, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 343)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 343)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(504, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        Me.ToolTip.SetToolTip(Me.WindowButtons, "Close window [Key: Escape]")
        '
        'graBottom
        '
        Me.graBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.graBottom.BackColor = System.Drawing.Color.Gainsboro
        Me.graBottom.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graBottom.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graBottom.Controls.Add(Me.lnkNotice)
        Me.graBottom.Controls.Add(Me.cmdSave)
        Me.graBottom.Controls.Add(Me.cmdCancel)
        Me.graBottom.DisplayGradient = False
        Me.graBottom.EndColor = System.Drawing.Color.White
        Me.graBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graBottom.Location = New System.Drawing.Point(1, 347)
        Me.graBottom.MiddleColor = System.Drawing.SystemColors.AppWorkspace
        Me.graBottom.Name = "graBottom"
        Me.graBottom.Size = New System.Drawing.Size(526, 36)
        Me.graBottom.StartColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.graBottom.TabIndex = 14
        Me.graBottom.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graBottom.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'lnkNotice
        '
        Me.lnkNotice.ActiveLinkColor = System.Drawing.Color.Red
        Me.lnkNotice.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotice.Image = My.Resources.Resources.sign_warning
        Me.lnkNotice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkNotice.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkNotice.LinkColor = System.Drawing.Color.Maroon
        Me.lnkNotice.Location = New System.Drawing.Point(10, 10)
        Me.lnkNotice.Name = "lnkNotice"
        Me.lnkNotice.Size = New System.Drawing.Size(316, 17)
        Me.lnkNotice.TabIndex = 25
        Me.lnkNotice.TabStop = True
        Me.lnkNotice.Text = "Not available in {edition} Edition; click for &upgrade info"
        Me.lnkNotice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lnkNotice, "Update Information|Click this link to open the system's default web-browser to b" &
        "e taken to the XBDS website for information on purchasing.")
        Me.lnkNotice.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cmdSave.Location = New System.Drawing.Point(344, 7)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(86, 23)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&Save"
        Me.ToolTip.SetToolTip(Me.cmdSave, "&Save|Save any changed settings.||F11")
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.cmdCancel.Location = New System.Drawing.Point(434, 7)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip.SetToolTip(Me.cmdCancel, "&Cancel|Discard any changed settings.||F12")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'panelStartup
        '
        Me.panelStartup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelStartup.BackColor = System.Drawing.Color.White
        Me.panelStartup.BackgroundImage = My.Resources.Resources.watermark_gear_run_faded
        Me.panelStartup.BackgroundImagePadding = New System.Drawing.Point(-10, -10)
        Me.panelStartup.BackgroundImageSaturation = 0.0!
        Me.panelStartup.Controls.Add(Me.chkStartup_CheckForUpdates)
        Me.panelStartup.Controls.Add(Me.chkStartup_StartMinimised)
        Me.panelStartup.Controls.Add(Me.chkStartup_StartWithWindows)
        Me.panelStartup.Location = New System.Drawing.Point(1, 40)
        Me.panelStartup.Name = "panelStartup"
        Me.panelStartup.Size = New System.Drawing.Size(526, 307)
        Me.panelStartup.TabIndex = 15
        '
        'chkStartup_CheckForUpdates
        '
        Me.chkStartup_CheckForUpdates.AutoSize = True
        Me.chkStartup_CheckForUpdates.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup_CheckForUpdates.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkStartup_CheckForUpdates.Location = New System.Drawing.Point(24, 264)
        Me.chkStartup_CheckForUpdates.Name = "chkStartup_CheckForUpdates"
        Me.chkStartup_CheckForUpdates.Size = New System.Drawing.Size(369, 17)
        Me.chkStartup_CheckForUpdates.TabIndex = 2
        Me.chkStartup_CheckForUpdates.Text = "&Check for updates once per week; no personal information is sent."
        Me.ToolTip.SetToolTip(Me.chkStartup_CheckForUpdates, "Check for Updates|Check for updates every 7 days; absolutely no personal informati" &
        "on is sent during the check.||F4")
        Me.chkStartup_CheckForUpdates.UseVisualStyleBackColor = False
        '
        'chkStartup_StartMinimised
        '
        Me.chkStartup_StartMinimised.AutoSize = True
        Me.chkStartup_StartMinimised.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup_StartMinimised.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkStartup_StartMinimised.Location = New System.Drawing.Point(24, 22)
        Me.chkStartup_StartMinimised.Name = "chkStartup_StartMinimised"
        Me.chkStartup_StartMinimised.Size = New System.Drawing.Size(180, 17)
        Me.chkStartup_StartMinimised.TabIndex = 0
        Me.chkStartup_StartMinimised.Text = "Start &minimised to the taskbar"
        Me.ToolTip.SetToolTip(Me.chkStartup_StartMinimised, "Minimise the main window when XBDS starts; Home/Enterprise Edition will also minim" &
        "ise the window to the system tray.")
        Me.chkStartup_StartMinimised.UseVisualStyleBackColor = False
        '
        'chkStartup_StartWithWindows
        '
        Me.chkStartup_StartWithWindows.AutoSize = True
        Me.chkStartup_StartWithWindows.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup_StartWithWindows.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkStartup_StartWithWindows.Location = New System.Drawing.Point(24, 46)
        Me.chkStartup_StartWithWindows.Name = "chkStartup_StartWithWindows"
        Me.chkStartup_StartWithWindows.Size = New System.Drawing.Size(128, 17)
        Me.chkStartup_StartWithWindows.TabIndex = 1
        Me.chkStartup_StartWithWindows.Text = "Start with &Windows"
        Me.ToolTip.SetToolTip(Me.chkStartup_StartWithWindows, "Automatically start XBDS when Windows starts.")
        Me.chkStartup_StartWithWindows.UseVisualStyleBackColor = False
        '
        'panelAdvanced
        '
        Me.panelAdvanced.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelAdvanced.BackColor = System.Drawing.Color.White
        Me.panelAdvanced.BackgroundImageOpacity = CType(0.2!, Single)
        Me.panelAdvanced.BackgroundImagePadding = New System.Drawing.Point(-35, -10)
        Me.panelAdvanced.BackgroundImageSaturation = 0.0!
        Me.panelAdvanced.Controls.Add(Me.prpAdvanced_Settings)
        Me.panelAdvanced.Location = New System.Drawing.Point(1, 40)
        Me.panelAdvanced.Name = "panelAdvanced"
        Me.panelAdvanced.Size = New System.Drawing.Size(526, 307)
        Me.panelAdvanced.TabIndex = 17
        '
        'prpAdvanced_Settings
        '
        Me.prpAdvanced_Settings.LineColor = System.Drawing.SystemColors.ControlDark
        Me.prpAdvanced_Settings.Location = New System.Drawing.Point(4, 4)
        Me.prpAdvanced_Settings.Name = "prpAdvanced_Settings"
        Me.prpAdvanced_Settings.Size = New System.Drawing.Size(518, 299)
        Me.prpAdvanced_Settings.TabIndex = 0
        Me.prpAdvanced_Settings.ToolbarVisible = False
        '
        'panelNotifications
        '
        Me.panelNotifications.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelNotifications.BackColor = System.Drawing.Color.White
        Me.panelNotifications.BackgroundImageOpacity = CType(0.2!, Single)
        Me.panelNotifications.BackgroundImagePadding = New System.Drawing.Point(-35, -10)
        Me.panelNotifications.BackgroundImageSaturation = 0.0!
        Me.panelNotifications.Controls.Add(Me.lnkNotifications_ToastEvents_Test)
        Me.panelNotifications.Controls.Add(Me.chkNotifications_ToastEvents)
        Me.panelNotifications.Controls.Add(Me.lnkNotifications_SpeakEvents_BatteryEmpty)
        Me.panelNotifications.Controls.Add(Me.lnkNotifications_SpeakEvents_BatteryLow)
        Me.panelNotifications.Controls.Add(Me.lnkNotifications_SpeakEvents_BatteryMedium)
        Me.panelNotifications.Controls.Add(Me.txtNotifications_SpeakEvents_BatteryEmpty)
        Me.panelNotifications.Controls.Add(Me.labNotifications_SpeakEvents_BatteryEmpty)
        Me.panelNotifications.Controls.Add(Me.txtNotifications_SpeakEvents_BatteryLow)
        Me.panelNotifications.Controls.Add(Me.labNotifications_SpeakEvents_BatteryLow)
        Me.panelNotifications.Controls.Add(Me.txtNotifications_SpeakEvents_BatteryMedium)
        Me.panelNotifications.Controls.Add(Me.labNotifications_SpeakEvents_BatteryMedium)
        Me.panelNotifications.Controls.Add(Me.txtNotifications_SpeakEvents_BatteryFull)
        Me.panelNotifications.Controls.Add(Me.labNotifications_SpeakEvents_BatteryFull)
        Me.panelNotifications.Controls.Add(Me.lnkNotifications_SpeakEvents_BatteryFull)
        Me.panelNotifications.Controls.Add(Me.chkNotifications_SpeakEvents)
        Me.panelNotifications.Location = New System.Drawing.Point(1, 40)
        Me.panelNotifications.Name = "panelNotifications"
        Me.panelNotifications.Size = New System.Drawing.Size(526, 307)
        Me.panelNotifications.TabIndex = 18
        '
        'lnkNotifications_ToastEvents_Test
        '
        Me.lnkNotifications_ToastEvents_Test.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotifications_ToastEvents_Test.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotifications_ToastEvents_Test.Enabled = False
        Me.lnkNotifications_ToastEvents_Test.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkNotifications_ToastEvents_Test.Location = New System.Drawing.Point(350, 22)
        Me.lnkNotifications_ToastEvents_Test.Name = "lnkNotifications_ToastEvents_Test"
        Me.lnkNotifications_ToastEvents_Test.Size = New System.Drawing.Size(69, 16)
        Me.lnkNotifications_ToastEvents_Test.TabIndex = 1
        Me.lnkNotifications_ToastEvents_Test.Text = "&Preview"
        Me.lnkNotifications_ToastEvents_Test.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Primary_Accent
        Me.ToolTip.SetToolTip(Me.lnkNotifications_ToastEvents_Test, "Notification Preview|Click to preview the notification system.")
        '
        'chkNotifications_ToastEvents
        '
        Me.chkNotifications_ToastEvents.AutoSize = True
        Me.chkNotifications_ToastEvents.BackColor = System.Drawing.Color.Transparent
        Me.chkNotifications_ToastEvents.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkNotifications_ToastEvents.Location = New System.Drawing.Point(24, 22)
        Me.chkNotifications_ToastEvents.Name = "chkNotifications_ToastEvents"
        Me.chkNotifications_ToastEvents.Size = New System.Drawing.Size(316, 17)
        Me.chkNotifications_ToastEvents.TabIndex = 0
        Me.chkNotifications_ToastEvents.Text = "Display &toast notification for when battery levels change"
        Me.ToolTip.SetToolTip(Me.chkNotifications_ToastEvents, "Display a balloon-tip near the system tray icon in pre-Windows 10 PCs or display " &
        "a notification in the Windows 10 Notification Centre.")
        Me.chkNotifications_ToastEvents.UseVisualStyleBackColor = False
        '
        'lnkNotifications_SpeakEvents_BatteryEmpty
        '
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Location = New System.Drawing.Point(389, 274)
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Name = "lnkNotifications_SpeakEvents_BatteryEmpty"
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Size = New System.Drawing.Size(43, 20)
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.TabIndex = 14
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.Text = "Play"
        Me.lnkNotifications_SpeakEvents_BatteryEmpty.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Primary_Accent
        Me.ToolTip.SetToolTip(Me.lnkNotifications_SpeakEvents_BatteryEmpty, "Play|Click to test the entered string.")
        '
        'lnkNotifications_SpeakEvents_BatteryLow
        '
        Me.lnkNotifications_SpeakEvents_BatteryLow.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotifications_SpeakEvents_BatteryLow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotifications_SpeakEvents_BatteryLow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkNotifications_SpeakEvents_BatteryLow.Location = New System.Drawing.Point(389, 249)
        Me.lnkNotifications_SpeakEvents_BatteryLow.Name = "lnkNotifications_SpeakEvents_BatteryLow"
        Me.lnkNotifications_SpeakEvents_BatteryLow.Size = New System.Drawing.Size(43, 20)
        Me.lnkNotifications_SpeakEvents_BatteryLow.TabIndex = 11
        Me.lnkNotifications_SpeakEvents_BatteryLow.Text = "Play"
        Me.lnkNotifications_SpeakEvents_BatteryLow.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Primary_Accent
        Me.ToolTip.SetToolTip(Me.lnkNotifications_SpeakEvents_BatteryLow, "Play|Click to test the entered string.")
        '
        'lnkNotifications_SpeakEvents_BatteryMedium
        '
        Me.lnkNotifications_SpeakEvents_BatteryMedium.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Location = New System.Drawing.Point(389, 223)
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Name = "lnkNotifications_SpeakEvents_BatteryMedium"
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Size = New System.Drawing.Size(43, 20)
        Me.lnkNotifications_SpeakEvents_BatteryMedium.TabIndex = 8
        Me.lnkNotifications_SpeakEvents_BatteryMedium.Text = "Play"
        Me.lnkNotifications_SpeakEvents_BatteryMedium.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Primary_Accent
        Me.ToolTip.SetToolTip(Me.lnkNotifications_SpeakEvents_BatteryMedium, "Play|Click to test the entered string.")
        '
        'txtNotifications_SpeakEvents_BatteryEmpty
        '
        Me.txtNotifications_SpeakEvents_BatteryEmpty.Location = New System.Drawing.Point(130, 272)
        Me.txtNotifications_SpeakEvents_BatteryEmpty.Name = "txtNotifications_SpeakEvents_BatteryEmpty"
        Me.txtNotifications_SpeakEvents_BatteryEmpty.Size = New System.Drawing.Size(254, 22)
        Me.txtNotifications_SpeakEvents_BatteryEmpty.TabIndex = 13
        Me.ToolTip.SetToolTip(Me.txtNotifications_SpeakEvents_BatteryEmpty, "Battery Empty|{playerindex} = player ID, {deviceindex} = device's ID.")
        '
        'labNotifications_SpeakEvents_BatteryEmpty
        '
        Me.labNotifications_SpeakEvents_BatteryEmpty.BackColor = System.Drawing.Color.Transparent
        Me.labNotifications_SpeakEvents_BatteryEmpty.IgnoreTextFlags = True
        Me.labNotifications_SpeakEvents_BatteryEmpty.Location = New System.Drawing.Point(13, 275)
        Me.labNotifications_SpeakEvents_BatteryEmpty.Name = "labNotifications_SpeakEvents_BatteryEmpty"
        Me.labNotifications_SpeakEvents_BatteryEmpty.Size = New System.Drawing.Size(111, 14)
        Me.labNotifications_SpeakEvents_BatteryEmpty.TabIndex = 12
        Me.labNotifications_SpeakEvents_BatteryEmpty.Text = "Battery &Empty"
        Me.labNotifications_SpeakEvents_BatteryEmpty.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labNotifications_SpeakEvents_BatteryEmpty.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey_Text
        '
        'txtNotifications_SpeakEvents_BatteryLow
        '
        Me.txtNotifications_SpeakEvents_BatteryLow.Location = New System.Drawing.Point(130, 246)
        Me.txtNotifications_SpeakEvents_BatteryLow.Name = "txtNotifications_SpeakEvents_BatteryLow"
        Me.txtNotifications_SpeakEvents_BatteryLow.Size = New System.Drawing.Size(254, 22)
        Me.txtNotifications_SpeakEvents_BatteryLow.TabIndex = 10
        Me.ToolTip.SetToolTip(Me.txtNotifications_SpeakEvents_BatteryLow, "Battery Low|{playerindex} = player ID, {deviceindex} = device's ID.")
        '
        'labNotifications_SpeakEvents_BatteryLow
        '
        Me.labNotifications_SpeakEvents_BatteryLow.BackColor = System.Drawing.Color.Transparent
        Me.labNotifications_SpeakEvents_BatteryLow.IgnoreTextFlags = True
        Me.labNotifications_SpeakEvents_BatteryLow.Location = New System.Drawing.Point(13, 249)
        Me.labNotifications_SpeakEvents_BatteryLow.Name = "labNotifications_SpeakEvents_BatteryLow"
        Me.labNotifications_SpeakEvents_BatteryLow.Size = New System.Drawing.Size(111, 14)
        Me.labNotifications_SpeakEvents_BatteryLow.TabIndex = 9
        Me.labNotifications_SpeakEvents_BatteryLow.Text = "Battery &Low"
        Me.labNotifications_SpeakEvents_BatteryLow.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labNotifications_SpeakEvents_BatteryLow.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey_Text
        '
        'txtNotifications_SpeakEvents_BatteryMedium
        '
        Me.txtNotifications_SpeakEvents_BatteryMedium.Location = New System.Drawing.Point(130, 220)
        Me.txtNotifications_SpeakEvents_BatteryMedium.Name = "txtNotifications_SpeakEvents_BatteryMedium"
        Me.txtNotifications_SpeakEvents_BatteryMedium.Size = New System.Drawing.Size(254, 22)
        Me.txtNotifications_SpeakEvents_BatteryMedium.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.txtNotifications_SpeakEvents_BatteryMedium, "Battery Medium|{playerindex} = player ID, {deviceindex} = device's ID.")
        '
        'labNotifications_SpeakEvents_BatteryMedium
        '
        Me.labNotifications_SpeakEvents_BatteryMedium.BackColor = System.Drawing.Color.Transparent
        Me.labNotifications_SpeakEvents_BatteryMedium.IgnoreTextFlags = True
        Me.labNotifications_SpeakEvents_BatteryMedium.Location = New System.Drawing.Point(13, 223)
        Me.labNotifications_SpeakEvents_BatteryMedium.Name = "labNotifications_SpeakEvents_BatteryMedium"
        Me.labNotifications_SpeakEvents_BatteryMedium.Size = New System.Drawing.Size(111, 14)
        Me.labNotifications_SpeakEvents_BatteryMedium.TabIndex = 6
        Me.labNotifications_SpeakEvents_BatteryMedium.Text = "Battery &Medium"
        Me.labNotifications_SpeakEvents_BatteryMedium.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labNotifications_SpeakEvents_BatteryMedium.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey_Text
        '
        'txtNotifications_SpeakEvents_BatteryFull
        '
        Me.txtNotifications_SpeakEvents_BatteryFull.Location = New System.Drawing.Point(130, 194)
        Me.txtNotifications_SpeakEvents_BatteryFull.Name = "txtNotifications_SpeakEvents_BatteryFull"
        Me.txtNotifications_SpeakEvents_BatteryFull.Size = New System.Drawing.Size(254, 22)
        Me.txtNotifications_SpeakEvents_BatteryFull.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.txtNotifications_SpeakEvents_BatteryFull, "Battery Full|{playerindex} = player ID, {deviceindex} = device's ID.")
        '
        'labNotifications_SpeakEvents_BatteryFull
        '
        Me.labNotifications_SpeakEvents_BatteryFull.BackColor = System.Drawing.Color.Transparent
        Me.labNotifications_SpeakEvents_BatteryFull.IgnoreTextFlags = True
        Me.labNotifications_SpeakEvents_BatteryFull.Location = New System.Drawing.Point(13, 197)
        Me.labNotifications_SpeakEvents_BatteryFull.Name = "labNotifications_SpeakEvents_BatteryFull"
        Me.labNotifications_SpeakEvents_BatteryFull.Size = New System.Drawing.Size(111, 14)
        Me.labNotifications_SpeakEvents_BatteryFull.TabIndex = 3
        Me.labNotifications_SpeakEvents_BatteryFull.Text = "Battery &Full"
        Me.labNotifications_SpeakEvents_BatteryFull.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labNotifications_SpeakEvents_BatteryFull.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey_Text
        '
        'lnkNotifications_SpeakEvents_BatteryFull
        '
        Me.lnkNotifications_SpeakEvents_BatteryFull.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotifications_SpeakEvents_BatteryFull.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotifications_SpeakEvents_BatteryFull.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkNotifications_SpeakEvents_BatteryFull.Location = New System.Drawing.Point(389, 197)
        Me.lnkNotifications_SpeakEvents_BatteryFull.Name = "lnkNotifications_SpeakEvents_BatteryFull"
        Me.lnkNotifications_SpeakEvents_BatteryFull.Size = New System.Drawing.Size(43, 20)
        Me.lnkNotifications_SpeakEvents_BatteryFull.TabIndex = 5
        Me.lnkNotifications_SpeakEvents_BatteryFull.Text = "Play"
        Me.lnkNotifications_SpeakEvents_BatteryFull.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Primary_Accent
        Me.ToolTip.SetToolTip(Me.lnkNotifications_SpeakEvents_BatteryFull, "Play|Click to test the entered string.")
        '
        'chkNotifications_SpeakEvents
        '
        Me.chkNotifications_SpeakEvents.AutoSize = True
        Me.chkNotifications_SpeakEvents.BackColor = System.Drawing.Color.Transparent
        Me.chkNotifications_SpeakEvents.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkNotifications_SpeakEvents.Location = New System.Drawing.Point(24, 165)
        Me.chkNotifications_SpeakEvents.Name = "chkNotifications_SpeakEvents"
        Me.chkNotifications_SpeakEvents.Size = New System.Drawing.Size(284, 17)
        Me.chkNotifications_SpeakEvents.TabIndex = 2
        Me.chkNotifications_SpeakEvents.Text = "Use &Text-to-Speech for when battery levels change"
        Me.ToolTip.SetToolTip(Me.chkNotifications_SpeakEvents, "Verbally announce any gamepad and battery state changes using Text-to-Speech.")
        Me.chkNotifications_SpeakEvents.UseVisualStyleBackColor = False
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 32766
        Me.ToolTip.FieldSeparator = New Char() {"|"c}
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.OwnerDraw = True
        Me.ToolTip.ReshowDelay = 100
        Me.ToolTip.SubtitleColor = System.Drawing.SystemColors.HotTrack
        '
        'swaInterface_OverrideColourAccent
        '
        Me.swaInterface_OverrideColourAccent.AllowSwatchTransparencies = False
        Me.swaInterface_OverrideColourAccent.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.swaInterface_OverrideColourAccent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.swaInterface_OverrideColourAccent.Location = New System.Drawing.Point(170, 20)
        Me.swaInterface_OverrideColourAccent.Name = "swaInterface_OverrideColourAccent"
        Me.swaInterface_OverrideColourAccent.Size = New System.Drawing.Size(41, 22)
        Me.swaInterface_OverrideColourAccent.SwatchColor = System.Drawing.Color.DodgerBlue
        Me.swaInterface_OverrideColourAccent.SwatchDefaultColor = System.Drawing.Color.DodgerBlue
        Me.swaInterface_OverrideColourAccent.SwatchPicker = True
        Me.swaInterface_OverrideColourAccent.SwatchPickerTitle = "Override Accent Colour"
        Me.swaInterface_OverrideColourAccent.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.swaInterface_OverrideColourAccent, "Custom Accent Colour|Click the down arrow for a colour list...")
        '
        'chkInterface_OverrideColourAccent
        '
        Me.chkInterface_OverrideColourAccent.AutoSize = True
        Me.chkInterface_OverrideColourAccent.BackColor = System.Drawing.Color.Transparent
        Me.chkInterface_OverrideColourAccent.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkInterface_OverrideColourAccent.Location = New System.Drawing.Point(24, 22)
        Me.chkInterface_OverrideColourAccent.Name = "chkInterface_OverrideColourAccent"
        Me.chkInterface_OverrideColourAccent.Size = New System.Drawing.Size(142, 17)
        Me.chkInterface_OverrideColourAccent.TabIndex = 0
        Me.chkInterface_OverrideColourAccent.Text = "&Override accent colour"
        Me.ToolTip.SetToolTip(Me.chkInterface_OverrideColourAccent, "Override the system's accent colour with your own choice.")
        Me.chkInterface_OverrideColourAccent.UseVisualStyleBackColor = False
        '
        'cboInterface_BatteryIconStyle
        '
        Me.cboInterface_BatteryIconStyle.BackColor = System.Drawing.Color.White
        Me.cboInterface_BatteryIconStyle.ComboBoxStyle = VellaZa.Suite.Controls.ComboBoxEx.ComboBoxStyles.Condensed
        Me.cboInterface_BatteryIconStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboInterface_BatteryIconStyle.DropDownBackEndColor = System.Drawing.SystemColors.Window
        Me.cboInterface_BatteryIconStyle.DropDownBackStartColor = System.Drawing.SystemColors.Window
        Me.cboInterface_BatteryIconStyle.DropDownHeight = 200
        Me.cboInterface_BatteryIconStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterface_BatteryIconStyle.FormattingEnabled = True
        Me.cboInterface_BatteryIconStyle.HighlightOverrideColor = System.Drawing.Color.Empty
        Me.cboInterface_BatteryIconStyle.IntegralHeight = False
        Me.cboInterface_BatteryIconStyle.Location = New System.Drawing.Point(368, 20)
        Me.cboInterface_BatteryIconStyle.Name = "cboInterface_BatteryIconStyle"
        Me.cboInterface_BatteryIconStyle.Size = New System.Drawing.Size(137, 23)
        Me.cboInterface_BatteryIconStyle.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.cboInterface_BatteryIconStyle, "Battery Icon Style|The style to use for battery indicators")
        '
        'labInterface_BatteryIconStyle
        '
        Me.labInterface_BatteryIconStyle.BackColor = System.Drawing.Color.Transparent
        Me.labInterface_BatteryIconStyle.Location = New System.Drawing.Point(268, 23)
        Me.labInterface_BatteryIconStyle.Name = "labInterface_BatteryIconStyle"
        Me.labInterface_BatteryIconStyle.Size = New System.Drawing.Size(99, 15)
        Me.labInterface_BatteryIconStyle.TabIndex = 2
        Me.labInterface_BatteryIconStyle.Text = "Battery &Icon Style"
        Me.ToolTip.SetToolTip(Me.labInterface_BatteryIconStyle, "The style to use for battery indicators")
        '
        'graMenu
        '
        Me.graMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.graMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.graMenu.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graMenu.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graMenu.Controls.Add(Me.lnkMenu_Advanced)
        Me.graMenu.Controls.Add(Me.lnkMenu_Notifications)
        Me.graMenu.Controls.Add(Me.lnkMenu_Interface)
        Me.graMenu.Controls.Add(Me.lnkMenu_Startup)
        Me.graMenu.Controls.Add(Me.labDocumentation)
        Me.graMenu.DisplayGradient = False
        Me.graMenu.EndColor = System.Drawing.Color.White
        Me.graMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graMenu.Location = New System.Drawing.Point(1, 1)
        Me.graMenu.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graMenu.Name = "graMenu"
        Me.graMenu.Size = New System.Drawing.Size(526, 39)
        Me.graMenu.StartColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.graMenu.TabIndex = 13
        Me.graMenu.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graMenu.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.graMenu.Watermark = My.Resources.Resources.watermark_joypad_faded
        Me.graMenu.WatermarkAlignment = VellaZa.Suite.Controls.GradientPanel.ImageAlignmentFlag.MiddleCenter
        Me.graMenu.WatermarkOffset = New System.Drawing.Point(15, -40)
        '
        'lnkMenu_Advanced
        '
        Me.lnkMenu_Advanced.ActiveLinkColor = System.Drawing.Color.White
        Me.lnkMenu_Advanced.BackColor = System.Drawing.Color.Transparent
        Me.lnkMenu_Advanced.DisabledLinkColor = System.Drawing.Color.Silver
        Me.lnkMenu_Advanced.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMenu_Advanced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lnkMenu_Advanced.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkMenu_Advanced.LinkColor = System.Drawing.Color.DarkGray
        Me.lnkMenu_Advanced.Location = New System.Drawing.Point(299, 9)
        Me.lnkMenu_Advanced.Name = "lnkMenu_Advanced"
        Me.lnkMenu_Advanced.Size = New System.Drawing.Size(91, 34)
        Me.lnkMenu_Advanced.TabIndex = 11
        Me.lnkMenu_Advanced.TabStop = True
        Me.lnkMenu_Advanced.Tag = ""
        Me.lnkMenu_Advanced.Text = "Advanced"
        Me.lnkMenu_Advanced.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkMenu_Advanced.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkMenu_Notifications
        '
        Me.lnkMenu_Notifications.ActiveLinkColor = System.Drawing.Color.White
        Me.lnkMenu_Notifications.BackColor = System.Drawing.Color.Transparent
        Me.lnkMenu_Notifications.DisabledLinkColor = System.Drawing.Color.Silver
        Me.lnkMenu_Notifications.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMenu_Notifications.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lnkMenu_Notifications.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkMenu_Notifications.LinkColor = System.Drawing.Color.DarkGray
        Me.lnkMenu_Notifications.Location = New System.Drawing.Point(178, 9)
        Me.lnkMenu_Notifications.Name = "lnkMenu_Notifications"
        Me.lnkMenu_Notifications.Size = New System.Drawing.Size(112, 34)
        Me.lnkMenu_Notifications.TabIndex = 14
        Me.lnkMenu_Notifications.TabStop = True
        Me.lnkMenu_Notifications.Tag = ""
        Me.lnkMenu_Notifications.Text = "Notifications"
        Me.lnkMenu_Notifications.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkMenu_Notifications.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkMenu_Interface
        '
        Me.lnkMenu_Interface.ActiveLinkColor = System.Drawing.Color.White
        Me.lnkMenu_Interface.BackColor = System.Drawing.Color.Transparent
        Me.lnkMenu_Interface.DisabledLinkColor = System.Drawing.Color.Silver
        Me.lnkMenu_Interface.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMenu_Interface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lnkMenu_Interface.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkMenu_Interface.LinkColor = System.Drawing.Color.DarkGray
        Me.lnkMenu_Interface.Location = New System.Drawing.Point(92, 9)
        Me.lnkMenu_Interface.Name = "lnkMenu_Interface"
        Me.lnkMenu_Interface.Size = New System.Drawing.Size(74, 34)
        Me.lnkMenu_Interface.TabIndex = 10
        Me.lnkMenu_Interface.TabStop = True
        Me.lnkMenu_Interface.Text = "Interface"
        Me.lnkMenu_Interface.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkMenu_Interface.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkMenu_Startup
        '
        Me.lnkMenu_Startup.ActiveLinkColor = System.Drawing.Color.White
        Me.lnkMenu_Startup.BackColor = System.Drawing.Color.Transparent
        Me.lnkMenu_Startup.DisabledLinkColor = System.Drawing.Color.Silver
        Me.lnkMenu_Startup.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMenu_Startup.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkMenu_Startup.LinkColor = System.Drawing.Color.Black
        Me.lnkMenu_Startup.Location = New System.Drawing.Point(9, 9)
        Me.lnkMenu_Startup.Name = "lnkMenu_Startup"
        Me.lnkMenu_Startup.Size = New System.Drawing.Size(68, 34)
        Me.lnkMenu_Startup.TabIndex = 12
        Me.lnkMenu_Startup.TabStop = True
        Me.lnkMenu_Startup.Text = "Startup"
        Me.lnkMenu_Startup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkMenu_Startup.VisitedLinkColor = System.Drawing.Color.Black
        '
        'labDocumentation
        '
        Me.labDocumentation.ActiveLinkColor = System.Drawing.Color.White
        Me.labDocumentation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labDocumentation.BackColor = System.Drawing.Color.Transparent
        Me.labDocumentation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labDocumentation.DisabledLinkColor = System.Drawing.Color.Silver
        Me.labDocumentation.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDocumentation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labDocumentation.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.labDocumentation.LinkColor = System.Drawing.Color.DarkGray
        Me.labDocumentation.Location = New System.Drawing.Point(502, 2)
        Me.labDocumentation.Name = "labDocumentation"
        Me.labDocumentation.Size = New System.Drawing.Size(22, 21)
        Me.labDocumentation.TabIndex = 9
        Me.labDocumentation.TabStop = True
        Me.labDocumentation.Text = "?"
        Me.labDocumentation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.labDocumentation.Visible = False
        Me.labDocumentation.VisitedLinkColor = System.Drawing.Color.Black
        '
        'panelInterface
        '
        Me.panelInterface.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelInterface.BackColor = System.Drawing.Color.White
        Me.panelInterface.BackgroundImage = My.Resources.Resources.watermark_window_dialog_faded
        Me.panelInterface.BackgroundImagePadding = New System.Drawing.Point(-14, 0)
        Me.panelInterface.BackgroundImageSaturation = 0.0!
        Me.panelInterface.Controls.Add(Me.cboInterface_BatteryIconStyle)
        Me.panelInterface.Controls.Add(Me.labInterface_BatteryIconStyle)
        Me.panelInterface.Controls.Add(Me.swaInterface_OverrideColourAccent)
        Me.panelInterface.Controls.Add(Me.chkInterface_OverrideColourAccent)
        Me.panelInterface.Location = New System.Drawing.Point(1, 40)
        Me.panelInterface.Name = "panelInterface"
        Me.panelInterface.Size = New System.Drawing.Size(526, 307)
        Me.panelInterface.TabIndex = 16
        '
        'Settings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(528, 384)
        Me.CloseBox = False
        Me.Controls.Add(Me.graMenu)
        Me.Controls.Add(Me.graBottom)
        Me.Controls.Add(Me.panelStartup)
        Me.Controls.Add(Me.panelNotifications)
        Me.Controls.Add(Me.panelAdvanced)
        Me.Controls.Add(Me.panelInterface)
        Me.DesktopSnapping = False
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.System
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "Settings"
        Me.ShowCaptionGradient = False
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.panelInterface, 0)
        Me.Controls.SetChildIndex(Me.panelAdvanced, 0)
        Me.Controls.SetChildIndex(Me.panelNotifications, 0)
        Me.Controls.SetChildIndex(Me.panelStartup, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.graBottom, 0)
        Me.Controls.SetChildIndex(Me.graMenu, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.graBottom.ResumeLayout(False)
        Me.panelStartup.ResumeLayout(False)
        Me.panelStartup.PerformLayout()
        Me.panelAdvanced.ResumeLayout(False)
        Me.panelNotifications.ResumeLayout(False)
        Me.panelNotifications.PerformLayout()
        Me.graMenu.ResumeLayout(False)
        Me.panelInterface.ResumeLayout(False)
        Me.panelInterface.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents graMenu As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents lnkMenu_Notifications As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMenu_Advanced As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMenu_Interface As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMenu_Startup As System.Windows.Forms.LinkLabel
    Friend WithEvents labDocumentation As System.Windows.Forms.LinkLabel
    Friend WithEvents graBottom As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents lnkNotice As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdSave As VellaZa.Suite.Metro.Forms.Controls.MetroButton
    Friend WithEvents cmdCancel As VellaZa.Suite.Metro.Forms.Controls.MetroButton
    Friend WithEvents panelStartup As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents chkStartup_CheckForUpdates As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents chkStartup_StartMinimised As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents chkStartup_StartWithWindows As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents panelInterface As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents swaInterface_OverrideColourAccent As VellaZa.Suite.Controls.SimpleLabel
    Friend WithEvents chkInterface_OverrideColourAccent As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents panelAdvanced As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents prpAdvanced_Settings As System.Windows.Forms.PropertyGrid
    Friend WithEvents panelNotifications As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents ToolTip As VellaZa.Suite.Controls.ToolTipEx
    Friend WithEvents cboInterface_BatteryIconStyle As VellaZa.Suite.Controls.ComboBoxEx
    Friend WithEvents labInterface_BatteryIconStyle As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents lnkNotifications_SpeakEvents_BatteryEmpty As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents lnkNotifications_SpeakEvents_BatteryLow As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents lnkNotifications_SpeakEvents_BatteryMedium As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents txtNotifications_SpeakEvents_BatteryEmpty As System.Windows.Forms.TextBox
    Friend WithEvents labNotifications_SpeakEvents_BatteryEmpty As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents txtNotifications_SpeakEvents_BatteryLow As System.Windows.Forms.TextBox
    Friend WithEvents labNotifications_SpeakEvents_BatteryLow As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents txtNotifications_SpeakEvents_BatteryMedium As System.Windows.Forms.TextBox
    Friend WithEvents labNotifications_SpeakEvents_BatteryMedium As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents txtNotifications_SpeakEvents_BatteryFull As System.Windows.Forms.TextBox
    Friend WithEvents labNotifications_SpeakEvents_BatteryFull As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents lnkNotifications_SpeakEvents_BatteryFull As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents chkNotifications_SpeakEvents As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents chkNotifications_ToastEvents As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
    Friend WithEvents lnkNotifications_ToastEvents_Test As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
End Class
End Namespace
