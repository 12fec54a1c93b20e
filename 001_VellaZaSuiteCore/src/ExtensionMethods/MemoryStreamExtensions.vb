' Decodes the bytes written so far to a MemoryStream as ASCII text.
Namespace ExtensionMethods
    Public Module MemoryStreamExtensions

        <Runtime.CompilerServices.Extension()>
        Public Function ReadToEnd(ms As System.IO.MemoryStream) As String
            Dim savedPosition As Integer = ms.Position

            ms.Seek(0, System.IO.SeekOrigin.Begin)

            ' Only the bytes before the current position are read, so a position of 0 gives an
            ' empty string. The position is restored afterwards so that writing can continue.
            Dim bytes(savedPosition - 1) As Byte

            ms.Read(bytes, 0, savedPosition)

            ' Restore position
            ms.Seek(savedPosition, System.IO.SeekOrigin.Begin)

            Return System.Text.Encoding.ASCII.GetString(bytes)
        End Function

    End Module
End Namespace
