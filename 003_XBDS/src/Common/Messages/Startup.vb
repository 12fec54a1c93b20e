' Shows the one-time questions asked at first launch. Each method only asks and returns whether
' the user answered Yes; acting on the answer is left to the caller.
Imports VellaZa.Suite.Metro, MsgBox = VellaZa.Suite.Metro.MetroBackend
Imports System.Xml.Serialization

Namespace Common.Messages
#Region "Class: Common.Messages.Startup"
  <XmlType("PadStatus.Common.Messages.Startup")>
  Friend Class Startup

#Region "Constructors"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Show a message to the user about starting update checks when starting the program.
    ''' </summary>
    ''' <returns>True if update checks should start during startup, else false.</returns>
    Friend Shared Function FirstTimeLaunchedContinueUpdateChecking() As Boolean
      ' Declaring the text as a Const means it is built once at compile time from the concatenated
      ' parts.
      Const _msg As String = "This is the first time you have launched XBox Device Status.||" &
                             "Would you like to check for any updates to the application? Selecting No will disable " &
                             "startup update checking; it can be enabling within Settings."
      ' Passing Nothing as the title leaves the caption to the message helper; the result is True
      ' only for Yes, so closing the box counts as No.
      Return (XBDS.Startup.App.Message(_msg, Nothing, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, "\t\") = Windows.Forms.DialogResult.Yes)
    End Function

    ''' <summary>
    ''' True means the user asked to see the comparison chart; this method itself opens nothing.
    ''' </summary>
    Friend Shared Function FirstTimeLaunchFreewareEdition() As Boolean
      Const _msg = "Thank you for using XBox Device Status.|This is a one-time only message.||" &
                 "This is the Freeware Edition of XBDS; if you would like additional features and to show your support for this software, please consider purchasing the Home or Enterprise edition.||" &
                 "Would you like to see the comparison chart?|(pressing F6 in the main window will show it)"

      Return (XBDS.Startup.App.Message(_msg, Nothing, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, "\t\") = Windows.Forms.DialogResult.Yes)
    End Function

#End Region

  End Class
#End Region
End Namespace
