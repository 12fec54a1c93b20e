Namespace Global.VellaZa.Suite.FileSystem.IO

    Partial Public NotInheritable Class File

        ''' <summary>
        ''' Packs items into a 7z archive and unpacks one into a folder by running the 7-Zip
        ''' command-line program (7z.exe) at the path given to the constructor. Items given with a
        ''' full path are stored under their own name, a folder with its contents.
        ''' </summary>
        Public Class Archive

#Region " Enumerations "

            ''' <summary>
            ''' Both kinds make and read 7z archives through the 7-Zip program.
            ''' </summary>
            Public Enum ArchiveTypes
                SevenZip
                ArchiverNet
            End Enum

#End Region

#Region " Constructors "

            Private ReadOnly _archiverExe As String

            Public Sub New(archiverExe As String)
                _archiverExe = archiverExe
            End Sub

#End Region

#Region " Public Properties "

            Public Property Archiver As ArchiveTypes

            Public Property MultiThreaded As Boolean

            Public Property SolidArchive As Boolean

            ''' <summary>
            ''' The archive to make or unpack.
            ''' </summary>
            Public Property Filename As String

            ''' <summary>
            ''' The folder Decompress unpacks into.
            ''' </summary>
            Public Property DecompressionDestination As String

            ''' <summary>
            ''' The files and folders Compress packs.
            ''' </summary>
            Public ReadOnly Property Items As New List(Of String)

            ''' <summary>
            ''' What the archiver printed on its last run (output and errors), or why it could not
            ''' run.
            ''' </summary>
            Public ReadOnly Property OutputStandard As String = ""

            ''' <summary>
            ''' OutputStandard on one line, for a log entry.
            ''' </summary>
            Public ReadOnly Property OutputStandardAsLine As String
                Get
                    Return String.Join(" ", _OutputStandard.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) line.Trim()))
                End Get
            End Property

#End Region

#Region " Public Methods "

            ''' <summary>
            ''' Makes a new archive at Filename from Items, replacing any file of that name.
            ''' </summary>
            Public Function Compress() As ArchiveResult
                If Items.Count = 0 Then Return New ArchiveResult(False, "There are no items to archive.")
                Dim deleted = Delete(Filename)
                If Not deleted.Item1 Then Return New ArchiveResult(False, deleted.Item2)

                Dim successful As Boolean = Run($"a -t7z -y {Switches()} -ms={OnOff(SolidArchive)} {Quote(Filename)} {String.Join(" ", Items.Select(AddressOf Quote))}")
                Return New ArchiveResult(successful, If(successful, Nothing, OutputStandardAsLine))
            End Function

            ''' <summary>
            ''' Unpacks Filename into DecompressionDestination, overwriting files there.
            ''' </summary>
            Public Function Decompress() As Boolean
                Return Run($"x -y {Switches()} -o{Quote(DecompressionDestination)} {Quote(Filename)}")
            End Function

#End Region

#Region " Private Methods "

            Private Function Switches() As String
                Return $"-mmt={OnOff(MultiThreaded)}"
            End Function

            Private Shared Function OnOff(value As Boolean) As String
                Return If(value, "on", "off")
            End Function

            Private Shared Function Quote(path As String) As String
                Return $"""{PlatformPath(path)}"""
            End Function

            ''' <summary>
            ''' Runs the archiver and keeps what it printed. Only exit code 0 counts as success;
            ''' 7-Zip gives 1 when some item could not be read.
            ''' </summary>
            Private Function Run(arguments As String) As Boolean
                Try
                    Dim info As New ProcessStartInfo(PlatformPath(_archiverExe), arguments) With {
                        .UseShellExecute = False,
                        .CreateNoWindow = True,
                        .RedirectStandardOutput = True,
                        .RedirectStandardError = True
                    }
                    Using program As Process = Process.Start(info)
                        Dim errors = program.StandardError.ReadToEndAsync()
                        Dim output As String = program.StandardOutput.ReadToEnd()
                        program.WaitForExit()
                        _OutputStandard = output & errors.Result
                        Return program.ExitCode = 0
                    End Using
                Catch ex As Exception
                    _OutputStandard = ex.Message
                    Return False
                End Try
            End Function

#End Region

#Region " Nested Types "

            ''' <summary>
            ''' The outcome of Compress; Message holds the archiver's output when it failed.
            ''' </summary>
            Public Class ArchiveResult

                Public Sub New(successful As Boolean, message As String)
                    Me.Successful = successful
                    Me.Message = message
                End Sub

                Public ReadOnly Property Successful As Boolean

                Public ReadOnly Property Message As String

            End Class

#End Region

        End Class

    End Class

End Namespace
