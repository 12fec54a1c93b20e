' Speaks and shows tray balloon notifications about a controller's battery state, and can also
' speak arbitrary text or a random phrase from a built-in list. One shared SpeechSynthesizer
' serves all speech: it is created lazily by Initialize on the first Say call, and Dispose
' releases it after Stop cancels queued speech. Both device overloads map the gamepad battery
' level to a phrase template from settings and expand placeholders through EncodeText before
' speaking or toasting. Device-based calls and both Toast overloads return early on the free
' edition or when battery events are off, but Say(text) has no such gate.
Imports System.Speech.Synthesis
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace Core
<Xml.Serialization.XmlType("PadStatus.Core.Notifications")>
Friend Class Notifications

    ''' <summary>
    ''' Filled once by the shared constructor before any shared member runs, so SayHiddenSaying
    ''' always has phrases to pick from.
    ''' </summary>
    Private Shared hiddenSayings() As String

    Shared Sub New()
        PopulateHiddenSayings()
    End Sub

    ''' <summary>
    ''' Stays Nothing until Initialize succeeds, and each Say overload retries Initialize while it
    ''' is Nothing.
    ''' </summary>
    Private Shared _synth As SpeechSynthesizer

    Friend Shared ReadOnly Property Synth() As SpeechSynthesizer
        Get
            Return _synth
        End Get
    End Property

    ''' <summary>
    ''' Returns False and logs a warning instead of throwing, so callers just skip speaking.
    ''' </summary>
    Protected Friend Shared Function Initialize() As Boolean
        Try
            _synth = New SpeechSynthesizer
            Return True
        Catch ex As Exception
            App.Logging.Add($"Error initialising speech synthesis engine: {ex.Message}", VellaZa.Suite.Core.AppFramework.Logging.Levels.Warning, "Speech")
            Return False
        End Try
    End Function

    Friend Shared Sub [Stop]()
        If _synth Is Nothing Then
            Exit Sub
        ElseIf _synth.State = SynthesizerState.Ready Then
            Exit Sub
        End If
        Try
            _synth.SpeakAsyncCancelAll()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stop runs first so pending asynchronous speech is cancelled before the engine is disposed.
    ''' </summary>
    Friend Shared Sub Dispose()
        If _synth Is Nothing Then
            Exit Sub
        Else
            [Stop]()
            Try
                _synth.Dispose()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Friend Shared Sub Say(ByVal device As Types.Device)
        If Common.Features.Edition = Common.Features.Editions.Free Then Exit Sub
        If Common.Features.BatteryEvents = False Then Exit Sub

        If _synth Is Nothing Then
            If Initialize() = False Then
                Exit Sub
            End If
        End If

        ' If the level matches no case, the phrase stays empty and an empty string passes through
        ' EncodeText to the synthesizer.
        Dim phrase As String = ""
        Select Case device.GamepadBatteryLevel
            Case Types.Device.BatteryLevels.Full
                phrase = AppSettings.Notifications.Speak_BatteryFull
            Case Types.Device.BatteryLevels.Medium
                phrase = AppSettings.Notifications.Speak_BatteryMedium
            Case Types.Device.BatteryLevels.Low
                phrase = AppSettings.Notifications.Speak_BatteryLow
            Case Types.Device.BatteryLevels.Empty
                phrase = AppSettings.Notifications.Speak_BatteryEmpty
            Case Types.Device.BatteryLevels.Unknown, Types.Device.BatteryLevels.Disconnected
                ' The doubled braces give the literal text {playerindex}, which EncodeText fills
                ' in later; PlayerIndex 2 yields "Player 2 has Disconnected".
                phrase = $"Player {{playerindex}} has Disconnected"
        End Select

        phrase = EncodeText(phrase, device)
        App.Logging.Add($"Notifications.Say: {phrase}", VellaZa.Suite.Core.AppFramework.Logging.Levels.Information, "Notifications")
        ' SpeakAsync queues the prompt and returns at once, so consecutive calls are spoken one
        ' after another rather than overlapping.
        Synth.SpeakAsync(phrase)
    End Sub

    Friend Shared Sub Say(ByVal text As String)
        ' Text rejected here returns before any engine is created.
        If text.IsEmpty Then
            Exit Sub
        End If

        If _synth Is Nothing Then
            If Initialize() = False Then
                Exit Sub
            End If
        End If

        Synth.SpeakAsync(text)
    End Sub

    Friend Shared Sub SayHiddenSaying()
        ' Picks from the array built by PopulateHiddenSayings and speaks it through the plain-text
        ' overload.
        Say(hiddenSayings.GetRandomElement(Of String)())
    End Sub

    Friend Shared Sub Toast(ByVal title As String, ByVal text As String, Optional ByVal type As Windows.Forms.ToolTipIcon = Windows.Forms.ToolTipIcon.Info)
        If Common.Features.Edition = Common.Features.Editions.Free Then Exit Sub
        If Common.Features.BatteryEvents = False Then Exit Sub
        ' The tray icon may not exist yet, and a balloon needs it.
        If App.Systray.NotifyIcon Is Nothing Then Exit Sub
        With App.Systray.NotifyIcon
            .BalloonTipIcon = type
            .BalloonTipTitle = title
            .BalloonTipText = text
            ' ShowBalloonTip takes the timeout in milliseconds.
            .ShowBalloonTip(AppSettings.Advanced.ToastTimeout)
        End With
        App.Logging.Add($"Notifications.Toast: {text}", VellaZa.Suite.Core.AppFramework.Logging.Levels.Information, "Notifications")
    End Sub

    Friend Shared Sub Toast(ByVal device As Types.Device)
        If Common.Features.Edition = Common.Features.Editions.Free Then Exit Sub
        If Common.Features.BatteryEvents = False Then Exit Sub
        If App.Systray.NotifyIcon Is Nothing Then Exit Sub

        Dim phrase, title As String, type As Windows.Forms.ToolTipIcon
        ' No branch sets the title, so these balloons show only the text and icon.
        title = ""
        phrase = ""
        type = Windows.Forms.ToolTipIcon.Info
        Select Case device.GamepadBatteryLevel
            Case Types.Device.BatteryLevels.Full
                phrase = AppSettings.Notifications.Speak_BatteryFull
            Case Types.Device.BatteryLevels.Medium
                phrase = AppSettings.Notifications.Speak_BatteryMedium
            Case Types.Device.BatteryLevels.Low
                phrase = AppSettings.Notifications.Speak_BatteryLow
            Case Types.Device.BatteryLevels.Empty
                phrase = AppSettings.Notifications.Speak_BatteryEmpty
                ' Empty is the only level that switches the icon to Warning; every other level
                ' keeps Info.
                type = Windows.Forms.ToolTipIcon.Warning
            Case Types.Device.BatteryLevels.Unknown, Types.Device.BatteryLevels.Disconnected
                phrase = $"Player {{playerindex}} has Disconnected"
        End Select

        phrase = EncodeText(phrase, device)
        Toast(title, phrase, type)
    End Sub

    ''' <summary>
    ''' Each token includes its braces, so {day} never matches inside {dayofweek}. Replace is
    ''' case-sensitive, and every occurrence of a token is replaced. Unknown tokens are left as they
    ''' are.
    ''' </summary>
    Friend Shared Function EncodeText(text As String, device As Types.Device) As String
        text = text.Replace("{playerindex}", device.PlayerIndex.ToString)
        text = text.Replace("{deviceindex}", device.DeviceIndex.ToString)
        text = text.Replace("{padbatterytype}", device.GamepadBatteryType.ToString)
        text = text.Replace("{padbatterylevel}", device.GamepadBatteryLevel.ToString)
        text = text.Replace("{headsetbatterytype}", device.HeadsetBatteryType.ToString)
        text = text.Replace("{headsetbatterylevel}", device.HeadsetBatteryLevel.ToString)

        text = text.Replace("{year}", Date.Now.Year.ToString)
        text = text.Replace("{month}", Date.Now.Month.ToString)
        ' This expands to the day of the year, from 1 to 366.
        text = text.Replace("{day}", Date.Now.DayOfYear.ToString)
        text = text.Replace("{dayofweek}", Date.Now.DayOfWeek.ToString)
        text = text.Replace("{ms}", Date.Now.Millisecond.ToString)
        text = text.Replace("{ticks}", Date.Now.Ticks.ToString)
        ' Hour and minute are not zero-padded, so 9:05 becomes "9:5".
        text = text.Replace("{time}", $"{Date.Now.Hour.ToString}:{Date.Now.Minute.ToString}")

        Return text
    End Function

    Private Shared Sub PopulateHiddenSayings()
        Dim list As New List(Of String)
        list.Add("He was a skater boy. She said see you later boy.")
        list.Add("spspspspspspspspse")
        list.Add("shersheeeeere vavavoom sherererererere")
        list.Add("A WINGA WINGA WINGA WINGA WINGA WINGA")
        list.Add("sse sse sse sse sse sse")
        list.Add("aaeeeeeeiiiiiiiooooooooouuuuuuuu. u!")
        list.Add("I've fudged me huggies")
        list.Add("Ooh eee ooh ah ah ting tang walla walla bing bang")

        hiddenSayings = list.ToArray()
    End Sub

End Class
End Namespace
