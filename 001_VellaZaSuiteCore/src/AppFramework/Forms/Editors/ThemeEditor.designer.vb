Namespace AppFramework.Forms.Editors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThemeEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThemeEditor))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabControl_Preview = New System.Windows.Forms.TabPage()
        Me.tabControl_Theme = New System.Windows.Forms.TabPage()
        Me.prpThemeInfo = New System.Windows.Forms.PropertyGrid()
        Me.tbrControls = New System.Windows.Forms.ToolStrip()
        Me.prpControl = New System.Windows.Forms.PropertyGrid()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Open_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Open_Separator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_Open_BuiltIn = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuFile_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFile_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.tbrControls_Add = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbrControls_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrControls_Custom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrControls_Remove = New System.Windows.Forms.ToolStripSplitButton()
        Me.tbrControls_Remove_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrMain_File_New = New System.Windows.Forms.ToolStripButton()
        Me.graNoSelection = New VellaZa.Suite.Controls.GradientPanel()
        Me.lvwControls = New VellaZa.Suite.Controls.ListView()
        Me.lvwControls_Control = New System.Windows.Forms.ColumnHeader()
        Me.graPreview = New VellaZa.Suite.Controls.GradientPanel()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabControl_Preview.SuspendLayout()
        Me.tabControl_Theme.SuspendLayout()
        Me.tbrControls.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.graNoSelection)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.tabControl)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.tbrControls)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.prpControl)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lvwControls)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(915, 430)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(915, 479)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip)
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabControl_Preview)
        Me.tabControl.Controls.Add(Me.tabControl_Theme)
        Me.tabControl.Location = New System.Drawing.Point(571, 7)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(341, 416)
        Me.tabControl.TabIndex = 4
        '
        'tabControl_Preview
        '
        Me.tabControl_Preview.Controls.Add(Me.graPreview)
        Me.tabControl_Preview.Location = New System.Drawing.Point(4, 22)
        Me.tabControl_Preview.Name = "tabControl_Preview"
        Me.tabControl_Preview.Padding = New System.Windows.Forms.Padding(3)
        Me.tabControl_Preview.Size = New System.Drawing.Size(333, 390)
        Me.tabControl_Preview.TabIndex = 0
        Me.tabControl_Preview.Text = "Preview"
        Me.tabControl_Preview.UseVisualStyleBackColor = True
        '
        'tabControl_Theme
        '
        Me.tabControl_Theme.Controls.Add(Me.prpThemeInfo)
        Me.tabControl_Theme.Location = New System.Drawing.Point(4, 22)
        Me.tabControl_Theme.Name = "tabControl_Theme"
        Me.tabControl_Theme.Padding = New System.Windows.Forms.Padding(3)
        Me.tabControl_Theme.Size = New System.Drawing.Size(333, 390)
        Me.tabControl_Theme.TabIndex = 1
        Me.tabControl_Theme.Text = "Theme"
        Me.tabControl_Theme.UseVisualStyleBackColor = True
        '
        'prpThemeInfo
        '
        Me.prpThemeInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prpThemeInfo.Location = New System.Drawing.Point(0, 2)
        Me.prpThemeInfo.Name = "prpThemeInfo"
        Me.prpThemeInfo.Size = New System.Drawing.Size(331, 387)
        Me.prpThemeInfo.TabIndex = 0
        Me.prpThemeInfo.ToolbarVisible = False
        '
        'tbrControls
        '
        Me.tbrControls.Dock = System.Windows.Forms.DockStyle.None
        Me.tbrControls.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbrControls.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrControls_Add, Me.tbrControls_Remove})
        Me.tbrControls.Location = New System.Drawing.Point(7, 397)
        Me.tbrControls.Name = "tbrControls"
        Me.tbrControls.Size = New System.Drawing.Size(64, 25)
        Me.tbrControls.TabIndex = 2
        Me.tbrControls.Text = "ToolStrip2"
        '
        'prpControl
        '
        Me.prpControl.Location = New System.Drawing.Point(193, 7)
        Me.prpControl.Name = "prpControl"
        Me.prpControl.Size = New System.Drawing.Size(372, 415)
        Me.prpControl.TabIndex = 1
        Me.prpControl.ToolbarVisible = False
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(915, 24)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_New, Me.mnuFile_Open, Me.mnuFile_Separator1, Me.mnuFile_Save, Me.mnuFile_SaveAs, Me.mnuFile_Separator2, Me.mnuFile_Close})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_New
        '
        Me.mnuFile_New.Name = "mnuFile_New"
        Me.mnuFile_New.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFile_New.Size = New System.Drawing.Size(150, 22)
        Me.mnuFile_New.Text = "New..."
        '
        'mnuFile_Open
        '
        Me.mnuFile_Open.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Open_File, Me.mnuFile_Open_Separator, Me.mnuFile_Open_BuiltIn})
        Me.mnuFile_Open.Name = "mnuFile_Open"
        Me.mnuFile_Open.Size = New System.Drawing.Size(150, 22)
        Me.mnuFile_Open.Text = "&Open"
        '
        'mnuFile_Open_File
        '
        Me.mnuFile_Open_File.Name = "mnuFile_Open_File"
        Me.mnuFile_Open_File.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFile_Open_File.Size = New System.Drawing.Size(181, 22)
        Me.mnuFile_Open_File.Text = "From file..."
        '
        'mnuFile_Open_Separator
        '
        Me.mnuFile_Open_Separator.Name = "mnuFile_Open_Separator"
        Me.mnuFile_Open_Separator.Size = New System.Drawing.Size(178, 6)
        '
        'mnuFile_Open_BuiltIn
        '
        Me.mnuFile_Open_BuiltIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuFile_Open_BuiltIn.Name = "mnuFile_Open_BuiltIn"
        Me.mnuFile_Open_BuiltIn.Size = New System.Drawing.Size(121, 23)
        '
        'mnuFile_Separator1
        '
        Me.mnuFile_Separator1.Name = "mnuFile_Separator1"
        Me.mnuFile_Separator1.Size = New System.Drawing.Size(147, 6)
        '
        'mnuFile_Save
        '
        Me.mnuFile_Save.Name = "mnuFile_Save"
        Me.mnuFile_Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFile_Save.Size = New System.Drawing.Size(150, 22)
        Me.mnuFile_Save.Text = "&Save"
        '
        'mnuFile_SaveAs
        '
        Me.mnuFile_SaveAs.Name = "mnuFile_SaveAs"
        Me.mnuFile_SaveAs.Size = New System.Drawing.Size(150, 22)
        Me.mnuFile_SaveAs.Text = "Save &As..."
        '
        'mnuFile_Separator2
        '
        Me.mnuFile_Separator2.Name = "mnuFile_Separator2"
        Me.mnuFile_Separator2.Size = New System.Drawing.Size(147, 6)
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp_About})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrMain_File_New})
        Me.ToolStrip.Location = New System.Drawing.Point(3, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(35, 25)
        Me.ToolStrip.TabIndex = 1
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "Theme Files (*.xml)|*.xml|All Files (*.*)|*.*"
        '
        'dlgSave
        '
        Me.dlgSave.Filter = "Theme Files (*.xml)|*.xml"
        '
        'tbrControls_Add
        '
        Me.tbrControls_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrControls_Add.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrControls_Standard, Me.tbrControls_Custom})
        Me.tbrControls_Add.Image = My.Resources.Resources.element_add
        Me.tbrControls_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrControls_Add.Name = "tbrControls_Add"
        Me.tbrControls_Add.Size = New System.Drawing.Size(29, 22)
        Me.tbrControls_Add.Text = "Add Control"
        '
        'tbrControls_Standard
        '
        Me.tbrControls_Standard.Name = "tbrControls_Standard"
        Me.tbrControls_Standard.Size = New System.Drawing.Size(169, 22)
        Me.tbrControls_Standard.Text = "Standard Controls"
        '
        'tbrControls_Custom
        '
        Me.tbrControls_Custom.Name = "tbrControls_Custom"
        Me.tbrControls_Custom.Size = New System.Drawing.Size(169, 22)
        Me.tbrControls_Custom.Text = "Custom Controls"
        '
        'tbrControls_Remove
        '
        Me.tbrControls_Remove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrControls_Remove.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrControls_Remove_All})
        Me.tbrControls_Remove.Enabled = False
        Me.tbrControls_Remove.Image = My.Resources.Resources.element_delete
        Me.tbrControls_Remove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrControls_Remove.Name = "tbrControls_Remove"
        Me.tbrControls_Remove.Size = New System.Drawing.Size(32, 22)
        Me.tbrControls_Remove.Text = "ToolStripSplitButton1"
        '
        'tbrControls_Remove_All
        '
        Me.tbrControls_Remove_All.Image = My.Resources.Resources.elements_delete
        Me.tbrControls_Remove_All.Name = "tbrControls_Remove_All"
        Me.tbrControls_Remove_All.Size = New System.Drawing.Size(134, 22)
        Me.tbrControls_Remove_All.Text = "Remove All"
        '
        'mnuFile_Close
        '
        Me.mnuFile_Close.Image = My.Resources.Resources._exit
        Me.mnuFile_Close.Name = "mnuFile_Close"
        Me.mnuFile_Close.ShortcutKeyDisplayString = "Alt+F4"
        Me.mnuFile_Close.Size = New System.Drawing.Size(150, 22)
        Me.mnuFile_Close.Text = "&Close"
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Image = My.Resources.Resources.about
        Me.mnuHelp_About.Name = "mnuHelp_About"
        Me.mnuHelp_About.Size = New System.Drawing.Size(107, 22)
        Me.mnuHelp_About.Text = "&About"
        '
        'tbrMain_File_New
        '
        Me.tbrMain_File_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrMain_File_New.Image = CType(resources.GetObject("tbrMain_File_New.Image"), System.Drawing.Image)
        Me.tbrMain_File_New.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrMain_File_New.Name = "tbrMain_File_New"
        Me.tbrMain_File_New.Size = New System.Drawing.Size(23, 22)
        Me.tbrMain_File_New.Text = "ToolStripButton1"
        '
        'graNoSelection
        '
        Me.graNoSelection.BorderColor = System.Drawing.SystemColors.ScrollBar
        Me.graNoSelection.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graNoSelection.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graNoSelection.Borders = CType(5, VellaZa.Suite.Controls.GradientPanel.BordersFlag)
        Me.graNoSelection.BordersStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.graNoSelection.EndColor = System.Drawing.SystemColors.Window
        Me.graNoSelection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graNoSelection.HighlightAlpha = 0
        Me.graNoSelection.Location = New System.Drawing.Point(257, 156)
        Me.graNoSelection.MiddleColor = System.Drawing.SystemColors.Info
        Me.graNoSelection.Name = "graNoSelection"
        Me.graNoSelection.PanelStyle = VellaZa.Suite.Controls.GradientPanel.GradientStyle.Horizontal
        Me.graNoSelection.Size = New System.Drawing.Size(238, 34)
        Me.graNoSelection.StartColor = System.Drawing.SystemColors.Window
        Me.graNoSelection.TabIndex = 5
        Me.graNoSelection.TextColor = System.Drawing.SystemColors.GrayText
        Me.graNoSelection.TextString = "please select a control"
        Me.graNoSelection.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graNoSelection.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'lvwControls
        '
        Me.lvwControls.AlternateLineColor = System.Drawing.Color.Empty
        Me.lvwControls.CheckBoxes = True
        Me.lvwControls.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwControls_Control})
        Me.lvwControls.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwControls.HideSelection = False
        Me.lvwControls.Location = New System.Drawing.Point(7, 7)
        Me.lvwControls.MultiSelect = False
        Me.lvwControls.Name = "lvwControls"
        Me.lvwControls.Size = New System.Drawing.Size(180, 388)
        Me.lvwControls.TabIndex = 0
        Me.lvwControls.UseCompatibleStateImageBehavior = False
        Me.lvwControls.View = System.Windows.Forms.View.Details
        '
        'lvwControls_Control
        '
        Me.lvwControls_Control.Text = "Controls"
        Me.lvwControls_Control.Width = 157
        '
        'graPreview
        '
        Me.graPreview.BorderColor = System.Drawing.Color.Silver
        Me.graPreview.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graPreview.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graPreview.BorderStyle = VellaZa.Suite.Controls.GradientPanel.BorderFlags.Surround
        Me.graPreview.EndColor = System.Drawing.Color.White
        Me.graPreview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graPreview.Location = New System.Drawing.Point(0, 2)
        Me.graPreview.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graPreview.Name = "graPreview"
        Me.graPreview.Size = New System.Drawing.Size(331, 387)
        Me.graPreview.StartColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.graPreview.TabIndex = 0
        Me.graPreview.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graPreview.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'ThemeEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(915, 479)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "ThemeEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Theme Editor"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabControl_Preview.ResumeLayout(False)
        Me.tabControl_Theme.ResumeLayout(False)
        Me.tbrControls.ResumeLayout(False)
        Me.tbrControls.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Open_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Open_BuiltIn As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents mnuFile_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuFile_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Open_Separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lvwControls As VellaZa.Suite.Controls.ListView
    Friend WithEvents lvwControls_Control As System.Windows.Forms.ColumnHeader
    Friend WithEvents prpControl As System.Windows.Forms.PropertyGrid
    Friend WithEvents tbrControls As System.Windows.Forms.ToolStrip
    Friend WithEvents tbrControls_Add As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbrControls_Custom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrControls_Standard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrMain_File_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabControl_Preview As System.Windows.Forms.TabPage
    Friend WithEvents tabControl_Theme As System.Windows.Forms.TabPage
    Friend WithEvents prpThemeInfo As System.Windows.Forms.PropertyGrid
    Friend WithEvents graNoSelection As VellaZa.Suite.Controls.GradientPanel
    Friend WithEvents tbrControls_Remove As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tbrControls_Remove_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents graPreview As VellaZa.Suite.Controls.GradientPanel
End Class
End Namespace
