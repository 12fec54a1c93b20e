' Warns that the license plugin is older than required and lets the user go to their account page
' instead. The return value tells the caller whether the user chose to carry on or to exit.
Imports Msgbox = VellaZa.Suite.Metro.MetroBackend
Imports System.Xml.Serialization, VellaZa.Suite.Core.ExtensionMethods.StringExtensions
Namespace Common.Messages
#Region "Class: Messages.Plugins"
  <XmlType("PadStatus.Common.Messages.Plugins")>
  Friend Class Plugins
    ''' <summary>
    ''' The result is inverted relative to the answer: True when the user picked anything but Yes,
    ''' False after the account page has been opened.
    ''' </summary>
    Friend Shared Function Registered_PluginVersionNotMet() As Boolean
      If XBDS.Startup.App.Message("Your license needs to be updated as XBox Device Status has new features that the license may " &
              "not be providing.||" &
              "You'll need to exit XBox Device Status by selecting Yes below, download and install the license installer " &
              "from your account, and start XBox Device Status again.||Exit XBox Device Status and go to your account now?", "License Outdated",
                     System.Windows.Forms.MessageBoxButtons.YesNo,
                     System.Windows.Forms.MessageBoxIcon.Question, "\t\") <> System.Windows.Forms.DialogResult.Yes Then
        Return True
      Else
        ' The return value of the launch is discarded, so False is returned even if the browser
        ' could not be started.
        Call "http://account.vendor-portal.example/".LaunchInBrowser(Nothing)
        Return False
      End If
    End Function
  End Class
#End Region
End Namespace
