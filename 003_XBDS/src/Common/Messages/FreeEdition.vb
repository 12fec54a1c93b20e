' Tells the user a feature needs a paid edition and, only if they answer Yes, opens the editions
' dialog.
Imports VellaZa.Suite.Metro, MsgBox = VellaZa.Suite.Metro.MetroBackend
Imports System.Xml.Serialization

Namespace Common.Messages
#Region "Class: Common.Messages.FreeEdition"
  <XmlType("PadStatus.Common.Messages.FreeEdition")>
  Friend Class FreeEdition
#Region "Constructors"
#End Region
    Friend Shared Sub NotAvailableInFreeEdition()
      If XBDS.Startup.App.Message("Sorry, but this feature isn't available in the Free Edition.|" &
                                     "Would you like further information?", "Not Available in Free Edition", System.Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, "\t\") = DialogResult.Yes Then
        ' With no argument, ShowEditions shows the dialog modally over the main form and returns
        ' once it is closed.
        Forms.ShowEditions()
      End If
    End Sub
  End Class
#End Region
End Namespace
