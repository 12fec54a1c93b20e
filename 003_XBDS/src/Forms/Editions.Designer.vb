Imports System.ComponentModel
Imports VellaZa.Suite.Core
Imports VellaZa.Suite.Metro

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Editions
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Editions))
        Me.labEdition = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.lnkFurtherInformation = New System.Windows.Forms.LinkLabel()
        Me.gridFeatures = New VellaZa.Suite.Controls.ItemGrid()
        Me.MetroPictureBox16 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox7 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox15 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox14 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox13 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox12 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox11 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox10 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox9 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox8 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox6 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox5 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox4 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox3 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox2 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroPictureBox1 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.PictureBox1 = New VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox()
        Me.MetroLabel5 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel4 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel3 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel2 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader2 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroHeader3 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel6 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.ToolTip = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.labFurtherInformation = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel7 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel8 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel9 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel10 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.gridFeatures.SuspendLayout()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 517)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(512, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(515, 509)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(525, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 487)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 487)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(510, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'labEdition
        '
        Me.labEdition.BackColor = System.Drawing.Color.Transparent
        Me.labEdition.Location = New System.Drawing.Point(35, 61)
        Me.labEdition.Name = "labEdition"
        Me.labEdition.Size = New System.Drawing.Size(434, 62)
        Me.labEdition.TabIndex = 12
        Me.labEdition.Text = resources.GetString("labEdition.Text")
        '
        'lnkFurtherInformation
        '
        Me.lnkFurtherInformation.ActiveLinkColor = System.Drawing.Color.DodgerBlue
        Me.lnkFurtherInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkFurtherInformation.AutoSize = True
        Me.lnkFurtherInformation.BackColor = System.Drawing.Color.Transparent
        Me.lnkFurtherInformation.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkFurtherInformation.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkFurtherInformation.Location = New System.Drawing.Point(154, 489)
        Me.lnkFurtherInformation.Name = "lnkFurtherInformation"
        Me.lnkFurtherInformation.Size = New System.Drawing.Size(226, 20)
        Me.lnkFurtherInformation.TabIndex = 13
        Me.lnkFurtherInformation.TabStop = True
        Me.lnkFurtherInformation.Text = "Click here for further &information"
        Me.ToolTip.SetToolTip(Me.lnkFurtherInformation, "Go to the XBox Device Status website in the system's default web-browser...")
        '
        'gridFeatures
        '
        Me.gridFeatures.BackColor = System.Drawing.Color.Transparent
        Me.gridFeatures.ColumnCount = 3
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox16)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox7)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox15)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox14)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox13)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox12)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox11)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox10)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox9)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox8)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox6)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox5)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox4)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox3)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox2)
        Me.gridFeatures.Controls.Add(Me.MetroPictureBox1)
        Me.gridFeatures.Controls.Add(Me.PictureBox1)
        Me.gridFeatures.GridColor = System.Drawing.SystemColors.ScrollBar
        Me.gridFeatures.HighlightColor = System.Drawing.Color.Transparent
        Me.gridFeatures.HighlightColumn = Nothing
        Me.gridFeatures.HighlightRow = Nothing
        Me.gridFeatures.Location = New System.Drawing.Point(168, 193)
        Me.gridFeatures.Name = "gridFeatures"
        Me.gridFeatures.RowCount = 9
        Me.gridFeatures.Size = New System.Drawing.Size(307, 244)
        Me.gridFeatures.TabIndex = 14
        '
        'MetroPictureBox16
        '
        Me.MetroPictureBox16.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox16.Image = My.Resources.Resources.check
        Me.MetroPictureBox16.Location = New System.Drawing.Point(144, 168)
        Me.MetroPictureBox16.Name = "MetroPictureBox16"
        Me.MetroPictureBox16.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox16.TabIndex = 30
        Me.MetroPictureBox16.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox16, "Included in this column's Edition")
        '
        'MetroPictureBox7
        '
        Me.MetroPictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox7.Image = My.Resources.Resources.check
        Me.MetroPictureBox7.Location = New System.Drawing.Point(245, 114)
        Me.MetroPictureBox7.Name = "MetroPictureBox7"
        Me.MetroPictureBox7.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox7.TabIndex = 29
        Me.MetroPictureBox7.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox7, "Included in this column's Edition")
        '
        'MetroPictureBox15
        '
        Me.MetroPictureBox15.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox15.Image = My.Resources.Resources.check
        Me.MetroPictureBox15.Location = New System.Drawing.Point(245, 222)
        Me.MetroPictureBox15.Name = "MetroPictureBox15"
        Me.MetroPictureBox15.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox15.TabIndex = 28
        Me.MetroPictureBox15.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox15, "Included in this column's Edition")
        '
        'MetroPictureBox14
        '
        Me.MetroPictureBox14.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox14.Image = My.Resources.Resources.check
        Me.MetroPictureBox14.Location = New System.Drawing.Point(144, 141)
        Me.MetroPictureBox14.Name = "MetroPictureBox14"
        Me.MetroPictureBox14.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox14.TabIndex = 27
        Me.MetroPictureBox14.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox14, "Included in this column's Edition")
        '
        'MetroPictureBox13
        '
        Me.MetroPictureBox13.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox13.Image = My.Resources.Resources.check
        Me.MetroPictureBox13.Location = New System.Drawing.Point(144, 114)
        Me.MetroPictureBox13.Name = "MetroPictureBox13"
        Me.MetroPictureBox13.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox13.TabIndex = 26
        Me.MetroPictureBox13.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox13, "Included in this column's Edition")
        '
        'MetroPictureBox12
        '
        Me.MetroPictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox12.Image = My.Resources.Resources.check
        Me.MetroPictureBox12.Location = New System.Drawing.Point(245, 195)
        Me.MetroPictureBox12.Name = "MetroPictureBox12"
        Me.MetroPictureBox12.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox12.TabIndex = 25
        Me.MetroPictureBox12.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox12, "Included in this column's Edition")
        '
        'MetroPictureBox11
        '
        Me.MetroPictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox11.Image = My.Resources.Resources.check
        Me.MetroPictureBox11.Location = New System.Drawing.Point(144, 87)
        Me.MetroPictureBox11.Name = "MetroPictureBox11"
        Me.MetroPictureBox11.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox11.TabIndex = 24
        Me.MetroPictureBox11.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox11, "Included in this column's Edition")
        '
        'MetroPictureBox10
        '
        Me.MetroPictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox10.Image = My.Resources.Resources.check
        Me.MetroPictureBox10.Location = New System.Drawing.Point(245, 168)
        Me.MetroPictureBox10.Name = "MetroPictureBox10"
        Me.MetroPictureBox10.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox10.TabIndex = 23
        Me.MetroPictureBox10.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox10, "Included in this column's Edition")
        '
        'MetroPictureBox9
        '
        Me.MetroPictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox9.Image = My.Resources.Resources.check
        Me.MetroPictureBox9.Location = New System.Drawing.Point(144, 60)
        Me.MetroPictureBox9.Name = "MetroPictureBox9"
        Me.MetroPictureBox9.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox9.TabIndex = 22
        Me.MetroPictureBox9.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox9, "Included in this column's Edition")
        '
        'MetroPictureBox8
        '
        Me.MetroPictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox8.Image = My.Resources.Resources.check
        Me.MetroPictureBox8.Location = New System.Drawing.Point(245, 141)
        Me.MetroPictureBox8.Name = "MetroPictureBox8"
        Me.MetroPictureBox8.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox8.TabIndex = 21
        Me.MetroPictureBox8.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox8, "Included in this column's Edition")
        '
        'MetroPictureBox6
        '
        Me.MetroPictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox6.Image = My.Resources.Resources.check
        Me.MetroPictureBox6.Location = New System.Drawing.Point(144, 33)
        Me.MetroPictureBox6.Name = "MetroPictureBox6"
        Me.MetroPictureBox6.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox6.TabIndex = 19
        Me.MetroPictureBox6.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox6, "Included in this column's Edition")
        '
        'MetroPictureBox5
        '
        Me.MetroPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox5.Image = My.Resources.Resources.check
        Me.MetroPictureBox5.Location = New System.Drawing.Point(245, 87)
        Me.MetroPictureBox5.Name = "MetroPictureBox5"
        Me.MetroPictureBox5.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox5.TabIndex = 20
        Me.MetroPictureBox5.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox5, "Included in this column's Edition")
        '
        'MetroPictureBox4
        '
        Me.MetroPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox4.Image = My.Resources.Resources.check
        Me.MetroPictureBox4.Location = New System.Drawing.Point(245, 60)
        Me.MetroPictureBox4.Name = "MetroPictureBox4"
        Me.MetroPictureBox4.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox4.TabIndex = 19
        Me.MetroPictureBox4.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox4, "Included in this column's Edition")
        '
        'MetroPictureBox3
        '
        Me.MetroPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox3.Image = My.Resources.Resources.check
        Me.MetroPictureBox3.Location = New System.Drawing.Point(245, 33)
        Me.MetroPictureBox3.Name = "MetroPictureBox3"
        Me.MetroPictureBox3.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox3.TabIndex = 7
        Me.MetroPictureBox3.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox3, "Included in this column's Edition")
        '
        'MetroPictureBox2
        '
        Me.MetroPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox2.Image = My.Resources.Resources.check
        Me.MetroPictureBox2.Location = New System.Drawing.Point(245, 6)
        Me.MetroPictureBox2.Name = "MetroPictureBox2"
        Me.MetroPictureBox2.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox2.TabIndex = 6
        Me.MetroPictureBox2.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox2, "Included in this column's Edition")
        '
        'MetroPictureBox1
        '
        Me.MetroPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.MetroPictureBox1.Image = My.Resources.Resources.check
        Me.MetroPictureBox1.Location = New System.Drawing.Point(144, 6)
        Me.MetroPictureBox1.Name = "MetroPictureBox1"
        Me.MetroPictureBox1.Size = New System.Drawing.Size(17, 17)
        Me.MetroPictureBox1.TabIndex = 5
        Me.MetroPictureBox1.TabStop = False
        Me.ToolTip.SetToolTip(Me.MetroPictureBox1, "Included in this column's Edition")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.check
        Me.PictureBox1.Location = New System.Drawing.Point(44, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        Me.ToolTip.SetToolTip(Me.PictureBox1, "Included in this column's Edition")
        '
        'MetroLabel5
        '
        Me.MetroLabel5.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel5.IgnoreTextFlags = True
        Me.MetroLabel5.Location = New System.Drawing.Point(28, 383)
        Me.MetroLabel5.Name = "MetroLabel5"
        Me.MetroLabel5.Size = New System.Drawing.Size(134, 25)
        Me.MetroLabel5.TabIndex = 3
        Me.MetroLabel5.Text = "Home && Business Use"
        Me.MetroLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel5.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel4
        '
        Me.MetroLabel4.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel4.IgnoreTextFlags = True
        Me.MetroLabel4.Location = New System.Drawing.Point(21, 409)
        Me.MetroLabel4.Name = "MetroLabel4"
        Me.MetroLabel4.Size = New System.Drawing.Size(141, 25)
        Me.MetroLabel4.TabIndex = 2
        Me.MetroLabel4.Text = "Priority Email Support"
        Me.MetroLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel4.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel3
        '
        Me.MetroLabel3.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel3.IgnoreTextFlags = True
        Me.MetroLabel3.Location = New System.Drawing.Point(46, 219)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel3.TabIndex = 1
        Me.MetroLabel3.Text = "Multiple Devices"
        Me.MetroLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel3.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel2
        '
        Me.MetroLabel2.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel2.IgnoreTextFlags = True
        Me.MetroLabel2.Location = New System.Drawing.Point(46, 195)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel2.TabIndex = 0
        Me.MetroLabel2.Text = "Standard Features"
        Me.MetroLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel2.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroHeader1
        '
        Me.MetroHeader1.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroHeader1.IgnoreTextFlags = True
        Me.MetroHeader1.Location = New System.Drawing.Point(170, 171)
        Me.MetroHeader1.Name = "MetroHeader1"
        Me.MetroHeader1.Size = New System.Drawing.Size(99, 20)
        Me.MetroHeader1.TabIndex = 15
        Me.MetroHeader1.Text = "Free"
        Me.MetroHeader1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MetroHeader1.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxOrange
        '
        'MetroHeader2
        '
        Me.MetroHeader2.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroHeader2.IgnoreTextFlags = True
        Me.MetroHeader2.Location = New System.Drawing.Point(272, 171)
        Me.MetroHeader2.Name = "MetroHeader2"
        Me.MetroHeader2.Size = New System.Drawing.Size(99, 20)
        Me.MetroHeader2.TabIndex = 16
        Me.MetroHeader2.Text = "Home"
        Me.MetroHeader2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MetroHeader2.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxOrange
        '
        'MetroHeader3
        '
        Me.MetroHeader3.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroHeader3.IgnoreTextFlags = True
        Me.MetroHeader3.Location = New System.Drawing.Point(374, 171)
        Me.MetroHeader3.Name = "MetroHeader3"
        Me.MetroHeader3.Size = New System.Drawing.Size(99, 20)
        Me.MetroHeader3.TabIndex = 17
        Me.MetroHeader3.Text = "Enterprise"
        Me.MetroHeader3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MetroHeader3.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxOrange
        '
        'MetroLabel6
        '
        Me.MetroLabel6.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel6.Location = New System.Drawing.Point(35, 137)
        Me.MetroLabel6.Name = "MetroLabel6"
        Me.MetroLabel6.Size = New System.Drawing.Size(467, 19)
        Me.MetroLabel6.TabIndex = 18
        Me.MetroLabel6.Text = "Your edition of XBox Device Status is highlighted with a flash of colour below."
        Me.MetroLabel6.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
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
        'labFurtherInformation
        '
        Me.labFurtherInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labFurtherInformation.BackColor = System.Drawing.Color.Transparent
        Me.labFurtherInformation.Location = New System.Drawing.Point(37, 448)
        Me.labFurtherInformation.Name = "labFurtherInformation"
        Me.labFurtherInformation.Size = New System.Drawing.Size(467, 33)
        Me.labFurtherInformation.TabIndex = 19
        Me.labFurtherInformation.Text = "If you would like to upgrade your version of XBox Device Status, then please clic" & _
    "k on the link below to be taken to the XBDS Website." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.labFurtherInformation.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxLime
        '
        'MetroLabel1
        '
        Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel1.IgnoreTextFlags = True
        Me.MetroLabel1.Location = New System.Drawing.Point(46, 246)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel1.TabIndex = 20
        Me.MetroLabel1.Text = "Headset Battery"
        Me.MetroLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel1.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel7
        '
        Me.MetroLabel7.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel7.IgnoreTextFlags = True
        Me.MetroLabel7.Location = New System.Drawing.Point(46, 330)
        Me.MetroLabel7.Name = "MetroLabel7"
        Me.MetroLabel7.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel7.TabIndex = 21
        Me.MetroLabel7.Text = "System Tray"
        Me.MetroLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel7.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel8
        '
        Me.MetroLabel8.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel8.IgnoreTextFlags = True
        Me.MetroLabel8.Location = New System.Drawing.Point(46, 303)
        Me.MetroLabel8.Name = "MetroLabel8"
        Me.MetroLabel8.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel8.TabIndex = 22
        Me.MetroLabel8.Text = "Notifications"
        Me.MetroLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel8.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel9
        '
        Me.MetroLabel9.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel9.IgnoreTextFlags = True
        Me.MetroLabel9.Location = New System.Drawing.Point(28, 355)
        Me.MetroLabel9.Name = "MetroLabel9"
        Me.MetroLabel9.Size = New System.Drawing.Size(134, 25)
        Me.MetroLabel9.TabIndex = 23
        Me.MetroLabel9.Text = "Backup && Restore"
        Me.MetroLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel9.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'MetroLabel10
        '
        Me.MetroLabel10.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel10.IgnoreTextFlags = True
        Me.MetroLabel10.Location = New System.Drawing.Point(46, 275)
        Me.MetroLabel10.Name = "MetroLabel10"
        Me.MetroLabel10.Size = New System.Drawing.Size(116, 25)
        Me.MetroLabel10.TabIndex = 24
        Me.MetroLabel10.Text = "Input Tester"
        Me.MetroLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLabel10.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.XboxGreen
        '
        'Editions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 528)
        Me.Controls.Add(Me.MetroLabel10)
        Me.Controls.Add(Me.MetroLabel9)
        Me.Controls.Add(Me.MetroLabel8)
        Me.Controls.Add(Me.MetroLabel7)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.labFurtherInformation)
        Me.Controls.Add(Me.MetroLabel5)
        Me.Controls.Add(Me.MetroLabel4)
        Me.Controls.Add(Me.MetroLabel6)
        Me.Controls.Add(Me.MetroLabel3)
        Me.Controls.Add(Me.MetroHeader3)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.MetroHeader2)
        Me.Controls.Add(Me.gridFeatures)
        Me.Controls.Add(Me.lnkFurtherInformation)
        Me.Controls.Add(Me.labEdition)
        Me.Controls.Add(Me.MetroHeader1)
        Me.DesktopSnapping = False
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.ControlBox
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "Editions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editions"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WatermarkImage = My.Resources.Resources.watermark_joypad_add_faded
        Me.WatermarkImageOffset = New System.Drawing.Point(-20, -10)
        Me.WatermarkStartup = VellaZa.Suite.Metro.Forms.MetroForm.WatermarkStartups.CenterClient
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.MetroHeader1, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.labEdition, 0)
        Me.Controls.SetChildIndex(Me.lnkFurtherInformation, 0)
        Me.Controls.SetChildIndex(Me.gridFeatures, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader2, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel2, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader3, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel3, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel6, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel4, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel5, 0)
        Me.Controls.SetChildIndex(Me.labFurtherInformation, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel1, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel7, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel8, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel9, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel10, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.gridFeatures.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents labEdition As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents lnkFurtherInformation As System.Windows.Forms.LinkLabel
    Friend WithEvents gridFeatures As VellaZa.Suite.Controls.ItemGrid
    Friend WithEvents MetroLabel2 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader1 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader2 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroHeader3 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroLabel5 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroLabel4 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroLabel3 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents PictureBox1 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel6 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents ToolTip As VellaZa.Suite.Controls.ToolTipEx
    Friend WithEvents MetroPictureBox2 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox1 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox6 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox5 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox4 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox3 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents labFurtherInformation As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox9 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox8 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel1 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox11 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox10 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel7 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox12 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel8 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox13 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox15 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroPictureBox14 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel9 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox7 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
    Friend WithEvents MetroLabel10 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroPictureBox16 As VellaZa.Suite.Metro.Forms.Controls.MetroPictureBox
End Class
End Namespace
