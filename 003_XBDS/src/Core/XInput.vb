' Reads XInput battery, capability and state data by calling either xinput1_4.dll or
' xinput1_3.dll. The DLL depends on the user setting: forcing 1.4 or 1.3 uses that DLL, and any
' other value falls back to 1.4 on Windows 8 or above and 1.3 otherwise. GetXInputVersion repeats
' the same decision without calling native code, so it reports which DLL the wrappers will use.
' Each wrapper returns True only when the native call returns zero. The enums and structures
' defined here are passed ByRef to the native functions, so field order and sizes must mirror the
' native layouts.
Namespace Core
<Xml.Serialization.XmlType("PadStatus.Core.XInput")>
Public Class XInput
    ''' <summary>
    ''' devType takes a BatteryDeviceType value, choosing between the gamepad and the headset; the
    ''' native call fills pBatteryInformation.
    ''' </summary>
    Public Shared Function GetBatteryInformation(ByVal uJoyID As Integer, ByVal devType As UInteger, ByRef pBatteryInformation As XInputBatteryInformation) As Boolean
        If AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput14 Then
            Return XInput14.XInputGetBatteryInformation(uJoyID, devType, pBatteryInformation) = 0
        ElseIf AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput13 Then
            Return XInput13.XInputGetBatteryInformation(uJoyID, devType, pBatteryInformation) = 0
        Else
            ' Reached for any setting other than a forced version, so the OS picks the DLL.
            If VellaZa.Suite.Metro.Utility.OperatingSystem.IsWindows8orAbove Then
                'use new version of XInput
                Return XInput14.XInputGetBatteryInformation(uJoyID, devType, pBatteryInformation) = 0
            Else
                'use old version of XInput
                Return XInput13.XInputGetBatteryInformation(uJoyID, devType, pBatteryInformation) = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows the same branch order as the wrappers, so its answer stays in step with the DLL they
    ''' call.
    ''' </summary>
    Public Shared Function GetXInputVersion(Optional ByVal trueVersion As Boolean = False) As XInputVersions
        If AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput14 Then
            Return XInputVersions.XInput14
        ElseIf AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput13 Then
            Return XInputVersions.XInput13
        Else
            If VellaZa.Suite.Metro.Utility.OperatingSystem.IsWindows8orAbove Then
                Return XInputVersions.XInput14
            Else
                Return XInputVersions.XInput13
            End If
        End If
    End Function

    ''' <summary>
    ''' XINPUT_FLAG_GAMEPAD limits the query to gamepad devices; caps is filled on success.
    ''' </summary>
    Public Shared Function GetCapabilities(ByVal deviceIndex As Integer, ByRef caps As XInputCapabilities) As Boolean
        If AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput14 Then
            Return XInput14.XInputGetCapabilities(deviceIndex, XInputConstants.XINPUT_FLAG_GAMEPAD, caps) = 0
        ElseIf AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput13 Then
            Return XInput13.XInputGetCapabilities(deviceIndex, XInputConstants.XINPUT_FLAG_GAMEPAD, caps) = 0
        Else
            If VellaZa.Suite.Metro.Utility.OperatingSystem.IsWindows8orAbove Then
                Return XInput14.XInputGetCapabilities(deviceIndex, XInputConstants.XINPUT_FLAG_GAMEPAD, caps) = 0
            Else
                Return XInput13.XInputGetCapabilities(deviceIndex, XInputConstants.XINPUT_FLAG_GAMEPAD, caps) = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' The native call fills state, including dwPacketNumber, which changes when the controller's
    ''' input changes.
    ''' </summary>
    Public Shared Function GetState(ByVal deviceIndex As Integer, ByRef state As XInputState) As Boolean
        If AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput14 Then
            Return XInput14.XInputGetState(deviceIndex, state) = 0
        ElseIf AppSettings.Advanced.XInputVersion = Types.SettingsClasses.Advanced.XInputVersionsUser.XInput13 Then
            Return XInput13.XInputGetState(deviceIndex, state) = 0
        Else
            If VellaZa.Suite.Metro.Utility.OperatingSystem.IsWindows8orAbove Then
                Return XInput14.XInputGetState(deviceIndex, state) = 0
            Else
                Return XInput13.XInputGetState(deviceIndex, state) = 0
            End If
        End If
    End Function

    Public Class XInput13
        ''' <summary>
        ''' Declare binds lazily, so a missing DLL surfaces as an exception on the first call. None
        ''' of the wrappers catch it.
        ''' </summary>
        Friend Declare Function XInputGetBatteryInformation Lib "xinput1_3.dll" (ByVal uJoyID As Integer, ByVal devType As UInteger, ByRef pBatteryInformation As XInputBatteryInformation) As Short

        Friend Declare Function XInputGetState Lib "xinput1_3.dll" (ByVal dwUserIndex As Integer, ByRef pState As XInputState) As Integer

        Friend Declare Function XInputSetState Lib "xinput1_3.dll" (ByVal dwUserIndex As Integer, ByRef pVibration As XInputVibration) As Short

        ''' <summary>
        ''' This is the attribute form of the same binding; the empty body is replaced by the native
        ''' entry point.
        ''' </summary>
        <Runtime.InteropServices.DllImport("xinput1_3.dll", EntryPoint:="XInputGetCapabilities")>
        Public Shared Function XInputGetCapabilities(ByVal dwUserIndex As Int32, ByVal dwFlags As Int32, ByRef pCapabilities As XInputCapabilities) As Int32
        End Function

    End Class

    ''' <summary>
    ''' xinput1_4.dll ships with Windows 8 and later, which is why the automatic choice keys on that
    ''' OS check.
    ''' </summary>
    Public Class XInput14
        Friend Declare Function XInputGetBatteryInformation Lib "xinput1_4.dll" (ByVal uJoyID As Integer, ByVal devType As UInteger, ByRef pBatteryInformation As XInputBatteryInformation) As Short

        Friend Declare Function XInputGetState Lib "xinput1_4.dll" (ByVal dwUserIndex As Integer, ByRef pState As XInputState) As Integer

        Friend Declare Function XInputSetState Lib "xinput1_4.dll" (ByVal dwUserIndex As Integer, ByRef pVibration As XInputVibration) As Short

        <Runtime.InteropServices.DllImport("xinput1_4.dll", EntryPoint:="XInputGetCapabilities")>
        Public Shared Function XInputGetCapabilities(ByVal dwUserIndex As Int32, ByVal dwFlags As Int32, ByRef pCapabilities As XInputCapabilities) As Int32
        End Function

    End Class

    ''' <summary>
    ''' A plain pair of integer coordinates.
    ''' </summary>
    <Xml.Serialization.XmlType("XBDS.Core.XInput.Point")> Public Class Point
        Public Property X As Integer
        Public Property Y As Integer
    End Class

    ''' <summary>
    ''' These values go in the devType argument of GetBatteryInformation.
    ''' </summary>
    <Xml.Serialization.XmlType("PadStatus.Core.XInput.BatteryDeviceType")> Public Enum BatteryDeviceType As Byte
        BATTERY_DEVTYPE_GAMEPAD = &H0
        BATTERY_DEVTYPE_HEADSET = &H1
    End Enum

    ''' <summary>
    ''' XInputBatteryInformation.BatteryLevel is cast to this enum for display.
    ''' </summary>
    <Xml.Serialization.XmlType("PadStatus.Core.XInput.BatteryLevels")> Public Enum BatteryLevels As Byte
        BATTERY_LEVEL_EMPTY = &H0
        BATTERY_LEVEL_LOW = &H1
        BATTERY_LEVEL_MEDIUM = &H2
        BATTERY_LEVEL_FULL = &H3
    End Enum

    ''' <summary>
    ''' The value &amp;HFF marks a type the driver cannot report, separate from the disconnected
    ''' value 0.
    ''' </summary>
    <Xml.Serialization.XmlType("PadStatus.Core.XInput.BatteryTypes")> Public Enum BatteryTypes As Byte
        BATTERY_TYPE_DISCONNECTED = &H0
        BATTERY_TYPE_WIRED = &H1
        BATTERY_TYPE_ALKALINE = &H2
        BATTERY_TYPE_NIMH = &H3
        BATTERY_TYPE_UNKNOWN = &HFF
    End Enum

    <Xml.Serialization.XmlType("PadStatus.Core.XInput.XInputConstants")> Public Class XInputConstants
        Public Const XINPUT_DEVTYPE_GAMEPAD As Integer = &H1
        Public Const XINPUT_DEVSUBTYPE_GAMEPAD As Integer = &H1

        ''' <summary>
        ''' Stick readings within these distances of centre are normally treated as noise. The
        ''' trigger threshold applies to the 0 to 255 trigger range.
        ''' </summary>
        Public Const XINPUT_GAMEPAD_LEFT_THUMB_DEADZONE As Integer = 7849
        Public Const XINPUT_GAMEPAD_RIGHT_THUMB_DEADZONE As Integer = 8689
        Public Const XINPUT_GAMEPAD_TRIGGER_THRESHOLD As Integer = 30

        Public Const XINPUT_FLAG_GAMEPAD As Integer = &H1

        ''' <summary>
        ''' Same values as the outer CapabilityFlags enum, but with the native names.
        ''' </summary>
        <Xml.Serialization.XmlType("PadStatus.Core.XInput.XInputConstants.CapabilityFlags")> Public Enum CapabilityFlags
            XINPUT_CAPS_VOICE_SUPPORTED = &H4
            XINPUT_CAPS_FFB_SUPPORTED = &H1
            XINPUT_CAPS_WIRELESS = &H2
            XINPUT_CAPS_PMD_SUPPORTED = &H8
            XINPUT_CAPS_NO_NAVIGATION = &H10
        End Enum

    End Class

    ''' <summary>
    ''' Single-bit masks combined in XInputGamepad.wButtons; several buttons can be set at once.
    ''' </summary>
    <Xml.Serialization.XmlType("PadStatus.Core.XInput.ButtonFlags")> Public Enum ButtonFlags
        XINPUT_GAMEPAD_DPAD_UP = &H1
        XINPUT_GAMEPAD_DPAD_DOWN = &H2
        XINPUT_GAMEPAD_DPAD_LEFT = &H4
        XINPUT_GAMEPAD_DPAD_RIGHT = &H8
        XINPUT_GAMEPAD_START = &H10
        XINPUT_GAMEPAD_BACK = &H20
        XINPUT_GAMEPAD_LEFT_THUMB = &H40
        XINPUT_GAMEPAD_RIGHT_THUMB = &H80
        XINPUT_GAMEPAD_LEFT_SHOULDER = &H100
        XINPUT_GAMEPAD_RIGHT_SHOULDER = &H200
        XINPUT_GAMEPAD_A = &H1000
        XINPUT_GAMEPAD_B = &H2000
        XINPUT_GAMEPAD_X = &H4000
        XINPUT_GAMEPAD_Y = &H8000
    End Enum

    <Xml.Serialization.XmlType("PadStatus.Core.XInput.ControllerSubtypes")> Public Enum ControllerSubtypes As Byte
        Unknown = &H0
        Gamepad = &H1
        Wheel = &H2
        ArcadeStick = &H3
        FlightStick = &H4
        DancePad = &H5
        Guitar = &H6
        GuitarAlternate = &H7
        DrumKit = &H8
        GuitarBass = &HB
        ArcadePad = &H13
    End Enum

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Xml.Serialization.XmlType("PadStatus.Core.XInput.CapabilityFlags")> Public Enum CapabilityFlags As Short
        Voice = &H4
        ForceFeedback = &H1
        Wireless = &H2
        PluginModules = &H8
        NoNavigation = &H10
    End Enum

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced), Xml.Serialization.XmlType("PadStatus.Core.XInput.XInputVersions")> Public Enum XInputVersions As Integer
        XInput13
        XInput14
    End Enum

    Public Structure XInputBatteryInformation
        Public BatteryType As Byte
        Public BatteryLevel As Byte

        Public Overrides Function ToString() As String
            ' Casts the raw bytes to the enums; BatteryType 3 and level 1 give "Type:
            ' BATTERY_TYPE_NIMH, Level: BATTERY_LEVEL_LOW". A byte outside the enum prints as its
            ' number.
            Return $"Type: {CType(BatteryType, BatteryTypes).ToString}, Level: {CType(BatteryLevel, BatteryLevels).ToString}"
        End Function
    End Structure

    Public Structure XInputGamepad
        Public wButtons As UShort
        Public bLeftTrigger As Byte
        Public bRightTrigger As Byte
        Public sThumbLX As Short
        Public sThumbLY As Short
        Public sThumbRX As Short
        Public sThumbRY As Short

        ''' <summary>
        ''' True only when every bit of the mask is set. For the mask A plus B (&amp;H3000) with
        ''' only A held (&amp;H1000), the result is &amp;H1000, which is not &amp;H3000, so the
        ''' method returns False.
        ''' </summary>
        Public Function IsButtonPressed(buttonFlags As ButtonFlags) As Boolean
            Return (Me.wButtons And buttonFlags) = buttonFlags
        End Function

        ''' <summary>
        ''' Same bitwise test as IsButtonPressed. On the Gamepad of an XInputCapabilities, whose set
        ''' bits mark supported buttons, it reports whether a button is present.
        ''' </summary>
        Public Function IsButtonPresent(buttonFlags As ButtonFlags) As Boolean
            Return (Me.wButtons And buttonFlags) = buttonFlags
        End Function

        ''' <summary>
        ''' Overwrites Me field by field. Called on a structure copy, such as one returned by a
        ''' property, it changes only that copy.
        ''' </summary>
        Public Sub Copy(source As XInputGamepad)
            Me.sThumbLX = source.sThumbLX
            Me.sThumbLY = source.sThumbLY
            Me.sThumbRX = source.sThumbRX
            Me.sThumbRY = source.sThumbRY
            Me.bLeftTrigger = source.bLeftTrigger
            Me.bRightTrigger = source.bRightTrigger
            Me.wButtons = source.wButtons
        End Sub

        ''' <summary>
        ''' Every field must match, so any stick, trigger or button difference makes the gamepads
        ''' unequal.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If Not TypeOf obj Is XInputGamepad Then Return False
            Dim other As XInputGamepad
            other = CType(obj, XInputGamepad)
            Return Me.sThumbLX = other.sThumbLX AndAlso Me.sThumbLY = other.sThumbLY AndAlso Me.sThumbRX = other.sThumbRX AndAlso Me.sThumbRY = other.sThumbRY AndAlso Me.bLeftTrigger = other.bLeftTrigger AndAlso Me.bRightTrigger = other.bRightTrigger AndAlso Me.wButtons = other.wButtons
        End Function
    End Structure

    Public Structure XInputState
        Public dwPacketNumber As Integer
        Public Gamepad As XInputGamepad

        Public Sub Copy(source As XInputState)
            Me.dwPacketNumber = source.dwPacketNumber
            ' Gamepad is a field of Me, so Copy updates this structure in place rather than a
            ' temporary copy.
            Me.Gamepad.Copy(source.Gamepad)
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            ' If parameter is null return false.
            If obj Is Nothing OrElse Not TypeOf obj Is XInputState Then
                Return False
            End If

            Dim other As XInputState
            other = CType(obj, XInputState)
            ' Including the packet number means two states with identical inputs but different
            ' packet numbers compare unequal.
            Return Me.dwPacketNumber = other.dwPacketNumber AndAlso Me.Gamepad.Equals(other.Gamepad)
        End Function
    End Structure

    ''' <summary>
    ''' Motor speeds are unsigned 16-bit values, from 0 to 65535.
    ''' </summary>
    Public Structure XInputVibration
        Public wLeftMotorSpeed As UShort
        Public wRightMotorSpeed As UShort
    End Structure

    ''' <summary>
    ''' SubType is Byte-sized and Flags is Short-sized, so the enum types keep the same field widths
    ''' the native call writes.
    ''' </summary>
    Public Structure XInputCapabilities
        Public Type As Byte
        Public SubType As ControllerSubtypes
        Public Flags As CapabilityFlags
        Public Gamepad As XInputGamepad
        Public Vibration As XInputVibration

    End Structure

    Public Structure XInputKeystroke
        Public VirtualKey As Short
        Public Unicode As Char
        Public Flags As Short
        Public UserIndex As Byte
        Public HidCode As Byte
    End Structure

End Class


End Namespace
