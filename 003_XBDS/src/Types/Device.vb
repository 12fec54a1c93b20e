' Holds the battery state of one XInput controller slot, covering the gamepad and any attached
' headset, and mirrors that state into a WinForms ListViewItem. An XInput reading is turned into
' the class's own enums by PopulateFromBatteryInformation. The battery property setters refresh
' the row only after Initialize has built it, so Initialize must run before changes appear on
' screen. UpdateListViewItem takes the icon and colour from the app settings and fills the text
' through GetBatteryType and GetBatteryLevel, which turn missing states into the configured
' placeholder. The mock helpers and Disconnect change state through the same setters, so the row
' stays in step.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.Core.Utility

Namespace Types

    ''' <summary>
    ''' The XmlType name fixes the type name used in XML output, so it stays the same if the class
    ''' or namespace is renamed.
    ''' </summary>
    <XmlType("XBDS.Types.Device")>
    Public Class Device

        ''' <summary>
        ''' Builds the device straight from an XInput reading. No row exists yet, so the setters
        ''' only store values, and the headset fields keep their Disconnected and Unknown defaults.
        ''' </summary>
        Public Sub New(ByVal information As Core.XInput.XInputBatteryInformation)
            Call PopulateFromBatteryInformation(information)

        End Sub

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to create instances.
        ''' </summary>
        Public Sub New()

        End Sub

#Region " Properties "

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(0)>
        Public Property DeviceIndex As Integer = 0 ' This is the player index (normally 0-3 - these correspond to 1-4 in software such as Xbox Accessory App)
        ' This is because multiple devices such as Xbox Elite have multiple XInput device entries for a single physical device

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(0)>
        Public Property PlayerIndex As Integer = 0

        ''' <summary>
        ''' Each battery property follows the same pattern. The setter ignores a value equal to the
        ''' current one and refreshes the row only if it exists. Values set before Initialize
        ''' therefore appear when the row is built.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(BatteryTypes), "Disconnected")>
        Public Property GamepadBatteryType() As BatteryTypes
            Set(ByVal value As BatteryTypes)
                If _gamepadBatteryType <> value Then
                    ' update our object
                    _gamepadBatteryType = value
                    ' update our display item
                    If _listViewItem IsNot Nothing Then
                        Call UpdateListViewItem()
                    End If
                End If
            End Set
            Get
                Return _gamepadBatteryType
            End Get
        End Property
        Private _gamepadBatteryType As BatteryTypes = BatteryTypes.Disconnected
        ''' <summary>
        ''' This is a read-only view of a previous gamepad type, and it is left out of JSON and XML.
        ''' Its field is Protected Friend, so other code in the assembly or a subclass can set it.
        ''' </summary>
        <JsonIgnore, XmlIgnore()>
        Public ReadOnly Property GamepadBatteryTypeOld As BatteryTypes
            Get
                Return _gamepadBatteryTypeOld
            End Get
        End Property
        Protected Friend _gamepadBatteryTypeOld As BatteryTypes = BatteryTypes.Disconnected

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(BatteryLevels), "Unknown")>
        Public Property GamepadBatteryLevel() As BatteryLevels
            Set(ByVal value As BatteryLevels)
                If _gamepadBatteryLevel <> value Then
                    ' update our object
                    _gamepadBatteryLevel = value
                    ' update our display item
                    If _listViewItem IsNot Nothing Then
                        Call UpdateListViewItem()
                    End If
                End If
            End Set
            Get
                Return _gamepadBatteryLevel
            End Get
        End Property
        Private _gamepadBatteryLevel As BatteryLevels = BatteryLevels.Unknown
        <JsonIgnore, XmlIgnore()>
        Public ReadOnly Property GamepadBatteryLevelOld As BatteryLevels
            Get
                Return _gamepadBatteryLevelOld
            End Get
        End Property
        Protected Friend _gamepadBatteryLevelOld As BatteryLevels = BatteryLevels.Unknown

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(BatteryTypes), "Disconnected")>
        Public Property HeadsetBatteryType() As BatteryTypes
            Set(ByVal value As BatteryTypes)
                If _headsetBatteryType <> value Then
                    ' update our object
                    _headsetBatteryType = value
                    ' update our display item
                    If _listViewItem IsNot Nothing Then
                        Call UpdateListViewItem()
                    End If
                End If
            End Set
            Get
                Return _headsetBatteryType
            End Get
        End Property
        Private _headsetBatteryType As BatteryTypes = BatteryTypes.Disconnected
        <JsonIgnore, XmlIgnore()>
        Public ReadOnly Property HeadsetBatteryTypeOld As BatteryTypes
            Get
                Return _headsetBatteryTypeOld
            End Get
        End Property
        Protected Friend _headsetBatteryTypeOld As BatteryTypes = BatteryTypes.Disconnected

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(BatteryLevels), "Unknown")>
        Public Property HeadsetBatteryLevel() As BatteryLevels
            Set(ByVal value As BatteryLevels)
                If _headsetBatteryLevel <> value Then
                    ' update our object
                    _headsetBatteryLevel = value
                    ' update our display item
                    If _listViewItem IsNot Nothing Then
                        Call UpdateListViewItem()
                    End If
                End If
            End Set
            Get
                Return _headsetBatteryLevel
            End Get
        End Property
        Private _headsetBatteryLevel As BatteryLevels = BatteryLevels.Unknown
        <JsonIgnore, XmlIgnore()>
        Public ReadOnly Property HeadsetBatteryLevelOld As BatteryLevels
            Get
                Return _headsetBatteryLevelOld
            End Get
        End Property
        Protected Friend _headsetBatteryLevelOld As BatteryLevels = BatteryLevels.Unknown

        ''' <summary>
        ''' If IsGamepadValid then this is the Gamepad ListViewItem, otherwise this is the empty placeholder data
        ''' </summary>
        <JsonIgnore, XmlIgnore()>
        Public ReadOnly Property ListViewItem As ListViewItem
            Get
                Return _listViewItem
            End Get
        End Property
        ''' <summary>
        ''' This field stays Nothing until Initialize runs. Every battery setter checks it before
        ''' refreshing, and UpdateListViewItem dereferences it without a check.
        ''' </summary>
        Private _listViewItem As ListViewItem

        ''' <summary>
        ''' SetRandomMockData sets this flag and ClearMockedData clears it. Unlike the two flags
        ''' below, it is serialized.
        ''' </summary>
        <Category("Behaviour")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(False)>
        Public Property IsMocked As Boolean = False

        ''' <summary>
        ''' Changing IsGamepadValid or HasHeadset does not refresh the row by itself. The new value
        ''' only takes effect at the next UpdateListViewItem call, for example one triggered by a
        ''' battery setter.
        ''' </summary>
        <JsonIgnore, XmlIgnore()>
        Public Property IsGamepadValid As Boolean = False

        <JsonIgnore, XmlIgnore()>
        Public Property HasHeadset As Boolean = False

#End Region

#Region " Methods/Functions "

        ''' <summary>
        ''' A second call returns the existing row unchanged. VB names are case-insensitive, so
        ''' _deviceIndex is the DeviceIndex backing field: index 0 gives first-column text "1".
        ''' UpdateListViewItem reaches the four sub-items through the Common.Gui column constants,
        ''' so this add order and those constants must agree.
        ''' </summary>
        Friend Function Initialize() As ListViewItem
            ' ensure we don't initialize twice
            If _listViewItem IsNot Nothing Then
                Return _listViewItem
            End If
            ' create the ListViewItem and set it's Tag to us
            Me._listViewItem = New ListViewItem(CStr(_deviceIndex + 1)) With {
                .Tag = Me
            }
            ' add our sub items
            Me._listViewItem.SubItems.Add(GetBatteryType(DeviceTypes.Gamepad))
            Me._listViewItem.SubItems.Add(GetBatteryLevel(DeviceTypes.Gamepad))
            Me._listViewItem.SubItems.Add(GetBatteryType(DeviceTypes.Headset))
            Me._listViewItem.SubItems.Add(GetBatteryLevel(DeviceTypes.Headset))

            Return _listViewItem
        End Function

        ''' <summary>
        ''' The icon and colour come from the gamepad state alone, and the text columns are filled
        ''' afterwards. The method requires Initialize to have run first.
        ''' </summary>
        Friend Sub UpdateListViewItem()
            Dim iconColour As System.Drawing.Color
            ' The default key is built from the icon style, for example a Flat style gives
            ' "flat_battery:disconnected". It is used as the row's ImageKey, so it must match a
            ' key in the ListView's image list.
            Dim iconKey As String = $"{Startup.AppSettings.Gui.IconStyle.ToString.ToLower}_battery:disconnected"
            ' An unknown type gets the same disconnected icon and colour as Disconnected.
            If _gamepadBatteryType = BatteryTypes.Unknown OrElse _gamepadBatteryType = BatteryTypes.Disconnected Then
                iconColour = Startup.AppSettings.Advanced.Colour_Disconnected
            Else
                ' For example, the Glossy style with a Medium level gives "glossy_battery:medium".
                iconKey = $"{Startup.AppSettings.Gui.IconStyle.ToString.ToLower}_battery:{_gamepadBatteryLevel.ToString.ToLower}"
                Select Case _gamepadBatteryLevel
                    Case BatteryLevels.Unknown
                        iconColour = SystemColors.GrayText
                    Case BatteryLevels.Empty
                        iconColour = Startup.AppSettings.Advanced.Colour_BatteryEmpty
                    Case BatteryLevels.Low
                        iconColour = Startup.AppSettings.Advanced.Colour_BatteryLow
                    Case BatteryLevels.Medium
                        iconColour = Startup.AppSettings.Advanced.Colour_BatteryMedium
                    Case BatteryLevels.Full
                        iconColour = Startup.AppSettings.Advanced.Colour_BatteryFull
                End Select
            End If
            ' ARGB values are compared instead of Color objects because Color equality also
            ' compares names. Each property is written only when it differs, so an unchanged
            ' refresh leaves the control alone.
            If Not _listViewItem.ForeColor.ToArgb.Equals(iconColour.ToArgb) Then
                _listViewItem.ForeColor = iconColour
            End If
            If Not _listViewItem.ImageKey = iconKey Then
                _listViewItem.ImageKey = iconKey
            End If
            ' An invalid gamepad shows the placeholder in all four text columns whatever values
            ' are stored, although the icon and colour above were still derived from them.
            If Not IsGamepadValid Then
                If Not _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_TYPE).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_TYPE).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
                If Not _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_LEVEL).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_LEVEL).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
                If Not _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_TYPE).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_TYPE).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
                If Not _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_LEVEL).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_LEVEL).Text = Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
            Else
                ' update gamepad battery type listviewitem
                If Not GetBatteryType(DeviceTypes.Gamepad) = _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_TYPE).Text Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_TYPE).Text = GetBatteryType(DeviceTypes.Gamepad)
                End If
                ' update gamepad battery level listviewitem
                If Not _gamepadBatteryLevel.ToString = _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_LEVEL).Text Then
                    _listViewItem.SubItems(Common.Gui.COLUMN_GAMEPAD_BATTERY_LEVEL).Text = GetBatteryLevel(DeviceTypes.Gamepad)
                End If
                ' Without a headset, the headset columns keep whatever text they already had, such
                ' as the placeholder from Initialize or from an earlier invalid refresh.
                If HasHeadset Then
                    ' update headset battery type listviewitem
                    If Not GetBatteryType(DeviceTypes.Headset) = _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_TYPE).Text Then
                        _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_TYPE).Text = GetBatteryType(DeviceTypes.Headset)
                    End If
                    ' update headset battery level listviewitem
                    If Not _headsetBatteryLevel.ToString = _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_LEVEL).Text Then
                        _listViewItem.SubItems(Common.Gui.COLUMN_HEADSET_BATTERY_LEVEL).Text = GetBatteryLevel(DeviceTypes.Headset)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Only the gamepad half is filled, and through the properties, so an existing row
        ''' refreshes. A reported level outside the four listed cases leaves GamepadBatteryLevel as
        ''' it was.
        ''' </summary>
        Friend Sub PopulateFromBatteryInformation(information As Core.XInput.XInputBatteryInformation)
            Select Case information.BatteryType
                Case Core.XInput.BatteryTypes.BATTERY_TYPE_DISCONNECTED
                    GamepadBatteryType = BatteryTypes.Disconnected
                Case Core.XInput.BatteryTypes.BATTERY_TYPE_WIRED
                    GamepadBatteryType = BatteryTypes.Wired
                Case Core.XInput.BatteryTypes.BATTERY_TYPE_NIMH
                    GamepadBatteryType = BatteryTypes.NiMH
                Case Core.XInput.BatteryTypes.BATTERY_TYPE_ALKALINE
                    GamepadBatteryType = BatteryTypes.Alkaline
                Case Core.XInput.BatteryTypes.BATTERY_TYPE_UNKNOWN
                    GamepadBatteryType = BatteryTypes.Unknown
            End Select
            Select Case information.BatteryLevel
                Case Core.XInput.BatteryLevels.BATTERY_LEVEL_EMPTY
                    GamepadBatteryLevel = BatteryLevels.Empty
                Case Core.XInput.BatteryLevels.BATTERY_LEVEL_LOW
                    GamepadBatteryLevel = BatteryLevels.Low
                Case Core.XInput.BatteryLevels.BATTERY_LEVEL_MEDIUM
                    GamepadBatteryLevel = BatteryLevels.Medium
                Case Core.XInput.BatteryLevels.BATTERY_LEVEL_FULL
                    GamepadBatteryLevel = BatteryLevels.Full
            End Select
        End Sub

        ''' <summary>
        ''' Unknown and Disconnected both show as the placeholder, NiMH is spelled out in full, and
        ''' other types use the enum name, so Alkaline gives "Alkaline". DeviceTypes.None falls
        ''' through to the placeholder at the end.
        ''' </summary>
        Friend Function GetBatteryType(device As DeviceTypes) As String
            If device = DeviceTypes.Gamepad Then
                If _gamepadBatteryType = BatteryTypes.Unknown OrElse _gamepadBatteryType = BatteryTypes.Disconnected Then
                    Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                ElseIf _gamepadBatteryType = BatteryTypes.NiMH Then
                    Return "Nickel–Metal Hydride"
                Else
                    Return _gamepadBatteryType.ToString()
                End If
            ElseIf device = DeviceTypes.Headset Then
                If _headsetBatteryType = BatteryTypes.Unknown OrElse _headsetBatteryType = BatteryTypes.Disconnected Then
                    Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                ElseIf _headsetBatteryType = BatteryTypes.NiMH Then
                    Return "Nickel–Metal Hydride"
                Else
                    Return _headsetBatteryType.ToString()
                End If
            End If

            Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder
        End Function

        ''' <summary>
        ''' Unlike GetBatteryType, only a Disconnected type hides the level here. A gamepad with an
        ''' Unknown type and a Medium level therefore returns "Medium".
        ''' </summary>
        Friend Function GetBatteryLevel(device As DeviceTypes) As String
            If device = DeviceTypes.None Then Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder

            If device = DeviceTypes.Gamepad Then
                If _gamepadBatteryType = BatteryTypes.Disconnected Then
                    Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
            ElseIf device = DeviceTypes.Headset Then
                If _headsetBatteryType = BatteryTypes.Disconnected Then
                    Return Startup.AppSettings.Advanced.EmptyListViewPlaceholder
                End If
            End If

            ' The early return for None means the second branch is reached only for Headset.
            Return If(device = DeviceTypes.Gamepad, _gamepadBatteryLevel.ToString(), _headsetBatteryLevel.ToString())
        End Function

        ''' <summary>
        ''' Any icon style other than Glossy gets the flat bitmap. The Unknown and Disconnected
        ''' levels both fall to Case Else and get the unknown image.
        ''' </summary>
        Friend Function GetBatteryLevelImage128(batteryLevel As BatteryLevels) As Bitmap
            Select Case batteryLevel
                Case BatteryLevels.Full
                    Return If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_full_128, My.Resources.flat_battery_full_128)
                Case BatteryLevels.Medium
                    Return If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_medium_128, My.Resources.flat_battery_medium_128)
                Case BatteryLevels.Low
                    Return If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_low_128, My.Resources.flat_battery_low_128)
                Case BatteryLevels.Empty
                    Return If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_empty_128, My.Resources.flat_battery_empty_128)
                Case Else
                    Return If(Startup.AppSettings.Gui.IconStyle = Types.SettingsClasses.Gui.IconStyles.Glossy, My.Resources.glossy_battery_unknown_128, My.Resources.flat_battery_unknown_128)
            End Select
        End Function

        ''' <summary>
        ''' Fills the device with random states through the property setters, so an existing row
        ''' refreshes. Headset values are only drawn when attachHeadset is True.
        ''' </summary>
        Friend Sub SetRandomMockData(Optional attachHeadset As Boolean = False, Optional randomisePlayerDeviceIds As Boolean = False)
            Me.IsMocked = True
            Me.HasHeadset = attachHeadset
            ' 1. Choose a random power source - if we eventually implement this into the renderer we can do it properly :)
            Dim gpPower As Integer = Helpers.Random.Next(0, 3)
            Select Case gpPower
                Case 0
                    Me.GamepadBatteryType = BatteryTypes.Wired
                Case 1
                    Me.GamepadBatteryType = BatteryTypes.NiMH
                Case 2
                    Me.GamepadBatteryType = BatteryTypes.Alkaline

            End Select
            ' A Wired power source is always paired with Full, so only battery types get a random
            ' level.
            If Me.GamepadBatteryType = BatteryTypes.Wired Then
                Me.GamepadBatteryLevel = BatteryLevels.Full
            Else
                ' 2. Set a battery level for the gamepad
                Dim gpBatLevel As Integer = Helpers.Random.Next(0, 4)
                Select Case gpBatLevel
                    Case 0
                        Me.GamepadBatteryLevel = BatteryLevels.Empty
                    Case 1
                        Me.GamepadBatteryLevel = BatteryLevels.Low
                    Case 2
                        Me.GamepadBatteryLevel = BatteryLevels.Medium
                    Case 3
                        Me.GamepadBatteryLevel = BatteryLevels.Full
                End Select
            End If
            ' When no headset is attached, the stored headset type and level are left as they
            ' were. Only HasHeadset becomes False.
            If attachHeadset Then
                ' 3. Set a random power source for the headset (if set to attach a headset)
                Dim hdsPower As Integer = Helpers.Random.Next(0, 3)
                Select Case hdsPower
                    Case 0
                        Me.HeadsetBatteryType = BatteryTypes.Wired
                    Case 1
                        Me.HeadsetBatteryType = BatteryTypes.NiMH
                    Case 2
                        Me.HeadsetBatteryType = BatteryTypes.Alkaline

                End Select
                If Me._headsetBatteryType = BatteryTypes.Wired Then
                    Me.HeadsetBatteryLevel = BatteryLevels.Full
                Else
                    ' 4. Set a battery level for the headset (if set to attach a headset)
                    Dim hsBatLevel As Integer = Helpers.Random.Next(0, 4)
                    Select Case hsBatLevel
                        Case 0
                            Me.HeadsetBatteryLevel = BatteryLevels.Empty
                        Case 1
                            Me.HeadsetBatteryLevel = BatteryLevels.Low
                        Case 2
                            Me.HeadsetBatteryLevel = BatteryLevels.Medium
                        Case 3
                            Me.HeadsetBatteryLevel = BatteryLevels.Full
                    End Select
                End If
            End If
            ' The player index is drawn starting at 1 and the device index starting at 0.
            If randomisePlayerDeviceIds Then
                Me.PlayerIndex = Helpers.Random.Next(1, 5)
                Me.DeviceIndex = Helpers.Random.Next(0, 4)
            End If
        End Sub

        ''' <summary>
        ''' Clears the mock flag first, then reuses Disconnect so every battery field and flag is
        ''' reset the same way.
        ''' </summary>
        Friend Sub ClearMockedData()
            Me.IsMocked = False
            Me.Disconnect()
        End Sub

        ''' <summary>
        ''' The properties change before the flags. With a Disconnected type, both text helpers
        ''' already return the placeholder, so each setter refresh leaves the row showing
        ''' placeholders even while IsGamepadValid is still True.
        ''' </summary>
        Friend Sub Disconnect()
            GamepadBatteryType = BatteryTypes.Disconnected
            GamepadBatteryLevel = BatteryLevels.Unknown
            HeadsetBatteryType = BatteryTypes.Disconnected
            HeadsetBatteryLevel = BatteryLevels.Unknown
            IsGamepadValid = False
            HasHeadset = False
        End Sub

        ''' <summary>
        ''' Only the headset half is reset. The gamepad values and IsGamepadValid are not touched.
        ''' </summary>
        Friend Sub DisconnectHeadset()
            HeadsetBatteryType = BatteryTypes.Disconnected
            HeadsetBatteryLevel = BatteryLevels.Unknown
            HasHeadset = False
        End Sub

#End Region

#Region " Enumerations "

        ''' <summary>
        ''' Unknown is 0, the value an uninitialized BatteryTypes variable holds. The fields above
        ''' start at Disconnected explicitly.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("Types.Device.BatteryTypes")>
        Public Enum BatteryTypes
            Unknown = 0
            Disconnected = 1
            Wired = 2
            NiMH = 3
            Alkaline = 4
        End Enum

        ''' <summary>
        ''' The lowercased member names form the suffix of the icon key in UpdateListViewItem, so
        ''' renaming a member changes the image key that is looked up.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("Types.Device.BatteryLevels")>
        Public Enum BatteryLevels
            Unknown = 0
            Disconnected = 1
            Empty = 2
            Low = 3
            Medium = 4
            Full = 5
        End Enum

        ''' <summary>
        ''' None makes GetBatteryType and GetBatteryLevel return the placeholder.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("Types.Device.DeviceTypes")>
        Public Enum DeviceTypes
            None = 0
            Gamepad = 1
            Headset = 2
        End Enum

#End Region

    End Class

End Namespace
