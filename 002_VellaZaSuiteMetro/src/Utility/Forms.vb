Namespace Utility
    ''' <summary>
    ''' Form helpers that work without the Windows message loop.
    ''' </summary>
    Public NotInheritable Class Forms

        Private Shared WithEvents dragTimer As System.Windows.Forms.Timer
        Private Shared dragForm As System.Windows.Forms.Form
        Private Shared dragOffset As Size

        ''' <summary>
        ''' Moves the form with the mouse pointer for as long as the left button stays down, as a
        ''' drag by the title bar does. Call it from a MouseDown or MouseMove handler; a call while a
        ''' drag is already running, or with the left button up, does nothing.
        ''' </summary>
        Public Shared Sub PerformDrag(ByVal form As System.Windows.Forms.Form)
            If form Is Nothing OrElse dragForm IsNot Nothing OrElse (Control.MouseButtons And MouseButtons.Left) = 0 Then Exit Sub

            dragForm = form
            dragOffset = New Size(Cursor.Position.X - form.Left, Cursor.Position.Y - form.Top)

            If dragTimer Is Nothing Then dragTimer = New System.Windows.Forms.Timer() With {.Interval = 10}
            dragTimer.Start()
        End Sub

        Private Shared Sub dragTimer_Tick(sender As Object, e As EventArgs) Handles dragTimer.Tick
            If dragForm.IsDisposed OrElse (Control.MouseButtons And MouseButtons.Left) = 0 Then
                dragTimer.Stop()
                dragForm = Nothing
            Else
                dragForm.Location = Cursor.Position - dragOffset
            End If
        End Sub

    End Class
End Namespace
