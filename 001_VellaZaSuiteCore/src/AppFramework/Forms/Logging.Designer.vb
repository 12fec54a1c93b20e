Imports System.ComponentModel
Imports System.Xml.Serialization
Imports ComboBoxEx = VellaZa.Suite.Controls.ComboBoxEx
Imports ListView = VellaZa.Suite.Controls.ListView
Imports VellaZa.Suite.Metro.Forms

Namespace AppFramework.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), XmlType("VellaZa.Suite.Core.AppFramework.Forms.Logging")>
Partial Public Class Logging
	Inherits MetroForm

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
		Me.lvwCategories = New ListView()
		Me.lvwCategories_Category = CType(New ColumnHeader(), ColumnHeader)
		Me.imlImages = New ImageList(Me.components)
		Me.lvwEntries = New ListView()
		Me.lvwEntries_Time = CType(New ColumnHeader(), ColumnHeader)
		Me.lvwEntries_Text = CType(New ColumnHeader(), ColumnHeader)
		Me.cboDates = New ComboBoxEx()
		Me.ctxMenu = New ContextMenuStrip(Me.components)
		Me.ctxMenu_SaveToClipboard = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_SaveToClipboard_CurrentCategory = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_SaveToClipboard_AllCategories = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_SaveToFile = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_SaveToFile_CurrentCategory = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_SaveToFile_AllCategories = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.ctxMenu_Separator1 = CType(New ToolStripSeparator(), ToolStripSeparator)
		Me.ctxMenu_ClearLog = CType(New ToolStripMenuItem(), ToolStripMenuItem)
		Me.dlgSave = New SaveFileDialog()
		Me.ctxMenu.SuspendLayout()
		Me.SuspendLayout()
		'
		'WindowSizerBottom
		'
		Me.WindowSizerBottom.Location = New Point(2, 388)
		Me.WindowSizerBottom.Size = New Size(845, 10)
		'
		'WindowSizerBottomRight
		'
		Me.WindowSizerBottomRight.Location = New Point(848, 380)
		'
		'WindowSizerRight
		'
		Me.WindowSizerRight.Location = New Point(858, 30)
		Me.WindowSizerRight.Size = New Size(9, 358)
		'
		'WindowSizerLeft
		'
		Me.WindowSizerLeft.Size = New Size(9, 358)
		'
		'WindowButtons
		'
		Me.WindowButtons.Location = New Point(797, 1)
		Me.WindowButtons.Size = New Size(70, 23)
		'
		'lvwCategories
		'
		Me.lvwCategories.AlternateLineColor = Color.Empty
		Me.lvwCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lvwCategories.CheckBoxes = True
		Me.lvwCategories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwCategories_Category})
		Me.lvwCategories.FullRowSelect = True
		Me.lvwCategories.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lvwCategories.InsertionMarkColor = System.Drawing.SystemColors.HotTrack
		Me.lvwCategories.Location = New System.Drawing.Point(8, 91)
		Me.lvwCategories.MultiSelect = False
		Me.lvwCategories.Name = "lvwCategories"
		Me.lvwCategories.Size = New System.Drawing.Size(200, 300)
		Me.lvwCategories.SmallImageList = Me.imlImages
		Me.lvwCategories.TabIndex = 12
		Me.lvwCategories.UseCompatibleStateImageBehavior = False
		Me.lvwCategories.View = System.Windows.Forms.View.Details
		'
		'lvwCategories_Category
		'
		Me.lvwCategories_Category.Text = "Categories"
		Me.lvwCategories_Category.Width = 177
		'
		'imlImages
		'
		Me.imlImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.imlImages.ImageSize = New System.Drawing.Size(16, 16)
		Me.imlImages.TransparentColor = System.Drawing.Color.Transparent
		'
		'lvwEntries
		'
		Me.lvwEntries.AlternateLineColor = Color.Empty
		Me.lvwEntries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwEntries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwEntries_Time, Me.lvwEntries_Text})
		Me.lvwEntries.FullRowSelect = True
		Me.lvwEntries.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.lvwEntries.InsertionMarkColor = System.Drawing.SystemColors.HotTrack
		Me.lvwEntries.Location = New System.Drawing.Point(212, 63)
		Me.lvwEntries.MultiSelect = False
		Me.lvwEntries.Name = "lvwEntries"
		Me.lvwEntries.Size = New System.Drawing.Size(647, 328)
		Me.lvwEntries.SmallImageList = Me.imlImages
		Me.lvwEntries.TabIndex = 13
		Me.lvwEntries.UseCompatibleStateImageBehavior = False
		Me.lvwEntries.View = System.Windows.Forms.View.Details
		'
		'lvwEntries_Time
		'
		Me.lvwEntries_Time.Text = "Time"
		Me.lvwEntries_Time.Width = 151
		'
		'lvwEntries_Text
		'
		Me.lvwEntries_Text.Text = "Event"
		Me.lvwEntries_Text.Width = 474
		'
		'cboDates
		'
		Me.cboDates.BackColor = System.Drawing.Color.White
		Me.cboDates.ComboBoxStyle = ComboBoxEx.ComboBoxStyles.DropDownList
		Me.cboDates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
		Me.cboDates.DropDownBackEndColor = System.Drawing.SystemColors.Window
		Me.cboDates.DropDownBackStartColor = System.Drawing.SystemColors.Window
		Me.cboDates.DropDownHeight = 300
		Me.cboDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDates.FormattingEnabled = True
		Me.cboDates.HighlightOverrideColor = System.Drawing.Color.Empty
		Me.cboDates.IntegralHeight = False
		Me.cboDates.Location = New System.Drawing.Point(8, 63)
		Me.cboDates.Name = "cboDates"
		Me.cboDates.Size = New System.Drawing.Size(200, 24)
		Me.cboDates.TabIndex = 14
		'
		'ctxMenu
		'
		Me.ctxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_SaveToClipboard, Me.ctxMenu_SaveToFile, Me.ctxMenu_Separator1, Me.ctxMenu_ClearLog})
		Me.ctxMenu.Name = "ctxMenu"
		Me.ctxMenu.Size = New System.Drawing.Size(181, 98)
		'
		'ctxMenu_SaveToClipboard
		'
		Me.ctxMenu_SaveToClipboard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_SaveToClipboard_CurrentCategory, Me.ctxMenu_SaveToClipboard_AllCategories})
		Me.ctxMenu_SaveToClipboard.Name = "ctxMenu_SaveToClipboard"
		Me.ctxMenu_SaveToClipboard.Size = New System.Drawing.Size(180, 22)
		Me.ctxMenu_SaveToClipboard.Text = "Save to &Clipboard..."
		'
		'ctxMenu_SaveToClipboard_CurrentCategory
		'
		Me.ctxMenu_SaveToClipboard_CurrentCategory.Name = "ctxMenu_SaveToClipboard_CurrentCategory"
		Me.ctxMenu_SaveToClipboard_CurrentCategory.Size = New System.Drawing.Size(165, 22)
		Me.ctxMenu_SaveToClipboard_CurrentCategory.Text = "&Current Category"
		'
		'ctxMenu_SaveToClipboard_AllCategories
		'
		Me.ctxMenu_SaveToClipboard_AllCategories.Name = "ctxMenu_SaveToClipboard_AllCategories"
		Me.ctxMenu_SaveToClipboard_AllCategories.Size = New System.Drawing.Size(165, 22)
		Me.ctxMenu_SaveToClipboard_AllCategories.Text = "&All Categories"
		'
		'ctxMenu_SaveToFile
		'
		Me.ctxMenu_SaveToFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMenu_SaveToFile_CurrentCategory, Me.ctxMenu_SaveToFile_AllCategories})
		Me.ctxMenu_SaveToFile.Name = "ctxMenu_SaveToFile"
		Me.ctxMenu_SaveToFile.Size = New System.Drawing.Size(180, 22)
		Me.ctxMenu_SaveToFile.Text = "Save to &File..."
		'
		'ctxMenu_SaveToFile_CurrentCategory
		'
		Me.ctxMenu_SaveToFile_CurrentCategory.Name = "ctxMenu_SaveToFile_CurrentCategory"
		Me.ctxMenu_SaveToFile_CurrentCategory.Size = New System.Drawing.Size(165, 22)
		Me.ctxMenu_SaveToFile_CurrentCategory.Text = "&Current Category"
		'
		'ctxMenu_SaveToFile_AllCategories
		'
		Me.ctxMenu_SaveToFile_AllCategories.Name = "ctxMenu_SaveToFile_AllCategories"
		Me.ctxMenu_SaveToFile_AllCategories.Size = New System.Drawing.Size(165, 22)
		Me.ctxMenu_SaveToFile_AllCategories.Text = "&All Categories"
		'
		'ctxMenu_Separator1
		'
		Me.ctxMenu_Separator1.Name = "ctxMenu_Separator1"
		Me.ctxMenu_Separator1.Size = New System.Drawing.Size(177, 6)
		'
		'ctxMenu_ClearLog
		'
		Me.ctxMenu_ClearLog.Name = "ctxMenu_ClearLog"
		Me.ctxMenu_ClearLog.Size = New System.Drawing.Size(180, 22)
		Me.ctxMenu_ClearLog.Text = "Cl&ear Log"
		'
		'Logging
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(867, 399)
		Me.Controls.Add(Me.cboDates)
		Me.Controls.Add(Me.lvwEntries)
		Me.Controls.Add(Me.lvwCategories)
		Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.Sizeable
		Me.MaximizeBox = False
		Me.MenuButton = True
		Me.MenuButtonContextMenuStrip = Me.ctxMenu
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(437, 184)
		Me.Name = "Logging"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Logging"
		Me.TextLeftEdge = 16
		Me.TextTopEdge = 5
		Me.WindowButtonsVisible = True
		Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
		Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
		Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
		Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
		Me.Controls.SetChildIndex(Me.lvwCategories, 0)
		Me.Controls.SetChildIndex(Me.lvwEntries, 0)
		Me.Controls.SetChildIndex(Me.cboDates, 0)
		Me.Controls.SetChildIndex(Me.WindowButtons, 0)
		Me.ctxMenu.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lvwCategories As ListView
	Friend WithEvents lvwEntries As ListView
	Friend WithEvents cboDates As ComboBoxEx
	Friend WithEvents lvwCategories_Category As ColumnHeader
	Friend WithEvents imlImages As ImageList
	Friend WithEvents lvwEntries_Time As ColumnHeader
	Friend WithEvents lvwEntries_Text As ColumnHeader
	Friend WithEvents ctxMenu As ContextMenuStrip
	Friend WithEvents ctxMenu_SaveToClipboard As ToolStripMenuItem
	Friend WithEvents ctxMenu_Separator1 As ToolStripSeparator
	Friend WithEvents ctxMenu_ClearLog As ToolStripMenuItem
	Friend WithEvents ctxMenu_SaveToClipboard_CurrentCategory As ToolStripMenuItem
	Friend WithEvents ctxMenu_SaveToClipboard_AllCategories As ToolStripMenuItem
	Friend WithEvents ctxMenu_SaveToFile As ToolStripMenuItem
	Friend WithEvents ctxMenu_SaveToFile_CurrentCategory As ToolStripMenuItem
	Friend WithEvents ctxMenu_SaveToFile_AllCategories As ToolStripMenuItem
	Friend WithEvents dlgSave As SaveFileDialog
End Class
End Namespace
