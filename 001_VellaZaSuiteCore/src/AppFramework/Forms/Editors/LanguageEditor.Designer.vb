Namespace AppFramework.Forms.Editors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanguageEditor
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanguageEditor))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tssGeneral = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvwSections = New VellaZa.Suite.Controls.TreeView()
        Me.imlImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cboSections = New VellaZa.Suite.Controls.ComboBoxEx()
        Me.panelProperties = New VellaZa.Suite.Controls.SimpleGradientPanel()
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout = New System.Windows.Forms.CheckBox()
        Me.chkProperties_ControlAttributes_Flags_RightToLeft = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labProperties_ControlAttributes_Type = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.labProperties_ControlAttributes_Name = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sepProperties_ControlAttributes = New VellaZa.Suite.Controls.Separator()
        Me.sepProperties_ControlToolTipText = New VellaZa.Suite.Controls.Separator()
        Me.lnkProperties_StringToolTip_CopyToTranslated = New System.Windows.Forms.LinkLabel()
        Me.txtProperties_TranslatedToolTip = New System.Windows.Forms.TextBox()
        Me.labProperties_TranslatedToolTip = New System.Windows.Forms.Label()
        Me.lnkProperties_StringToolTip_Default = New System.Windows.Forms.LinkLabel()
        Me.txtProperties_OriginalToolTip = New System.Windows.Forms.TextBox()
        Me.labProperties_OriginalToolTip = New System.Windows.Forms.Label()
        Me.sepProperties_ControlText = New VellaZa.Suite.Controls.Separator()
        Me.lnkProperties_String_CopyToTranslated = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProperties_Translated = New System.Windows.Forms.TextBox()
        Me.labProperties_Translated = New System.Windows.Forms.Label()
        Me.lnkProperties_String_Default = New System.Windows.Forms.LinkLabel()
        Me.txtProperties_Original = New System.Windows.Forms.TextBox()
        Me.labProperties_Original = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_LoadTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_SaveTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_SaveTranslationAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTipEx = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.panelProperties.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1002, 485)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1002, 531)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        '
        'StatusStrip
        '
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssGeneral})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1002, 22)
        Me.StatusStrip.TabIndex = 0
        '
        'tssGeneral
        '
        Me.tssGeneral.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.about
        Me.tssGeneral.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tssGeneral.Name = "tssGeneral"
        Me.tssGeneral.Size = New System.Drawing.Size(987, 17)
        Me.tssGeneral.Spring = True
        Me.tssGeneral.Text = "Welcome to the Language Editor..."
        Me.tssGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvwSections)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboSections)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.panelProperties)
        Me.SplitContainer1.Size = New System.Drawing.Size(1002, 485)
        Me.SplitContainer1.SplitterDistance = 260
        Me.SplitContainer1.TabIndex = 0
        '
        'tvwSections
        '
        Me.tvwSections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwSections.HideSelection = False
        Me.tvwSections.HotTracking = True
        Me.tvwSections.ImageIndex = 0
        Me.tvwSections.ImageList = Me.imlImages
        Me.tvwSections.Location = New System.Drawing.Point(0, 23)
        Me.tvwSections.Name = "tvwSections"
        Me.tvwSections.SelectedImageIndex = 0
        Me.tvwSections.ShowLines = False
        Me.tvwSections.ShowNodeToolTips = True
        Me.tvwSections.Size = New System.Drawing.Size(260, 462)
        Me.tvwSections.TabIndex = 0
        '
        'imlImages
        '
        Me.imlImages.ImageStream = CType(resources.GetObject("imlImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImages.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imlImages.Images.SetKeyName(0, "Blank")
        Me.imlImages.Images.SetKeyName(1, "Strings")
        Me.imlImages.Images.SetKeyName(2, "uiButton")
        Me.imlImages.Images.SetKeyName(3, "uiCheckBox")
        Me.imlImages.Images.SetKeyName(4, "uiCheckBox_Checked")
        Me.imlImages.Images.SetKeyName(5, "uiCheckedListBox")
        Me.imlImages.Images.SetKeyName(6, "uiComboBox")
        Me.imlImages.Images.SetKeyName(7, "uiDateTimePicker")
        Me.imlImages.Images.SetKeyName(8, "uiForm")
        Me.imlImages.Images.SetKeyName(9, "uiGroupBox")
        Me.imlImages.Images.SetKeyName(10, "uiLabel")
        Me.imlImages.Images.SetKeyName(11, "uiLinkLabel")
        Me.imlImages.Images.SetKeyName(12, "uiListBox")
        Me.imlImages.Images.SetKeyName(13, "uiListView")
        Me.imlImages.Images.SetKeyName(14, "uiMenuStrip")
        Me.imlImages.Images.SetKeyName(15, "uiPanel")
        Me.imlImages.Images.SetKeyName(16, "uiProgressBar")
        Me.imlImages.Images.SetKeyName(17, "uiRadioButton")
        Me.imlImages.Images.SetKeyName(18, "uiRichTextBox")
        Me.imlImages.Images.SetKeyName(19, "uiStatusStrip")
        Me.imlImages.Images.SetKeyName(20, "uiTabControl")
        Me.imlImages.Images.SetKeyName(21, "uiTextBox")
        Me.imlImages.Images.SetKeyName(22, "uiToolStrip")
        Me.imlImages.Images.SetKeyName(23, "uiTreeView")
        Me.imlImages.Images.SetKeyName(24, "uiVellaZaScrollLabel")
        Me.imlImages.Images.SetKeyName(25, "uiVellaZaMetroCheckBox")
        Me.imlImages.Images.SetKeyName(26, "uiVellaZaGradientPanel")
        Me.imlImages.Images.SetKeyName(27, "uiVellaZaSeparator")
        Me.imlImages.Images.SetKeyName(28, "uiVellaZaStrength")
        Me.imlImages.Images.SetKeyName(29, "uiVellaZaBorder")
        Me.imlImages.Images.SetKeyName(30, "uiVellaZaHotKeyTextBox")
        Me.imlImages.Images.SetKeyName(31, "uiSplitContainer")
        '
        'cboSections
        '
        Me.cboSections.BackColor = System.Drawing.SystemColors.Control
        Me.cboSections.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboSections.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboSections.DropDownBackEndColor = System.Drawing.SystemColors.Window
        Me.cboSections.DropDownBackStartColor = System.Drawing.SystemColors.Window
        Me.cboSections.DropDownHeight = 200
        Me.cboSections.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSections.FormattingEnabled = True
        Me.cboSections.HighlightOverrideColor = System.Drawing.Color.Empty
        Me.cboSections.IntegralHeight = False
        Me.cboSections.Location = New System.Drawing.Point(0, 0)
        Me.cboSections.Name = "cboSections"
        Me.cboSections.Size = New System.Drawing.Size(260, 23)
        Me.cboSections.TabIndex = 1
        '
        'panelProperties
        '
        Me.panelProperties.Controls.Add(Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout)
        Me.panelProperties.Controls.Add(Me.chkProperties_ControlAttributes_Flags_RightToLeft)
        Me.panelProperties.Controls.Add(Me.Label3)
        Me.panelProperties.Controls.Add(Me.labProperties_ControlAttributes_Type)
        Me.panelProperties.Controls.Add(Me.Label5)
        Me.panelProperties.Controls.Add(Me.labProperties_ControlAttributes_Name)
        Me.panelProperties.Controls.Add(Me.Label2)
        Me.panelProperties.Controls.Add(Me.sepProperties_ControlAttributes)
        Me.panelProperties.Controls.Add(Me.sepProperties_ControlToolTipText)
        Me.panelProperties.Controls.Add(Me.lnkProperties_StringToolTip_CopyToTranslated)
        Me.panelProperties.Controls.Add(Me.txtProperties_TranslatedToolTip)
        Me.panelProperties.Controls.Add(Me.labProperties_TranslatedToolTip)
        Me.panelProperties.Controls.Add(Me.lnkProperties_StringToolTip_Default)
        Me.panelProperties.Controls.Add(Me.txtProperties_OriginalToolTip)
        Me.panelProperties.Controls.Add(Me.labProperties_OriginalToolTip)
        Me.panelProperties.Controls.Add(Me.sepProperties_ControlText)
        Me.panelProperties.Controls.Add(Me.lnkProperties_String_CopyToTranslated)
        Me.panelProperties.Controls.Add(Me.Label1)
        Me.panelProperties.Controls.Add(Me.txtProperties_Translated)
        Me.panelProperties.Controls.Add(Me.labProperties_Translated)
        Me.panelProperties.Controls.Add(Me.lnkProperties_String_Default)
        Me.panelProperties.Controls.Add(Me.txtProperties_Original)
        Me.panelProperties.Controls.Add(Me.labProperties_Original)
        Me.panelProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelProperties.EndColor = System.Drawing.Color.White
        Me.panelProperties.Location = New System.Drawing.Point(0, 0)
        Me.panelProperties.Name = "panelProperties"
        Me.panelProperties.Size = New System.Drawing.Size(738, 485)
        Me.panelProperties.StartColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.panelProperties.TabIndex = 0
        '
        'chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout
        '
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.AutoSize = True
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.BackColor = System.Drawing.Color.Transparent
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Location = New System.Drawing.Point(531, 29)
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Name = "chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout"
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Size = New System.Drawing.Size(101, 18)
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.TabIndex = 22
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Text = "Mirror Layout"
        Me.chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.UseVisualStyleBackColor = False
        '
        'chkProperties_ControlAttributes_Flags_RightToLeft
        '
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.AutoSize = True
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.BackColor = System.Drawing.Color.Transparent
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.Location = New System.Drawing.Point(441, 29)
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.Name = "chkProperties_ControlAttributes_Flags_RightToLeft"
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.Size = New System.Drawing.Size(98, 18)
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.TabIndex = 21
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.Text = "Right-to-Left"
        Me.chkProperties_ControlAttributes_Flags_RightToLeft.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(391, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 14)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Flags"
        '
        'labProperties_ControlAttributes_Type
        '
        Me.labProperties_ControlAttributes_Type.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_ControlAttributes_Type.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.labProperties_ControlAttributes_Type.Location = New System.Drawing.Point(81, 45)
        Me.labProperties_ControlAttributes_Type.Name = "labProperties_ControlAttributes_Type"
        Me.labProperties_ControlAttributes_Type.Size = New System.Drawing.Size(226, 14)
        Me.labProperties_ControlAttributes_Type.TabIndex = 19
        Me.labProperties_ControlAttributes_Type.Text = "-"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 14)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Type"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labProperties_ControlAttributes_Name
        '
        Me.labProperties_ControlAttributes_Name.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_ControlAttributes_Name.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.labProperties_ControlAttributes_Name.Location = New System.Drawing.Point(81, 30)
        Me.labProperties_ControlAttributes_Name.Name = "labProperties_ControlAttributes_Name"
        Me.labProperties_ControlAttributes_Name.Size = New System.Drawing.Size(226, 14)
        Me.labProperties_ControlAttributes_Name.TabIndex = 17
        Me.labProperties_ControlAttributes_Name.Text = "-"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 14)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sepProperties_ControlAttributes
        '
        Me.sepProperties_ControlAttributes.BackColor = System.Drawing.Color.Transparent
        Me.sepProperties_ControlAttributes.DisabledForeColor = System.Drawing.SystemColors.GrayText
        Me.sepProperties_ControlAttributes.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.sepProperties_ControlAttributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sepProperties_ControlAttributes.Location = New System.Drawing.Point(15, 4)
        Me.sepProperties_ControlAttributes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.sepProperties_ControlAttributes.Name = "sepProperties_ControlAttributes"
        Me.sepProperties_ControlAttributes.SeparatorCustomColor = System.Drawing.SystemColors.Highlight
        Me.sepProperties_ControlAttributes.SeparatorStyle = VellaZa.Suite.Controls.Separator.Styles.FullWathet
        Me.sepProperties_ControlAttributes.Size = New System.Drawing.Size(715, 22)
        Me.sepProperties_ControlAttributes.TabIndex = 15
        Me.sepProperties_ControlAttributes.Text = "Control Attributes"
        '
        'sepProperties_ControlToolTipText
        '
        Me.sepProperties_ControlToolTipText.BackColor = System.Drawing.Color.Transparent
        Me.sepProperties_ControlToolTipText.DisabledForeColor = System.Drawing.SystemColors.GrayText
        Me.sepProperties_ControlToolTipText.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.sepProperties_ControlToolTipText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sepProperties_ControlToolTipText.Location = New System.Drawing.Point(11, 278)
        Me.sepProperties_ControlToolTipText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.sepProperties_ControlToolTipText.Name = "sepProperties_ControlToolTipText"
        Me.sepProperties_ControlToolTipText.SeparatorCustomColor = System.Drawing.SystemColors.Highlight
        Me.sepProperties_ControlToolTipText.SeparatorStyle = VellaZa.Suite.Controls.Separator.Styles.FullWathet
        Me.sepProperties_ControlToolTipText.Size = New System.Drawing.Size(715, 22)
        Me.sepProperties_ControlToolTipText.TabIndex = 14
        Me.sepProperties_ControlToolTipText.Text = "Control ToolTip"
        '
        'lnkProperties_StringToolTip_CopyToTranslated
        '
        Me.lnkProperties_StringToolTip_CopyToTranslated.BackColor = System.Drawing.Color.Transparent
        Me.lnkProperties_StringToolTip_CopyToTranslated.Enabled = False
        Me.lnkProperties_StringToolTip_CopyToTranslated.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.arrow_right_green
        Me.lnkProperties_StringToolTip_CopyToTranslated.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkProperties_StringToolTip_CopyToTranslated.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkProperties_StringToolTip_CopyToTranslated.Location = New System.Drawing.Point(352, 354)
        Me.lnkProperties_StringToolTip_CopyToTranslated.Name = "lnkProperties_StringToolTip_CopyToTranslated"
        Me.lnkProperties_StringToolTip_CopyToTranslated.Size = New System.Drawing.Size(34, 31)
        Me.lnkProperties_StringToolTip_CopyToTranslated.TabIndex = 13
        Me.lnkProperties_StringToolTip_CopyToTranslated.TabStop = True
        Me.lnkProperties_StringToolTip_CopyToTranslated.Text = "Copy"
        Me.lnkProperties_StringToolTip_CopyToTranslated.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipEx.SetToolTip(Me.lnkProperties_StringToolTip_CopyToTranslated, "Copy the Original string into the Translated area, ready for translating.")
        '
        'txtProperties_TranslatedToolTip
        '
        Me.txtProperties_TranslatedToolTip.Enabled = False
        Me.txtProperties_TranslatedToolTip.Location = New System.Drawing.Point(394, 323)
        Me.txtProperties_TranslatedToolTip.Multiline = True
        Me.txtProperties_TranslatedToolTip.Name = "txtProperties_TranslatedToolTip"
        Me.txtProperties_TranslatedToolTip.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProperties_TranslatedToolTip.Size = New System.Drawing.Size(330, 100)
        Me.txtProperties_TranslatedToolTip.TabIndex = 12
        '
        'labProperties_TranslatedToolTip
        '
        Me.labProperties_TranslatedToolTip.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_TranslatedToolTip.Location = New System.Drawing.Point(391, 307)
        Me.labProperties_TranslatedToolTip.Name = "labProperties_TranslatedToolTip"
        Me.labProperties_TranslatedToolTip.Size = New System.Drawing.Size(132, 13)
        Me.labProperties_TranslatedToolTip.TabIndex = 11
        Me.labProperties_TranslatedToolTip.Text = "Translated"
        '
        'lnkProperties_StringToolTip_Default
        '
        Me.lnkProperties_StringToolTip_Default.AutoSize = True
        Me.lnkProperties_StringToolTip_Default.BackColor = System.Drawing.Color.Transparent
        Me.lnkProperties_StringToolTip_Default.Enabled = False
        Me.lnkProperties_StringToolTip_Default.Location = New System.Drawing.Point(638, 307)
        Me.lnkProperties_StringToolTip_Default.Name = "lnkProperties_StringToolTip_Default"
        Me.lnkProperties_StringToolTip_Default.Size = New System.Drawing.Size(90, 13)
        Me.lnkProperties_StringToolTip_Default.TabIndex = 10
        Me.lnkProperties_StringToolTip_Default.TabStop = True
        Me.lnkProperties_StringToolTip_Default.Text = "Reset to Default"
        Me.ToolTipEx.SetToolTip(Me.lnkProperties_StringToolTip_Default, resources.GetString("lnkProperties_StringToolTip_Default.ToolTip"))
        '
        'txtProperties_OriginalToolTip
        '
        Me.txtProperties_OriginalToolTip.Location = New System.Drawing.Point(15, 323)
        Me.txtProperties_OriginalToolTip.Multiline = True
        Me.txtProperties_OriginalToolTip.Name = "txtProperties_OriginalToolTip"
        Me.txtProperties_OriginalToolTip.ReadOnly = True
        Me.txtProperties_OriginalToolTip.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProperties_OriginalToolTip.Size = New System.Drawing.Size(330, 100)
        Me.txtProperties_OriginalToolTip.TabIndex = 9
        '
        'labProperties_OriginalToolTip
        '
        Me.labProperties_OriginalToolTip.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_OriginalToolTip.Location = New System.Drawing.Point(12, 307)
        Me.labProperties_OriginalToolTip.Name = "labProperties_OriginalToolTip"
        Me.labProperties_OriginalToolTip.Size = New System.Drawing.Size(152, 13)
        Me.labProperties_OriginalToolTip.TabIndex = 8
        Me.labProperties_OriginalToolTip.Text = "Original"
        '
        'sepProperties_ControlText
        '
        Me.sepProperties_ControlText.BackColor = System.Drawing.Color.Transparent
        Me.sepProperties_ControlText.DisabledForeColor = System.Drawing.SystemColors.GrayText
        Me.sepProperties_ControlText.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.sepProperties_ControlText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sepProperties_ControlText.Location = New System.Drawing.Point(11, 93)
        Me.sepProperties_ControlText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.sepProperties_ControlText.Name = "sepProperties_ControlText"
        Me.sepProperties_ControlText.SeparatorCustomColor = System.Drawing.SystemColors.Highlight
        Me.sepProperties_ControlText.SeparatorStyle = VellaZa.Suite.Controls.Separator.Styles.FullWathet
        Me.sepProperties_ControlText.Size = New System.Drawing.Size(715, 22)
        Me.sepProperties_ControlText.TabIndex = 7
        Me.sepProperties_ControlText.Text = "Control Text"
        '
        'lnkProperties_String_CopyToTranslated
        '
        Me.lnkProperties_String_CopyToTranslated.BackColor = System.Drawing.Color.Transparent
        Me.lnkProperties_String_CopyToTranslated.Enabled = False
        Me.lnkProperties_String_CopyToTranslated.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.arrow_right_blue
        Me.lnkProperties_String_CopyToTranslated.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkProperties_String_CopyToTranslated.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkProperties_String_CopyToTranslated.Location = New System.Drawing.Point(352, 169)
        Me.lnkProperties_String_CopyToTranslated.Name = "lnkProperties_String_CopyToTranslated"
        Me.lnkProperties_String_CopyToTranslated.Size = New System.Drawing.Size(34, 31)
        Me.lnkProperties_String_CopyToTranslated.TabIndex = 6
        Me.lnkProperties_String_CopyToTranslated.TabStop = True
        Me.lnkProperties_String_CopyToTranslated.Text = "Copy"
        Me.lnkProperties_String_CopyToTranslated.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTipEx.SetToolTip(Me.lnkProperties_String_CopyToTranslated, "Copy the Original string into the Translated area, ready for translating.")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(555, 447)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 21)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Very work-in-progress!"
        '
        'txtProperties_Translated
        '
        Me.txtProperties_Translated.Enabled = False
        Me.txtProperties_Translated.Location = New System.Drawing.Point(394, 138)
        Me.txtProperties_Translated.Multiline = True
        Me.txtProperties_Translated.Name = "txtProperties_Translated"
        Me.txtProperties_Translated.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProperties_Translated.Size = New System.Drawing.Size(330, 100)
        Me.txtProperties_Translated.TabIndex = 4
        '
        'labProperties_Translated
        '
        Me.labProperties_Translated.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_Translated.Location = New System.Drawing.Point(391, 122)
        Me.labProperties_Translated.Name = "labProperties_Translated"
        Me.labProperties_Translated.Size = New System.Drawing.Size(132, 13)
        Me.labProperties_Translated.TabIndex = 3
        Me.labProperties_Translated.Text = "Translated"
        '
        'lnkProperties_String_Default
        '
        Me.lnkProperties_String_Default.AutoSize = True
        Me.lnkProperties_String_Default.BackColor = System.Drawing.Color.Transparent
        Me.lnkProperties_String_Default.Enabled = False
        Me.lnkProperties_String_Default.Location = New System.Drawing.Point(638, 122)
        Me.lnkProperties_String_Default.Name = "lnkProperties_String_Default"
        Me.lnkProperties_String_Default.Size = New System.Drawing.Size(90, 13)
        Me.lnkProperties_String_Default.TabIndex = 2
        Me.lnkProperties_String_Default.TabStop = True
        Me.lnkProperties_String_Default.Text = "Reset to Default"
        Me.ToolTipEx.SetToolTip(Me.lnkProperties_String_Default, resources.GetString("lnkProperties_String_Default.ToolTip"))
        '
        'txtProperties_Original
        '
        Me.txtProperties_Original.Location = New System.Drawing.Point(15, 138)
        Me.txtProperties_Original.Multiline = True
        Me.txtProperties_Original.Name = "txtProperties_Original"
        Me.txtProperties_Original.ReadOnly = True
        Me.txtProperties_Original.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProperties_Original.Size = New System.Drawing.Size(330, 100)
        Me.txtProperties_Original.TabIndex = 1
        '
        'labProperties_Original
        '
        Me.labProperties_Original.BackColor = System.Drawing.Color.Transparent
        Me.labProperties_Original.Location = New System.Drawing.Point(12, 122)
        Me.labProperties_Original.Name = "labProperties_Original"
        Me.labProperties_Original.Size = New System.Drawing.Size(152, 13)
        Me.labProperties_Original.TabIndex = 0
        Me.labProperties_Original.Text = "Original"
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1002, 24)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_LoadTranslation, Me.ToolStripSeparator1, Me.mnuFile_SaveTranslation, Me.mnuFile_SaveTranslationAs, Me.ToolStripSeparator2, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_LoadTranslation
        '
        Me.mnuFile_LoadTranslation.Enabled = False
        Me.mnuFile_LoadTranslation.Name = "mnuFile_LoadTranslation"
        Me.mnuFile_LoadTranslation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFile_LoadTranslation.Size = New System.Drawing.Size(256, 22)
        Me.mnuFile_LoadTranslation.Text = "&Load Translation..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(253, 6)
        '
        'mnuFile_SaveTranslation
        '
        Me.mnuFile_SaveTranslation.Enabled = False
        Me.mnuFile_SaveTranslation.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.floppy_disk_yellow
        Me.mnuFile_SaveTranslation.Name = "mnuFile_SaveTranslation"
        Me.mnuFile_SaveTranslation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFile_SaveTranslation.Size = New System.Drawing.Size(256, 22)
        Me.mnuFile_SaveTranslation.Text = "&Save Translation..."
        '
        'mnuFile_SaveTranslationAs
        '
        Me.mnuFile_SaveTranslationAs.Enabled = False
        Me.mnuFile_SaveTranslationAs.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.floppy_disk_edit
        Me.mnuFile_SaveTranslationAs.Name = "mnuFile_SaveTranslationAs"
        Me.mnuFile_SaveTranslationAs.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFile_SaveTranslationAs.Size = New System.Drawing.Size(256, 22)
        Me.mnuFile_SaveTranslationAs.Text = "Save Translation &As..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(253, 6)
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Image = Global.VellaZa.Suite.Core.My.Resources.Resources._exit
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuFile_Exit.Size = New System.Drawing.Size(256, 22)
        Me.mnuFile_Exit.Text = "E&xit"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp_About})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Image = Global.VellaZa.Suite.Core.My.Resources.Resources.about
        Me.mnuHelp_About.Name = "mnuHelp_About"
        Me.mnuHelp_About.Size = New System.Drawing.Size(116, 22)
        Me.mnuHelp_About.Text = "&About..."
        '
        'ToolTipEx
        '
        Me.ToolTipEx.AutoPopDelay = 32766
        Me.ToolTipEx.FieldSeparator = New Char() {"|"c}
        Me.ToolTipEx.InitialDelay = 500
        Me.ToolTipEx.OwnerDraw = True
        Me.ToolTipEx.ReshowDelay = 100
        Me.ToolTipEx.SubtitleColor = System.Drawing.SystemColors.HotTrack
        '
        'LanguageEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 531)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "LanguageEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Language Editor"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.panelProperties.ResumeLayout(False)
        Me.panelProperties.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents tssGeneral As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents tvwSections As VellaZa.Suite.Controls.TreeView
    Friend WithEvents cboSections As VellaZa.Suite.Controls.ComboBoxEx
    Friend WithEvents imlImages As ImageList
    Friend WithEvents panelProperties As VellaZa.Suite.Controls.SimpleGradientPanel
    Friend WithEvents txtProperties_Original As TextBox
    Friend WithEvents labProperties_Original As Label
    Friend WithEvents lnkProperties_String_Default As LinkLabel
    Friend WithEvents txtProperties_Translated As TextBox
    Friend WithEvents labProperties_Translated As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lnkProperties_String_CopyToTranslated As LinkLabel
    Friend WithEvents ToolTipEx As VellaZa.Suite.Controls.ToolTipEx
    Friend WithEvents mnuFile_LoadTranslation As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuFile_SaveTranslation As ToolStripMenuItem
    Friend WithEvents mnuFile_SaveTranslationAs As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents dlgOpen As OpenFileDialog
    Friend WithEvents dlgSave As SaveFileDialog
    Friend WithEvents sepProperties_ControlToolTipText As VellaZa.Suite.Controls.Separator
    Friend WithEvents lnkProperties_StringToolTip_CopyToTranslated As LinkLabel
    Friend WithEvents txtProperties_TranslatedToolTip As TextBox
    Friend WithEvents labProperties_TranslatedToolTip As Label
    Friend WithEvents lnkProperties_StringToolTip_Default As LinkLabel
    Friend WithEvents txtProperties_OriginalToolTip As TextBox
    Friend WithEvents labProperties_OriginalToolTip As Label
    Friend WithEvents sepProperties_ControlText As VellaZa.Suite.Controls.Separator
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuHelp_About As ToolStripMenuItem
    Friend WithEvents sepProperties_ControlAttributes As VellaZa.Suite.Controls.Separator
    Friend WithEvents labProperties_ControlAttributes_Type As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents labProperties_ControlAttributes_Name As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents chkProperties_ControlAttributes_Flags_RightToLeft As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout As CheckBox
End Class
End Namespace
