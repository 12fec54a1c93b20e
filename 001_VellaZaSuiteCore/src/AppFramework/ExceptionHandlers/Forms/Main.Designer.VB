#Region "Namespaces"
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.Forms.Controls
#End Region

Namespace AppFramework.ExceptionHandlers.Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
        Inherits VellaZa.Suite.Metro.Forms.MetroForm

        'Form overrides dispose to clean up the component list.
        <DebuggerNonUserCode()> _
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
        <DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
            Me.labIntroduction_Description = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.cmdIntroduction_SeeReportDetails = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.ctxIntroduction_SeeReportDetails = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.ctxIntroduction_SeeReportDetails_TryAndContinue = New System.Windows.Forms.ToolStripMenuItem()
            Me.ctxIntroduction_SeeReportDetails_Restart = New System.Windows.Forms.ToolStripMenuItem()
            Me.ctxIntroduction_SeeReportDetails_Separator1 = New System.Windows.Forms.ToolStripSeparator()
            Me.ctxIntroduction_SeeReportDetails_Exit = New System.Windows.Forms.ToolStripMenuItem()
            Me.panelIntroduction = New System.Windows.Forms.Panel()
            Me.graIntroduction_SubmittingReport = New VellaZa.Suite.Controls.GradientPanel()
            Me.graIntroduction_SubmittingReport_Shadow = New VellaZa.Suite.Controls.SimpleGradientPanel()
            Me.MetroLabel1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.txtIntroduction_UserComments = New System.Windows.Forms.TextBox()
            Me.chkIntroduction_IncludeLog = New VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox()
            Me.cmdIntroduction_SendReport = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.panelReportDetails = New System.Windows.Forms.Panel()
            Me.panelReportDetails_Description = New VellaZa.Suite.Controls.GradientPanel()
            Me.lnkReportDetails_Description_CopyToClipboard = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
            Me.lnkReportDetails_Description_BackToMenu = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
            Me.lvwReportDetails_Details = New VellaZa.Suite.Controls.ListView()
            Me.lvwReportDetails_Details_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
            Me.lvwReportDetails_Details_Value = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
            Me.imlImages = New System.Windows.Forms.ImageList(Me.components)
            Me.panelSubmitted = New System.Windows.Forms.Panel()
            Me.labSubmitted_ExitApplication = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.cmdSubmitted_ExitApplication = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.labSubmitted_RestartApplication = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.labSubmitted_TryAndContinue = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.cmdSubmitted_TryAndContinue = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.cmdSubmitted_RestartApplication = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.lnkSubmitted_ReportLink = New System.Windows.Forms.LinkLabel()
            Me.MetroLabel2 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.ToolTipEx = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
            Me.cmdIntroductionForViewer_Exit = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.cmdIntroductionForViewer_TryAndContinue = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.cmdIntroductionForViewer_Restart = New VellaZa.Suite.Metro.Forms.Controls.MetroButton()
            Me.lnkIntroductionForViewer_SeeReportDetails = New System.Windows.Forms.LinkLabel()
            Me.panelIntroductionForViewer = New System.Windows.Forms.Panel()
            Me.labIntroductionForViewer_Exit = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.labIntroductionForViewer_Restart = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.labIntroductionForViewer_TryAndContinue = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.labIntroductionForViewer_Introduction = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
            Me.ctxIntroduction_SeeReportDetails.SuspendLayout()
            Me.panelIntroduction.SuspendLayout()
            Me.panelReportDetails.SuspendLayout()
            Me.panelReportDetails_Description.SuspendLayout()
            Me.panelSubmitted.SuspendLayout()
            Me.panelIntroductionForViewer.SuspendLayout()
            Me.SuspendLayout()
            '
            'WindowSizerBottom
            '
            Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 511)
            Me.WindowSizerBottom.Size = New System.Drawing.Size(627, 10)
            '
            'WindowSizerBottomRight
            '
            Me.WindowSizerBottomRight.Location = New System.Drawing.Point(630, 503)
            '
            'WindowSizerRight
            '
            Me.WindowSizerRight.Location = New System.Drawing.Point(640, 30)
            Me.WindowSizerRight.Size = New System.Drawing.Size(9, 481)
            '
            'WindowSizerLeft
            '
            Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 481)
            '
            'WindowButtons
            '
            Me.WindowButtons.Location = New System.Drawing.Point(625, 1)
            Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
            '
            'labIntroduction_Description
            '
            Me.labIntroduction_Description.BackColor = System.Drawing.Color.Transparent
            Me.labIntroduction_Description.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.labIntroduction_Description.ForeColor = System.Drawing.Color.Maroon
            Me.labIntroduction_Description.Location = New System.Drawing.Point(35, 18)
            Me.labIntroduction_Description.Name = "labIntroduction_Description"
            Me.labIntroduction_Description.Size = New System.Drawing.Size(585, 140)
            Me.labIntroduction_Description.TabIndex = 13
            Me.labIntroduction_Description.Text = resources.GetString("labIntroduction_Description.Text")
            '
            'cmdIntroduction_SeeReportDetails
            '
            Me.cmdIntroduction_SeeReportDetails.BackColor = System.Drawing.Color.Transparent
            Me.cmdIntroduction_SeeReportDetails.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdIntroduction_SeeReportDetails.Location = New System.Drawing.Point(37, 385)
            Me.cmdIntroduction_SeeReportDetails.Name = "cmdIntroduction_SeeReportDetails"
            Me.cmdIntroduction_SeeReportDetails.Size = New System.Drawing.Size(156, 35)
            Me.cmdIntroduction_SeeReportDetails.SplitContextMenu = Me.ctxIntroduction_SeeReportDetails
            Me.cmdIntroduction_SeeReportDetails.SplitSide = VellaZa.Suite.Metro.Forms.Controls.MetroBaseControl.Sides.Right
            Me.cmdIntroduction_SeeReportDetails.TabIndex = 1
            Me.cmdIntroduction_SeeReportDetails.Text = "see report details"
            Me.ToolTipEx.SetToolTip(Me.cmdIntroduction_SeeReportDetails, "See Report Details|See all the information that is sent with your report when it " &
        "is submitted." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click on the Back to Menu link within the Report view to get back to this scree" &
        "n.")
            Me.cmdIntroduction_SeeReportDetails.UseVisualStyleBackColor = False
            '
            'ctxIntroduction_SeeReportDetails
            '
            Me.ctxIntroduction_SeeReportDetails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxIntroduction_SeeReportDetails_TryAndContinue, Me.ctxIntroduction_SeeReportDetails_Restart, Me.ctxIntroduction_SeeReportDetails_Separator1, Me.ctxIntroduction_SeeReportDetails_Exit})
            Me.ctxIntroduction_SeeReportDetails.Name = "ctxIntroduction_SeeReportDetails"
            Me.ctxIntroduction_SeeReportDetails.Size = New System.Drawing.Size(175, 76)
            '
            'ctxIntroduction_SeeReportDetails_TryAndContinue
            '
            Me.ctxIntroduction_SeeReportDetails_TryAndContinue.Name = "ctxIntroduction_SeeReportDetails_TryAndContinue"
            Me.ctxIntroduction_SeeReportDetails_TryAndContinue.Size = New System.Drawing.Size(174, 22)
            Me.ctxIntroduction_SeeReportDetails_TryAndContinue.Text = "Try && &Continue"
            '
            'ctxIntroduction_SeeReportDetails_Restart
            '
            Me.ctxIntroduction_SeeReportDetails_Restart.Name = "ctxIntroduction_SeeReportDetails_Restart"
            Me.ctxIntroduction_SeeReportDetails_Restart.Size = New System.Drawing.Size(174, 22)
            Me.ctxIntroduction_SeeReportDetails_Restart.Text = "&Restart Application"
            '
            'ctxIntroduction_SeeReportDetails_Separator1
            '
            Me.ctxIntroduction_SeeReportDetails_Separator1.Name = "ctxIntroduction_SeeReportDetails_Separator1"
            Me.ctxIntroduction_SeeReportDetails_Separator1.Size = New System.Drawing.Size(171, 6)
            '
            'ctxIntroduction_SeeReportDetails_Exit
            '
            Me.ctxIntroduction_SeeReportDetails_Exit.Name = "ctxIntroduction_SeeReportDetails_Exit"
            Me.ctxIntroduction_SeeReportDetails_Exit.Size = New System.Drawing.Size(174, 22)
            Me.ctxIntroduction_SeeReportDetails_Exit.Text = "E&xit Application"
            '
            'panelIntroduction
            '
            Me.panelIntroduction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panelIntroduction.BackColor = System.Drawing.Color.Transparent
            Me.panelIntroduction.Controls.Add(Me.graIntroduction_SubmittingReport)
            Me.panelIntroduction.Controls.Add(Me.graIntroduction_SubmittingReport_Shadow)
            Me.panelIntroduction.Controls.Add(Me.MetroLabel1)
            Me.panelIntroduction.Controls.Add(Me.txtIntroduction_UserComments)
            Me.panelIntroduction.Controls.Add(Me.chkIntroduction_IncludeLog)
            Me.panelIntroduction.Controls.Add(Me.cmdIntroduction_SendReport)
            Me.panelIntroduction.Controls.Add(Me.cmdIntroduction_SeeReportDetails)
            Me.panelIntroduction.Controls.Add(Me.labIntroduction_Description)
            Me.panelIntroduction.Location = New System.Drawing.Point(4, 59)
            Me.panelIntroduction.Name = "panelIntroduction"
            Me.panelIntroduction.Size = New System.Drawing.Size(641, 459)
            Me.panelIntroduction.TabIndex = 15
            '
            'graIntroduction_SubmittingReport
            '
            Me.graIntroduction_SubmittingReport.BorderColor = System.Drawing.SystemColors.ScrollBar
            Me.graIntroduction_SubmittingReport.BorderHighlight = System.Drawing.SystemColors.ControlDark
            Me.graIntroduction_SubmittingReport.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
            Me.graIntroduction_SubmittingReport.Borders = VellaZa.Suite.Controls.GradientPanel.BordersFlag.All
            Me.graIntroduction_SubmittingReport.BordersStyle = System.Windows.Forms.Border3DStyle.Flat
            Me.graIntroduction_SubmittingReport.EndColor = System.Drawing.SystemColors.Control
            Me.graIntroduction_SubmittingReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.graIntroduction_SubmittingReport.HighlightAlpha = 0
            Me.graIntroduction_SubmittingReport.Location = New System.Drawing.Point(201, 274)
            Me.graIntroduction_SubmittingReport.MiddleColor = System.Drawing.SystemColors.Window
            Me.graIntroduction_SubmittingReport.Name = "graIntroduction_SubmittingReport"
            Me.graIntroduction_SubmittingReport.PanelStyle = VellaZa.Suite.Controls.GradientPanel.GradientStyle.Right
            Me.graIntroduction_SubmittingReport.Size = New System.Drawing.Size(238, 36)
            Me.graIntroduction_SubmittingReport.StartColor = System.Drawing.SystemColors.Control
            Me.graIntroduction_SubmittingReport.TabIndex = 19
            Me.graIntroduction_SubmittingReport.TextColor = System.Drawing.Color.DarkGreen
            Me.graIntroduction_SubmittingReport.TextString = "... submitting report ..."
            Me.graIntroduction_SubmittingReport.TitleColor = System.Drawing.SystemColors.ControlText
            Me.graIntroduction_SubmittingReport.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
            Me.ToolTipEx.SetToolTip(Me.graIntroduction_SubmittingReport, "Submitting Report|Please wait while your report is submitted...")
            Me.graIntroduction_SubmittingReport.Visible = False
            '
            'graIntroduction_SubmittingReport_Shadow
            '
            Me.graIntroduction_SubmittingReport_Shadow.EndColor = System.Drawing.SystemColors.Control
            Me.graIntroduction_SubmittingReport_Shadow.Location = New System.Drawing.Point(201, 309)
            Me.graIntroduction_SubmittingReport_Shadow.Name = "graIntroduction_SubmittingReport_Shadow"
            Me.graIntroduction_SubmittingReport_Shadow.Size = New System.Drawing.Size(238, 4)
            Me.graIntroduction_SubmittingReport_Shadow.StartColor = System.Drawing.SystemColors.ScrollBar
            Me.graIntroduction_SubmittingReport_Shadow.TabIndex = 20
            Me.ToolTipEx.SetToolTip(Me.graIntroduction_SubmittingReport_Shadow, "Submitting Report|Please wait while your report is submitted...")
            Me.graIntroduction_SubmittingReport_Shadow.Visible = False
            '
            'MetroLabel1
            '
            Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
            Me.MetroLabel1.ForeColor = System.Drawing.Color.Red
            Me.MetroLabel1.Location = New System.Drawing.Point(36, 181)
            Me.MetroLabel1.Name = "MetroLabel1"
            Me.MetroLabel1.Size = New System.Drawing.Size(563, 34)
            Me.MetroLabel1.TabIndex = 18
            Me.MetroLabel1.Text = "Please give any additional information that you think may help with fixing this i" &
    "ssue (eg. what happened just before the error occurred, any relevant settings, e" &
    "tc). This is optional, but helpful."
            '
            'txtIntroduction_UserComments
            '
            Me.txtIntroduction_UserComments.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtIntroduction_UserComments.Location = New System.Drawing.Point(37, 217)
            Me.txtIntroduction_UserComments.Multiline = True
            Me.txtIntroduction_UserComments.Name = "txtIntroduction_UserComments"
            Me.txtIntroduction_UserComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.txtIntroduction_UserComments.Size = New System.Drawing.Size(560, 152)
            Me.txtIntroduction_UserComments.TabIndex = 0
            '
            'chkIntroduction_IncludeLog
            '
            Me.chkIntroduction_IncludeLog.AutoSize = True
            Me.chkIntroduction_IncludeLog.BackColor = System.Drawing.Color.Transparent
            Me.chkIntroduction_IncludeLog.Checked = True
            Me.chkIntroduction_IncludeLog.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkIntroduction_IncludeLog.Font = New System.Drawing.Font("Segoe UI", 9.0!)
            Me.chkIntroduction_IncludeLog.Location = New System.Drawing.Point(294, 393)
            Me.chkIntroduction_IncludeLog.Name = "chkIntroduction_IncludeLog"
            Me.chkIntroduction_IncludeLog.Size = New System.Drawing.Size(147, 19)
            Me.chkIntroduction_IncludeLog.TabIndex = 2
            Me.chkIntroduction_IncludeLog.Text = "Include application log"
            Me.ToolTipEx.SetToolTip(Me.chkIntroduction_IncludeLog, "Include the application log with the report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The log may contain further info" &
        "rmation on what happened just before the crash occurred and would be helpful if " &
        "submitted.")
            Me.chkIntroduction_IncludeLog.UseVisualStyleBackColor = False
            '
            'cmdIntroduction_SendReport
            '
            Me.cmdIntroduction_SendReport.BackColor = System.Drawing.Color.Transparent
            Me.cmdIntroduction_SendReport.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdIntroduction_SendReport.Location = New System.Drawing.Point(447, 385)
            Me.cmdIntroduction_SendReport.Name = "cmdIntroduction_SendReport"
            Me.cmdIntroduction_SendReport.Size = New System.Drawing.Size(150, 35)
            Me.cmdIntroduction_SendReport.TabIndex = 3
            Me.cmdIntroduction_SendReport.Text = "send report"
            Me.ToolTipEx.SetToolTip(Me.cmdIntroduction_SendReport, resources.GetString("cmdIntroduction_SendReport.ToolTip"))
            Me.cmdIntroduction_SendReport.UseVisualStyleBackColor = False
            '
            'panelReportDetails
            '
            Me.panelReportDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panelReportDetails.BackColor = System.Drawing.Color.Transparent
            Me.panelReportDetails.Controls.Add(Me.panelReportDetails_Description)
            Me.panelReportDetails.Controls.Add(Me.lvwReportDetails_Details)
            Me.panelReportDetails.Location = New System.Drawing.Point(4, 59)
            Me.panelReportDetails.Name = "panelReportDetails"
            Me.panelReportDetails.Size = New System.Drawing.Size(641, 459)
            Me.panelReportDetails.TabIndex = 16
            '
            'panelReportDetails_Description
            '
            Me.panelReportDetails_Description.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panelReportDetails_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panelReportDetails_Description.Body = "Please select an item from above for its description..."
            Me.panelReportDetails_Description.BorderColor = System.Drawing.Color.Gray
            Me.panelReportDetails_Description.BorderHighlight = System.Drawing.SystemColors.ControlDark
            Me.panelReportDetails_Description.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
            Me.panelReportDetails_Description.BorderStyle = VellaZa.Suite.Controls.GradientPanel.BorderFlags.TopLeftRight
            Me.panelReportDetails_Description.Controls.Add(Me.lnkReportDetails_Description_CopyToClipboard)
            Me.panelReportDetails_Description.Controls.Add(Me.lnkReportDetails_Description_BackToMenu)
            Me.panelReportDetails_Description.DisplayGradient = False
            Me.panelReportDetails_Description.EndColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
            Me.panelReportDetails_Description.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.panelReportDetails_Description.ForeColor = System.Drawing.Color.DimGray
            Me.panelReportDetails_Description.Location = New System.Drawing.Point(4, 356)
            Me.panelReportDetails_Description.MiddleColor = System.Drawing.SystemColors.ScrollBar
            Me.panelReportDetails_Description.Name = "panelReportDetails_Description"
            Me.panelReportDetails_Description.Size = New System.Drawing.Size(633, 99)
            Me.panelReportDetails_Description.TabIndex = 1
            Me.panelReportDetails_Description.TextColor = System.Drawing.SystemColors.ControlText
            Me.panelReportDetails_Description.Title = "Description"
            Me.panelReportDetails_Description.TitleBodyOffset = New System.Drawing.Point(5, 5)
            Me.panelReportDetails_Description.TitleColor = System.Drawing.Color.DarkGray
            Me.panelReportDetails_Description.TitleFont = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            '
            'lnkReportDetails_Description_CopyToClipboard
            '
            Me.lnkReportDetails_Description_CopyToClipboard.BackColor = System.Drawing.Color.Transparent
            Me.lnkReportDetails_Description_CopyToClipboard.Cursor = System.Windows.Forms.Cursors.Hand
            Me.lnkReportDetails_Description_CopyToClipboard.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lnkReportDetails_Description_CopyToClipboard.Image = My.Resources.Resources.clipboard
            Me.lnkReportDetails_Description_CopyToClipboard.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lnkReportDetails_Description_CopyToClipboard.Location = New System.Drawing.Point(499, 78)
            Me.lnkReportDetails_Description_CopyToClipboard.Name = "lnkReportDetails_Description_CopyToClipboard"
            Me.lnkReportDetails_Description_CopyToClipboard.Size = New System.Drawing.Size(132, 18)
            Me.lnkReportDetails_Description_CopyToClipboard.TabIndex = 4
            Me.lnkReportDetails_Description_CopyToClipboard.Text = "Copy to Clipboard"
            Me.lnkReportDetails_Description_CopyToClipboard.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Highlighted
            Me.ToolTipEx.SetToolTip(Me.lnkReportDetails_Description_CopyToClipboard, "Copy the contents of the report (and accompanying application log) to the clipboa" &
        "rd.")
            '
            'lnkReportDetails_Description_BackToMenu
            '
            Me.lnkReportDetails_Description_BackToMenu.BackColor = System.Drawing.Color.Transparent
            Me.lnkReportDetails_Description_BackToMenu.Cursor = System.Windows.Forms.Cursors.Hand
            Me.lnkReportDetails_Description_BackToMenu.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lnkReportDetails_Description_BackToMenu.Image = My.Resources.Resources.arrow_left
            Me.lnkReportDetails_Description_BackToMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lnkReportDetails_Description_BackToMenu.Location = New System.Drawing.Point(6, 78)
            Me.lnkReportDetails_Description_BackToMenu.Name = "lnkReportDetails_Description_BackToMenu"
            Me.lnkReportDetails_Description_BackToMenu.Size = New System.Drawing.Size(109, 18)
            Me.lnkReportDetails_Description_BackToMenu.TabIndex = 0
            Me.lnkReportDetails_Description_BackToMenu.Text = "Back to Menu"
            Me.lnkReportDetails_Description_BackToMenu.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.lnkReportDetails_Description_BackToMenu.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Highlighted
            Me.ToolTipEx.SetToolTip(Me.lnkReportDetails_Description_BackToMenu, "Go back to the main screen where you can choose what to do...")
            '
            'lvwReportDetails_Details
            '
            Me.lvwReportDetails_Details.AlternateLineColor = System.Drawing.Color.Empty
            Me.lvwReportDetails_Details.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lvwReportDetails_Details.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwReportDetails_Details_Name, Me.lvwReportDetails_Details_Value})
            Me.lvwReportDetails_Details.FullRowSelect = True
            Me.lvwReportDetails_Details.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
            Me.lvwReportDetails_Details.InsertionMarkColor = System.Drawing.SystemColors.HotTrack
            Me.lvwReportDetails_Details.Location = New System.Drawing.Point(4, 4)
            Me.lvwReportDetails_Details.MultiSelect = False
            Me.lvwReportDetails_Details.Name = "lvwReportDetails_Details"
            Me.lvwReportDetails_Details.Size = New System.Drawing.Size(633, 348)
            Me.lvwReportDetails_Details.SmallImageList = Me.imlImages
            Me.lvwReportDetails_Details.TabIndex = 0
            Me.lvwReportDetails_Details.UseCompatibleStateImageBehavior = False
            Me.lvwReportDetails_Details.View = System.Windows.Forms.View.Details
            '
            'lvwReportDetails_Details_Name
            '
            Me.lvwReportDetails_Details_Name.Text = "Name"
            Me.lvwReportDetails_Details_Name.Width = 262
            '
            'lvwReportDetails_Details_Value
            '
            Me.lvwReportDetails_Details_Value.Text = "Value"
            Me.lvwReportDetails_Details_Value.Width = 349
            '
            'imlImages
            '
            Me.imlImages.ImageStream = CType(resources.GetObject("imlImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.imlImages.TransparentColor = System.Drawing.Color.Transparent
            Me.imlImages.Images.SetKeyName(0, "Exception")
            Me.imlImages.Images.SetKeyName(1, "Environment")
            Me.imlImages.Images.SetKeyName(2, "System")
            Me.imlImages.Images.SetKeyName(3, "Application")
            Me.imlImages.Images.SetKeyName(4, "AppFramework")
            Me.imlImages.Images.SetKeyName(5, "AdditionalData")
            Me.imlImages.Images.SetKeyName(6, "Exception")
            '
            'panelSubmitted
            '
            Me.panelSubmitted.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panelSubmitted.BackColor = System.Drawing.Color.Transparent
            Me.panelSubmitted.Controls.Add(Me.labSubmitted_ExitApplication)
            Me.panelSubmitted.Controls.Add(Me.cmdSubmitted_ExitApplication)
            Me.panelSubmitted.Controls.Add(Me.labSubmitted_RestartApplication)
            Me.panelSubmitted.Controls.Add(Me.labSubmitted_TryAndContinue)
            Me.panelSubmitted.Controls.Add(Me.cmdSubmitted_TryAndContinue)
            Me.panelSubmitted.Controls.Add(Me.cmdSubmitted_RestartApplication)
            Me.panelSubmitted.Controls.Add(Me.lnkSubmitted_ReportLink)
            Me.panelSubmitted.Controls.Add(Me.MetroLabel2)
            Me.panelSubmitted.Location = New System.Drawing.Point(4, 59)
            Me.panelSubmitted.Name = "panelSubmitted"
            Me.panelSubmitted.Size = New System.Drawing.Size(641, 459)
            Me.panelSubmitted.TabIndex = 17
            '
            'labSubmitted_ExitApplication
            '
            Me.labSubmitted_ExitApplication.BackColor = System.Drawing.Color.Transparent
            Me.labSubmitted_ExitApplication.Location = New System.Drawing.Point(228, 370)
            Me.labSubmitted_ExitApplication.Name = "labSubmitted_ExitApplication"
            Me.labSubmitted_ExitApplication.Size = New System.Drawing.Size(360, 50)
            Me.labSubmitted_ExitApplication.TabIndex = 9
            Me.labSubmitted_ExitApplication.Text = "Entirely exit the application."
            '
            'cmdSubmitted_ExitApplication
            '
            Me.cmdSubmitted_ExitApplication.BackColor = System.Drawing.Color.Transparent
            Me.cmdSubmitted_ExitApplication.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdSubmitted_ExitApplication.Location = New System.Drawing.Point(72, 370)
            Me.cmdSubmitted_ExitApplication.Name = "cmdSubmitted_ExitApplication"
            Me.cmdSubmitted_ExitApplication.Size = New System.Drawing.Size(150, 35)
            Me.cmdSubmitted_ExitApplication.TabIndex = 3
            Me.cmdSubmitted_ExitApplication.Text = "e&xit application"
            Me.ToolTipEx.SetToolTip(Me.cmdSubmitted_ExitApplication, "Completely exit the application, without re-lauching it.")
            Me.cmdSubmitted_ExitApplication.UseVisualStyleBackColor = False
            '
            'labSubmitted_RestartApplication
            '
            Me.labSubmitted_RestartApplication.BackColor = System.Drawing.Color.Transparent
            Me.labSubmitted_RestartApplication.Location = New System.Drawing.Point(228, 288)
            Me.labSubmitted_RestartApplication.Name = "labSubmitted_RestartApplication"
            Me.labSubmitted_RestartApplication.Size = New System.Drawing.Size(360, 50)
            Me.labSubmitted_RestartApplication.TabIndex = 7
            Me.labSubmitted_RestartApplication.Text = "Restart the entire application to ensure a known and stable state."
            '
            'labSubmitted_TryAndContinue
            '
            Me.labSubmitted_TryAndContinue.BackColor = System.Drawing.Color.Transparent
            Me.labSubmitted_TryAndContinue.ForeColor = System.Drawing.Color.Maroon
            Me.labSubmitted_TryAndContinue.Location = New System.Drawing.Point(228, 207)
            Me.labSubmitted_TryAndContinue.Name = "labSubmitted_TryAndContinue"
            Me.labSubmitted_TryAndContinue.Size = New System.Drawing.Size(364, 50)
            Me.labSubmitted_TryAndContinue.TabIndex = 6
            Me.labSubmitted_TryAndContinue.Text = "Attempt to continue running the application. Note that it may be unstable or there" &
    " might even be (application-related) data loss in the worst case."
            '
            'cmdSubmitted_TryAndContinue
            '
            Me.cmdSubmitted_TryAndContinue.BackColor = System.Drawing.Color.Transparent
            Me.cmdSubmitted_TryAndContinue.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdSubmitted_TryAndContinue.ForeColor = System.Drawing.Color.Maroon
            Me.cmdSubmitted_TryAndContinue.Location = New System.Drawing.Point(72, 207)
            Me.cmdSubmitted_TryAndContinue.Name = "cmdSubmitted_TryAndContinue"
            Me.cmdSubmitted_TryAndContinue.Size = New System.Drawing.Size(150, 35)
            Me.cmdSubmitted_TryAndContinue.TabIndex = 1
            Me.cmdSubmitted_TryAndContinue.Text = "try and &continue"
            Me.ToolTipEx.SetToolTip(Me.cmdSubmitted_TryAndContinue, resources.GetString("cmdSubmitted_TryAndContinue.ToolTip"))
            Me.cmdSubmitted_TryAndContinue.UseVisualStyleBackColor = False
            '
            'cmdSubmitted_RestartApplication
            '
            Me.cmdSubmitted_RestartApplication.BackColor = System.Drawing.Color.Transparent
            Me.cmdSubmitted_RestartApplication.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdSubmitted_RestartApplication.Location = New System.Drawing.Point(72, 288)
            Me.cmdSubmitted_RestartApplication.Name = "cmdSubmitted_RestartApplication"
            Me.cmdSubmitted_RestartApplication.Size = New System.Drawing.Size(150, 35)
            Me.cmdSubmitted_RestartApplication.TabIndex = 2
            Me.cmdSubmitted_RestartApplication.Text = "&restart application"
            Me.ToolTipEx.SetToolTip(Me.cmdSubmitted_RestartApplication, "Shut down the application and immediately restart it." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This ensures the applicati" &
        "on is running using a fresh, known state and will run normally - unless the cras" &
        "h happens again.")
            Me.cmdSubmitted_RestartApplication.UseVisualStyleBackColor = False
            '
            'lnkSubmitted_ReportLink
            '
            Me.lnkSubmitted_ReportLink.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lnkSubmitted_ReportLink.Image = My.Resources.Resources.earth2_next
            Me.lnkSubmitted_ReportLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lnkSubmitted_ReportLink.Location = New System.Drawing.Point(128, 131)
            Me.lnkSubmitted_ReportLink.Name = "lnkSubmitted_ReportLink"
            Me.lnkSubmitted_ReportLink.Size = New System.Drawing.Size(384, 22)
            Me.lnkSubmitted_ReportLink.TabIndex = 0
            Me.lnkSubmitted_ReportLink.TabStop = True
            Me.lnkSubmitted_ReportLink.Text = "click this link if you'd like to see your submitted report"
            Me.lnkSubmitted_ReportLink.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.ToolTipEx.SetToolTip(Me.lnkSubmitted_ReportLink, resources.GetString("lnkSubmitted_ReportLink.ToolTip"))
            '
            'MetroLabel2
            '
            Me.MetroLabel2.BackColor = System.Drawing.Color.Transparent
            Me.MetroLabel2.ForeColor = System.Drawing.Color.Green
            Me.MetroLabel2.Location = New System.Drawing.Point(34, 18)
            Me.MetroLabel2.Name = "MetroLabel2"
            Me.MetroLabel2.Size = New System.Drawing.Size(585, 113)
            Me.MetroLabel2.TabIndex = 0
            Me.MetroLabel2.Text = resources.GetString("MetroLabel2.Text")
            '
            'ToolTipEx
            '
            Me.ToolTipEx.AutoPopDelay = 32766
            Me.ToolTipEx.FieldSeparator = New Char() {Global.Microsoft.VisualBasic.ChrW(124)}
            Me.ToolTipEx.InitialDelay = 500
            Me.ToolTipEx.OwnerDraw = True
            Me.ToolTipEx.ReshowDelay = 100
            Me.ToolTipEx.SubtitleColor = System.Drawing.SystemColors.HotTrack
            '
            'cmdIntroductionForViewer_Exit
            '
            Me.cmdIntroductionForViewer_Exit.BackColor = System.Drawing.Color.Transparent
            Me.cmdIntroductionForViewer_Exit.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdIntroductionForViewer_Exit.Location = New System.Drawing.Point(72, 370)
            Me.cmdIntroductionForViewer_Exit.Name = "cmdIntroductionForViewer_Exit"
            Me.cmdIntroductionForViewer_Exit.Size = New System.Drawing.Size(150, 35)
            Me.cmdIntroductionForViewer_Exit.TabIndex = 18
            Me.cmdIntroductionForViewer_Exit.Text = "e&xit application"
            Me.ToolTipEx.SetToolTip(Me.cmdIntroductionForViewer_Exit, "Completely exit the application, without re-lauching it.")
            Me.cmdIntroductionForViewer_Exit.UseVisualStyleBackColor = False
            '
            'cmdIntroductionForViewer_TryAndContinue
            '
            Me.cmdIntroductionForViewer_TryAndContinue.BackColor = System.Drawing.Color.Transparent
            Me.cmdIntroductionForViewer_TryAndContinue.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdIntroductionForViewer_TryAndContinue.ForeColor = System.Drawing.Color.Maroon
            Me.cmdIntroductionForViewer_TryAndContinue.Location = New System.Drawing.Point(72, 207)
            Me.cmdIntroductionForViewer_TryAndContinue.Name = "cmdIntroductionForViewer_TryAndContinue"
            Me.cmdIntroductionForViewer_TryAndContinue.Size = New System.Drawing.Size(150, 35)
            Me.cmdIntroductionForViewer_TryAndContinue.TabIndex = 16
            Me.cmdIntroductionForViewer_TryAndContinue.Text = "try and &continue"
            Me.ToolTipEx.SetToolTip(Me.cmdIntroductionForViewer_TryAndContinue, resources.GetString("cmdIntroductionForViewer_TryAndContinue.ToolTip"))
            Me.cmdIntroductionForViewer_TryAndContinue.UseVisualStyleBackColor = False
            '
            'cmdIntroductionForViewer_Restart
            '
            Me.cmdIntroductionForViewer_Restart.BackColor = System.Drawing.Color.Transparent
            Me.cmdIntroductionForViewer_Restart.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdIntroductionForViewer_Restart.Location = New System.Drawing.Point(72, 288)
            Me.cmdIntroductionForViewer_Restart.Name = "cmdIntroductionForViewer_Restart"
            Me.cmdIntroductionForViewer_Restart.Size = New System.Drawing.Size(150, 35)
            Me.cmdIntroductionForViewer_Restart.TabIndex = 17
            Me.cmdIntroductionForViewer_Restart.Text = "&restart application"
            Me.ToolTipEx.SetToolTip(Me.cmdIntroductionForViewer_Restart, "Shut down the application and immediately restart it." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This ensures the applicati" &
        "on is running using a fresh, known state and will run normally - unless the cras" &
        "h happens again.")
            Me.cmdIntroductionForViewer_Restart.UseVisualStyleBackColor = False
            '
            'lnkIntroductionForViewer_SeeReportDetails
            '
            Me.lnkIntroductionForViewer_SeeReportDetails.AutoSize = True
            Me.lnkIntroductionForViewer_SeeReportDetails.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lnkIntroductionForViewer_SeeReportDetails.Location = New System.Drawing.Point(84, 141)
            Me.lnkIntroductionForViewer_SeeReportDetails.Name = "lnkIntroductionForViewer_SeeReportDetails"
            Me.lnkIntroductionForViewer_SeeReportDetails.Size = New System.Drawing.Size(132, 20)
            Me.lnkIntroductionForViewer_SeeReportDetails.TabIndex = 22
            Me.lnkIntroductionForViewer_SeeReportDetails.TabStop = True
            Me.lnkIntroductionForViewer_SeeReportDetails.Text = "See Report Details"
            Me.ToolTipEx.SetToolTip(Me.lnkIntroductionForViewer_SeeReportDetails, "See all crash-related information and optionally copy it to the clipboard.")
            '
            'panelIntroductionForViewer
            '
            Me.panelIntroductionForViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panelIntroductionForViewer.BackColor = System.Drawing.Color.Transparent
            Me.panelIntroductionForViewer.Controls.Add(Me.lnkIntroductionForViewer_SeeReportDetails)
            Me.panelIntroductionForViewer.Controls.Add(Me.labIntroductionForViewer_Exit)
            Me.panelIntroductionForViewer.Controls.Add(Me.cmdIntroductionForViewer_Exit)
            Me.panelIntroductionForViewer.Controls.Add(Me.labIntroductionForViewer_Restart)
            Me.panelIntroductionForViewer.Controls.Add(Me.labIntroductionForViewer_TryAndContinue)
            Me.panelIntroductionForViewer.Controls.Add(Me.cmdIntroductionForViewer_TryAndContinue)
            Me.panelIntroductionForViewer.Controls.Add(Me.cmdIntroductionForViewer_Restart)
            Me.panelIntroductionForViewer.Controls.Add(Me.labIntroductionForViewer_Introduction)
            Me.panelIntroductionForViewer.Location = New System.Drawing.Point(4, 59)
            Me.panelIntroductionForViewer.Name = "panelIntroductionForViewer"
            Me.panelIntroductionForViewer.Size = New System.Drawing.Size(641, 459)
            Me.panelIntroductionForViewer.TabIndex = 18
            '
            'labIntroductionForViewer_Exit
            '
            Me.labIntroductionForViewer_Exit.BackColor = System.Drawing.Color.Transparent
            Me.labIntroductionForViewer_Exit.Location = New System.Drawing.Point(228, 370)
            Me.labIntroductionForViewer_Exit.Name = "labIntroductionForViewer_Exit"
            Me.labIntroductionForViewer_Exit.Size = New System.Drawing.Size(360, 50)
            Me.labIntroductionForViewer_Exit.TabIndex = 21
            Me.labIntroductionForViewer_Exit.Text = "Entirely exit the application."
            '
            'labIntroductionForViewer_Restart
            '
            Me.labIntroductionForViewer_Restart.BackColor = System.Drawing.Color.Transparent
            Me.labIntroductionForViewer_Restart.Location = New System.Drawing.Point(228, 288)
            Me.labIntroductionForViewer_Restart.Name = "labIntroductionForViewer_Restart"
            Me.labIntroductionForViewer_Restart.Size = New System.Drawing.Size(360, 50)
            Me.labIntroductionForViewer_Restart.TabIndex = 20
            Me.labIntroductionForViewer_Restart.Text = "Restart the entire application to ensure a known and stable state."
            '
            'labIntroductionForViewer_TryAndContinue
            '
            Me.labIntroductionForViewer_TryAndContinue.BackColor = System.Drawing.Color.Transparent
            Me.labIntroductionForViewer_TryAndContinue.ForeColor = System.Drawing.Color.Maroon
            Me.labIntroductionForViewer_TryAndContinue.Location = New System.Drawing.Point(228, 207)
            Me.labIntroductionForViewer_TryAndContinue.Name = "labIntroductionForViewer_TryAndContinue"
            Me.labIntroductionForViewer_TryAndContinue.Size = New System.Drawing.Size(364, 50)
            Me.labIntroductionForViewer_TryAndContinue.TabIndex = 19
            Me.labIntroductionForViewer_TryAndContinue.Text = "Attempt to continue running the application. Note that it may be unstable or there" &
    " might even be (application-related) data loss in the worst case."
            '
            'labIntroductionForViewer_Introduction
            '
            Me.labIntroductionForViewer_Introduction.BackColor = System.Drawing.Color.Transparent
            Me.labIntroductionForViewer_Introduction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.labIntroductionForViewer_Introduction.ForeColor = System.Drawing.Color.Maroon
            Me.labIntroductionForViewer_Introduction.Location = New System.Drawing.Point(28, 28)
            Me.labIntroductionForViewer_Introduction.Name = "labIntroductionForViewer_Introduction"
            Me.labIntroductionForViewer_Introduction.Size = New System.Drawing.Size(585, 78)
            Me.labIntroductionForViewer_Introduction.TabIndex = 15
            Me.labIntroductionForViewer_Introduction.Text = "An error seems to have occurred within {app}." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rather than outright crashing, {app} has display" &
        "ed this window containing additional information on the error and allowing you " &
        "to choose what to do."
            '
            'Main
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.ClientSize = New System.Drawing.Size(649, 522)
            Me.Controls.Add(Me.panelIntroduction)
            Me.Controls.Add(Me.panelSubmitted)
            Me.Controls.Add(Me.panelIntroductionForViewer)
            Me.Controls.Add(Me.panelReportDetails)
            Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.BorderOnly
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.MinimumSize = New System.Drawing.Size(225, 67)
            Me.Name = "Main"
            Me.Sizable = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "An Error Has Been Encountered"
            Me.TextDescription = "- error -"
            Me.TextLeftEdge = 16
            Me.TextTopEdge = 5
            Me.WatermarkImage = My.Resources.Resources.error512
            Me.WatermarkImageBrightness = 0.95!
            Me.WatermarkImageOffset = New System.Drawing.Point(50, 100)
            Me.WatermarkImageSaturation = 0.0!
            Me.WindowButtonsVisible = True
            Me.Controls.SetChildIndex(Me.panelReportDetails, 0)
            Me.Controls.SetChildIndex(Me.panelIntroductionForViewer, 0)
            Me.Controls.SetChildIndex(Me.panelSubmitted, 0)
            Me.Controls.SetChildIndex(Me.panelIntroduction, 0)
            Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
            Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
            Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
            Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
            Me.Controls.SetChildIndex(Me.WindowButtons, 0)
            Me.ctxIntroduction_SeeReportDetails.ResumeLayout(False)
            Me.panelIntroduction.ResumeLayout(False)
            Me.panelIntroduction.PerformLayout()
            Me.panelReportDetails.ResumeLayout(False)
            Me.panelReportDetails_Description.ResumeLayout(False)
            Me.panelSubmitted.ResumeLayout(False)
            Me.panelIntroductionForViewer.ResumeLayout(False)
            Me.panelIntroductionForViewer.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents labIntroduction_Description As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents cmdIntroduction_SeeReportDetails As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents panelIntroduction As System.Windows.Forms.Panel
        Friend WithEvents panelReportDetails As System.Windows.Forms.Panel
        Friend WithEvents lvwReportDetails_Details As VellaZa.Suite.Controls.ListView
        Friend WithEvents lvwReportDetails_Details_Name As System.Windows.Forms.ColumnHeader
        Friend WithEvents lvwReportDetails_Details_Value As System.Windows.Forms.ColumnHeader
        Friend WithEvents imlImages As System.Windows.Forms.ImageList
        Friend WithEvents cmdIntroduction_SendReport As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents chkIntroduction_IncludeLog As VellaZa.Suite.Metro.Forms.Controls.MetroCheckBox
        Friend WithEvents panelReportDetails_Description As VellaZa.Suite.Controls.GradientPanel
        Friend WithEvents lnkReportDetails_Description_BackToMenu As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
        Friend WithEvents MetroLabel1 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents txtIntroduction_UserComments As System.Windows.Forms.TextBox
        Friend WithEvents panelSubmitted As System.Windows.Forms.Panel
        Friend WithEvents MetroLabel2 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents lnkSubmitted_ReportLink As System.Windows.Forms.LinkLabel
        Friend WithEvents cmdSubmitted_TryAndContinue As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents cmdSubmitted_RestartApplication As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents labSubmitted_RestartApplication As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents labSubmitted_TryAndContinue As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents ToolTipEx As VellaZa.Suite.Controls.ToolTipEx
        Friend WithEvents labSubmitted_ExitApplication As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents cmdSubmitted_ExitApplication As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents graIntroduction_SubmittingReport As VellaZa.Suite.Controls.GradientPanel
        Friend WithEvents graIntroduction_SubmittingReport_Shadow As VellaZa.Suite.Controls.SimpleGradientPanel
        Friend WithEvents ctxIntroduction_SeeReportDetails As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents ctxIntroduction_SeeReportDetails_TryAndContinue As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ctxIntroduction_SeeReportDetails_Restart As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ctxIntroduction_SeeReportDetails_Separator1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ctxIntroduction_SeeReportDetails_Exit As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents panelIntroductionForViewer As System.Windows.Forms.Panel
        Friend WithEvents labIntroductionForViewer_Introduction As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents lnkIntroductionForViewer_SeeReportDetails As System.Windows.Forms.LinkLabel
        Friend WithEvents labIntroductionForViewer_Exit As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents cmdIntroductionForViewer_Exit As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents labIntroductionForViewer_Restart As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents labIntroductionForViewer_TryAndContinue As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
        Friend WithEvents cmdIntroductionForViewer_TryAndContinue As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents cmdIntroductionForViewer_Restart As VellaZa.Suite.Metro.Forms.Controls.MetroButton
        Friend WithEvents lnkReportDetails_Description_CopyToClipboard As VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel
    End Class

End Namespace
