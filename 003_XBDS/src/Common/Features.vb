Namespace Common
#Region "Class: Common.Features"
''' <summary>
'''  Constants about this applications features.
''' </summary>
<System.Xml.Serialization.XmlType("PadStatus.Common.Features")>
Friend Class Features

#Region "Constants: Registered (Plugins)"
  ''' <summary>
  ''' Identifies the registered plugin; read together with the minimum version below.
  ''' </summary>
  Friend Const REGISTERED_PLUGIN_GUID As String = "52A3DB46-AEC9-4E87-B12C-B3F4FFF70FF9"
  Friend Shared ReadOnly REGISTERED_PLUGIN_MINIMUM_VERSION As New System.Version(1, 6, 0, 0)
  Friend Shared DisableEasterEggs As Boolean
#End Region

#Region "Properties"

#Region "Properties: Edition"

#Region "Edition"
  <System.ComponentModel.Category("")>
  <System.ComponentModel.Description("")>
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DefaultValue(GetType(Editions), "Free")>
  <Newtonsoft.Json.JsonIgnore>
  <System.Xml.Serialization.XmlIgnore>
  Friend Shared ReadOnly Property Edition As Editions
    Get
      Return _edition
    End Get
  End Property
  ''' <summary>
  ''' Writable inside the assembly while Edition stays read-only to callers. Starts as Free,
  ''' matching the DefaultValue attribute.
  ''' </summary>
  Protected Friend Shared _edition As Editions = Editions.Free
#End Region

#Region "Constants: Editions"
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
  <System.Xml.Serialization.XmlType("XBoxDeviceStatus.Common.Features.Editions")>
  Public Enum Editions
    ''' <summary>
    ''' Free is 0, so an unassigned Editions value is Free.
    ''' </summary>
    Free
    Home
    Enterprise
    ''' <summary>
    ''' No edition; never Free, so the Free edition keeps its tray icon and menu.
    ''' </summary>
    Unknown = -1
  End Enum
#End Region
#End Region

#Region "Properties: Constants: Enable/Disable"
  ''' <summary>
  '''   Get flag value that indicates whether battery events are enabled.
  ''' </summary>
  Friend Shared ReadOnly Property BatteryEvents As Boolean
    Get
      Return _batteryEvents
    End Get
  End Property
  ''' <summary>
  '''   Get flag value that indicates whether actions are enabled.
  ''' </summary>
  Friend Shared ReadOnly Property BatteryActions As Boolean
    Get
      Return _batteryActions
    End Get
  End Property

  ''' <summary>
  ''' Both flags are False until other code in the assembly sets them.
  ''' </summary>
  Protected Friend Shared _batteryEvents As Boolean
  Protected Friend Shared _batteryActions As Boolean
#End Region

#End Region

End Class
#End Region

End Namespace
