Namespace AppFramework.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Toast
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
        Me.MetroHeader1 = New VellaZa.Suite.Metro.Forms.Controls.MetroHeader()
        Me.SuspendLayout()
        '
        'WindowSizerBottom
        '
        Me.WindowSizerBottom.Location = New System.Drawing.Point(2, 87)
        Me.WindowSizerBottom.Size = New System.Drawing.Size(211, 10)
        '
        'WindowSizerBottomRight
        '
        Me.WindowSizerBottomRight.Location = New System.Drawing.Point(214, 79)
        '
        'WindowSizerRight
        '
        Me.WindowSizerRight.Location = New System.Drawing.Point(224, 30)
        Me.WindowSizerRight.Size = New System.Drawing.Size(9, 57)
        '
        'WindowSizerLeft
        '
        Me.WindowSizerLeft.Size = New System.Drawing.Size(9, 57)
        '
        'WindowButtons
        '
        Me.WindowButtons.Location = New System.Drawing.Point(209, 1)
        Me.WindowButtons.Size = New System.Drawing.Size(24, 23)
        '
        'MetroHeader1
        '
        Me.MetroHeader1.BackColor = System.Drawing.Color.Transparent
        Me.MetroHeader1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.MetroHeader1.HeaderSize = VellaZa.Suite.Metro.Forms.Controls.MetroHeader.HeaderSizes.Level1
        Me.MetroHeader1.Location = New System.Drawing.Point(19, 5)
        Me.MetroHeader1.Name = "MetroHeader1"
        Me.MetroHeader1.Size = New System.Drawing.Size(187, 21)
        Me.MetroHeader1.TabIndex = 12
        Me.MetroHeader1.Text = "Notification"
        Me.MetroHeader1.ThemeColor = Global.VellaZa.Suite.Metro.Themes.AccentedColors.Red
        '
        'Toast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(233, 98)
        Me.Controls.Add(Me.MetroHeader1)
        Me.FormStyle = VellaZa.Suite.Metro.Forms.MetroForm.FormStyles.ThinHeader
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Toast"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Sizable = False
        Me.Text = "Toast"
        Me.WindowButtonsVisible = True
        Me.Controls.SetChildIndex(Me.WindowSizerBottom, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerRight, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerLeft, 0)
        Me.Controls.SetChildIndex(Me.WindowSizerBottomRight, 0)
        Me.Controls.SetChildIndex(Me.WindowButtons, 0)
        Me.Controls.SetChildIndex(Me.MetroHeader1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MetroHeader1 As Metro.Forms.Controls.MetroHeader
End Class
End Namespace
