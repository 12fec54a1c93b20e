Namespace AppFramework.Updates.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UpdateAvailable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose (ByVal disposing As Boolean)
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
    Private Sub InitializeComponent ()
        Me.components = New System.ComponentModel.Container
        Me.labColourBlock = New System.Windows.Forms.Label
        Me.labHeader = New System.Windows.Forms.Label
        Me.cmdClose = New Metro.Forms.Controls.MetroButton
        Me.labBody = New System.Windows.Forms.Label
        Me.tmrFadeIn = New System.Windows.Forms.Timer (Me.components)
        Me.SuspendLayout
        '
        'labColourBlock
        '
        Me.labColourBlock.Anchor = CType (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.labColourBlock.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.labColourBlock.Location = New System.Drawing.Point(-2, -2)
        Me.labColourBlock.Name = "labColourBlock"
        Me.labColourBlock.Size = New System.Drawing.Size(11, 107)
        Me.labColourBlock.TabIndex = 0
        '
        'labHeader
        '
        Me.labHeader.Anchor = CType (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.labHeader.BackColor = System.Drawing.Color.Transparent
        Me.labHeader.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labHeader.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType (0,Byte))
        Me.labHeader.Location = New System.Drawing.Point(15, 6)
        Me.labHeader.Name = "labHeader"
        Me.labHeader.Size = New System.Drawing.Size(287, 21)
        Me.labHeader.TabIndex = 1
        Me.labHeader.Text = "An Update is Available"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.BorderStyle = Metro.Forms.Controls.MetroButton.BorderStyles.None
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType (0,Byte))
        Me.cmdClose.Location = New System.Drawing.Point(312, 0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(23, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "X"
        Me.cmdClose.UseVisualStyleBackColor = false
        '
        'labBody
        '
        Me.labBody.Anchor = CType ((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.labBody.BackColor = System.Drawing.Color.Transparent
        Me.labBody.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labBody.Location = New System.Drawing.Point(25, 29)
        Me.labBody.Name = "labBody"
        Me.labBody.Size = New System.Drawing.Size(300, 65)
        Me.labBody.TabIndex = 3
        Me.labBody.Text = "{app} {version} is available for download."&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Click on this notificati"& _ 
            "on for more information or click on the X button to dismiss."
        '
        'tmrFadeIn
        '
        Me.tmrFadeIn.Interval = 16
        '
        'UpdateAvailable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 15!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(335, 100)
        Me.Controls.Add(Me.labBody)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.labHeader)
        Me.Controls.Add(Me.labColourBlock)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType (0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "UpdateAvailable"
        Me.Opacity = 0R
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Update Available"
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents labColourBlock As System.Windows.Forms.Label
    Friend WithEvents labHeader As System.Windows.Forms.Label
    Friend WithEvents cmdClose As Metro.Forms.Controls.MetroButton
    Friend WithEvents labBody As System.Windows.Forms.Label
    Friend WithEvents tmrFadeIn As System.Windows.Forms.Timer
End Class
End Namespace
