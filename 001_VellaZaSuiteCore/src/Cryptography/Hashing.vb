' Computes MD5, SHA-1, SHA-256, SHA-384, SHA-512 and CRC-32 digests of files or of UTF-8 text, and
' returns each as an uppercase hexadecimal string. File methods read through a FileStream opened
' for shared sequential reading with a 1 MiB buffer. Most of them turn any exception into a
' Nothing return rather than throwing. The Async wrappers run the matching synchronous file method
' on a thread-pool task. The nested Crc32 class plugs into the HashAlgorithm pipeline and also
' offers shared helpers, all of which share one cached lookup table for the default polynomial.
Imports System.IO
Imports System.Text
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Xml.Serialization

Namespace Cryptography

    ''' <summary>
    ''' Holds only Shared members, so callers use it without creating an instance; the XmlType
    ''' attribute fixes the XML type name used when serialising it.
    ''' </summary>
    <XmlType("VellaZa.Suite.Core.Cryptography.Hashing")>
    Public NotInheritable Class Hashing

        ''' <summary>
        ''' Returns the MD5 digest of the file's bytes as 32 uppercase hex characters (16 bytes, two
        ''' characters each), or Nothing if opening or reading the file fails.
        ''' </summary>
        Public Shared Function MD5Hash(fileName As String) As String
            ' The name check throws before any file access, so a rejected name raises
            ' ArgumentNullException instead of producing the Nothing return below.
            If fileName.IsEmpty Then
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Try
                ' Read access with FileShare.Read lets other readers keep the file open; 1 << 20
                ' is a 1,048,576-byte buffer, and SequentialScan hints that the file is read once
                ' from start to end.
                Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)
                    ' BitConverter gives pairs such as "0A-FF"; removing the dashes leaves "0AFF",
                    ' so the format matches the "x2"-plus-upper output of the other methods.
                    Dim hash As String = BitConverter.ToString(New MD5CryptoServiceProvider().ComputeHash(stream)).Replace("-", "").ToUpperInvariant()
                    Return hash
                End Using
            Catch ex As Exception

            End Try
            ' Reached only when the Try block threw, because its success path always returns from
            ' inside the Using block.
            Return Nothing
        End Function

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the text with MD5 and returns 32 uppercase hex characters, or
        ''' Nothing if hashing throws.
        ''' </summary>
        Public Shared Function MD5HashString(text As String) As String

            If text.IsEmpty Then
                Throw New ArgumentNullException("text", $"{NameOf(text)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim inb As Byte() = New Byte(text.Length) {}
            ' UTF-8 may use several bytes per character ("é" becomes two bytes), so the digest
            ' depends on this encoding; the same text encoded another way hashes differently.
            inb = Encoding.UTF8.GetBytes(text)

            Try
                Dim md5o As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
                md5o.ComputeHash(inb)
                ' The Hash property holds the digest from the ComputeHash call just made, so the
                ' call's return value is not needed.
                Dim hash As Byte() = md5o.Hash
                Dim sb As New StringBuilder()

                For Each b In hash
                    ' "x2" writes each byte as two lowercase hex digits, padded with zero: byte 10
                    ' becomes "0a", and the uppercase step turns it into "0A".
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString().ToUpperInvariant()
            Catch ex As Exception
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Gives the same text-to-hex result as MD5HashString, but the MD5 implementation comes
        ''' from CryptoConfig by name, and nothing here is caught, so any failure propagates to the
        ''' caller instead of yielding Nothing.
        ''' </summary>
        Public Shared Function MD5HashStringSystem(value As String) As String
            If value.IsEmpty Then
                Throw New ArgumentNullException("Text", "Text is null (Nothing in Visual Basic) or empty.")
            End If
            'Lets declare a byte array
            Dim ustr() As Byte
            'Lets convert the string value into byte using UTF8 Encoder
            ustr = New UTF8Encoding().GetBytes(value)
            'Create an instance of CryptoService for MD5
            Dim md5ob = DirectCast(CryptoConfig.CreateFromName("MD5"), HashAlgorithm)
            'Compute Hash on string. It returns byte array.
            Dim hashBytes() As Byte = md5ob.ComputeHash(ustr)
            'Byte array is converted to string separated by -. You can remove the replacement.
            Return BitConverter.ToString(hashBytes).Replace("-", "").ToUpper
        End Function

        ''' <summary>
        ''' Returns the SHA-1 digest of the file as 40 uppercase hex characters (20 bytes), or
        ''' Nothing if opening or reading fails.
        ''' </summary>
        Public Shared Function Sha1Hash(fileName As String) As String
            If fileName.IsEmpty Then
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Try
                Using sha1 As System.Security.Cryptography.SHA1CryptoServiceProvider = New System.Security.Cryptography.SHA1CryptoServiceProvider()
                    Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)
                        sha1.ComputeHash(stream)
                    End Using

                    ' The stream is already closed here; the provider keeps the digest of its last
                    ' ComputeHash in Hash, so the file handle is released before formatting
                    ' starts.
                    Dim hash As Byte() = sha1.Hash
                    Dim sb As New System.Text.StringBuilder()

                    For Each b As Byte In hash

                        sb.Append(b.ToString("x2"))

                    Next

                    Return sb.ToString().ToUpperInvariant()

                End Using
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the text with SHA-1; the result is 40 uppercase hex
        ''' characters, or Nothing if hashing throws.
        ''' </summary>
        Public Shared Function Sha1HashString(text As String) As String

            If text.IsEmpty Then
                Throw New ArgumentNullException("text", $"{NameOf(text)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim inb As Byte() = New Byte(text.Length) {}
            inb = Encoding.UTF8.GetBytes(text)

            Try
                Using sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider()
                    sha1.ComputeHash(inb)
                    Dim hash As Byte() = sha1.Hash
                    Dim sb As New System.Text.StringBuilder()
                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next
                    Return sb.ToString().ToUpperInvariant()
                End Using
            Catch ex As Exception

            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the SHA-256 digest of the file as 64 uppercase hex characters (32 bytes), or
        ''' Nothing if opening or reading fails.
        ''' </summary>
        Public Shared Function Sha256Hash(fileName As String) As String
            If fileName.IsEmpty Then
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If
            Try
                Using sha256 As System.Security.Cryptography.SHA256CryptoServiceProvider = New System.Security.Cryptography.SHA256CryptoServiceProvider()
                    Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)

                        sha256.ComputeHash(stream)

                    End Using

                    Dim hash As Byte() = sha256.Hash
                    Dim sb As New System.Text.StringBuilder()

                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next

                    Return sb.ToString().ToUpperInvariant()

                End Using
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the text with SHA-256, giving 64 uppercase hex characters, or
        ''' Nothing if hashing throws.
        ''' </summary>
        Public Shared Function Sha256HashString(text As String) As String

            If text.IsEmpty Then
                Throw New ArgumentNullException("text", $"{NameOf(text)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim utf8 As Byte() = New Byte(text.Length) {}
            utf8 = Encoding.UTF8.GetBytes(text)

            Try
                Using sha256 As System.Security.Cryptography.SHA256CryptoServiceProvider = New System.Security.Cryptography.SHA256CryptoServiceProvider()
                    sha256.ComputeHash(utf8)
                    Dim hash As Byte() = sha256.Hash
                    Dim sb As New System.Text.StringBuilder()
                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next
                    Return sb.ToString().ToUpperInvariant()
                End Using
            Catch ex As Exception

            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the SHA-384 digest of the file as 96 uppercase hex characters (48 bytes), or
        ''' Nothing if opening or reading fails.
        ''' </summary>
        Public Shared Function Sha384Hash(fileName As String) As String
            If fileName.IsEmpty Then
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Try
                Using sha384 As System.Security.Cryptography.SHA384CryptoServiceProvider = New System.Security.Cryptography.SHA384CryptoServiceProvider()
                    Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)

                        sha384.ComputeHash(stream)

                    End Using

                    Dim hash As Byte() = sha384.Hash
                    Dim sb As New System.Text.StringBuilder()

                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next

                    Return sb.ToString().ToUpperInvariant()

                End Using
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the text with SHA-384, giving 96 uppercase hex characters; the
        ''' provider here is not wrapped in Using, unlike the other text methods.
        ''' </summary>
        Public Shared Function Sha384HashString(text As String) As String

            If text.IsEmpty Then
                Throw New ArgumentNullException("text", $"{NameOf(text)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim inb As Byte() = New Byte(text.Length) {}
            inb = Encoding.UTF8.GetBytes(text)

            Try
                Dim sha384 As System.Security.Cryptography.SHA384CryptoServiceProvider = New System.Security.Cryptography.SHA384CryptoServiceProvider()
                sha384.ComputeHash(inb)

                Dim hash As Byte() = sha384.Hash
                Dim sb As New System.Text.StringBuilder()

                For Each b As Byte In hash
                    sb.Append(b.ToString("x2"))
                Next

                Return sb.ToString().ToUpperInvariant()

            Catch ex As Exception

            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the SHA-512 digest of the file as 128 uppercase hex characters (64 bytes), or
        ''' Nothing if opening or reading fails.
        ''' </summary>
        Public Shared Function Sha512Hash(fileName As String) As String

            If fileName.IsEmpty Then
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Try
                Using sha512 As System.Security.Cryptography.SHA512CryptoServiceProvider = New System.Security.Cryptography.SHA512CryptoServiceProvider()
                    Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)

                        sha512.ComputeHash(stream)

                    End Using

                    Dim hash As Byte() = sha512.Hash
                    Dim sb As New System.Text.StringBuilder()

                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next

                    Return sb.ToString().ToUpperInvariant()

                End Using
            Catch ex As Exception

            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the text with SHA-512, giving 128 uppercase hex characters, or
        ''' Nothing if hashing throws.
        ''' </summary>
        Public Shared Function Sha512HashString(text As String) As String

            If text.IsEmpty Then
                Throw New ArgumentNullException("text", $"{NameOf(text)} is null (Nothing in Visual Basic) or empty.")
            End If


            Dim utf8 As Byte() = New Byte(text.Length) {}
            utf8 = Encoding.UTF8.GetBytes(text)

            Try
                Using sha512 As System.Security.Cryptography.SHA512CryptoServiceProvider = New System.Security.Cryptography.SHA512CryptoServiceProvider()
                    sha512.ComputeHash(utf8)

                    Dim hash As Byte() = sha512.Hash
                    Dim sb As New System.Text.StringBuilder()

                    For Each b As Byte In hash
                        sb.Append(b.ToString("x2"))
                    Next

                    Return sb.ToString().ToUpperInvariant()
                End Using

            Catch ex As Exception

            End Try
            Return Nothing

        End Function
        ''' <summary>
        ''' This is an implementation of the standard CRC-32 checksum. Its output is equal to that 
        ''' computed by similar applications, or as defined by standards such as ISO 3309 or ITU-T V.42
        ''' </summary>
        Public Class Crc32
            Inherits HashAlgorithm
            ' Standard
            Public Const DefaultPolynomial As UInteger = &HEDB88320UI
            ''' <summary>
            ''' Starting value of the CRC register; every result is inverted with Not at the end, so
            ''' both ends of the calculation use all-ones.
            ''' </summary>
            Public Const DefaultSeed As UInteger = &HFFFFFFFFUI

            ''' <summary>
            ''' Shared cache for the default polynomial's table, filled on the first request and
            ''' reused by every instance and shared Compute call.
            ''' </summary>
            Shared defaultTable As UInteger()

            ''' <summary>
            ''' Per-instance lookup table, either the shared default one or one built for a custom
            ''' polynomial.
            ''' </summary>
            Dim table As UInteger()
            ''' <summary>
            ''' Running CRC register, carried across HashCore calls so that data fed in several
            ''' blocks gives the same result as one block.
            ''' </summary>
            Dim hash As UInteger
            ''' <summary>
            ''' Kept so that Initialize can reset the register to this value before each new
            ''' computation.
            ''' </summary>
            Dim seed As UInteger

            ''' <summary>
            ''' Uses the standard polynomial and all-ones seed; calling Initialize here makes the
            ''' register hold the seed before the first HashCore.
            ''' </summary>
            Public Sub New()
                table = InitializeTable(DefaultPolynomial)
                seed = DefaultSeed
                Initialize()
            End Sub

            ''' <summary>
            ''' Allows a non-standard polynomial or seed; a non-default polynomial builds a fresh
            ''' table on each construction, because only the default one is cached.
            ''' </summary>
            Public Sub New(polynomial As UInteger, seed As UInteger)
                table = InitializeTable(polynomial)
                Me.seed = seed
                Initialize()
            End Sub

            ''' <summary>
            ''' Sets the register back to the seed so the instance can start a new, independent
            ''' checksum.
            ''' </summary>
            Public Overrides Sub Initialize()
                hash = seed
            End Sub

            ''' <summary>
            ''' Folds each block the HashAlgorithm base class supplies into the running register, so
            ''' the order of blocks matters.
            ''' </summary>
            Protected Overrides Sub HashCore(buffer As Byte(), start As Integer, length As Integer)
                hash = CalculateHash(table, hash, buffer, start, length)
            End Sub

            Protected Overrides Function HashFinal() As Byte()
                ' The final Not inverts every bit: a register of &HFFFFFFFF becomes 0, and the
                ' four bytes are then stored most significant first.
                Dim hashBuffer As Byte() = UInt32ToBigEndianBytes(Not hash)
                ' Storing HashValue lets the base class's Hash property return these same four
                ' bytes after the computation.
                MyBase.HashValue = hashBuffer
                Return hashBuffer
            End Function

            Public Overrides ReadOnly Property HashSize() As Integer
                Get
                    ' 32 bits, so the digest is 4 bytes, or 8 hex characters once formatted.
                    Return 32
                End Get
            End Property


            ''' <summary>
            ''' Returns the file's CRC-32 as 8 uppercase hex characters, such as "1A2B3C4D" for a
            ''' CRC of &amp;H1A2B3C4D; unlike the digest methods above, file errors are not caught
            ''' here and reach the caller.
            ''' </summary>
            Public Shared Function ComputeFileHash(fileName As String) As String
                Dim hasher = New Crc32()
                Dim sb As New StringBuilder()

                Using stream As FileStream = New FileStream(fileName, FileMode.Open, FileSystemRights.ReadData, FileShare.Read, 1 << 20, FileOptions.SequentialScan)
                    For Each b As Byte In hasher.ComputeHash(stream)
                        sb.Append(b.ToString("x2"))
                    Next
                End Using

                ' Clear releases the instance's resources before the explicit Dispose; the hex
                ' string is already complete by this point.
                hasher.Clear()
                hasher.Dispose()

                Return sb.ToString().ToUpperInvariant()
            End Function

            ''' <summary>
            ''' One-shot CRC of a whole array using the default polynomial and seed, returned as a
            ''' number rather than bytes; the outer Not matches the inversion in HashFinal.
            ''' </summary>
            Public Shared Function Compute(buffer As Byte()) As UInteger
                Return Not CalculateHash(InitializeTable(DefaultPolynomial), DefaultSeed, buffer, 0, buffer.Length)
            End Function

            ''' <summary>
            ''' Same as the default overload but starts the register from the given seed instead of
            ''' &amp;HFFFFFFFF.
            ''' </summary>
            Public Shared Function Compute(seed As UInteger, buffer As Byte()) As UInteger
                Return Not CalculateHash(InitializeTable(DefaultPolynomial), seed, buffer, 0, buffer.Length)
            End Function

            ''' <summary>
            ''' Builds or reuses a table for the given polynomial, then runs the same register loop
            ''' over the full buffer.
            ''' </summary>
            Public Shared Function Compute(polynomial As UInteger, seed As UInteger, buffer As Byte()) As UInteger
                Return Not CalculateHash(InitializeTable(polynomial), seed, buffer, 0, buffer.Length)
            End Function

            Private Shared Function InitializeTable(polynomial As UInteger) As UInteger()
                ' Only the default polynomial is cached, so other polynomials rebuild all 256
                ' entries on every call.
                If polynomial = DefaultPolynomial AndAlso defaultTable IsNot Nothing Then
                    Return defaultTable
                End If

                Dim createTable As UInteger() = New UInteger(255) {}
                ' Each entry is the register left after shifting the index byte through eight bit
                ' steps; for i = 128 the set bit reaches position 0 after seven shifts, and the
                ' eighth step XORs in the polynomial, so entry 128 equals &HEDB88320.
                For i As Integer = 0 To 255
                    Dim entry As UInteger = CUInt(i)
                    For j As Integer = 0 To 7
                        ' In this reflected form the low bit is tested and the register shifts
                        ' right, and the polynomial is XORed in only when a 1 bit is shifted out.
                        If (entry And 1) = 1 Then
                            entry = (entry >> 1) Xor polynomial
                        Else
                            entry = entry >> 1
                        End If
                    Next

                    createTable(i) = entry
                Next

                ' The cache is filled only after a complete table for the default polynomial has
                ' been built.
                If polynomial = DefaultPolynomial Then
                    defaultTable = createTable
                End If

                Return createTable
            End Function

            ''' <summary>
            ''' Processes buffer(start) through buffer(start + size - 1); a size of 0 runs no
            ''' iterations and returns the seed unchanged.
            ''' </summary>
            Private Shared Function CalculateHash(table As UInteger(), seed As UInteger, buffer As Byte(), start As Integer, size As Integer) As UInteger
                Dim crc As UInteger = seed
                For i As Integer = start To start + size - 1
                    ' And binds tighter than Xor, so the index is the byte XOR the register's low
                    ' 8 bits: for crc = &HFFFFFFFF and byte 0 the index is &HFF, and the new crc
                    ' is &H00FFFFFF Xor table(255).
                    crc = (crc >> 8) Xor table(buffer(i) Xor crc And &HFF)
                Next
                Return crc
            End Function

            Private Shared Function UInt32ToBigEndianBytes(x As UInt32) As Byte()
                ' Most significant byte first: &H12345678 becomes {&H12, &H34, &H56, &H78}, which
                ' is why the hex string reads like the number.
                Return New Byte(3) {CByte((x >> 24) And &HFF), CByte((x >> 16) And &HFF), CByte((x >> 8) And &HFF), CByte(x And &HFF)}
            End Function

            ''' <summary>
            ''' Computes the CRC32 value of a file
            ''' </summary>
            ''' <param name="fileName"></param>
            ''' <returns>String</returns>
            Public Shared Async Function ComputeFileHashAsync(ByVal fileName As String) As Task(Of String)
                ' The file is hashed on a thread-pool task; the TaskCompletionSource only passes
                ' along that same string, and any exception from ComputeFileHash surfaces when the
                ' task is awaited.
                Dim tcs As New TaskCompletionSource(Of String)()
                tcs.SetResult(Await Task.Run(Function() ComputeFileHash(fileName)))
                Return Await tcs.Task
            End Function


        End Class

        ''' <summary>
        ''' Computes the MD5 value of a file
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <returns>String</returns>
        Public Shared Async Function Md5HashAsync(ByVal fileName As String) As Task(Of String)
            'Check if the value of this parameter is valid. 
            'This is addintonial verification to assert that the parameter has a proper value
            'at the time the function is called
            If fileName.IsEmpty Then
                ' Because the method is Async, this exception is stored in the returned task and
                ' is seen when the caller awaits it, not at the call itself.
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim tcs As New TaskCompletionSource(Of String)()
            ' MD5Hash runs on the thread pool; a failed read still completes the task normally,
            ' with a Nothing result.
            tcs.SetResult(Await Task.Run(Function() MD5Hash(fileName)))
            Return Await tcs.Task
        End Function

        ''' <summary>
        ''' Computes the SHA1 value of a file
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <returns>String</returns>
        Public Shared Async Function Sha1HashAsync(ByVal fileName As String) As Task(Of String)
            'Check if the value of this parameter is valid. 
            'This is addintonial verification to assert that the parameter has a proper value
            'at the time the function is called
            If fileName.IsEmpty Then
                ' As in the MD5 wrapper, a rejected name faults the returned task instead of
                ' throwing at the call site.
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim tcs As New TaskCompletionSource(Of String)()
            ' Sha1Hash catches its own I/O errors, so an unreadable file yields Nothing here
            ' rather than a faulted task.
            tcs.SetResult(Await Task.Run(Function() Sha1Hash(fileName)))
            Return Await tcs.Task
        End Function

        ''' <summary>
        ''' Computes the SHA256 value of a file
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <returns>String</returns>
        Public Shared Async Function Sha256HashAsync(ByVal fileName As String) As Task(Of String)
            'Check if the value of this parameter is valid. 
            'This is addintonial verification to assert that the parameter has a proper value
            'at the time the function is called
            If fileName.IsEmpty Then
                ' A rejected name faults the returned task; the Sha256Hash check behind it is
                ' never reached in that case.
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim tcs As New TaskCompletionSource(Of String)()
            ' The awaited string is placed into an already-completed task and awaited again, so
            ' the caller receives exactly what Sha256Hash returned.
            tcs.SetResult(Await Task.Run(Function() Sha256Hash(fileName)))
            Return Await tcs.Task
        End Function

        ''' <summary>
        ''' Computes the SHA384 value of a file
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <returns>String</returns>
        Public Shared Async Function Sha384HashAsync(ByVal fileName As String) As Task(Of String)
            'Check if the value of this parameter is valid. 
            'This is addintonial verification to assert that the parameter has a proper value
            'at the time the function is called
            If fileName.IsEmpty Then
                ' A rejected name faults the returned task with ArgumentNullException before any
                ' thread-pool work starts.
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim tcs As New TaskCompletionSource(Of String)()
            ' A file that cannot be read produces a Nothing result, because Sha384Hash handles the
            ' exception itself.
            tcs.SetResult(Await Task.Run(Function() Sha384Hash(fileName)))
            Return Await tcs.Task
        End Function

        ''' <summary>
        ''' Computes the SHA512 value of a file
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <returns>String</returns>
        Public Shared Async Function Sha512HashAsync(ByVal fileName As String) As Task(Of String)
            'Check if the value of this parameter is valid. 
            'This is addintonial verification to assert that the parameter has a proper value
            'at the time the function is called
            If fileName.IsEmpty Then
                ' A rejected name faults the returned task, and no work is queued to the thread
                ' pool.
                Throw New ArgumentNullException("fileName", $"{NameOf(fileName)} is null (Nothing in Visual Basic) or empty.")
            End If

            Dim tcs As New TaskCompletionSource(Of String)()
            ' The result is the 128-character hex string from Sha512Hash, or Nothing if the file
            ' could not be read.
            tcs.SetResult(Await Task.Run(Function() Sha512Hash(fileName)))
            Return Await tcs.Task
        End Function
    End Class
End Namespace
