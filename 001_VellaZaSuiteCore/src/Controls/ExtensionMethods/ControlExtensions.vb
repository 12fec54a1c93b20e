Imports System.Runtime.CompilerServices

Namespace Global.VellaZa.Suite.Controls.ExtensionMethods
    Public Module ControlExtensions

        ''' <summary>
        ''' The names of the control and of each named parent up to its form, outermost first and
        ''' joined with dots, e.g. "Settings.panelInterface.cboStyle". Empty when the control has
        ''' no Name.
        ''' </summary>
        <Extension()>
        Public Function GetFullPath(control As Control) As String
            If control Is Nothing OrElse String.IsNullOrEmpty(control.Name) Then Return ""

            Dim names As New List(Of String)
            Dim current As Control = control
            While current IsNot Nothing
                If Not String.IsNullOrEmpty(current.Name) Then names.Insert(0, current.Name)
                current = current.Parent
            End While

            Return String.Join(".", names)
        End Function

        ''' <summary>
        ''' Shows text in grey inside the empty text box while it does not have focus. The text is
        ''' drawn by a label placed over the box; calling again replaces the text.
        ''' </summary>
        <Extension()>
        Public Sub SetCueBanner(textBox As TextBox, text As String)
            Const CUE_NAME As String = "__cueBanner"

            Dim cue As Label = TryCast(textBox.Controls(CUE_NAME), Label)
            If cue Is Nothing Then
                cue = New Label With {.Name = CUE_NAME, .AutoSize = True, .Location = New Point(2, 1), .ForeColor = SystemColors.GrayText, .Cursor = Cursors.IBeam}
                textBox.Controls.Add(cue)

                Dim update As EventHandler = Sub(sender, e)
                                                 cue.BackColor = textBox.BackColor
                                                 cue.Font = textBox.Font
                                                 cue.Visible = textBox.TextLength = 0 AndAlso Not textBox.Focused
                                             End Sub
                AddHandler textBox.TextChanged, update
                AddHandler textBox.GotFocus, update
                AddHandler textBox.LostFocus, update
                AddHandler textBox.BackColorChanged, update
                AddHandler cue.Click, Sub(sender, e) textBox.Focus()
                update(textBox, EventArgs.Empty)
            End If

            cue.Text = text
        End Sub

        ''' <summary>
        ''' Holds back layout and painting of the control until ResumeDrawing, so several changes
        ''' appear at once.
        ''' </summary>
        <Extension()>
        Public Sub SuspendDrawing(control As Control)
            control.SuspendLayout()
        End Sub

        ''' <summary>
        ''' Ends SuspendDrawing: lays the control out again and repaints it with its children.
        ''' </summary>
        <Extension()>
        Public Sub ResumeDrawing(control As Control)
            control.ResumeLayout(True)
            control.Invalidate(True)
        End Sub

        ''' <summary>
        ''' Sets Checked on every menu item directly below item, except the one given as except.
        ''' </summary>
        <Extension()>
        Public Sub CheckmarkChildren(item As ToolStripMenuItem, checked As Boolean, except As ToolStripItem)
            For Each child As ToolStripMenuItem In item.DropDownItems.OfType(Of ToolStripMenuItem)()
                If child IsNot except Then child.Checked = checked
            Next
        End Sub

    End Module
End Namespace
