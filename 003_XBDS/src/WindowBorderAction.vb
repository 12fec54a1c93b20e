''' <summary>
''' What a ModernTitleButtons tile does; kept in each tile's Tag.
''' </summary>
Public Enum WindowBorderAction
    Close
    Settings
End Enum
