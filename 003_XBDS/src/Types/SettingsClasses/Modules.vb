' Defines five groups of user settings (interface, advanced, startup, devices, notifications) as
' plain classes that are written to XML and shown in a property grid. Every property's initializer
' matches its DefaultValue attribute, so a new instance already holds the defaults. XmlSerializer
' and the property grid both treat a value equal to that default as unchanged, so it is left out
' of the saved XML and shown unbolded. Colour properties also get a ShouldSerialize method that
' compares ARGB values, because Color equality also weighs how a colour was created.
Imports System.ComponentModel
Imports System.Xml.Serialization


#Region "Gui"
Namespace Types.SettingsClasses
''' <summary>
''' Pins the XML type name to a fixed string, so it stays the same even if the CLR namespace or
''' class name changes.
''' </summary>
<XmlTypeAttribute("XBDS.Types.SettingsClasses.Gui")> _
Public Class Gui
    ''' <summary>
    ''' The initializer and DefaultValue must stay equal, or a fresh default value would count as
    ''' changed and be saved.
    ''' </summary>
    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(False)>
    Public Property OverrideAccentColour As Boolean = False

    ''' <summary>
    ''' The string "DodgerBlue" is turned into a Color by the Color type converter when the
    ''' attribute is read.
    ''' </summary>
    <Category(""),
   DefaultValue(GetType(Color), "DodgerBlue"),
   Browsable(True),
   Description("")>
    Public Property AccentColour As Color = Color.DodgerBlue

    ''' <summary>
    ''' Found by name through the ShouldSerialize naming pattern, it decides whether AccentColour is
    ''' written and whether the grid treats it as changed.
    ''' </summary>
    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeAccentColour() As Boolean
        ' Compares packed ARGB integers rather than Color.Equals. Color.FromArgb(255, 30, 144,
        ' 255) has the same ARGB as DodgerBlue but is not a known colour, so Equals would call it
        ' different while this counts it as the default.
        Return Not AccentColour.ToArgb.Equals(Color.DodgerBlue.ToArgb)
    End Function

    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(GetType(IconStyles), "Glossy")>
    Public Property IconStyle As IconStyles = IconStyles.Glossy

    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(False)>
    Public Property AdvancedVisible As Boolean = False

    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(GetType(SettingsPanels), "Startup")>
    Public Property LastSelectedSettingsPanel As SettingsPanels = SettingsPanels.Startup

