' Runs a one-connection named-pipe server on a background thread and offers a client call that
' connects to the same pipe name. Start does nothing in Disabled mode and needs Name set. The
' worker creates the pipe, waits for one client, writes a fixed signature string, reads one reply,
' then disposes the pipe. SendMessage connects as a client, checks that signature and writes its
' message. Both ends frame each string with StreamString as a two-byte big-endian length followed
' by UTF-16 little-endian bytes.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Pipes
Imports System.Runtime.CompilerServices
Imports System.Security.Principal
Imports System.Text
Imports System.Threading
Imports System.Xml.Serialization

Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports Newtonsoft.Json

Namespace AppFramework
	<Serializable>
	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
	<XmlType("VellaZa.Suite.Core.AppFramework.Ports")>
	Public NotInheritable Class Ports
		''' <summary>
		''' Shared by callers on other threads and the worker. The worker assigns _pipeServer, and
		''' Stop reads it.
		''' </summary>
		Private _pipeServerThread As Thread
		Private _pipeServer As NamedPipeServerStream
#Region "Constructors Destructors"
		<XmlIgnore>
		Friend _parent As App
		Public Sub New(app As App)
			_parent = app
		End Sub
		''' <summary>
		''' Leaves Parent as Nothing. XmlSerializer needs a public parameterless constructor to
		''' create instances.
		''' </summary>
		Public Sub New()
		End Sub
#End Region

#Region "Properties"
		<XmlIgnore>
		Public ReadOnly Property Parent As App
			Get
				Return _parent
			End Get
		End Property

		Private _Mode As Modes = Modes.Disabled
		<Category("")>
		<DefaultValue(GetType(Modes), "Disabled")>
		<Description("")>
		<Browsable(True)>
		Public Property Mode As Modes
			Get
				Return _Mode
			End Get
			Set
				_Mode = Value
			End Set
		End Property

		Private _Name As String = ""
		<Category("")>
		<DefaultValue("")>
		<Description("")>
		<Browsable(True)>
		Public Property Name As String
			Get
				Return _Name
			End Get
			Set
				_Name = Value
			End Set
		End Property

		Private _IsListening As Boolean
		<Category("")>
		<Description("")>
		<Browsable(True)>
		<DefaultValue(False)>
		Public ReadOnly Property IsListening As Boolean
			Get
				Return _IsListening
			End Get
		End Property
#End Region

#Region "Methods"
		''' <summary>
		''' Each call starts a new worker, and that worker disposes any pipe left by an earlier one.
		''' </summary>
		Public Sub Start()
			If _Mode = Modes.Disabled Then Return
			If _Name.IsEmpty() Then Throw New ArgumentNullException(NameOf(Name), $"The {NameOf(Name)} property needs to be set before starting.")

			' A background thread does not keep the process alive at exit.
			_pipeServerThread = New Thread(New ThreadStart(AddressOf doStart)) With {
				.Name = "IPC Server",
				.IsBackground = True,
				.Priority = ThreadPriority.BelowNormal
				}
			_pipeServerThread.Start()
		End Sub

		''' <summary>
		''' Returns quietly if no worker has created a pipe yet. The listening flag is cleared
		''' before the pipe is torn down.
		''' </summary>
		Public Sub [Stop]()
			If _pipeServer Is Nothing Then Return

			_IsListening = False

			If _pipeServer.IsConnected Then _pipeServer.Disconnect()
			_pipeServer.Dispose()
			_pipeServerThread.Abort()
		End Sub

		Private Sub doStart()
			' Open the named pipe.
			Dim oldPipe = _pipeServer
			' A maximum of -1 instances is NamedPipeServerStream.MaxAllowedServerInstances.
			' Message mode with synchronous I/O suits the blocking calls below.
			Dim pipe = New NamedPipeServerStream(_Name, PipeDirection.InOut, -1, PipeTransmissionMode.Message, PipeOptions.None)
			_pipeServer = pipe
			If oldPipe IsNot Nothing Then oldPipe.Dispose()
			_IsListening = True

			Try
				' Wait for a client to connect
				pipe.WaitForConnection()
			Catch ex As Exception
			End Try

			' The server speaks first. It sends the signature and then reads one string, which is
			' discarded, so each Start serves a single exchange.
			Try
				Dim ss As New StreamString(pipe)

				' Verify our identity to the connected client using a
				' string that the client anticipates.

				ss.WriteString("I am the one true server!")
				ss.ReadString()
			Catch ex As Exception
			Finally
				' The flag is cleared only if no later Start has swapped in a newer pipe, so a
				' newer listener's state is left intact.
				If _pipeServer Is pipe Then _IsListening = False
				pipe.Dispose()
			End Try
		End Sub


		Public Function SendMessage(message As String) As Boolean
			' "." targets the local machine, and Connect without a timeout blocks until a server
			' is available.
			Using pipeClient = New NamedPipeClientStream(".", Name, PipeDirection.InOut, PipeOptions.None, TokenImpersonationLevel.None)

				pipeClient.Connect()

				' Returns True only after the signature matches and the message has been written.
				' A mismatch leaves the Using block and the function returns its default, False.
				If pipeClient.IsConnected = False Then Return False

				Dim ss = New StreamString(pipeClient)
				Dim signature = ss.ReadString()
				MsgBox(signature)
				' Validate the server's signature string
				If signature = "I am the one true server!" Then
					ss.WriteString(message)
					Return True
				End If
			End Using

		End Function


		<Serializable>
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<XmlType("VellaZa.Suite.Core.AppFramework.Ports.StreamString")>
		Public Class StreamString
			Private ioStream As Stream
			Private streamEncoding As UnicodeEncoding

			Public Sub New(ioStream As Stream)
				Me.ioStream = ioStream
				' Little-endian with no byte-order mark, so both ends encode and decode the same
				' bytes.
				streamEncoding = New UnicodeEncoding(False, False)
			End Sub

			Public Function ReadString() As String
				Dim len As Integer = 0
				' The first byte read is the high byte of the length. Example: bytes 0x01 then
				' 0x02 give 1×256+2 = 258 payload bytes.
				len = ioStream.ReadByte() * 256
				len += ioStream.ReadByte()
				Dim inBuffer = Array.CreateInstance(GetType(Byte), len)
				ioStream.Read(inBuffer, 0, len)

				Return streamEncoding.GetString(inBuffer)
			End Function

			Public Function WriteString(outString As String) As Integer
				Dim outBuffer() As Byte = streamEncoding.GetBytes(outString)
				Dim len As Integer = outBuffer.Length
				' The two-byte header can hold at most 65535.
				If len > UInt16.MaxValue Then len = CInt(UInt16.MaxValue)
				ioStream.WriteByte(CByte(len \ 256))
				ioStream.WriteByte(CByte(len And 255))
				ioStream.Write(outBuffer, 0, outBuffer.Length)
				ioStream.Flush()

				' Example: "Hi" encodes to 4 bytes, the header is 0x00 0x04, and the return value
				' is 6.
				Return outBuffer.Length + 2
			End Function

		End Class

		<Serializable>
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<XmlType("VellaZa.Suite.Core.AppFramework.Ports.ReceivedMessageEventArgs")>
		Public Class ReceivedMessageEventArgs
			Inherits EventArgs
		End Class
#End Region

#Region "Constants & Enumurables"
		<Serializable>
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<XmlType("VellaZa.Suite.Core.AppFramework.Ports.Modes")>
		Public Enum Modes
			Disabled
			[Private]
			[Public]
		End Enum
#End Region
	End Class
End Namespace
