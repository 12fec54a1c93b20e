Namespace Common
#Region "Class: Common.Forms"
  ''' <summary>
  '''   Contains references to loaded forms within the application and various
  '''     functions for controlling them.
  ''' </summary>
  <System.Xml.Serialization.XmlType("PadStatus.Common.Forms")>
  Friend Class Forms

#Region "Constructors"
    Friend Shared _main As XBDS.Forms.Main

    Friend Shared _inputTester As XBDS.Forms.InputTester
    Friend Shared _deviceCapabilities As XBDS.Forms.DeviceCapabilities
    Private Shared xinputNotAvailableForm As XBDS.Forms.XInputNotAvailable
#End Region

#Region "Properties"

    ''' <summary>
    '''   Instanced form that holds all application controls (the GUI). Not to
    '''     be confused, this is *NOT* the form on the GUI that hosts the main toolbar and
    '''     device statuses.
    ''' </summary>
    ''' <value>Instanced form class.</value>
    ''' <returns>XBDS.Forms.Main class</returns>
    Public Shared ReadOnly Property Main As XBDS.Forms.Main
      Get
        Return _main
      End Get
    End Property

    Friend Shared ReadOnly Property InputTester As XBDS.Forms.InputTester
      Get
        Return _inputTester
      End Get
    End Property

    Friend Shared ReadOnly Property DeviceCapabilities As XBDS.Forms.DeviceCapabilities
      Get
        Return _deviceCapabilities
      End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Works as a toggle: the first call creates the tester owned by the main form, and a later
    ''' call closes it. While _inputTester is not Nothing, calls only close it and never create a
    ''' new one.
    ''' </summary>
    Friend Shared Sub ShowInputTester()
      If _inputTester Is Nothing Then
        _inputTester = New XBDS.Forms.InputTester
        _inputTester.Show(_main)
      Else
        _inputTester.Close()
      End If
    End Sub
    ''' <summary>
    ''' Same toggle behaviour as ShowInputTester, for the capabilities window.
    ''' </summary>
    Friend Shared Sub ShowDeviceCapabilities()
      If _deviceCapabilities Is Nothing Then
        _deviceCapabilities = New XBDS.Forms.DeviceCapabilities
        _deviceCapabilities.Show(_main)
      Else
        _deviceCapabilities.Close()
      End If
    End Sub
    ''' <summary>
    ''' Settings are applied only when the dialog returns OK. Any other result leaves the current
    ''' settings in effect. Using disposes the dialog before the result reaches the caller.
    ''' </summary>
    Friend Shared Function ShowSettings() As System.Windows.Forms.DialogResult
      Using _Settings As New XBDS.Forms.Settings
        Dim _result As System.Windows.Forms.DialogResult = _Settings.ShowDialog(_main)
        If _result = System.Windows.Forms.DialogResult.OK Then
          Settings.Apply()
        End If
        Return _result
      End Using
    End Function


#Region "Method: ShowEditions()"
    ''' <summary>
    '''  Show the editions form.
    ''' </summary>
    ''' <param name="parentForm">The parent form to bind to.</param>
    Friend Shared Sub ShowEditions(Optional ByVal parentForm As System.Windows.Forms.Form = Nothing)
      ' With no parent given, the dialog is owned by the main form.
      If parentForm Is Nothing Then
        parentForm = _main
      End If
      Using _Editions As New XBDS.Forms.Editions
        _Editions.ShowDialog(parentForm)
      End Using
    End Sub
#End Region

    Friend Shared Sub ShowXInputNotAvailable()
      ' The timer is stopped first because a modal dialog still pumps messages, so refresh ticks
      ' would otherwise keep polling XInput while it is open.
      _main.tmrRefresh.Enabled = False
      If xinputNotAvailableForm Is Nothing Then
        Using _newWindow As New XBDS.Forms.XInputNotAvailable
          _newWindow.ShowDialog(_main)
        End Using
      End If
    End Sub
#End Region

  End Class
#End Region

End Namespace
