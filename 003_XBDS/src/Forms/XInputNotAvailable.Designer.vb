Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XInputNotAvailable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XInputNotAvailable))
        Me.lnkDownloadDirectX = New System.Windows.Forms.LinkLabel()
        Me.MetroLabel1 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.MetroLabel2 = New VellaZa.Suite.Metro.Forms.Controls.MetroLabel()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 260)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(482, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(485, 252)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(495, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 230)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 230)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(480, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'lnkDownloadDirectX
        '
        Me.lnkDownloadDirectX.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lnkDownloadDirectX.AutoSize = True
        Me.lnkDownloadDirectX.BackColor = System.Drawing.Color.Transparent
        Me.lnkDownloadDirectX.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDownloadDirectX.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkDownloadDirectX.Location = New System.Drawing.Point(114, 208)
        Me.lnkDownloadDirectX.Name = "lnkDownloadDirectX"
        Me.lnkDownloadDirectX.Size = New System.Drawing.Size(279, 17)
        Me.lnkDownloadDirectX.TabIndex = 0
        Me.lnkDownloadDirectX.TabStop = True
        Me.lnkDownloadDirectX.Text = "&Download the latest Microsoft DirectX Installer"
        '
        'MetroLabel1
        '
        Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel1.Location = New System.Drawing.Point(33, 67)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(457, 133)
        Me.MetroLabel1.TabIndex = 13
        Me.MetroLabel1.Text = resources.GetString("MetroLabel1.Text")
        '
        'MetroLabel2
        '
        Me.MetroLabel2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.MetroLabel2.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel2.IgnoreTextFlags = True
        Me.MetroLabel2.Location = New System.Drawing.Point(169, 229)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(168, 15)
        Me.MetroLabel2.TabIndex = 14
        Me.MetroLabel2.Text = "(XBox Device Status will exit)"
        Me.MetroLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MetroLabel2.ThemeColor = VellaZa.Suite.Metro.Themes.AccentedColors.Red
        '
        'XInputNotAvailable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 271)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.lnkDownloadDirectX)
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.StyleErrorDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 67)
        Me.Name = "XInputNotAvailable"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xinput unavailable"
        Me.TextLeftEdge = 16
        Me.TextTopEdge = 5
        Me.WatermarkImage = My.Resources.Resources.watermark_joypad_faded
        Me.WatermarkImageOffset = New System.Drawing.Point(12, 20)
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.lnkDownloadDirectX, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel1, 0)
        Me.Controls.SetChildIndex(Me.MetroLabel2, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lnkDownloadDirectX As LinkLabel
    Friend WithEvents MetroLabel1 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
    Friend WithEvents MetroLabel2 As VellaZa.Suite.Metro.Forms.Controls.MetroLabel
End Class
End Namespace
