' Reads the rest of a stream into a byte array.
Imports System.IO

Namespace ExtensionMethods
    Public Module StreamExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function ReadToEnd(stream As Stream) As Byte()
            ' New Byte(32768) holds 32769 bytes, because VB takes the upper bound. Reading starts
            ' at the stream's current position and stops at the first Read that returns 0.
            Dim arr As Byte() = New Byte(32768) {}
            Dim count As Int32
            Using temp As MemoryStream = New MemoryStream()
                Do
                    count = stream.Read(arr, 0, arr.Length)
                    If count > 0 Then temp.Write(arr, 0, count)
                Loop While count > 0
                Return temp.ToArray()
            End Using
        End Function

    End Module
End Namespace
