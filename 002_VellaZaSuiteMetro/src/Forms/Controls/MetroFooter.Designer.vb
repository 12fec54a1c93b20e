Imports System.ComponentModel

Namespace Forms.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MetroFooter
    Inherits Panel

    'Control overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        RemoveSubscription(Subscription)

        Try
            If disposing AndAlso Not components Is Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        SuspendLayout()
        Font = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Size = New Size(355, 33)
        ResumeLayout(False)
    End Sub
End Class

End Namespace
