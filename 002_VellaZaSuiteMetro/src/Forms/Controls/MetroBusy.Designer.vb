Imports System.ComponentModel
Namespace Forms.Controls
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class MetroBusy
        Inherits MetroBaseControl

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.tmrAnimate = New System.Windows.Forms.Timer(Me.components)
            Me.SuspendLayout()
            '
            'tmrAnimate
            '
            '
            'MetroBusy
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Name = "MetroBusy"
            Me.Size = New System.Drawing.Size(40, 40)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents tmrAnimate As System.Windows.Forms.Timer

    End Class
End Namespace