#Region "Enumerations"
    ''' <summary>
    ''' Enum members are saved to XML by name, so renaming a member breaks older saved files, while
    ''' reordering does not.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum CtrlWActions
        None
        MinimiseApplication
        ExitApplication
    End Enum

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum SettingsPanels
        Startup
        [Interface]
        Advanced
        Notifications
        EnterpriseEdition
    End Enum

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum IconStyles
        Glossy
        Flat
    End Enum
#End Region

End Class
End Namespace
#End Region

#Region "Advanced"
Namespace Types.SettingsClasses
<XmlTypeAttribute("XBDS.Types.SettingsClasses.Advanced")> _
Public Class Advanced
#Region "Startup"
    <Category("Startup"),
   Description("The phrase to say when XBox Device Status starts. Not available in Free edition."),
   Browsable(True),
   DefaultValue("")> _
    Public Property StartupPhrase As String = ""
#End Region

#Region "Interface"
    ''' <summary>
    ''' Carries no DefaultValue attribute because SystemColors.GrayText follows the current Windows
    ''' theme. Whether the colour is saved is left entirely to the ShouldSerialize method below.
    ''' </summary>
    <Category("Interface"),
   Description("The colour to highlight the window with when there is no device connected. Default: SystemColor - GrayText"),
Browsable(True)>
    Public Property Colour_Disconnected As Color = SystemColors.GrayText

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeColour_Disconnected() As Boolean
        ' Compares against GrayText as it is when the settings are saved, so a stored value that
        ' matches the theme at that moment is left out.
        Return Not Colour_Disconnected.ToArgb.Equals(SystemColors.GrayText.ToArgb)
    End Function

    ''' <summary>
    ''' Each battery colour pairs a named-colour DefaultValue with a ShouldSerialize method that
    ''' checks the same colour by ARGB, so both places must change together.
    ''' </summary>
    <Category("Interface"), DefaultValue(GetType(Color), "DimGray"),
Browsable(True),
Description("The colour to highlight the window with when the battery level is completely empty. Default: DimGray")>
    Public Property Colour_BatteryEmpty As Color = Color.DimGray

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeColour_BatteryEmpty() As Boolean
        Return Not Colour_BatteryEmpty.ToArgb.Equals(Color.DimGray.ToArgb)
    End Function

    <Category("Interface"), DefaultValue(GetType(Color), "Red"),
Browsable(True),
Description("The colour to highlight the window with when the battery level is low. Default: Red")>
    Public Property Colour_BatteryLow As Color = Color.Red

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeColour_BatteryLow() As Boolean
        Return Not Colour_BatteryLow.ToArgb.Equals(Color.Red.ToArgb)
    End Function

    <Category("Interface"), DefaultValue(GetType(Color), "Orange"),
Browsable(True),
Description("The colour to highlight the window with when the battery level is medium. Default: Orange")>
    Public Property Colour_BatteryMedium As Color = Color.Orange

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeColour_BatteryMedium() As Boolean
        Return Not Colour_BatteryMedium.ToArgb.Equals(Color.Orange.ToArgb)
    End Function

    <Category("Interface"), DefaultValue(GetType(Color), "ForestGreen"),
Browsable(True),
Description("The colour to highlight the window with when the battery level is full. Default: ForestGreen")>
    Public Property Colour_BatteryFull As Color = Color.ForestGreen

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeColour_BatteryFull() As Boolean
        Return Not Colour_BatteryFull.ToArgb.Equals(Color.ForestGreen.ToArgb)
    End Function

    ''' <summary>
    ''' An empty string is the default, so a blank placeholder is never written to XML.
    ''' </summary>
    <Category("Interface"),
   Description("The text to display when a column doesn't have a value to display."),
   Browsable(True),
   DefaultValue("")> _
    Public Property EmptyListViewPlaceholder As String = ""
#End Region

#Region "Input Tester"
    ''' <summary>
    ''' The converter reads "140,255,0,0" as alpha, red, green, blue, giving a red with alpha 140
    ''' (about 55% opaque). This matches FromArgb(140, Color.Red).
    ''' </summary>
    <Category("Input Tester"),
   DefaultValue(GetType(Drawing.Color), "140,255,0,0"),
   Description("The colour to overlay on buttons that are pressed."),
   Browsable(True)>
    Public Property InputTesterOverlayColor As Drawing.Color = Drawing.Color.FromArgb(140, Drawing.Color.Red)

    <Browsable(False),
   EditorBrowsable(EditorBrowsableState.Never)>
    Public Function ShouldSerializeInputTesterOverlayColor() As Boolean
        ' Builds the same semi-transparent red for comparison: A=140, R=255, G=0, B=0, so only a
        ' colour differing in any channel is saved.
        Return Not InputTesterOverlayColor.ToArgb.Equals(Drawing.Color.FromArgb(140, Drawing.Color.Red).ToArgb)
    End Function
#End Region

