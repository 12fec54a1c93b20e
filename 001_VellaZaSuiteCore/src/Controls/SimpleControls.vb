' Controls of the suite that add nothing to their Windows Forms base. The forms place them and
' the language editor tells them apart by type.
Namespace Global.VellaZa.Suite.Controls

    Public Class Button : Inherits System.Windows.Forms.Button
    End Class

    Public Class TextBoxEx : Inherits System.Windows.Forms.TextBox
    End Class

    Public Class HotKeyTextBox : Inherits System.Windows.Forms.TextBox
    End Class

    Public Class RichTextBox : Inherits System.Windows.Forms.RichTextBox
    End Class

    Public Class ScrollLabel : Inherits System.Windows.Forms.Label
    End Class

    Public Class BorderPanel : Inherits System.Windows.Forms.Panel
    End Class

    Public Class Strength : Inherits System.Windows.Forms.Control
    End Class

    Public Class PictureBoxEx : Inherits System.Windows.Forms.PictureBox
    End Class

    Public Class TreeView : Inherits System.Windows.Forms.TreeView
    End Class

End Namespace
