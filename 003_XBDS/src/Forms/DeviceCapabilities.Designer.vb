Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceCapabilities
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
        Me.lvwDevices = New VellaZa.Suite.Controls.ListView()
        Me.lvwDevices_Key = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwDevices_Value = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imlDevices = New System.Windows.Forms.ImageList(Me.components)
        Me.graInformation = New VellaZa.Suite.Controls.GradientPanel()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 361)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(418, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(420, 353)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(431, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 331)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 331)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(416, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'lvwDevices
        '
        Me.lvwDevices.AlternateLineColor = System.Drawing.Color.Empty
        Me.lvwDevices.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvwDevices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwDevices_Key, Me.lvwDevices_Value})
        Me.lvwDevices.FullRowSelect = True
        Me.lvwDevices.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwDevices.InsertionMarkColor = System.Drawing.SystemColors.HotTrack
        Me.lvwDevices.LastColumnSizingMode = VellaZa.Suite.Controls.ListView.ColumnSizes.Proportional
        Me.lvwDevices.Location = New System.Drawing.Point(20, 69)
        Me.lvwDevices.MultiSelect = False
        Me.lvwDevices.Name = "lvwDevices"
        Me.lvwDevices.Size = New System.Drawing.Size(400, 283)
        Me.lvwDevices.SmallImageList = Me.imlDevices
        Me.lvwDevices.TabIndex = 12
        Me.lvwDevices.UseCompatibleStateImageBehavior = False
        Me.lvwDevices.View = System.Windows.Forms.View.Details
        '
        'lvwDevices_Key
        '
        Me.lvwDevices_Key.Text = "Key"
        Me.lvwDevices_Key.Width = 211
        '
        'lvwDevices_Value
        '
        Me.lvwDevices_Value.Text = "Value"
        Me.lvwDevices_Value.Width = 185
        '
        'imlDevices
        '
        Me.imlDevices.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlDevices.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlDevices.TransparentColor = System.Drawing.Color.Transparent
        '
        'graInformation
        '
        Me.graInformation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.graInformation.Body = "Sorry, but this feature isn't available in the Free edition. Click here for furth" &
    "er information."
        Me.graInformation.BodyOffset = New System.Drawing.Point(-21, 0)
        Me.graInformation.BorderColor = System.Drawing.Color.Silver
        Me.graInformation.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graInformation.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graInformation.BordersStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.graInformation.BorderStyle = VellaZa.Suite.Controls.GradientPanel.BorderFlags.Bottom
        Me.graInformation.EndColor = System.Drawing.Color.Cornsilk
        Me.graInformation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graInformation.Location = New System.Drawing.Point(78, 173)
        Me.graInformation.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graInformation.Name = "graInformation"
        Me.graInformation.Size = New System.Drawing.Size(281, 75)
        Me.graInformation.TabIndex = 13
        Me.graInformation.Title = "Unavailable in Free Edition"
        Me.graInformation.TitleBodyOffset = New System.Drawing.Point(32, 10)
        Me.graInformation.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graInformation.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.graInformation.Visible = False
        '
        'DeviceCapabilities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 372)
        Me.Controls.Add(Me.graInformation)
        Me.Controls.Add(Me.lvwDevices)
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.NoSizing
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "DeviceCapabilities"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Device Capabilities"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.lvwDevices, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.Controls.SetChildIndex(Me.graInformation, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvwDevices As VellaZa.Suite.Controls.ListView
    Friend WithEvents lvwDevices_Key As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwDevices_Value As System.Windows.Forms.ColumnHeader
    Friend WithEvents imlDevices As System.Windows.Forms.ImageList
    Friend WithEvents graInformation As VellaZa.Suite.Controls.GradientPanel
End Class
End Namespace
