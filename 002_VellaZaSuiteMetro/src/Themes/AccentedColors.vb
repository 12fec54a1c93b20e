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
        ' Fixed colours that do not follow the theme.
        Silver
        Grey
        Red
        XboxGreen
        XboxOrange
        XboxLime
        Orange
        Blue
        ' Other names for the slots above; they take the same stored numbers.
        Accent1 = Accent
        Primary_Accent = Accent
        Theme = Accent
        Highlighted = Accent
        Grey_Text = ControlGreyText
        [Default] = ForeColor
    End Enum
End Namespace