#Region "Notifications"
    ''' <summary>
    ''' Measured in milliseconds, so 30000 is 30 seconds.
    ''' </summary>
    <Category("Notifications"),
Browsable(True),
DefaultValue(30000),
Description("How long to display pop-up notifications for in milliseconds (1000ms = 1 second); only some OSes honour this value. Not available in Free Edition. Default: 30000")> _
    Public Property ToastTimeout As Integer = 30000
#End Region

#Region "Devices"
    ''' <summary>
    ''' Defaults to Automatic, the first member of XInputVersionsUser, and is stored by member name.
    ''' </summary>
    <Category("Devices"),
   DefaultValue(GetType(XInputVersionsUser), "Automatic"),
   Description("The version of XInput to use for device access. XInput 1.3 is used in Windows Vista and 7, and XInput 1.4 is used in Windows 8 and above. Default: XInput 1.3"),
   Browsable(True)>
    Public Property XInputVersion As XInputVersionsUser = XInputVersionsUser.Automatic

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Enum XInputVersionsUser
        Automatic
        XInput13
        XInput14
    End Enum

    ''' <summary>
    ''' Measured in milliseconds, so the default 1500 is 1.5 seconds between refreshes.
    ''' </summary>
    <Category("Devices"),
   DefaultValue(1500),
   Description("The amount of time, in milli-seconds, between each auto-refresh of any connected XBox devices. Default is 1500 (1.5 seconds)."),
   Browsable(True)>
    Public Property RefreshTimer As Integer = 1500
#End Region

End Class
End Namespace
#End Region

#Region "Startup"
Namespace Types.SettingsClasses
<XmlTypeAttribute("XBDS.Types.SettingsClasses.Startup")> _
Public Class Startup
    <Category("Startup"),
 DefaultValue(False),
 Description("If True, XBDS will start minimised to the system tray. Useful when used with StartWithWindows. Default is False."),
   Browsable(True)>
    Public Property StartMinimised As Boolean = False
    ''' <summary>
    ''' Browsable(False) hides this from the property grid only. It is still serialized and can
    ''' still be set in code.
    ''' </summary>
    <Category("Startup"),
 DefaultValue(False),
 Description("If True, XBDS will start during Windows startup. Default is False."),
   Browsable(False)>
    Public Property StartWithWindows As Boolean = False

    ''' <summary>
    ''' Counted in whole days, defaulting to 7.
    ''' </summary>
    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(7)>
    Public Property CheckForUpdateIntervalInDays As Integer = 7
    ''' <summary>
    ''' The default False means a file without this element loads as not having used the menu.
    ''' </summary>
    <Category(""),
   Description(""),
   Browsable(True),
   DefaultValue(False)>
    Public Property HasUsedMenu As Boolean = False


End Class
End Namespace
#End Region

#Region "Devices"
Namespace Types.SettingsClasses
<XmlTypeAttribute("XBDS.Types.SettingsClasses.Devices")> _
Public Class Devices
    ''' <summary>
    ''' Only AutoRefresh sets a category, so this property lands under the grid's default category.
    ''' </summary>
    <Category(""),
    Description(""),
    Browsable(True),
    DefaultValue(False)>
    Public Property InputTesterShowsBatteryInfo As Boolean = False

    <Category("Devices"),
    Description(""),
    Browsable(True),
    DefaultValue(True)>
    Public Property AutoRefresh As Boolean = True
End Class
End Namespace
#End Region

#Region "Notifications"
Namespace Types.SettingsClasses
<XmlTypeAttribute("XBDS.Types.SettingsClasses.Notifications")> _
Public Class Notifications
    ''' <summary>
    ''' The speech templates below keep the literal token {playerindex} as part of the stored text.
    ''' Each initializer must match its DefaultValue character for character, or the default text
    ''' would be saved as if edited.
    ''' </summary>
    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue(True)>
    Public Property SpeakEvents As Boolean = True

    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue("Player {playerindex} battery is full")>
    Public Property Speak_BatteryFull As String = "Player {playerindex} battery is full"

    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue("Player {playerindex} battery is medium")>
    Public Property Speak_BatteryMedium As String = "Player {playerindex} battery is medium"

    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue("Player {playerindex} battery is low")>
    Public Property Speak_BatteryLow As String = "Player {playerindex} battery is low"

    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue("Player {playerindex} battery is empty!")>
    Public Property Speak_BatteryEmpty As String = "Player {playerindex} battery is empty!"

    ''' <summary>
    ''' Off by default, unlike SpeakEvents, so new settings speak events but show no pop-up
    ''' notifications.
    ''' </summary>
    <Category("Notifications"),
   Description(""),
   Browsable(True),
   DefaultValue(False)>
    Public Property ToastEvents As Boolean = False
End Class
End Namespace
#End Region
