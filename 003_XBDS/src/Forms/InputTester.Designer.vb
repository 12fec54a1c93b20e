Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputTester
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
        Me.tmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.labGamepad_ThumbLX = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.cboGamepad = New VellaZa.Suite.Controls.ComboBoxEx()
        Me.picGamepad = New VellaZa.Suite.Metro.Forms.Controls.MetroPanel()
        Me.labGamepad_BatteryLevel = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labGamepad_BatteryType = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labButtonGuide = New System.Windows.Forms.Label()
        Me.labFreeEditionNotice = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.lnkComparisonChart = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkGamepad_NotConnected = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.prgButtonRightTrigger = New VellaZa.Suite.Controls.ProgressBar()
        Me.prgButtonLeftTrigger = New VellaZa.Suite.Controls.ProgressBar()
        Me.shapeButtonRightShoulder = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonLeftShoulder = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.graButtonDPadDown = New VellaZa.Suite.Controls.GradientPanel()
        Me.graButtonDPadUp = New VellaZa.Suite.Controls.GradientPanel()
        Me.graButtonDPadRight = New VellaZa.Suite.Controls.GradientPanel()
        Me.graButtonDPadLeft = New VellaZa.Suite.Controls.GradientPanel()
        Me.shapeButtonStart = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonBack = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonB = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonA = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonY = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeButtonX = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeLeftStick = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.shapeRightStick = New VellaZa.Suite.Metro.Forms.Controls.MetroShape()
        Me.MetroHeader2 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.MetroHeader1 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labGamepad_ThumbLY = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labGamepad_Buttons = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader3 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labGamepad_ThumbRY = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader4 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labGamepad_ThumbRX = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader5 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.MetroHeader6 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.MetroHeader7 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.labGamepad_TriggerRight = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labGamepad_TriggerLeft = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.ToolTip = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.tmrBatteryStats = New System.Windows.Forms.Timer(Me.components)
        Me.picGamepad.SuspendLayout()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 500)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(682, 492)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 470)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 470)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(677, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'tmrUpdate
        '
        Me.tmrUpdate.Interval = 25
        '
        'labGamepad_ThumbLX
        '
        Me.labGamepad_ThumbLX.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_ThumbLX.Location = New System.Drawing.Point(160, 466)
        Me.labGamepad_ThumbLX.Name = "labGamepad_ThumbLX"
        Me.labGamepad_ThumbLX.Size = New System.Drawing.Size(52, 15)
        Me.labGamepad_ThumbLX.TabIndex = 15
        Me.labGamepad_ThumbLX.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_ThumbLX, "Range: -32768 to 32768")
        '
        'cboGamepad
        '
        Me.cboGamepad.BackColor = System.Drawing.Color.White
        Me.cboGamepad.ComboBoxStyle = VellaZa.Suite.Controls.ComboBoxEx.ComboBoxStyles.Standard
        Me.cboGamepad.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboGamepad.DropDownBackEndColor = System.Drawing.SystemColors.Window
        Me.cboGamepad.DropDownBackStartColor = System.Drawing.SystemColors.Window
        Me.cboGamepad.DropDownHeight = 200
        Me.cboGamepad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGamepad.FormattingEnabled = True
        Me.cboGamepad.HighlightOverrideColor = System.Drawing.Color.Empty
        Me.cboGamepad.IntegralHeight = False
        Me.cboGamepad.Location = New System.Drawing.Point(540, 47)
        Me.cboGamepad.Name = "cboGamepad"
        Me.cboGamepad.Size = New System.Drawing.Size(144, 24)
        Me.cboGamepad.TabIndex = 0
        Me.ToolTip.SetToolTip(Me.cboGamepad, "The gamepad to monitor the inputs of")
        '
        'picGamepad
        '
        Me.picGamepad.BackColor = System.Drawing.Color.Transparent
        Me.picGamepad.BackgroundImage = My.Resources.Resources.gamepad_xbox_one
        Me.picGamepad.BackgroundImageLayout = System.Drawing.ContentAlignment.TopCenter
        Me.picGamepad.Controls.Add(Me.labGamepad_BatteryLevel)
        Me.picGamepad.Controls.Add(Me.labGamepad_BatteryType)
        Me.picGamepad.Controls.Add(Me.labButtonGuide)
        Me.picGamepad.Controls.Add(Me.labFreeEditionNotice)
        Me.picGamepad.Controls.Add(Me.lnkComparisonChart)
        Me.picGamepad.Controls.Add(Me.lnkGamepad_NotConnected)
        Me.picGamepad.Controls.Add(Me.prgButtonRightTrigger)
        Me.picGamepad.Controls.Add(Me.prgButtonLeftTrigger)
        Me.picGamepad.Controls.Add(Me.shapeButtonRightShoulder)
        Me.picGamepad.Controls.Add(Me.shapeButtonLeftShoulder)
        Me.picGamepad.Controls.Add(Me.graButtonDPadDown)
        Me.picGamepad.Controls.Add(Me.graButtonDPadUp)
        Me.picGamepad.Controls.Add(Me.graButtonDPadRight)
        Me.picGamepad.Controls.Add(Me.graButtonDPadLeft)
        Me.picGamepad.Controls.Add(Me.shapeButtonStart)
        Me.picGamepad.Controls.Add(Me.shapeButtonBack)
        Me.picGamepad.Controls.Add(Me.shapeButtonB)
        Me.picGamepad.Controls.Add(Me.shapeButtonA)
        Me.picGamepad.Controls.Add(Me.shapeButtonY)
        Me.picGamepad.Controls.Add(Me.shapeButtonX)
        Me.picGamepad.Controls.Add(Me.shapeLeftStick)
        Me.picGamepad.Controls.Add(Me.shapeRightStick)
        Me.picGamepad.Location = New System.Drawing.Point(12, 70)
        Me.picGamepad.Name = "picGamepad"
        Me.picGamepad.Size = New System.Drawing.Size(677, 373)
        Me.picGamepad.TabIndex = 1
        '
        'labGamepad_BatteryLevel
        '
        Me.labGamepad_BatteryLevel.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_BatteryLevel.ForeColor = System.Drawing.Color.DarkGray
        Me.labGamepad_BatteryLevel.IgnoreTextFlags = True
        Me.labGamepad_BatteryLevel.Location = New System.Drawing.Point(240, 268)
        Me.labGamepad_BatteryLevel.Name = "labGamepad_BatteryLevel"
        Me.labGamepad_BatteryLevel.Size = New System.Drawing.Size(198, 14)
        Me.labGamepad_BatteryLevel.TabIndex = 39
        Me.labGamepad_BatteryLevel.Text = "- no device -"
        Me.labGamepad_BatteryLevel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip.SetToolTip(Me.labGamepad_BatteryLevel, "Possible Battery Levels: Empty, Low, Medium, Full")
        Me.labGamepad_BatteryLevel.Visible = False
        '
        'labGamepad_BatteryType
        '
        Me.labGamepad_BatteryType.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_BatteryType.ForeColor = System.Drawing.Color.DarkGray
        Me.labGamepad_BatteryType.IgnoreTextFlags = True
        Me.labGamepad_BatteryType.Location = New System.Drawing.Point(240, 253)
        Me.labGamepad_BatteryType.Name = "labGamepad_BatteryType"
        Me.labGamepad_BatteryType.Size = New System.Drawing.Size(198, 14)
        Me.labGamepad_BatteryType.TabIndex = 38
        Me.labGamepad_BatteryType.Text = "- no device -"
        Me.labGamepad_BatteryType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip.SetToolTip(Me.labGamepad_BatteryType, "Possible Battery Types: Disconnected, Wired, Alkaline, NiMH, Unknown")
        Me.labGamepad_BatteryType.Visible = False
        '
        'labButtonGuide
        '
        Me.labButtonGuide.Location = New System.Drawing.Point(318, 28)
        Me.labButtonGuide.Name = "labButtonGuide"
        Me.labButtonGuide.Size = New System.Drawing.Size(39, 35)
        Me.labButtonGuide.TabIndex = 37
        Me.ToolTip.SetToolTip(Me.labButtonGuide, "The Guide button isn't detectable by applications")
        '
        'labFreeEditionNotice
        '
        Me.labFreeEditionNotice.BackColor = System.Drawing.Color.Transparent
        Me.labFreeEditionNotice.ForeColor = System.Drawing.Color.Gray
        Me.labFreeEditionNotice.Location = New System.Drawing.Point(256, 290)
        Me.labFreeEditionNotice.Name = "labFreeEditionNotice"
        Me.labFreeEditionNotice.Size = New System.Drawing.Size(193, 14)
        Me.labFreeEditionNotice.TabIndex = 35
        Me.labFreeEditionNotice.Text = "not available in the free edition"
        '
        'lnkComparisonChart
        '
        Me.lnkComparisonChart.BackColor = System.Drawing.Color.Transparent
        Me.lnkComparisonChart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkComparisonChart.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkComparisonChart.Location = New System.Drawing.Point(257, 305)
        Me.lnkComparisonChart.Name = "lnkComparisonChart"
        Me.lnkComparisonChart.Size = New System.Drawing.Size(200, 17)
        Me.lnkComparisonChart.TabIndex = 36
        Me.lnkComparisonChart.Text = "click here for more information"
        Me.lnkComparisonChart.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip.SetToolTip(Me.lnkComparisonChart, "Show the Editions comparisons window...")
        '
        'lnkGamepad_NotConnected
        '
        Me.lnkGamepad_NotConnected.BackColor = System.Drawing.Color.Transparent
        Me.lnkGamepad_NotConnected.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkGamepad_NotConnected.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkGamepad_NotConnected.Location = New System.Drawing.Point(554, 3)
        Me.lnkGamepad_NotConnected.Name = "lnkGamepad_NotConnected"
        Me.lnkGamepad_NotConnected.Size = New System.Drawing.Size(122, 15)
        Me.lnkGamepad_NotConnected.TabIndex = 34
        Me.lnkGamepad_NotConnected.Text = "no device connected"
        Me.lnkGamepad_NotConnected.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lnkGamepad_NotConnected.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Orange
        Me.ToolTip.SetToolTip(Me.lnkGamepad_NotConnected, "No gamepad on this port; click to refresh the list")
        Me.lnkGamepad_NotConnected.Visible = False
        '
        'prgButtonRightTrigger
        '
        Me.prgButtonRightTrigger.EndColor = System.Drawing.Color.LightSkyBlue
        Me.prgButtonRightTrigger.ForeColor = System.Drawing.Color.Blue
        Me.prgButtonRightTrigger.Location = New System.Drawing.Point(557, 40)
        Me.prgButtonRightTrigger.Maximum = 255
        Me.prgButtonRightTrigger.Name = "prgButtonRightTrigger"
        Me.prgButtonRightTrigger.Orientation = VellaZa.Suite.Controls.ProgressBar.Orientations.Vertical
        Me.prgButtonRightTrigger.Size = New System.Drawing.Size(23, 92)
        Me.prgButtonRightTrigger.StartColor = System.Drawing.Color.RoyalBlue
        Me.prgButtonRightTrigger.TabIndex = 33
        Me.prgButtonRightTrigger.Value = 0
        '
        'prgButtonLeftTrigger
        '
        Me.prgButtonLeftTrigger.EndColor = System.Drawing.Color.LightSkyBlue
        Me.prgButtonLeftTrigger.ForeColor = System.Drawing.Color.Blue
        Me.prgButtonLeftTrigger.Location = New System.Drawing.Point(96, 39)
        Me.prgButtonLeftTrigger.Maximum = 255
        Me.prgButtonLeftTrigger.Name = "prgButtonLeftTrigger"
        Me.prgButtonLeftTrigger.Orientation = VellaZa.Suite.Controls.ProgressBar.Orientations.Vertical
        Me.prgButtonLeftTrigger.Size = New System.Drawing.Size(23, 92)
        Me.prgButtonLeftTrigger.StartColor = System.Drawing.Color.RoyalBlue
        Me.prgButtonLeftTrigger.TabIndex = 32
        Me.prgButtonLeftTrigger.Value = 0
        '
        'shapeButtonRightShoulder
        '
        Me.shapeButtonRightShoulder.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonRightShoulder.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonRightShoulder.Location = New System.Drawing.Point(417, 2)
        Me.shapeButtonRightShoulder.Name = "shapeButtonRightShoulder"
        Me.shapeButtonRightShoulder.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonRightShoulder.ShowOutline = False
        Me.shapeButtonRightShoulder.Size = New System.Drawing.Size(30, 14)
        Me.shapeButtonRightShoulder.TabIndex = 31
        Me.ToolTip.SetToolTip(Me.shapeButtonRightShoulder, "Button 6 | Button Flag 512 | Z Axis")
        '
        'shapeButtonLeftShoulder
        '
        Me.shapeButtonLeftShoulder.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonLeftShoulder.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonLeftShoulder.Location = New System.Drawing.Point(230, 2)
        Me.shapeButtonLeftShoulder.Name = "shapeButtonLeftShoulder"
        Me.shapeButtonLeftShoulder.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonLeftShoulder.ShowOutline = False
        Me.shapeButtonLeftShoulder.Size = New System.Drawing.Size(26, 12)
        Me.shapeButtonLeftShoulder.TabIndex = 30
        Me.ToolTip.SetToolTip(Me.shapeButtonLeftShoulder, "Button 5 | Button Flag 256 | Z Axis")
        '
        'graButtonDPadDown
        '
        Me.graButtonDPadDown.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graButtonDPadDown.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graButtonDPadDown.EndColor = System.Drawing.Color.Transparent
        Me.graButtonDPadDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graButtonDPadDown.Location = New System.Drawing.Point(262, 183)
        Me.graButtonDPadDown.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graButtonDPadDown.Name = "graButtonDPadDown"
        Me.graButtonDPadDown.Size = New System.Drawing.Size(24, 26)
        Me.graButtonDPadDown.StartColor = System.Drawing.Color.Transparent
        Me.graButtonDPadDown.TabIndex = 29
        Me.graButtonDPadDown.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graButtonDPadDown.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ToolTip.SetToolTip(Me.graButtonDPadDown, "PoV Hat Down | Button Flag 2")
        '
        'graButtonDPadUp
        '
        Me.graButtonDPadUp.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graButtonDPadUp.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graButtonDPadUp.EndColor = System.Drawing.Color.Transparent
        Me.graButtonDPadUp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graButtonDPadUp.Location = New System.Drawing.Point(262, 137)
        Me.graButtonDPadUp.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graButtonDPadUp.Name = "graButtonDPadUp"
        Me.graButtonDPadUp.Size = New System.Drawing.Size(24, 27)
        Me.graButtonDPadUp.StartColor = System.Drawing.Color.Transparent
        Me.graButtonDPadUp.TabIndex = 28
        Me.graButtonDPadUp.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graButtonDPadUp.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ToolTip.SetToolTip(Me.graButtonDPadUp, "PoV Hat Up | Button Flag 1")
        '
        'graButtonDPadRight
        '
        Me.graButtonDPadRight.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graButtonDPadRight.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graButtonDPadRight.EndColor = System.Drawing.Color.Transparent
        Me.graButtonDPadRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graButtonDPadRight.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.graButtonDPadRight.Location = New System.Drawing.Point(275, 160)
        Me.graButtonDPadRight.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graButtonDPadRight.Name = "graButtonDPadRight"
        Me.graButtonDPadRight.Size = New System.Drawing.Size(35, 25)
        Me.graButtonDPadRight.StartColor = System.Drawing.Color.Transparent
        Me.graButtonDPadRight.TabIndex = 27
        Me.graButtonDPadRight.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graButtonDPadRight.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ToolTip.SetToolTip(Me.graButtonDPadRight, "PoV Hat Right | Button Flag 8")
        '
        'graButtonDPadLeft
        '
        Me.graButtonDPadLeft.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graButtonDPadLeft.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graButtonDPadLeft.EndColor = System.Drawing.Color.Transparent
        Me.graButtonDPadLeft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graButtonDPadLeft.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.graButtonDPadLeft.Location = New System.Drawing.Point(238, 161)
        Me.graButtonDPadLeft.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graButtonDPadLeft.Name = "graButtonDPadLeft"
        Me.graButtonDPadLeft.Size = New System.Drawing.Size(35, 25)
        Me.graButtonDPadLeft.StartColor = System.Drawing.Color.Transparent
        Me.graButtonDPadLeft.TabIndex = 26
        Me.graButtonDPadLeft.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graButtonDPadLeft.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ToolTip.SetToolTip(Me.graButtonDPadLeft, "PoV Hat Left | Button Flag 4")
        '
        'shapeButtonStart
        '
        Me.shapeButtonStart.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonStart.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonStart.Location = New System.Drawing.Point(362, 82)
        Me.shapeButtonStart.Name = "shapeButtonStart"
        Me.shapeButtonStart.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonStart.ShowOutline = False
        Me.shapeButtonStart.Size = New System.Drawing.Size(23, 23)
        Me.shapeButtonStart.TabIndex = 25
        Me.ToolTip.SetToolTip(Me.shapeButtonStart, "Button 8 | Button Flag 16")
        '
        'shapeButtonBack
        '
        Me.shapeButtonBack.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonBack.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonBack.Location = New System.Drawing.Point(291, 82)
        Me.shapeButtonBack.Name = "shapeButtonBack"
        Me.shapeButtonBack.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonBack.ShowOutline = False
        Me.shapeButtonBack.Size = New System.Drawing.Size(23, 23)
        Me.shapeButtonBack.TabIndex = 24
        Me.ToolTip.SetToolTip(Me.shapeButtonBack, "Button 7 | Button Flag 32")
        '
        'shapeButtonB
        '
        Me.shapeButtonB.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonB.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonB.Location = New System.Drawing.Point(479, 79)
        Me.shapeButtonB.Name = "shapeButtonB"
        Me.shapeButtonB.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonB.ShowOutline = False
        Me.shapeButtonB.Size = New System.Drawing.Size(34, 34)
        Me.shapeButtonB.TabIndex = 23
        Me.ToolTip.SetToolTip(Me.shapeButtonB, "Button 2 | Button Flag 8192")
        '
        'shapeButtonA
        '
        Me.shapeButtonA.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonA.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonA.Location = New System.Drawing.Point(446, 110)
        Me.shapeButtonA.Name = "shapeButtonA"
        Me.shapeButtonA.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonA.ShowOutline = False
        Me.shapeButtonA.Size = New System.Drawing.Size(35, 34)
        Me.shapeButtonA.TabIndex = 22
        Me.ToolTip.SetToolTip(Me.shapeButtonA, "Button 1 | Button Flag 4096")
        '
        'shapeButtonY
        '
        Me.shapeButtonY.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonY.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonY.Location = New System.Drawing.Point(446, 45)
        Me.shapeButtonY.Name = "shapeButtonY"
        Me.shapeButtonY.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonY.ShowOutline = False
        Me.shapeButtonY.Size = New System.Drawing.Size(34, 34)
        Me.shapeButtonY.TabIndex = 21
        Me.ToolTip.SetToolTip(Me.shapeButtonY, "Button 4 | Button Flag 32768")
        '
        'shapeButtonX
        '
        Me.shapeButtonX.BackColor = System.Drawing.Color.Transparent
        Me.shapeButtonX.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeButtonX.Location = New System.Drawing.Point(413, 77)
        Me.shapeButtonX.Name = "shapeButtonX"
        Me.shapeButtonX.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeButtonX.ShowOutline = False
        Me.shapeButtonX.Size = New System.Drawing.Size(34, 35)
        Me.shapeButtonX.TabIndex = 20
        Me.ToolTip.SetToolTip(Me.shapeButtonX, "Button 3 | Button Flag 16384")
        '
        'shapeLeftStick
        '
        Me.shapeLeftStick.BackColor = System.Drawing.Color.Transparent
        Me.shapeLeftStick.ForeColor = System.Drawing.Color.Chocolate
        Me.shapeLeftStick.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeLeftStick.Location = New System.Drawing.Point(184, 66)
        Me.shapeLeftStick.Name = "shapeLeftStick"
        Me.shapeLeftStick.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeLeftStick.ShowIndicator = True
        Me.shapeLeftStick.ShowOutline = False
        Me.shapeLeftStick.Size = New System.Drawing.Size(58, 55)
        Me.shapeLeftStick.TabIndex = 19
        Me.ToolTip.SetToolTip(Me.shapeLeftStick, "Button 9 | Button Flag 64")
        '
        'shapeRightStick
        '
        Me.shapeRightStick.BackColor = System.Drawing.Color.Transparent
        Me.shapeRightStick.ForeTheme = VellaZa.Suite.Metro.Themes.AccentedColors.Blue
        Me.shapeRightStick.Location = New System.Drawing.Point(373, 139)
        Me.shapeRightStick.Name = "shapeRightStick"
        Me.shapeRightStick.Shape = VellaZa.Suite.Metro.Forms.Controls.MetroShape.Shapes.Ellipse
        Me.shapeRightStick.ShowIndicator = True
        Me.shapeRightStick.ShowOutline = False
        Me.shapeRightStick.Size = New System.Drawing.Size(58, 56)
        Me.shapeRightStick.TabIndex = 18
        Me.ToolTip.SetToolTip(Me.shapeRightStick, "Button 10 | Button Flag 128")
        '
        'MetroHeader2
        '
        Me.MetroHeader2.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader2.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader2.Location = New System.Drawing.Point(4, 461)
        Me.MetroHeader2.Name = "MetroHeader2"
        Me.MetroHeader2.Size = New System.Drawing.Size(149, 22)
        Me.MetroHeader2.TabIndex = 22
        Me.MetroHeader2.Text = "Left Thumbstick, X"
        Me.MetroHeader2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader2, "Range: -32768 to 32768")
        '
        'MetroHeader1
        '
        Me.MetroHeader1.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader1.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader1.Location = New System.Drawing.Point(4, 478)
        Me.MetroHeader1.Name = "MetroHeader1"
        Me.MetroHeader1.Size = New System.Drawing.Size(149, 22)
        Me.MetroHeader1.TabIndex = 23
        Me.MetroHeader1.Text = "Y"
        Me.MetroHeader1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader1, "Range: -32768 to 32768")
        '
        'labGamepad_ThumbLY
        '
        Me.labGamepad_ThumbLY.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_ThumbLY.Location = New System.Drawing.Point(160, 483)
        Me.labGamepad_ThumbLY.Name = "labGamepad_ThumbLY"
        Me.labGamepad_ThumbLY.Size = New System.Drawing.Size(56, 15)
        Me.labGamepad_ThumbLY.TabIndex = 24
        Me.labGamepad_ThumbLY.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_ThumbLY, "Range: -32768 to 32768")
        '
        'labGamepad_Buttons
        '
        Me.labGamepad_Buttons.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_Buttons.Location = New System.Drawing.Point(646, 466)
        Me.labGamepad_Buttons.Name = "labGamepad_Buttons"
        Me.labGamepad_Buttons.Size = New System.Drawing.Size(39, 15)
        Me.labGamepad_Buttons.TabIndex = 25
        Me.labGamepad_Buttons.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_Buttons, "The bit mask for the current button combination")
        '
        'MetroHeader3
        '
        Me.MetroHeader3.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader3.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader3.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader3.Location = New System.Drawing.Point(564, 461)
        Me.MetroHeader3.Name = "MetroHeader3"
        Me.MetroHeader3.Size = New System.Drawing.Size(70, 22)
        Me.MetroHeader3.TabIndex = 26
        Me.MetroHeader3.Text = "Buttons"
        Me.MetroHeader3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader3, "The bit mask for the current button combination")
        '
        'labGamepad_ThumbRY
        '
        Me.labGamepad_ThumbRY.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_ThumbRY.Location = New System.Drawing.Point(365, 483)
        Me.labGamepad_ThumbRY.Name = "labGamepad_ThumbRY"
        Me.labGamepad_ThumbRY.Size = New System.Drawing.Size(54, 15)
        Me.labGamepad_ThumbRY.TabIndex = 30
        Me.labGamepad_ThumbRY.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_ThumbRY, "Range: -32768 to 32768")
        '
        'MetroHeader4
        '
        Me.MetroHeader4.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader4.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader4.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader4.Location = New System.Drawing.Point(209, 478)
        Me.MetroHeader4.Name = "MetroHeader4"
        Me.MetroHeader4.Size = New System.Drawing.Size(149, 22)
        Me.MetroHeader4.TabIndex = 29
        Me.MetroHeader4.Text = "Y"
        Me.MetroHeader4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader4, "Range: -32768 to 32768")
        '
        'labGamepad_ThumbRX
        '
        Me.labGamepad_ThumbRX.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_ThumbRX.Location = New System.Drawing.Point(365, 466)
        Me.labGamepad_ThumbRX.Name = "labGamepad_ThumbRX"
        Me.labGamepad_ThumbRX.Size = New System.Drawing.Size(56, 15)
        Me.labGamepad_ThumbRX.TabIndex = 27
        Me.labGamepad_ThumbRX.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_ThumbRX, "Range: -32768 to 32768")
        '
        'MetroHeader5
        '
        Me.MetroHeader5.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader5.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader5.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader5.Location = New System.Drawing.Point(204, 461)
        Me.MetroHeader5.Name = "MetroHeader5"
        Me.MetroHeader5.Size = New System.Drawing.Size(154, 23)
        Me.MetroHeader5.TabIndex = 28
        Me.MetroHeader5.Text = "Right Thumbstick, X"
        Me.MetroHeader5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader5, "Range: -32768 to 32768")
        '
        'MetroHeader6
        '
        Me.MetroHeader6.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader6.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader6.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader6.Location = New System.Drawing.Point(411, 461)
        Me.MetroHeader6.Name = "MetroHeader6"
        Me.MetroHeader6.Size = New System.Drawing.Size(99, 23)
        Me.MetroHeader6.TabIndex = 32
        Me.MetroHeader6.Text = "Trigger, Left"
        Me.MetroHeader6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader6, "Range: 0 to 255")
        '
        'MetroHeader7
        '
        Me.MetroHeader7.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader7.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader7.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Large
        Me.MetroHeader7.Location = New System.Drawing.Point(435, 478)
        Me.MetroHeader7.Name = "MetroHeader7"
        Me.MetroHeader7.Size = New System.Drawing.Size(75, 22)
        Me.MetroHeader7.TabIndex = 33
        Me.MetroHeader7.Text = "Right"
        Me.MetroHeader7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip.SetToolTip(Me.MetroHeader7, "Range: 0 to 255")
        '
        'labGamepad_TriggerRight
        '
        Me.labGamepad_TriggerRight.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_TriggerRight.Location = New System.Drawing.Point(517, 483)
        Me.labGamepad_TriggerRight.Name = "labGamepad_TriggerRight"
        Me.labGamepad_TriggerRight.Size = New System.Drawing.Size(61, 15)
        Me.labGamepad_TriggerRight.TabIndex = 34
        Me.labGamepad_TriggerRight.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_TriggerRight, "Range: 0 to 255")
        '
        'labGamepad_TriggerLeft
        '
        Me.labGamepad_TriggerLeft.BackColor = System.Drawing.Color.Transparent
        Me.labGamepad_TriggerLeft.Location = New System.Drawing.Point(517, 466)
        Me.labGamepad_TriggerLeft.Name = "labGamepad_TriggerLeft"
        Me.labGamepad_TriggerLeft.Size = New System.Drawing.Size(57, 15)
        Me.labGamepad_TriggerLeft.TabIndex = 31
        Me.labGamepad_TriggerLeft.Text = "-"
        Me.ToolTip.SetToolTip(Me.labGamepad_TriggerLeft, "Range: 0 to 255")
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 32766
        Me.ToolTip.FieldSeparator = New Char() {Global.Microsoft.VisualBasic.ChrW(124)}
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.OwnerDraw = True
        Me.ToolTip.ReshowDelay = 100
        Me.ToolTip.SubtitleColor = System.Drawing.SystemColors.HotTrack
        '
        'tmrBatteryStats
        '
        Me.tmrBatteryStats.Interval = 200
        '
        'InputTester
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 511)
        Me.Controls.Add(Me.cboGamepad)
        Me.Controls.Add(Me.MetroHeader6)
        Me.Controls.Add(Me.MetroHeader7)
        Me.Controls.Add(Me.labGamepad_TriggerRight)
        Me.Controls.Add(Me.labGamepad_TriggerLeft)
        Me.Controls.Add(Me.MetroHeader5)
        Me.Controls.Add(Me.MetroHeader4)
        Me.Controls.Add(Me.labGamepad_ThumbRY)
        Me.Controls.Add(Me.labGamepad_ThumbRX)
        Me.Controls.Add(Me.labGamepad_Buttons)
        Me.Controls.Add(Me.labGamepad_ThumbLY)
        Me.Controls.Add(Me.MetroHeader1)
        Me.Controls.Add(Me.MetroHeader3)
        Me.Controls.Add(Me.labGamepad_ThumbLX)
        Me.Controls.Add(Me.MetroHeader2)
        Me.Controls.Add(Me.picGamepad)
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.Popup
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "InputTester"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Input Tester"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.picGamepad, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader2, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_ThumbLX, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader3, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader1, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_ThumbLY, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_Buttons, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_ThumbRX, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_ThumbRY, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader4, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader5, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_TriggerLeft, 0)
        Me.Controls.SetChildIndex(Me.labGamepad_TriggerRight, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader7, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader6, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.Controls.SetChildIndex(Me.cboGamepad, 0)
        Me.picGamepad.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents tmrUpdate As Timer
    Friend WithEvents labGamepad_ThumbLX As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents cboGamepad As VellaZa.Suite.Controls.ComboBoxEx
    Friend WithEvents picGamepad As VellaZa.Suite.Metro.Forms.Controls.MetroPanel
    Friend WithEvents shapeRightStick As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeLeftStick As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonX As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonY As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonB As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonA As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonStart As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonBack As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents graButtonDPadLeft As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents graButtonDPadRight As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents graButtonDPadDown As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents graButtonDPadUp As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents shapeButtonLeftShoulder As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents shapeButtonRightShoulder As VellaZa.Suite.Metro.Forms.Controls.MetroShape
    Friend WithEvents prgButtonLeftTrigger As VellaZa.Suite.Controls.ProgressBar
    Friend WithEvents prgButtonRightTrigger As VellaZa.Suite.Controls.ProgressBar
    Friend WithEvents MetroHeader2 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents MetroHeader1 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labGamepad_ThumbLY As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents labGamepad_Buttons As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader3 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labGamepad_ThumbRY As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader4 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labGamepad_ThumbRX As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader5 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents MetroHeader6 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents MetroHeader7 As VellaZa.Suite.Metro.Forms.Controls.MetroHeader
    Friend WithEvents labGamepad_TriggerRight As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents labGamepad_TriggerLeft As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents ToolTip As VellaZa.Suite.Controls.ToolTipEx
    Friend WithEvents lnkGamepad_NotConnected As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents labFreeEditionNotice As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents lnkComparisonChart As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    Friend WithEvents labButtonGuide As Label
    Friend WithEvents labGamepad_BatteryLevel As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents labGamepad_BatteryType As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents tmrBatteryStats As System.Windows.Forms.Timer
End Class
End Namespace
