' Theme entry for a WinForms RadioButton. It passes the control type and toolbox image to
' BaseButtonControl and starts with a transparent background and the system text color. Apply adds
' nothing beyond the base Apply.
Namespace AppFramework.Theming.BaseControls.WinForms
    <Serializable, System.Xml.Serialization.XmlType("AppFramework.Theming.BaseControls.WinForms.RadioButton")>
    Public Class RadioButton
        Inherits BaseButtonControl

        Public Sub New()
            MyBase.New(GetType(System.Windows.Forms.RadioButton), My.Resources._16_VSToolBox2017_RadioButton)

            _origin = Origins.WinForms

            Me.BackColor = Color.Transparent
            Me.ForeColor = SystemColors.ControlText
        End Sub

        Public Overrides Sub Apply(ByVal control As Object)
            MyBase.Apply(control)


            Dim ctl As System.Windows.Forms.RadioButton = DirectCast(control, System.Windows.Forms.RadioButton)
        End Sub
    End Class
End Namespace
