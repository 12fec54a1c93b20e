Imports System.ComponentModel
Namespace Themes
    ''' <summary>
    ''' Slots a theme can colour. Values count up from zero, so reordering the members changes their
    ''' stored numbers.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum AccentedColors
        BackColor
        ForeColor
        Accent
        AccentDark
        AccentDarkDark
        AccentDarkest
        AccentLight
        AccentLightLight
        AccentLightest
        AccentText
        Control
        ControlDark
        ControlText
        ControlGreyText
    End Enum
End Namespace
