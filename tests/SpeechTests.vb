Imports System.IO
Imports System.Speech.Synthesis
Imports XBDS.Core
Imports Xunit

''' <summary>
''' The spoken jobs (Core.Notifications.Say) through the System.Speech stand-in, which has
''' espeak-ng write each spoken text as a WAV file into the folder XBDS_SPEECH_WAV_DIR names.
''' </summary>
Public Class SpeechTests

    <Fact>
    Public Sub SayLeavesOneWavForTextAndNoneForEmptyText()
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Environment.SetEnvironmentVariable("XBDS_SPEECH_WAV_DIR", folder)
        Try
            Notifications.Say("")
            Notifications.Say("Player 1 battery is low")
            Dim watch = Stopwatch.StartNew()
            Do While Notifications.Synth.State <> SynthesizerState.Ready AndAlso watch.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(50)
            Loop

            Dim files = Directory.GetFiles(folder, "*.wav")
            Assert.Single(files)
            ' More than the 44-byte header: sound was written.
            Assert.True(New FileInfo(files(0)).Length > 1000)
        Finally
            Environment.SetEnvironmentVariable("XBDS_SPEECH_WAV_DIR", Nothing)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

End Class
