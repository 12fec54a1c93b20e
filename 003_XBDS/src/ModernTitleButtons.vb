''' <summary>
''' Builds a black strip holding a close tile and a settings tile, both docked to the right, each
''' tagged with the WindowBorderAction it stands for.
''' </summary>
Public Class ModernTitleButtons
    Dim WithEvents BTN_Close As New MetroFramework.MetroTile With {.Tag = WindowBorderAction.Close, .UseTileImage = True, .TileImage = My.Resources._exit, .Width = 30, .Height = 20, .Dock = DockStyle.Right}
    Dim WithEvents BTN_Settings As New MetroFramework.MetroTile With {.Tag = WindowBorderAction.Settings, .UseTileImage = True, .TileImage = My.Resources.preferences, .Width = 30, .Height = 20, .Dock = DockStyle.Right}
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim panel As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.Black}

        ' Both tiles dock right, so the order of these Add calls decides which tile sits at the
        ' far edge.
        With panel.Controls
            .Add(BTN_Close)
            .Add(BTN_Settings)
        End With

        ' The panel fills this control, so its black background shows around the 30 by 20 tiles.
        Me.Controls.Add(panel)
    End Sub
End Class
