' Stores a named profile with a list of named buttons, each at a Point location, in a form
' XmlSerializer can read and write. Buttons starts as an empty list rather than Nothing.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Types

    <XmlType("PadStatus.Types.DeviceProfile")>
    Public Class DeviceProfile

#Region " Properties "

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        Public Property Name As String = ""

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property Buttons As New List(Of Button)

#End Region

        ''' <summary>
        ''' Each button entry has its own XmlType name nested under the profile's.
        ''' </summary>
        <XmlType("PadStatus.Types.DeviceProfile.Button")>
        Public Class Button

#Region " Properties "

            <Category("")>
            <Description("")>
            <Browsable(True)>
            <DefaultValue("")>
            Public Property Name As String = ""

            <Category("")>
            <Description("")>
            <Browsable(True)>
            Public Property Location As Point = Point.Empty

#End Region

        End Class

    End Class

End Namespace
