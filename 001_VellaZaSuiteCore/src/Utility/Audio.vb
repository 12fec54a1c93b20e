Imports System.Runtime.InteropServices

Namespace Utility

	''' <summary>
	''' Functions for use with WAV, MIDI, or MP3 file streams.
	''' </summary>
	<System.Xml.Serialization.XmlType("Utility.Audio")>
	Public NotInheritable Class Audio

		<DllImport("winmm.dll", EntryPoint:="mciSendString")>
		Private Shared Function mciSendString(ByVal lpstrCommand As String, ByVal lpstrReturnString As Text.StringBuilder, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Long
		End Function

		''' <summary>
		''' Plays the audio content of a file using the MP3 codec.
		''' </summary>
		''' <param name="fileName">The file to play.</param>
		Shared Sub PlayMp3(ByVal fileName As String)
			' The alias Mp3File names the opened device so the Play command can reach it. The
			' quotes keep a path with spaces as one argument.
			mciSendString("close Mp3File", Nothing, 0, 0)
			mciSendString("open """ & fileName & """ type MPEGVideo alias Mp3File", Nothing, 0, 0)
			mciSendString("Play Mp3File", Nothing, 0, 0)
		End Sub

	End Class

End Namespace
