' Theme entry for a WinForms RichTextBox. It declares that it cannot take a transparent
' background, starts with the system window colors, and sizes its editor preview to the space the
' caller gives.
Namespace AppFramework.Theming.BaseControls.WinForms
    <Serializable, System.Xml.Serialization.XmlType("AppFramework.Theming.BaseControls.WinForms.RichTextBox")>
    Public Class RichTextBox
        Inherits BaseControl

        Public Sub New()
            MyBase.New(GetType(System.Windows.Forms.RichTextBox), My.Resources._16_VSToolBox2017_RichTextBox)

            _origin = Origins.WinForms

            Me.SupportsTransparency = False

            Me.BackColor = SystemColors.Window
            Me.ForeColor = SystemColors.WindowText
        End Sub

        Public Overrides Sub Apply(ByVal control As Object)
            MyBase.Apply(control)


            Dim ctl As System.Windows.Forms.RichTextBox = DirectCast(control, System.Windows.Forms.RichTextBox)
        End Sub

        Public Overrides Function CreateEditorInstance(editorSize As Size) As System.Windows.Forms.Control
            ' The field is resized only after the base call has run. The same instance is then
            ' handed back through the EditorControlInstance property.
            MyBase.CreateEditorInstance(editorSize)

            _editorControlInstance.Size = editorSize

            Return EditorControlInstance
        End Function
    End Class
End Namespace
