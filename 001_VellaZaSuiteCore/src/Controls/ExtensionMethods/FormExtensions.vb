Imports System.Runtime.CompilerServices

Namespace Global.VellaZa.Suite.Controls.ExtensionMethods
    ''' <summary>
    ''' Placing forms on the screen. FormPosition is nested here, so it is reachable wherever this
    ''' module or its namespace is imported.
    ''' </summary>
    Public Module FormExtensions

        ''' <summary>
        ''' Where SetPosition puts a form within the working area of its screen.
        ''' </summary>
        Public Enum FormPosition
            Center
            BottomRight
        End Enum

        ''' <summary>
        ''' Moves the form within the working area of the screen it is on, keeping margin pixels
        ''' from the edges it is placed against. Center ignores the margin.
        ''' </summary>
        <Extension()>
        Public Sub SetPosition(form As Form, position As FormPosition, Optional margin As Integer = 0)
            Common.Form.SetPosition(form, position, New Common.General.Margin(margin, margin))
        End Sub

        ''' <summary>
        ''' Centres the form over owner. Without an owner the form is centred on its screen.
        ''' </summary>
        <Extension()>
        Public Sub CenterWithinParent(form As Form, owner As Form)
            If owner Is Nothing Then
                form.CenterWithinScreen(False)
                Return
            End If

            form.StartPosition = FormStartPosition.Manual
            form.Location = New Point(owner.Left + (owner.Width - form.Width) \ 2, owner.Top + (owner.Height - form.Height) \ 2)
        End Sub

        ''' <summary>
        ''' Centres the form within the working area of the primary screen when primaryScreen is
        ''' True, otherwise of the screen the form is on.
        ''' </summary>
        <Extension()>
        Public Sub CenterWithinScreen(form As Form, primaryScreen As Boolean)
            Dim area As Rectangle = If(primaryScreen, Screen.PrimaryScreen, Screen.FromControl(form)).WorkingArea

            form.StartPosition = FormStartPosition.Manual
            form.Location = New Point(area.Left + (area.Width - form.Width) \ 2, area.Top + (area.Height - form.Height) \ 2)
        End Sub

        ''' <summary>
        ''' Closes the form delay milliseconds from now, once the caller has returned to the
        ''' message loop, so a handler can close its own form and finish first.
        ''' </summary>
        <Extension()>
        Public Sub CloseAsync(form As Form, delay As Integer)
            Dim timer As New Timer With {.Interval = Math.Max(1, delay)}
            AddHandler timer.Tick, Sub(sender, e)
                                       timer.Dispose()
                                       If Not form.IsDisposed Then form.Close()
                                   End Sub
            timer.Start()
        End Sub

    End Module
End Namespace
