' Groups the settings file into five sections, each created with the object, so a new Settings has
' every section ready.
Imports System.Xml.Serialization

Namespace Types

    <XmlType("XBDS.Types.Settings")>
    Public Class Settings

#Region " Sections of our Settings file "

        Public Property Startup As New Types.SettingsClasses.Startup
        Public Property Gui As New Types.SettingsClasses.Gui
        Public Property Devices As New Types.SettingsClasses.Devices
        Public Property Notifications As New Types.SettingsClasses.Notifications
        Public Property Advanced As New Types.SettingsClasses.Advanced

#End Region

    End Class

End Namespace
