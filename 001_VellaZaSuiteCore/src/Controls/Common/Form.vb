Imports VellaZa.Suite.Controls.ExtensionMethods.FormExtensions

Namespace Global.VellaZa.Suite.Controls.Common
    ''' <summary>
    ''' Shared helpers for forms that are not extension methods.
    ''' </summary>
    Public Class Form

        ''' <summary>
        ''' The class style bit that asks the window manager for a drop shadow under the window.
        ''' </summary>
        Private Const CS_DROPSHADOW As Integer = &H20000

        ''' <summary>
        ''' Returns cp with the drop-shadow class style added, for use in an override of
        ''' CreateParams. A window manager without drop shadows ignores the bit.
        ''' </summary>
        Public Shared Function GetCreateParamsForDropShadow(cp As CreateParams) As CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Function

        ''' <summary>
        ''' Moves form within the working area of the screen it is on. For BottomRight, margin.Horizontal
        ''' and margin.Vertical are the gaps kept to the right and bottom edges.
        ''' </summary>
        Public Shared Sub SetPosition(form As System.Windows.Forms.Form, position As FormPosition, margin As General.Margin)
            Dim area As Rectangle = Screen.FromControl(form).WorkingArea

            form.StartPosition = FormStartPosition.Manual
            Select Case position
                Case FormPosition.Center
                    form.Location = New Point(area.Left + (area.Width - form.Width) \ 2, area.Top + (area.Height - form.Height) \ 2)
                Case FormPosition.BottomRight
                    form.Location = New Point(area.Right - form.Width - margin.Horizontal, area.Bottom - form.Height - margin.Vertical)
            End Select
        End Sub

    End Class
End Namespace
