Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.Forms.Controls

Namespace AppFramework.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutMetroForm
    Inherits MetroForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutMetroForm))
        Me.MetroLabel1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labVersion_Value = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labReleased_Value = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labReleased = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labLinks = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.lnkLinks1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkLinks2 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkLinks3 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkLinks4 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkLinks5 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.lnkLinks6 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.ToolTip = New VellaZa.Suite.Controls.ToolTipEx(Me.components)
        Me.labTarget_Value = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labTarget = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labDisclaimer = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.labBlurb = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.lnkLinks7 = New VellaZa.Suite.Metro.Forms.Controls.MetroLinkLabel()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 271)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(515, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(517, 263)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(528, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 241)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 241)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(513, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'MetroLabel1
        '
        Me.MetroLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroLabel1.Location = New System.Drawing.Point(269, 76)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(45, 13)
        Me.MetroLabel1.TabIndex = 11
        Me.MetroLabel1.Text = "Version"
        Me.ToolTip.SetToolTip(Me.MetroLabel1, "The release version of the application")
        '
        'labVersion_Value
        '
        Me.labVersion_Value.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labVersion_Value.AutoSize = True
        Me.labVersion_Value.BackColor = System.Drawing.Color.Transparent
        Me.labVersion_Value.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labVersion_Value.Location = New System.Drawing.Point(326, 76)
        Me.labVersion_Value.Name = "labVersion_Value"
        Me.labVersion_Value.Size = New System.Drawing.Size(28, 13)
        Me.labVersion_Value.TabIndex = 12
        Me.labVersion_Value.Text = "0.00"
        Me.ToolTip.SetToolTip(Me.labVersion_Value, "The release version of the application")
        '
        'labReleased_Value
        '
        Me.labReleased_Value.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labReleased_Value.AutoSize = True
        Me.labReleased_Value.BackColor = System.Drawing.Color.Transparent
        Me.labReleased_Value.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labReleased_Value.Location = New System.Drawing.Point(326, 95)
        Me.labReleased_Value.Name = "labReleased_Value"
        Me.labReleased_Value.Size = New System.Drawing.Size(16, 13)
        Me.labReleased_Value.TabIndex = 14
        Me.labReleased_Value.Text = "..."
        Me.ToolTip.SetToolTip(Me.labReleased_Value, "The date the application was built")
        '
        'labReleased
        '
        Me.labReleased.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labReleased.AutoSize = True
        Me.labReleased.BackColor = System.Drawing.Color.Transparent
        Me.labReleased.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labReleased.Location = New System.Drawing.Point(261, 95)
        Me.labReleased.Name = "labReleased"
        Me.labReleased.Size = New System.Drawing.Size(53, 13)
        Me.labReleased.TabIndex = 13
        Me.labReleased.Text = "Released"
        Me.ToolTip.SetToolTip(Me.labReleased, "The date the application was made available")
        '
        'labLinks
        '
        Me.labLinks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labLinks.AutoSize = True
        Me.labLinks.BackColor = System.Drawing.Color.Transparent
        Me.labLinks.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labLinks.Location = New System.Drawing.Point(280, 150)
        Me.labLinks.Name = "labLinks"
        Me.labLinks.Size = New System.Drawing.Size(34, 13)
        Me.labLinks.TabIndex = 15
        Me.labLinks.Text = "Links"
        Me.ToolTip.SetToolTip(Me.labLinks, "Any relevant external links for the application")
        '
        'lnkLinks1
        '
        Me.lnkLinks1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks1.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks1.Location = New System.Drawing.Point(326, 149)
        Me.lnkLinks1.Name = "lnkLinks1"
        Me.lnkLinks1.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks1.TabIndex = 17
        Me.lnkLinks1.TabStop = True
        Me.lnkLinks1.Text = "Optional Website Link"
        Me.lnkLinks1.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks1.Visible = False
        '
        'lnkLinks2
        '
        Me.lnkLinks2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks2.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks2.Location = New System.Drawing.Point(326, 166)
        Me.lnkLinks2.Name = "lnkLinks2"
        Me.lnkLinks2.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks2.TabIndex = 18
        Me.lnkLinks2.TabStop = True
        Me.lnkLinks2.Text = "Optional Website Link"
        Me.lnkLinks2.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks2.Visible = False
        '
        'lnkLinks3
        '
        Me.lnkLinks3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks3.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks3.Location = New System.Drawing.Point(326, 183)
        Me.lnkLinks3.Name = "lnkLinks3"
        Me.lnkLinks3.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks3.TabIndex = 19
        Me.lnkLinks3.TabStop = True
        Me.lnkLinks3.Text = "Optional Website Link"
        Me.lnkLinks3.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks3.Visible = False
        '
        'lnkLinks4
        '
        Me.lnkLinks4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks4.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks4.Location = New System.Drawing.Point(326, 200)
        Me.lnkLinks4.Name = "lnkLinks4"
        Me.lnkLinks4.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks4.TabIndex = 20
        Me.lnkLinks4.TabStop = True
        Me.lnkLinks4.Text = "Optional Website Link"
        Me.lnkLinks4.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks4.Visible = False
        '
        'lnkLinks5
        '
        Me.lnkLinks5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks5.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks5.Location = New System.Drawing.Point(326, 217)
        Me.lnkLinks5.Name = "lnkLinks5"
        Me.lnkLinks5.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks5.TabIndex = 21
        Me.lnkLinks5.TabStop = True
        Me.lnkLinks5.Text = "Optional Website Link"
        Me.lnkLinks5.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks5.Visible = False
        '
        'lnkLinks6
        '
        Me.lnkLinks6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks6.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks6.Location = New System.Drawing.Point(326, 234)
        Me.lnkLinks6.Name = "lnkLinks6"
        Me.lnkLinks6.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks6.TabIndex = 22
        Me.lnkLinks6.TabStop = True
        Me.lnkLinks6.Text = "Optional Website Link"
        Me.lnkLinks6.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks6.Visible = False
        '
        'labTarget_Value
        '
        Me.labTarget_Value.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labTarget_Value.AutoSize = True
        Me.labTarget_Value.BackColor = System.Drawing.Color.Transparent
        Me.labTarget_Value.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTarget_Value.Location = New System.Drawing.Point(458, 76)
        Me.labTarget_Value.Name = "labTarget_Value"
        Me.labTarget_Value.Size = New System.Drawing.Size(47, 13)
        Me.labTarget_Value.TabIndex = 24
        Me.labTarget_Value.Text = "AnyCPU"
        '
        'labTarget
        '
        Me.labTarget.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labTarget.AutoSize = True
        Me.labTarget.BackColor = System.Drawing.Color.Transparent
        Me.labTarget.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTarget.Location = New System.Drawing.Point(409, 76)
        Me.labTarget.Name = "labTarget"
        Me.labTarget.Size = New System.Drawing.Size(39, 13)
        Me.labTarget.TabIndex = 23
        Me.labTarget.Text = "Target"
        '
        'labDisclaimer
        '
        Me.labDisclaimer.BackColor = System.Drawing.Color.Transparent
        Me.labDisclaimer.Location = New System.Drawing.Point(18, 173)
        Me.labDisclaimer.Name = "labDisclaimer"
        Me.labDisclaimer.Size = New System.Drawing.Size(229, 94)
        Me.labDisclaimer.TabIndex = 25
        Me.labDisclaimer.Text = resources.GetString("labDisclaimer.Text")
        Me.labDisclaimer.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey
        '
        'labBlurb
        '
        Me.labBlurb.BackColor = System.Drawing.Color.Transparent
        Me.labBlurb.Location = New System.Drawing.Point(18, 69)
        Me.labBlurb.Name = "labBlurb"
        Me.labBlurb.Size = New System.Drawing.Size(229, 94)
        Me.labBlurb.TabIndex = 26
        Me.labBlurb.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Grey
        '
        'lnkLinks7
        '
        Me.lnkLinks7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLinks7.BackColor = System.Drawing.Color.Transparent
        Me.lnkLinks7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkLinks7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkLinks7.Location = New System.Drawing.Point(326, 251)
        Me.lnkLinks7.Name = "lnkLinks7"
        Me.lnkLinks7.Size = New System.Drawing.Size(190, 15)
        Me.lnkLinks7.TabIndex = 27
        Me.lnkLinks7.TabStop = True
        Me.lnkLinks7.Text = "Optional Website Link"
        Me.lnkLinks7.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Silver
        Me.lnkLinks7.Visible = False
        '
        'AboutMetroForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 282)
        Me.Controls.Add(Me.lnkLinks7)
        Me.Controls.Add(Me.labBlurb)
        Me.Controls.Add(Me.labDisclaimer)
        Me.Controls.Add(Me.labTarget_Value)
        Me.Controls.Add(Me.labTarget)
        Me.Controls.Add(Me.lnkLinks6)
        Me.Controls.Add(Me.lnkLinks5)
        Me.Controls.Add(Me.lnkLinks4)
        Me.Controls.Add(Me.lnkLinks3)
        Me.Controls.Add(Me.lnkLinks2)
        Me.Controls.Add(Me.lnkLinks1)
        Me.Controls.Add(Me.labLinks)
        Me.Controls.Add(Me.labReleased_Value)
        Me.Controls.Add(Me.labReleased)
        Me.Controls.Add(Me.labVersion_Value)
        Me.Controls.Add(Me.MetroLabel1)
        Me.DesktopSnapping = False
        Me.EnableSystemMenu = False
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.Borderless
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(262, 77)
        Me.Name = "AboutMetroForm"
        Me.Particles = VellaZa.Suite.Metro.Forms.MetroForm.ParticleTypes.Snow
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "application information"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WatermarkImage = My.Resources.Resources.about256
        Me.WatermarkImageBrightness = 0.94!
        Me.WatermarkImageOffset = New System.Drawing.Point(20, 70)
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel1, 0)
        Me.Controls.SetChildIndex(Me.labVersion_Value, 0)
        Me.Controls.SetChildIndex(Me.labReleased, 0)
        Me.Controls.SetChildIndex(Me.labReleased_Value, 0)
        Me.Controls.SetChildIndex(Me.labLinks, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks1, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks2, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks3, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks4, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks5, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks6, 0)
        Me.Controls.SetChildIndex(Me.labTarget, 0)
        Me.Controls.SetChildIndex(Me.labTarget_Value, 0)
        Me.Controls.SetChildIndex(Me.labDisclaimer, 0)
        Me.Controls.SetChildIndex(Me.labBlurb, 0)
        Me.Controls.SetChildIndex(Me.lnkLinks7, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MetroLabel1 As MetroLabel
    Friend WithEvents labVersion_Value As MetroLabel
    Friend WithEvents labReleased_Value As MetroLabel
    Friend WithEvents labReleased As MetroLabel
    Friend WithEvents labLinks As MetroLabel
    Friend WithEvents lnkLinks1 As MetroLinkLabel
    Friend WithEvents lnkLinks2 As MetroLinkLabel
    Friend WithEvents lnkLinks3 As MetroLinkLabel
    Friend WithEvents lnkLinks4 As MetroLinkLabel
    Friend WithEvents lnkLinks5 As MetroLinkLabel
    Friend WithEvents lnkLinks6 As MetroLinkLabel
    Friend WithEvents ToolTip As ToolTipEx
    Friend WithEvents labTarget_Value As MetroLabel
    Friend WithEvents labTarget As MetroLabel
    Friend WithEvents labDisclaimer As MetroLabel
    Friend WithEvents labBlurb As MetroLabel
    Friend WithEvents lnkLinks7 As MetroLinkLabel
End Class
End Namespace
