' Stand-in for System.Speech.Synthesis.SpeechSynthesizer (System.Speech.dll), which Mono lacks: only the
' members 003_XBDS/src/Core/Notifications.vb calls. Each text is handed to Debian's espeak-ng, one at a
' time in the order queued. When the environment variable XBDS_SPEECH_WAV_DIR names a folder, each
' text is written there as a new WAV file (espeak-ng -w) instead of played, for machines without sound.
Imports System.IO
Imports System.Threading

Namespace System.Speech.Synthesis

    ''' <summary>
    ''' Ready when nothing is queued or speaking; Speaking otherwise.
    ''' </summary>
    Public Enum SynthesizerState
        Ready = 0
        Speaking = 1
    End Enum

    Public NotInheritable Class SpeechSynthesizer
        Implements IDisposable

#Region " Fields "
        Private ReadOnly _lock As New Object
        ''' <summary>
        ''' The texts are spoken one after another by chaining each onto the previous one.
        ''' </summary>
        Private _tail As Task = Task.FromResult(True)
        ''' <summary>
        ''' Raised by SpeakAsyncCancelAll; a queued text spoken after a raise was cancelled and is skipped.
        ''' </summary>
        Private _generation As Integer
        Private _pending As Integer
        Private _current As Process
        Private Shared _fileCounter As Integer
        Private _disposed As Boolean
#End Region

#Region " Properties "
        Public ReadOnly Property State As SynthesizerState
            Get
                Return If(Thread.VolatileRead(_pending) > 0, SynthesizerState.Speaking, SynthesizerState.Ready)
            End Get
        End Property
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Queues the text and returns at once.
        ''' </summary>
        Public Sub SpeakAsync(textToSpeak As String)
            If textToSpeak Is Nothing Then Throw New ArgumentNullException(NameOf(textToSpeak))
            If _disposed Then Throw New ObjectDisposedException(NameOf(SpeechSynthesizer))
            SyncLock _lock
                Dim generation As Integer = _generation
                Interlocked.Increment(_pending)
                _tail = _tail.ContinueWith(Sub(t)
                                               Try
                                                   If generation = Thread.VolatileRead(_generation) Then Speak(textToSpeak, generation)
                                               Finally
                                                   Interlocked.Decrement(_pending)
                                               End Try
                                           End Sub, TaskScheduler.Default)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Drops every queued text and stops the one being spoken.
        ''' </summary>
        Public Sub SpeakAsyncCancelAll()
            SyncLock _lock
                Interlocked.Increment(_generation)
                KillCurrent()
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _disposed Then Exit Sub
            _disposed = True
            SpeakAsyncCancelAll()
        End Sub
#End Region

#Region " Private Methods "
        Private Sub Speak(text As String, generation As Integer)
            Dim arguments As String = "--stdin"
            Dim folder As String = Environment.GetEnvironmentVariable("XBDS_SPEECH_WAV_DIR")
            If Not String.IsNullOrEmpty(folder) Then
                Directory.CreateDirectory(folder)
                Dim file As String = Path.Combine(folder, $"speech-{Date.Now:yyyyMMdd-HHmmss-fff}-{Interlocked.Increment(_fileCounter)}.wav")
                arguments &= $" -w ""{file}"""
            End If

            Dim info As New ProcessStartInfo("espeak-ng", arguments) With {.UseShellExecute = False, .RedirectStandardInput = True}
            Dim proc As Process
            SyncLock _lock
                ' Cancelled while waiting for the lock.
                If generation <> _generation Then Exit Sub
                Try
                    proc = Process.Start(info)
                Catch ex As Exception
                    Console.Error.WriteLine($"System.Speech stand-in: cannot start espeak-ng: {ex.Message}")
                    Exit Sub
                End Try
                _current = proc
            End SyncLock

            Try
                Using input = New StreamWriter(proc.StandardInput.BaseStream, New Text.UTF8Encoding(False))
                    input.Write(text)
                End Using
            Catch ex As IOException
                ' espeak-ng was stopped before it read the text.
            End Try
            proc.WaitForExit()

            SyncLock _lock
                _current = Nothing
            End SyncLock
            proc.Dispose()
        End Sub

        Private Sub KillCurrent()
            If _current Is Nothing Then Exit Sub
            Try
                If Not _current.HasExited Then _current.Kill()
            Catch ex As InvalidOperationException
                ' It ended on its own meanwhile.
            End Try
        End Sub
#End Region

    End Class

End Namespace
