Namespace Forms.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MetroBaseLabelControl
    Inherits Label

    'Label overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MetroBackend.RemoveSubscription(Subscription)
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'MetroBaseLabelControl
        '
        Me.Name = "MetroBaseLabelControl"
        Me.Size = New System.Drawing.Size(154, 26)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
