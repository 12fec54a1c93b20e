' Opens documentation pages in the default browser and holds the fixed documentation addresses.
' Callers pass one of the FORMS properties to Show, which reports launch failures to the user
' itself instead of throwing.
Imports System.Xml.Serialization, VellaZa.Suite.Core.ExtensionMethodsEmpty
Namespace Common
#Region "Class: Common.Help"
  ''' <summary>
  '''   Help and information functions.
  ''' </summary>
  <XmlType("PadStatus.Common.Help")>
  Friend Class Help

#Region "Methods"
    ''' <summary>
    ''' Returns True when the browser launch succeeded and False after an error message has already
    ''' been shown, so callers need no message of their own.
    ''' </summary>
    Friend Shared Function Show(url As String) As Boolean
      If url.IsEmpty Then
        ' Empty input is rejected with an exception rather than a False return, so False always
        ' means a launch failure.
        Throw New ArgumentNullException("url", "The document URL cannot be empty.")
      End If
      If Not VellaZa.Suite.FileSystem.Shell.LaunchBrowser(url) Then
        ' The message includes the URL so the user can copy it into a browser by hand.
        Startup.App.Message($"There was an error attempting to launch the system default browser to view the documentation. Please manually enter the URL below into your browser.{vbCrLf}{vbCrLf}    Url: {url}", Nothing, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, "\t\")
        Return False
      End If
      Return True
    End Function
#End Region

#Region "Class: Help.OnlineDocumentation"
    ''' <summary>
    '''   Contains URLs and useful information about the online documentation.
    ''' </summary>
    <XmlType("PadStatus.Common.Help.OnlineDocumentation")>
    Friend Class OnlineDocumentation

#Region "Online Details: Domains"
      ''' <summary>
      ''' Shared auto-property initializers run in declaration order, so each address below can
      ''' build on the ones declared above it; moving a line above its base would use an empty base
      ''' value.
      ''' </summary>
      Friend Shared ReadOnly Property DOMAIN As String = "http://software-vendor.example"
      Friend Shared ReadOnly Property DOMAIN_PRODUCT As String = $"{DOMAIN}/products/xbox-device-status"
      Friend Shared ReadOnly Property DOMAIN_PRODUCT_PURCHASE As String = $"{DOMAIN}/xbox-device-status/purchase"
      Friend Shared ReadOnly Property DOMAIN_PRODUCT_DOCUMENTATION As String = $"{DOMAIN_PRODUCT}/documentation"
#End Region

#Region "Class: Help.OnlineDocumentation.DOCUMENTATION_FORMS"
      <XmlType("PadStatus.Common.Help.OnlineDocumentation.FORMS")>
      Friend Class FORMS

#Region "Forms Documentation"
        ''' <summary>
        ''' Reading any of these first causes OnlineDocumentation's shared values to be initialised,
        ''' so the base address is always ready.
        ''' </summary>
        Friend Shared ReadOnly Property HELP_EDITIONS As String = $"{OnlineDocumentation.DOMAIN_PRODUCT_DOCUMENTATION}/comparisons"
        Friend Shared ReadOnly Property HELP_MAIN As String = $"{OnlineDocumentation.DOMAIN_PRODUCT_DOCUMENTATION}/usage/main-window"
        Friend Shared ReadOnly Property HELP_SETTINGS As String = $"{OnlineDocumentation.DOMAIN_PRODUCT_DOCUMENTATION}/usage/settings-window"
#End Region

      End Class
#End Region
    End Class
#End Region
  End Class
#End Region
End Namespace
