' Hooks the Toast form's Load and FormClosing events to handlers that take no action.
Namespace AppFramework.Forms
Class Toast

    Private Sub Toast_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Toast_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
End Class
End Namespace
