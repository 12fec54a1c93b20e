' Holds shared column-index constants so code that reads or writes device list rows can address
' each battery column by name.
Imports Microsoft
Imports System.Xml.Serialization
Imports VellaZa.Suite.Controls, VellaZa.Suite.Metro

Namespace Common
#Region "Class: Common.Gui"

  ''' <summary>
  '''   Frequented Gui objects for cross referencing.
  ''' </summary>

  <XmlType("XBDS.Common.Gui")>
  Friend Class Gui
#Region "Constructors"
#End Region

    ''' <summary>
    ''' Indices run 0 to 4 without gaps: the device id first, then the gamepad type and level pair,
    ''' then the headset pair.
    ''' </summary>
    Friend Const COLUMN_GAMEPAD_ID As Integer = 0
    Friend Const COLUMN_GAMEPAD_BATTERY_TYPE As Integer = 1
    Friend Const COLUMN_GAMEPAD_BATTERY_LEVEL As Integer = 2
    Friend Const COLUMN_HEADSET_BATTERY_TYPE As Integer = 3
    Friend Const COLUMN_HEADSET_BATTERY_LEVEL As Integer = 4

  End Class
#End Region
End Namespace
