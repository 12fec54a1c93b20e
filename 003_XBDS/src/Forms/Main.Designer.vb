Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits VellaZa.Suite.Metro.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.labBattery_Type = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel1 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.MetroHeader1 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labBattery_Level = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.ctxMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxMenu_DeviceList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_DeviceCapabilities = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_InputTester = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_Debug = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Gamepad1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Gamepad2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Gamepad3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Gamepad4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_Debug_Connect_GamepadHeadset1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_GamepadHeadset2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_GamepadHeadset3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_GamepadHeadset4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Debug_Connect_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_Debug_Connect_DisconnectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_ViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_BackupRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_CheckForUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_FreewareEdition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Help_Changelog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Help_Website = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenu_Help_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMenu_Help_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.MetroHeader2 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labDevice_Type = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.picBatteryLevel = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.lvwDevices = New VellaZa.Suite.Controls.ListView()
        Me.lvwDevices_Id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDevices_BatteryType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDevices_BatteryLevel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDevices_HeadsetBatteryType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDevices_HeadsetBatteryLevel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imlImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.panelAdvanced = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.sepPanel_Advanced = New VellaZa.Suite.Metro.Forms.Controls.MetroSeparator()
        Me.lnkPanel_UpgradeInformation = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.labPanel_NoAvailableInFreeEdition = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.ToolTip = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.picMenuIndicator = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.tmrRegisteredPluginVersionCheck = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMinimiseOnStartup = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFirstTimeLaunch = New System.Windows.Forms.Timer(Me.components)
        Me.tmrHighlightMenu = New System.Windows.Forms.Timer(Me.components)
        Me.ctxSystray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxSystray_ToggleWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSystray_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSystray_Enabled = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSystray_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSystray_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdNotificationTest = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
        Me.ctxMenu.SuspendLayout()
        Me.panelAdvanced.SuspendLayout()
        Me.ctxSystray.SuspendLayout()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 326)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(450, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(453, 318)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(463, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 296)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 296)
        '
        'WindowButtons
        '
        Me.WindowButtons.BackTheme = CType(0, VellaZa.Suite.Metro.Themes.AccentedColors)
        Me.WindowButtons.Location = New System.Drawing.Point(412, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(60, 23)
        '
        'labBattery_Type
        '
        Me.labBattery_Type.AutoSize = True
        Me.labBattery_Type.BackColor = System.Drawing.Color.Transparent
        Me.labBattery_Type.Location = New System.Drawing.Point(184, 104)
        Me.labBattery_Type.Name = "labBattery_Type"
        Me.labBattery_Type.Size = New System.Drawing.Size(0, 13)
        Me.labBattery_Type.TabIndex = 12
        '
        'MetroLabel1
        '
        Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroLabel1.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.H2
        Me.MetroLabel1.Location = New System.Drawing.Point(149, 79)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(139, 22)
        Me.MetroLabel1.TabIndex = 13
        Me.MetroLabel1.Text = "Power Type"
        Me.MetroLabel1.ThemeColor = CType(3, VellaZa.Suite.Metro.Themes.AccentedColors)
        Me.ToolTip.SetToolTip(Me.MetroLabel1, "The power being applied to the device: Alkaline battery, NiMH battery, wired.")
        '
        'MetroHeader1
        '
        Me.MetroHeader1.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader1.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.H2
        Me.MetroHeader1.Location = New System.Drawing.Point(29, 146)
        Me.MetroHeader1.Name = "MetroHeader1"
        Me.MetroHeader1.Size = New System.Drawing.Size(106, 21)
        Me.MetroHeader1.TabIndex = 16
        Me.MetroHeader1.Text = "Battery Level"
        Me.MetroHeader1.ThemeColor = CType(3, VellaZa.Suite.Metro.Themes.AccentedColors)
        Me.ToolTip.SetToolTip(Me.MetroHeader1, "The power level of the battery, if not wired. A wired power type will always retu" &
        "rn Full (as it's being powered by USB and not a battery).")
        '
        'labBattery_Level
        '
        Me.labBattery_Level.AutoSize = True
        Me.labBattery_Level.BackColor = System.Drawing.Color.Transparent
        Me.labBattery_Level.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labBattery_Level.Location = New System.Drawing.Point(64, 171)
        Me.labBattery_Level.Name = "labBattery_Level"
        Me.labBattery_Level.Size = New System.Drawing.Size(0, 20)
        Me.labBattery_Level.TabIndex = 15
        '
        'ctxMenu
        '
        Me.ctxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_DeviceList, Me.ctxMenu_DeviceCapabilities, Me.ctxMenu_InputTester, Me.ctxMenu_Separator3, Me.ctxMenu_Debug, Me.ctxMenu_Separator1, Me.ctxMenu_ViewLog, Me.ctxMenu_Settings, Me.ctxMenu_BackupRestore, Me.ctxMenu_Separator2, Me.ctxMenu_CheckForUpdate, Me.ctxMenu_FreewareEdition, Me.ToolStripSeparator1, Me.ctxMenu_Help})
        Me.ctxMenu.Name = "ctxMenu"
        Me.ctxMenu.Size = New System.Drawing.Size(195, 248)
        '
        'ctxMenu_DeviceList
        '
        Me.ctxMenu_DeviceList.Image = My.Resources.Resources.list_bullets_rog
        Me.ctxMenu_DeviceList.Name = "ctxMenu_DeviceList"
        Me.ctxMenu_DeviceList.ShortcutKeyDisplayString = "F2"
        Me.ctxMenu_DeviceList.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_DeviceList.Text = "Device &List"
        '
        'ctxMenu_DeviceCapabilities
        '
        Me.ctxMenu_DeviceCapabilities.Name = "ctxMenu_DeviceCapabilities"
        Me.ctxMenu_DeviceCapabilities.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_DeviceCapabilities.Text = "Device Capabilities..."
        '
        'ctxMenu_InputTester
        '
        Me.ctxMenu_InputTester.Image = My.Resources.Resources.joypad_information
        Me.ctxMenu_InputTester.Name = "ctxMenu_InputTester"
        Me.ctxMenu_InputTester.ShortcutKeyDisplayString = "F3"
        Me.ctxMenu_InputTester.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_InputTester.Text = "&Input Tester..."
        '
        'ctxMenu_Separator3
        '
        Me.ctxMenu_Separator3.Name = "ctxMenu_Separator3"
        Me.ctxMenu_Separator3.Size = New System.Drawing.Size(191, 6)
        Me.ctxMenu_Separator3.Visible = False
        '
        'ctxMenu_Debug
        '
        Me.ctxMenu_Debug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_Debug_Connect})
        Me.ctxMenu_Debug.Name = "ctxMenu_Debug"
        Me.ctxMenu_Debug.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_Debug.Text = "&Debug"
        Me.ctxMenu_Debug.Visible = False
        '
        'ctxMenu_Debug_Connect
        '
        Me.ctxMenu_Debug_Connect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_Debug_Connect_Gamepad1, Me.ctxMenu_Debug_Connect_Gamepad2, Me.ctxMenu_Debug_Connect_Gamepad3, Me.ctxMenu_Debug_Connect_Gamepad4, Me.ctxMenu_Debug_Connect_Separator1, Me.ctxMenu_Debug_Connect_GamepadHeadset1, Me.ctxMenu_Debug_Connect_GamepadHeadset2, Me.ctxMenu_Debug_Connect_GamepadHeadset3, Me.ctxMenu_Debug_Connect_GamepadHeadset4, Me.ctxMenu_Debug_Connect_Separator2, Me.ctxMenu_Debug_Connect_DisconnectAll})
        Me.ctxMenu_Debug_Connect.Image = My.Resources.Resources.plug_usb
        Me.ctxMenu_Debug_Connect.Name = "ctxMenu_Debug_Connect"
        Me.ctxMenu_Debug_Connect.Size = New System.Drawing.Size(119, 22)
        Me.ctxMenu_Debug_Connect.Text = "Connect"
        '
        'ctxMenu_Debug_Connect_Gamepad1
        '
        Me.ctxMenu_Debug_Connect_Gamepad1.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_Gamepad1.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_Gamepad1.Name = "ctxMenu_Debug_Connect_Gamepad1"
        Me.ctxMenu_Debug_Connect_Gamepad1.ShortcutKeyDisplayString = "Ctrl+1"
        Me.ctxMenu_Debug_Connect_Gamepad1.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_Gamepad1.Text = "Gamepad 1"
        Me.ctxMenu_Debug_Connect_Gamepad1.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_Gamepad2
        '
        Me.ctxMenu_Debug_Connect_Gamepad2.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_Gamepad2.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_Gamepad2.Name = "ctxMenu_Debug_Connect_Gamepad2"
        Me.ctxMenu_Debug_Connect_Gamepad2.ShortcutKeyDisplayString = "Ctrl+2"
        Me.ctxMenu_Debug_Connect_Gamepad2.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_Gamepad2.Text = "Gamepad 2"
        Me.ctxMenu_Debug_Connect_Gamepad2.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_Gamepad3
        '
        Me.ctxMenu_Debug_Connect_Gamepad3.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_Gamepad3.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_Gamepad3.Name = "ctxMenu_Debug_Connect_Gamepad3"
        Me.ctxMenu_Debug_Connect_Gamepad3.ShortcutKeyDisplayString = "Ctrl+3"
        Me.ctxMenu_Debug_Connect_Gamepad3.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_Gamepad3.Text = "Gamepad 3"
        Me.ctxMenu_Debug_Connect_Gamepad3.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_Gamepad4
        '
        Me.ctxMenu_Debug_Connect_Gamepad4.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_Gamepad4.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_Gamepad4.Name = "ctxMenu_Debug_Connect_Gamepad4"
        Me.ctxMenu_Debug_Connect_Gamepad4.ShortcutKeyDisplayString = "Ctrl+4"
        Me.ctxMenu_Debug_Connect_Gamepad4.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_Gamepad4.Text = "Gamepad 4"
        Me.ctxMenu_Debug_Connect_Gamepad4.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_Separator1
        '
        Me.ctxMenu_Debug_Connect_Separator1.Name = "ctxMenu_Debug_Connect_Separator1"
        Me.ctxMenu_Debug_Connect_Separator1.Size = New System.Drawing.Size(260, 6)
        '
        'ctxMenu_Debug_Connect_GamepadHeadset1
        '
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_GamepadHeadset1.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.Name = "ctxMenu_Debug_Connect_GamepadHeadset1"
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.ShortcutKeyDisplayString = "Ctrl+Shift+1"
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.Text = "Gamepad 1 + Headset"
        Me.ctxMenu_Debug_Connect_GamepadHeadset1.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_GamepadHeadset2
        '
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_GamepadHeadset2.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.Name = "ctxMenu_Debug_Connect_GamepadHeadset2"
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.ShortcutKeyDisplayString = "Ctrl+Shift+2"
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.Text = "Gamepad 2 + Headset"
        Me.ctxMenu_Debug_Connect_GamepadHeadset2.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_GamepadHeadset3
        '
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_GamepadHeadset3.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.Name = "ctxMenu_Debug_Connect_GamepadHeadset3"
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.ShortcutKeyDisplayString = "Ctrl+Shift+3"
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.Text = "Gamepad 3 + Headset"
        Me.ctxMenu_Debug_Connect_GamepadHeadset3.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_GamepadHeadset4
        '
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.Image = CType(resources.GetObject("ctxMenu_Debug_Connect_GamepadHeadset4.Image"), System.Drawing.Image)
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.Name = "ctxMenu_Debug_Connect_GamepadHeadset4"
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.ShortcutKeyDisplayString = "Ctrl+Shift+4"
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.Text = "Gamepad 4 + Headset"
        Me.ctxMenu_Debug_Connect_GamepadHeadset4.ToolTipText = "Hold CTRL to force a battery level change instead of disconnecting if it is alread" &
    "y connected"
        '
        'ctxMenu_Debug_Connect_Separator2
        '
        Me.ctxMenu_Debug_Connect_Separator2.Name = "ctxMenu_Debug_Connect_Separator2"
        Me.ctxMenu_Debug_Connect_Separator2.Size = New System.Drawing.Size(260, 6)
        '
        'ctxMenu_Debug_Connect_DisconnectAll
        '
        Me.ctxMenu_Debug_Connect_DisconnectAll.Enabled = False
        Me.ctxMenu_Debug_Connect_DisconnectAll.ForeColor = System.Drawing.Color.Red
        Me.ctxMenu_Debug_Connect_DisconnectAll.Image = My.Resources.Resources.plug_usb_error
        Me.ctxMenu_Debug_Connect_DisconnectAll.Name = "ctxMenu_Debug_Connect_DisconnectAll"
        Me.ctxMenu_Debug_Connect_DisconnectAll.ShortcutKeyDisplayString = "Ctrl+0"
        Me.ctxMenu_Debug_Connect_DisconnectAll.Size = New System.Drawing.Size(263, 22)
        Me.ctxMenu_Debug_Connect_DisconnectAll.Text = "Disconnect All"
        '
        'ctxMenu_Separator1
        '
        Me.ctxMenu_Separator1.Name = "ctxMenu_Separator1"
        Me.ctxMenu_Separator1.Size = New System.Drawing.Size(191, 6)
        '
        'ctxMenu_ViewLog
        '
        Me.ctxMenu_ViewLog.Name = "ctxMenu_ViewLog"
        Me.ctxMenu_ViewLog.ShortcutKeyDisplayString = "F9"
        Me.ctxMenu_ViewLog.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_ViewLog.Text = "L&og..."
        '
        'ctxMenu_Settings
        '
        Me.ctxMenu_Settings.Image = My.Resources.Resources.preferences
        Me.ctxMenu_Settings.Name = "ctxMenu_Settings"
        Me.ctxMenu_Settings.ShortcutKeyDisplayString = ""
        Me.ctxMenu_Settings.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_Settings.Text = "&Settings..."
        '
        'ctxMenu_BackupRestore
        '
        Me.ctxMenu_BackupRestore.Name = "ctxMenu_BackupRestore"
        Me.ctxMenu_BackupRestore.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_BackupRestore.Text = "&Backup && Restore..."
        '
        'ctxMenu_Separator2
        '
        Me.ctxMenu_Separator2.Name = "ctxMenu_Separator2"
        Me.ctxMenu_Separator2.Size = New System.Drawing.Size(191, 6)
        '
        'ctxMenu_CheckForUpdate
        '
        Me.ctxMenu_CheckForUpdate.Image = My.Resources.Resources.refresh
        Me.ctxMenu_CheckForUpdate.Name = "ctxMenu_CheckForUpdate"
        Me.ctxMenu_CheckForUpdate.ShortcutKeyDisplayString = "F4"
        Me.ctxMenu_CheckForUpdate.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_CheckForUpdate.Text = "&Check for Update..."
        '
        'ctxMenu_FreewareEdition
        '
        Me.ctxMenu_FreewareEdition.Name = "ctxMenu_FreewareEdition"
        Me.ctxMenu_FreewareEdition.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ctxMenu_FreewareEdition.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_FreewareEdition.Text = "&Freeware Edition..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'ctxMenu_Help
        '
        Me.ctxMenu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_Help_Changelog, Me.ctxMenu_Help_Website, Me.ctxMenu_Help_Separator1, Me.ctxMenu_Help_About})
        Me.ctxMenu_Help.Image = My.Resources.Resources.help
        Me.ctxMenu_Help.Name = "ctxMenu_Help"
        Me.ctxMenu_Help.ShortcutKeyDisplayString = ""
        Me.ctxMenu_Help.Size = New System.Drawing.Size(194, 22)
        Me.ctxMenu_Help.Text = "&Help"
        '
        'ctxMenu_Help_Changelog
        '
        Me.ctxMenu_Help_Changelog.Image = My.Resources.Resources.document_time
        Me.ctxMenu_Help_Changelog.Name = "ctxMenu_Help_Changelog"
        Me.ctxMenu_Help_Changelog.Size = New System.Drawing.Size(141, 22)
        Me.ctxMenu_Help_Changelog.Text = "&Changelog..."
        '
        'ctxMenu_Help_Website
        '
        Me.ctxMenu_Help_Website.Image = My.Resources.Resources.earth2
        Me.ctxMenu_Help_Website.Name = "ctxMenu_Help_Website"
        Me.ctxMenu_Help_Website.Size = New System.Drawing.Size(141, 22)
        Me.ctxMenu_Help_Website.Text = "&Website..."
        '
        'ctxMenu_Help_Separator1
        '
        Me.ctxMenu_Help_Separator1.Name = "ctxMenu_Help_Separator1"
        Me.ctxMenu_Help_Separator1.Size = New System.Drawing.Size(138, 6)
        '
        'ctxMenu_Help_About
        '
        Me.ctxMenu_Help_About.Image = My.Resources.Resources.about
        Me.ctxMenu_Help_About.Name = "ctxMenu_Help_About"
        Me.ctxMenu_Help_About.ShortcutKeyDisplayString = "F7"
        Me.ctxMenu_Help_About.Size = New System.Drawing.Size(141, 22)
        Me.ctxMenu_Help_About.Text = "&About..."
        '
        'MetroHeader2
        '
        Me.MetroHeader2.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader2.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.H2
        Me.MetroHeader2.Location = New System.Drawing.Point(29, 79)
        Me.MetroHeader2.Name = "MetroHeader2"
        Me.MetroHeader2.Size = New System.Drawing.Size(106, 22)
        Me.MetroHeader2.TabIndex = 18
        Me.MetroHeader2.Text = "Device Type"
        Me.MetroHeader2.ThemeColor = CType(3, VellaZa.Suite.Metro.Themes.AccentedColors)
        Me.ToolTip.SetToolTip(Me.MetroHeader2, "Device Type|The type of device being viewed: Gamepad, Headset.")
        '
        'labDevice_Type
        '
        Me.labDevice_Type.AutoSize = True
        Me.labDevice_Type.BackColor = System.Drawing.Color.Transparent
        Me.labDevice_Type.Location = New System.Drawing.Point(64, 104)
        Me.labDevice_Type.Name = "labDevice_Type"
        Me.labDevice_Type.Size = New System.Drawing.Size(127, 13)
        Me.labDevice_Type.TabIndex = 17
        Me.labDevice_Type.Text = "- no device connected -"
        '
        'picBatteryLevel
        '
        Me.picBatteryLevel.BackColor = System.Drawing.Color.Transparent
        Me.picBatteryLevel.Image = My.Resources.Resources.glossy_battery_unknown_128
        Me.picBatteryLevel.Location = New System.Drawing.Point(309, 75)
        Me.picBatteryLevel.Name = "picBatteryLevel"
        Me.picBatteryLevel.Size = New System.Drawing.Size(130, 130)
        Me.picBatteryLevel.TabIndex = 20
        '
        'lvwDevices
        '
        Me.lvwDevices.AlternateLineColor = System.Drawing.Color.Empty
        Me.lvwDevices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwDevices_Id, Me.lvwDevices_BatteryType, Me.lvwDevices_BatteryLevel, Me.lvwDevices_HeadsetBatteryType, Me.lvwDevices_HeadsetBatteryLevel})
        Me.lvwDevices.FullRowSelect = True
        Me.lvwDevices.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwDevices.InsertionMarkColor = System.Drawing.SystemColors.HotTrack
        Me.lvwDevices.Location = New System.Drawing.Point(0, 0)
        Me.lvwDevices.MultiSelect = False
        Me.lvwDevices.Name = "lvwDevices"
        Me.lvwDevices.Size = New System.Drawing.Size(464, 98)
        Me.lvwDevices.SmallImageList = Me.imlImages
        Me.lvwDevices.TabIndex = 21
        Me.lvwDevices.UseCompatibleStateImageBehavior = False
        Me.lvwDevices.View = System.Windows.Forms.View.Details
        '
        'lvwDevices_Id
        '
        Me.lvwDevices_Id.Text = "ID"
        Me.lvwDevices_Id.Width = 39
        '
        'lvwDevices_BatteryType
        '
        Me.lvwDevices_BatteryType.Text = "Battery Type"
        Me.lvwDevices_BatteryType.Width = 84
        '
        'lvwDevices_BatteryLevel
        '
        Me.lvwDevices_BatteryLevel.Text = "Battery Level"
        Me.lvwDevices_BatteryLevel.Width = 80
        '
        'lvwDevices_HeadsetBatteryType
        '
        Me.lvwDevices_HeadsetBatteryType.Text = "Headset Battery Type"
        Me.lvwDevices_HeadsetBatteryType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwDevices_HeadsetBatteryType.Width = 126
        '
        'lvwDevices_HeadsetBatteryLevel
        '
        Me.lvwDevices_HeadsetBatteryLevel.Text = "Headset Battery Level"
        Me.lvwDevices_HeadsetBatteryLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwDevices_HeadsetBatteryLevel.Width = 128
        '
        'imlImages
        '
        Me.imlImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 3500
        '
        'panelAdvanced
        '
        Me.panelAdvanced.BackColor = System.Drawing.Color.Transparent
        Me.panelAdvanced.Controls.Add(Me.lvwDevices)
        Me.panelAdvanced.Location = New System.Drawing.Point(4, 235)
        Me.panelAdvanced.Name = "panelAdvanced"
        Me.panelAdvanced.Size = New System.Drawing.Size(464, 98)
        Me.panelAdvanced.TabIndex = 22
        Me.panelAdvanced.Visible = False
        '
        'sepPanel_Advanced
        '
        Me.sepPanel_Advanced.BackColor = System.Drawing.Color.Transparent
        Me.sepPanel_Advanced.ForeTheme = CType(8, VellaZa.Suite.Metro.Themes.AccentedColors)
        Me.sepPanel_Advanced.Location = New System.Drawing.Point(9, 235)
        Me.sepPanel_Advanced.Name = "sepPanel_Advanced"
        Me.sepPanel_Advanced.Size = New System.Drawing.Size(454, 1)
        Me.sepPanel_Advanced.TabIndex = 24
        Me.sepPanel_Advanced.Visible = False
        '
        'lnkPanel_UpgradeInformation
        '
        Me.lnkPanel_UpgradeInformation.AutoSize = True
        Me.lnkPanel_UpgradeInformation.BackColor = System.Drawing.Color.Transparent
        Me.lnkPanel_UpgradeInformation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkPanel_UpgradeInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkPanel_UpgradeInformation.Location = New System.Drawing.Point(331, 309)
        Me.lnkPanel_UpgradeInformation.Name = "lnkPanel_UpgradeInformation"
        Me.lnkPanel_UpgradeInformation.Size = New System.Drawing.Size(103, 15)
        Me.lnkPanel_UpgradeInformation.TabIndex = 23
        Me.lnkPanel_UpgradeInformation.TabStop = True
        Me.lnkPanel_UpgradeInformation.Text = "Click Here for Info"
        Me.lnkPanel_UpgradeInformation.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Accent1
        Me.ToolTip.SetToolTip(Me.lnkPanel_UpgradeInformation, "Show the Edition Comparisons window...")
        '
        'labPanel_NoAvailableInFreeEdition
        '
        Me.labPanel_NoAvailableInFreeEdition.BackColor = System.Drawing.Color.Transparent
        Me.labPanel_NoAvailableInFreeEdition.Location = New System.Drawing.Point(26, 250)
        Me.labPanel_NoAvailableInFreeEdition.Name = "labPanel_NoAvailableInFreeEdition"
        Me.labPanel_NoAvailableInFreeEdition.Size = New System.Drawing.Size(429, 54)
        Me.labPanel_NoAvailableInFreeEdition.TabIndex = 22
        Me.labPanel_NoAvailableInFreeEdition.Text = resources.GetString("labPanel_NoAvailableInFreeEdition.Text")
        Me.labPanel_NoAvailableInFreeEdition.ThemeColor = CType(4, VellaZa.Suite.Metro.Themes.AccentedColors)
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
        'picMenuIndicator
        '
        Me.picMenuIndicator.BackColor = System.Drawing.Color.Transparent
        Me.picMenuIndicator.Image = My.Resources.Resources.arrow_up_red
        Me.picMenuIndicator.Location = New System.Drawing.Point(394, 25)
        Me.picMenuIndicator.Name = "picMenuIndicator"
        Me.picMenuIndicator.Size = New System.Drawing.Size(17, 17)
        Me.picMenuIndicator.TabIndex = 25
        Me.ToolTip.SetToolTip(Me.picMenuIndicator, "Menu|Clicking the button above will show a menu containing additional features and" &
    " tools.||F8")
        Me.picMenuIndicator.Visible = False
        '
        'tmrRegisteredPluginVersionCheck
        '
        Me.tmrRegisteredPluginVersionCheck.Interval = 250
        '
        'tmrMinimiseOnStartup
        '
        Me.tmrMinimiseOnStartup.Interval = 150
        '
        'tmrFirstTimeLaunch
        '
        Me.tmrFirstTimeLaunch.Interval = 450
        '
        'ctxSystray
        '
        Me.ctxSystray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxSystray_ToggleWindow, Me.ctxSystray_Separator1, Me.ctxSystray_Enabled, Me.ctxSystray_Separator2, Me.ctxSystray_Exit})
        Me.ctxSystray.Name = "ctxSystray"
        Me.ctxSystray.Size = New System.Drawing.Size(161, 82)
        '
        'ctxSystray_ToggleWindow
        '
        Me.ctxSystray_ToggleWindow.Image = My.Resources.Resources.window
        Me.ctxSystray_ToggleWindow.Name = "ctxSystray_ToggleWindow"
        Me.ctxSystray_ToggleWindow.Size = New System.Drawing.Size(160, 22)
        Me.ctxSystray_ToggleWindow.Text = "Hide &Window"
        '
        'ctxSystray_Separator1
        '
        Me.ctxSystray_Separator1.Name = "ctxSystray_Separator1"
        Me.ctxSystray_Separator1.Size = New System.Drawing.Size(157, 6)
        '
        'ctxSystray_Enabled
        '
        Me.ctxSystray_Enabled.Image = My.Resources.Resources.joypad_view
        Me.ctxSystray_Enabled.Name = "ctxSystray_Enabled"
        Me.ctxSystray_Enabled.Size = New System.Drawing.Size(160, 22)
        Me.ctxSystray_Enabled.Text = "&Monitor Devices"
        '
        'ctxSystray_Separator2
        '
        Me.ctxSystray_Separator2.Name = "ctxSystray_Separator2"
        Me.ctxSystray_Separator2.Size = New System.Drawing.Size(157, 6)
        '
        'ctxSystray_Exit
        '
        Me.ctxSystray_Exit.Image = CType(resources.GetObject("ctxSystray_Exit.Image"), System.Drawing.Image)
        Me.ctxSystray_Exit.Name = "ctxSystray_Exit"
        Me.ctxSystray_Exit.Size = New System.Drawing.Size(160, 22)
        Me.ctxSystray_Exit.Text = "E&xit"
        '
        'cmdNotificationTest
        '
        Me.cmdNotificationTest.BackColor = System.Drawing.Color.Transparent
        Me.cmdNotificationTest.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmdNotificationTest.Location = New System.Drawing.Point(254, 53)
        Me.cmdNotificationTest.Name = "cmdNotificationTest"
        Me.cmdNotificationTest.Size = New System.Drawing.Size(75, 23)
        Me.cmdNotificationTest.TabIndex = 26
        Me.cmdNotificationTest.Text = "toasty!"
        Me.cmdNotificationTest.UseVisualStyleBackColor = False
        Me.cmdNotificationTest.Visible = False
        '
        'Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(472, 337)
        Me.Controls.Add(Me.cmdNotificationTest)
        Me.Controls.Add(Me.picMenuIndicator)
        Me.Controls.Add(Me.sepPanel_Advanced)
        Me.Controls.Add(Me.lnkPanel_UpgradeInformation)
        Me.Controls.Add(Me.labPanel_NoAvailableInFreeEdition)
        Me.Controls.Add(Me.panelAdvanced)
        Me.Controls.Add(Me.picBatteryLevel)
        Me.Controls.Add(Me.MetroHeader2)
        Me.Controls.Add(Me.labDevice_Type)
        Me.Controls.Add(Me.MetroHeader1)
        Me.Controls.Add(Me.labBattery_Level)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.labBattery_Type)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.Text
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "Main"
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "XBox Device Status"
        Me.TextDescription = "FREEWARE EDITION"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WatermarkImage = CType(resources.GetObject("$this.WatermarkImage"), System.Drawing.Image)
        Me.WatermarkImageLayout = VellaZa.Suite.Metro.Forms.MetroForm.ImageLayouts.Stretch
        Me.WatermarkImageOffset = New System.Drawing.Point(-28, -80)
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.labBattery_Type, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel1, 0)
        Me.Controls.SetChildIndex(Me.labBattery_Level, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader1, 0)
        Me.Controls.SetChildIndex(Me.labDevice_Type, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader2, 0)
        Me.Controls.SetChildIndex(Me.picBatteryLevel, 0)
        Me.Controls.SetChildIndex(Me.panelAdvanced, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.Controls.SetChildIndex(Me.labPanel_NoAvailableInFreeEdition, 0)
        Me.Controls.SetChildIndex(Me.lnkPanel_UpgradeInformation, 0)
        Me.Controls.SetChildIndex(Me.sepPanel_Advanced, 0)
        Me.Controls.SetChildIndex(Me.picMenuIndicator, 0)
        Me.Controls.SetChildIndex(Me.cmdNotificationTest, 0)
        Me.ctxMenu.ResumeLayout(False)
        Me.panelAdvanced.ResumeLayout(False)
        Me.ctxSystray.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents labBattery_Type As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroLabel1 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents MetroHeader1 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labBattery_Level As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents ctxMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxMenu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMenu_Settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMenu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxMenu_CheckForUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMenu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MetroHeader2 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labDevice_Type As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents picBatteryLevel As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents ctxMenu_DeviceList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvwDevices As VellaZa.Suite.Controls.ListView
    Friend WithEvents lvwDevices_Id As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwDevices_BatteryType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwDevices_BatteryLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents imlImages As System.Windows.Forms.ImageList
    Friend WithEvents ctxMenu_FreewareEdition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents lvwDevices_HeadsetBatteryType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwDevices_HeadsetBatteryLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelAdvanced As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents lnkPanel_UpgradeInformation As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents labPanel_NoAvailableInFreeEdition As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents sepPanel_Advanced As VellaZa.Suite.Metro.Forms.Controls.MetroSeparator
    Friend WithEvents ToolTip As VellaZa.Suite.Controls.ToolTipEx
    Friend WithEvents tmrRegisteredPluginVersionCheck As System.Windows.Forms.Timer
    Friend WithEvents tmrMinimiseOnStartup As System.Windows.Forms.Timer
    Friend WithEvents tmrFirstTimeLaunch As System.Windows.Forms.Timer
    Friend WithEvents ctxMenu_Separator3 As ToolStripSeparator
    Friend WithEvents ctxMenu_Debug As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Gamepad1 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Gamepad2 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Gamepad3 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Gamepad4 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Separator1 As ToolStripSeparator
    Friend WithEvents ctxMenu_Debug_Connect_GamepadHeadset1 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_GamepadHeadset2 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_GamepadHeadset3 As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_GamepadHeadset4 As ToolStripMenuItem
    Friend WithEvents picMenuIndicator As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents tmrHighlightMenu As System.Windows.Forms.Timer
    Friend WithEvents ctxMenu_Help_Changelog As ToolStripMenuItem
    Friend WithEvents ctxMenu_Help_Website As ToolStripMenuItem
    Friend WithEvents ctxMenu_Help_Separator1 As ToolStripSeparator
    Friend WithEvents ctxMenu_Help_About As ToolStripMenuItem
    Friend WithEvents ctxSystray As ContextMenuStrip
    Friend WithEvents ctxSystray_ToggleWindow As ToolStripMenuItem
    Friend WithEvents ctxSystray_Separator1 As ToolStripSeparator
    Friend WithEvents ctxSystray_Enabled As ToolStripMenuItem
    Friend WithEvents ctxSystray_Separator2 As ToolStripSeparator
    Friend WithEvents ctxSystray_Exit As ToolStripMenuItem
    Friend WithEvents ctxMenu_Debug_Connect_Separator2 As ToolStripSeparator
    Friend WithEvents ctxMenu_Debug_Connect_DisconnectAll As ToolStripMenuItem
    Friend WithEvents ctxMenu_ViewLog As ToolStripMenuItem
    Friend WithEvents ctxMenu_BackupRestore As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ctxMenu_InputTester As ToolStripMenuItem
    Friend WithEvents ctxMenu_DeviceCapabilities As ToolStripMenuItem
    Friend WithEvents cmdNotificationTest As VellaZa.Suite.Metro.Forms.Controls.MetroButton
End Class
End Namespace
