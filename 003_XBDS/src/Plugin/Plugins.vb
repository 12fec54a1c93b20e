' Lets plugins reach the application's main form. Startup stores a Host in Handler._host before
' App.Initialize. Once the main form exists, Handler.Initialize copies it into Host.Forms and
' initializes each listed plugin, so both the host and the form must be set before that call.
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.AppFramework.Plugins

Namespace Plugin

  <XmlType("PadStatus.Plugin.Forms")>
  Public Class Forms
    ''' <summary>
    ''' Writable inside this assembly and by subclasses; code outside reads it through Main.
    ''' </summary>
    Protected Friend _main As XBDS.Forms.Main


    Public Sub New()
    End Sub


    Public ReadOnly Property Main As XBDS.Forms.Main
      Get
        Return _main
      End Get
    End Property
  End Class

  <XmlType("PadStatus.Plugin.Handler")>
  Friend Class Handler

    ''' <summary>
    ''' Nothing until Startup.Main assigns it; Initialize dereferences it through Host.
    ''' </summary>
    Friend Shared _host As Host

    Friend Shared ReadOnly Property Host As Host
      Get
        Return _host
      End Get
    End Property

    Friend Shared ReadOnly Property Registered As VellaZa.Suite.Core.AppFramework.Plugins.Plugin

    Friend Shared Sub Initialize()
      Host.Forms._main = Common.Forms.Main

      For Each plugin As VellaZa.Suite.Core.AppFramework.Plugins.Plugin In Startup.App.Plugins.List
        Startup.App.Plugins.Initialize(plugin)
      Next
    End Sub

    Friend Shared Sub Dispose()
    End Sub

    ''' <summary>
    ''' True when no plugin has the matching GUID or its version meets the minimum; otherwise the
    ''' message call's result decides.
    ''' </summary>
    Friend Shared Function IsRegisteredVersionValid() As Boolean
      For Each plugin As VellaZa.Suite.Core.AppFramework.Plugins.Plugin In Startup.App.Plugins.List
        If plugin.Guid = "52A3DB46-AEC9-4E87-B12C-B3F4FFF70FF9" Then ' Registered plugin GUID
          If Not (plugin.Version >= Common.Features.REGISTERED_PLUGIN_MINIMUM_VERSION) Then
            Return Common.Messages.Plugins.Registered_PluginVersionNotMet()
          End If
        End If
      Next
      Return True
    End Function

  End Class

  <XmlType("PadStatus.Plugin.Host")>
  Public Class Host
    Inherits PluginHost


    Public Sub New(app As App)
      MyBase.New(app)
    End Sub


    ''' <summary>
    ''' Created with the host; Handler.Initialize fills in its main form.
    ''' </summary>
    Public ReadOnly Property Forms As New Forms

  End Class


End Namespace
