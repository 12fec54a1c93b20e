Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty


Namespace Cryptography

    ''' <summary>
    ''' Base64 Encode, Base64 Decode, EncryptString , DecryptString  RailFence, Rot13 supported 
    ''' encoding/decoding/encryption/decryption.
    ''' </summary>
    <XmlType("VellaZa.Suite.Core.Cryptography.Coding")> _
    Public NotInheritable Class Coding

#Region " Constructors "
        ''' <summary>
        ''' Initializes an instance of the <see cref="Coding"/>
        ''' class.
        ''' </summary>
        Private Sub New()
        End Sub

#End Region


#Region " Public Methods "
        ''' <summary>
        ''' Returns a <see langword="String" /> value as a Base64 encoded <see langword="String" />.
        ''' </summary>
        ''' <param name="text">The text to Base64 encode.</param>
        ''' <returns>
        ''' A Base64 encoded <see langword="String" /> value.
        ''' </returns>
        Public Shared Function Base64Encode(ByVal text As String) As String
            ' When IsEmpty reports true, the result is Nothing, not an empty string.
            If text.IsEmpty() Then Return Nothing

            Dim encodedText As String = ""
            Try
                ' Encoding.UTF8 keeps every character, and ASCII text gives the same bytes as before.
                encodedText = Convert.ToBase64String(Encoding.UTF8.GetBytes(text.ToCharArray()))
            Catch ex As Exception
                ' On any failure the input is returned as it was, so callers cannot tell encoded
                ' output from a failed call.
                encodedText = text
            End Try
            Return encodedText
        End Function

        ''' <summary>
        ''' Returns a Base64 decoded <see langword="String" /> as a regular <see langword="String" />.
        ''' </summary>
        ''' <param name="text">A Base64 encoded string.</param>
        ''' <returns>
        ''' Returns a Base64 decoded <see langword="String" />.
        ''' </returns>
        Public Shared Function Base64DecodeToString(ByVal text As String) As String
            If text.IsEmpty() Then Return Nothing

            Dim byteArray As Byte()
            Dim decodedText As String = ""
            Try
                byteArray = Convert.FromBase64String(text)
                ' Decoded bytes are read as UTF-8, which matches Base64Encode and plain ASCII.
                decodedText = Encoding.UTF8.GetString(byteArray)
            Catch ex As Exception
                ' Text that is not valid Base64 is returned unchanged, not thrown on.
                decodedText = text
            End Try
            Return decodedText
        End Function

        ''' <summary>
        ''' Returns a byte array as a Base64 encoded <see langword="String" />.
        ''' </summary>
        ''' <param name="bytes">The byte array to Base64 encode.</param>
        ''' <returns>
        ''' A Base64 encoded <see langword="String" /> value.
        ''' </returns>
        ''' <exception cref="ArgumentNullException">
        ''' The <paramref name="bytes" /> array is <see langword="Nothing" /> or empty.
        ''' </exception>
        Public Shared Function Base64Encode(ByVal bytes As Byte()) As String
            ' An empty array is rejected with ArgumentNullException as well, not only Nothing.
            If bytes Is Nothing OrElse bytes.Length = 0 Then
                Throw New ArgumentNullException("bytes", String.Format("{0} needs to be a byte array with at least one element.", "bytes"))
            End If

            Try
                Return Convert.ToBase64String(bytes)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns a Base64 encoded byte array as a regular byte array.
        ''' </summary>
        ''' <param name="encodedByteArray">A Base64 encoded byte array.</param>
        ''' <returns>
        ''' A regular, unencoded byte array.
        ''' </returns>
        ''' <exception cref="ArgumentNullException">
        ''' The <paramref name="encodedByteArray" /> parameter is <see langword="Nothing" /> or empty.
        ''' </exception>
        Public Shared Function Base64DecodeToBytes(ByVal encodedByteArray As String) As Byte()
            ' An empty string throws here, while invalid Base64 text returns Nothing below.
            If encodedByteArray Is Nothing OrElse encodedByteArray.Length = 0 Then
                Throw New ArgumentNullException("encodedByteArray", String.Format("{0} needs to be a valid Base64 encoded string.", "encodedByteArray"))
            End If

            Try
                Return Convert.FromBase64String(encodedByteArray)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Encrypts a text using the specified key and initialization vector.
        ''' </summary>
        ''' <param name="text">The text to encrypt.</param>
        ''' <param name="key">The secret key to use for the symmetric algorithm.</param>
        ''' <param name="iv">The initialization vector to use for the symmetric algorithm.</param>
        ''' <returns>
        ''' A <see langword="String" /> containing the encrypted contents of the <paramref name="text" /> parameter.
        ''' </returns>
        ''' <remarks>
        ''' This method uses the <see cref="RijndaelManaged" /> class to encrypt the <paramref name="text" />, using a specific 
        ''' <paramref name="key" /> and a specific initialization vector <paramref name="iv" />.
        ''' </remarks>
        ''' <exception cref="ArgumentNullException">
        ''' <para>The <paramref name="key" /> parameter is <see langword="Nothing" />.</para>
        ''' <para>- or -</para>
        ''' <para>The <paramref name="iv" /> parameter is <see langword="Nothing" />.</para>
        ''' </exception>
        Public Shared Function EncryptString(ByVal text As String, ByVal key As Byte(), ByVal iv As Byte()) As String
            If text.IsEmpty() Then Return Nothing

            Dim encryptedText As String

            Using rijndael As New RijndaelManaged
                ' The key must be 16, 24 or 32 bytes and the IV 16 bytes for the default block
                ' size. Other sizes make CreateEncryptor throw, and nothing here catches it,
                ' unlike the Base64 helpers.
                Using encryptor As ICryptoTransform = rijndael.CreateEncryptor(key, iv)
                    Dim encryptedBytes() As Byte

                    ' Encoding.Unicode is UTF-16, two bytes per character, and DecryptString must
                    ' decode with the same encoding to get the text back.
                    Dim unencryptedBytes() As Byte = Encoding.Unicode.GetBytes(text)
                    ' TransformFinalBlock applies the RijndaelManaged defaults of CBC mode, PKCS7
                    ' padding and a 16-byte block, so the output is always a whole number of
                    ' blocks. For example, "abc" is 6 bytes, pads to 16, and becomes 24 Base64
                    ' characters.
                    encryptedBytes = encryptor.TransformFinalBlock(unencryptedBytes, 0, unencryptedBytes.Length)

                    encryptedText = Convert.ToBase64String(encryptedBytes)
                End Using
            End Using

            Return encryptedText
        End Function

        ''' <summary>
        ''' Decrypts a string using the specified key and initialization vector.
        ''' </summary>
        ''' <param name="encryptedText">The string to decrypt.</param>
        ''' <param name="key">The secret key to use for the symmetric algorithm.</param>
        ''' <param name="iv">The initialization vector to use for the symmetric algorithm.</param>
        ''' <returns>
        ''' A <see langword="String" /> containing the decrypted contents of the <paramref name="encryptedText" /> parameter.
        ''' </returns>
        ''' <remarks>
        ''' This method uses the <see cref="RijndaelManaged" /> class to decrypt the <paramref name="encryptedText" />, using 
        ''' a specific <paramref name="key" /> and a specific initialization vector <paramref name="iv" />.
        ''' </remarks>
        ''' <exception cref="ArgumentNullException">
        ''' <para>The <paramref name="key" /> parameter is <see langword="Nothing" />.</para>
        ''' <para>- or -</para>
        ''' <para>The <paramref name="iv" /> parameter is <see langword="Nothing" />.</para>
        ''' </exception>
        Public Shared Function DecryptString(ByVal encryptedText As String, ByVal key As Byte(), ByVal iv As Byte()) As String
            If encryptedText.IsEmpty() Then Return Nothing

            Dim decryptedText As String

            Using rijndael As New RijndaelManaged
                Using decryptor As ICryptoTransform = rijndael.CreateDecryptor(key, iv)
                    Dim decryptedBytes() As Byte

                    ' Text that is not valid Base64 throws FormatException here, and a wrong key,
                    ' IV or padding throws from TransformFinalBlock. Both reach the caller.
                    Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedText)
                    decryptedBytes = decryptor.TransformFinalBlock(encryptedBytes, 0, encryptedBytes.Length)

                    decryptedText = Encoding.Unicode.GetString(decryptedBytes)
                End Using
            End Using

            Return decryptedText
        End Function

        ''' <summary>
        ''' Returns a string using the simple ROT13 algorithm.
        ''' </summary>
        ''' <param name="value">The string to process.</param>
        ''' <returns>
        ''' Returns the <paramref name="value" /> parameter ROT13 processed.
        ''' </returns>
        ''' <remarks>
        ''' ROT13 (or rotate by 13) is a simple letter substitution cipher.
        ''' 
        ''' This method implementation can be used to both encode and decode a string.
        ''' </remarks>
        ''' <exception cref="ArgumentNullException">
        ''' The <paramref name="value" /> parameter is <see langword="Nothing" />.
        ''' </exception>
        Public Shared Function Rot13(ByVal value As String) As String
            If (value Is Nothing) Then Throw New ArgumentNullException("value", String.Format("{0} is null (Nothing in Visual Basic).", "value"))

            ' An empty string returns "", while Nothing throws above.
            If value.Length = 0 Then Return ""

            ' Set a counter and integer to track the position in the string
            ' and current character's ASCII value.
            Dim intPosition As Integer
            Dim intCharValue As Integer
            Dim strBuilder As StringBuilder = New StringBuilder(value.Length)

            For intPosition = 0 To value.Length - 1

                ' Get the ASCII value of the current character.
                intCharValue = AscW(value(intPosition))

                ' See if it's between "a" and "m", in which case add 13 to the value.
                If intCharValue >= Asc("a") And intCharValue <= Asc("m") Then
                    ' Adding 13 to "a" to "m" and subtracting 13 from "n" to "z" make the same
                    ' call both encode and decode. For example, "a" (97) becomes "n" (110), and
                    ' "n" becomes "a" again.
                    intCharValue = intCharValue + 13

                    ' Or if it's between "n" and "z", subtract 13 from the value.
                ElseIf intCharValue >= Asc("n") And intCharValue <= Asc("z") Then
                    intCharValue = intCharValue - 13

                ElseIf intCharValue >= Asc("A") And intCharValue <= Asc("M") Then
                    intCharValue = intCharValue + 13

                ElseIf intCharValue >= Asc("N") And intCharValue <= Asc("Z") Then
                    intCharValue = intCharValue - 13

                End If

                ' Add the converted character to the StringBuilder.
                strBuilder.Append(ChrW(intCharValue))
            Next

            ' Return the string value.
            Return strBuilder.ToString()
        End Function


        ''' <summary>
        ''' Encrypt the string input to a multi line rail fence encryption.
        ''' </summary>
        ''' <param name="value">Text to encrypt with the rail fence algorithm.</param>
        ''' <param name="railCount">Number of lines to use to the encrypting procedure.</param>
        ''' <returns>Returns the <paramref name="value" /> parameter in rail fence cipher.</returns>
        Public Shared Function RailFenceEncrypt(ByVal value As String, Optional ByVal railCount As Integer = 4) As String
            Dim lstRails As New List(Of String)
            ' railCount must be 2 or more for currentRail to stay within 0 to railCount-1 once
            ' value has more than one character.
            For index As Integer = 0 To railCount - 1
                lstRails.Add("")
            Next
            Dim currentRail As Integer = 0
            Dim moveAmount As Integer = 1
            For Each c As Char In value
                ' The direction flips before the character is placed, giving a zigzag. "HELLO" on
                ' 3 rails visits rails 0,1,2,1,0, which gives "HO", "EL", "L" and the output
                ' "HOELL".
                If currentRail + moveAmount = railCount Then
                    moveAmount = -1
                ElseIf currentRail + moveAmount = -1 Then
                    moveAmount = 1
                End If
                lstRails(currentRail) &= c
                currentRail += moveAmount
            Next c
            Dim output As New StringBuilder
            For Each rail As String In lstRails
                output.Append(rail)
            Next
            Return output.ToString()
        End Function

        ''' <summary>
        ''' decrypt the rail fence cipher.
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="railCount"></param>
        ''' <returns></returns>
        Public Shared Function RailFenceDecrypt(ByVal value As String, Optional ByVal railCount As Integer = 4) As String
            ' Nothing is checked for null, so a null value fails here.
            Dim messageLength As Integer = value.Length
            Dim lstRails As New List(Of List(Of Integer))
            For u As Integer = 0 To railCount - 1
                lstRails.Add(New List(Of Integer))
            Next
            Dim currentRail As Integer = 0
            Dim moveAmount As Integer = 1
            ' This replays the same zigzag as RailFenceEncrypt over the positions only, so each
            ' rail lists the original indexes it holds. railCount must match the value used to
            ' encrypt.
            For currentIndex As Integer = 0 To messageLength - 1
                If currentRail + moveAmount = railCount Then
                    moveAmount = -1
                ElseIf currentRail + moveAmount = -1 Then
                    moveAmount = 1
                End If
                lstRails(currentRail).Add(currentIndex)
                currentRail += moveAmount
            Next
            Dim currentMessageIndex As Integer = 0
            ' For an empty value the bound is -1, which makes an empty array, and "" is returned.
            Dim output(messageLength - 1) As Char
            ' The ciphertext is the rails joined in order, so reading it front to back fills rail
            ' 0's positions first, then rail 1's, and so on.
            For currentrow As Integer = 0 To railCount - 1
                For i As Integer = 0 To lstRails(currentrow).Count - 1
                    output(lstRails(currentrow)(i)) = value(currentMessageIndex)
                    currentMessageIndex += 1
                Next
            Next
            Return New String(output)
        End Function

        ''' <summary>
        ''' Generates a random string of ASCII printable characters.
        ''' </summary>
        ''' <param name="length">The size, in characters.</param>
        ''' <returns>
        ''' A <see langword="String" /> of random characters.
        ''' </returns>
        ''' <exception cref="ArgumentOutOfRangeException">
        ''' The <paramref name="length" /> parameter must be a positive integer.
        ''' </exception>
        Public Shared Function GenerateRandomString(ByVal length As Integer) As String
            If length <= 0 Then
                Throw New ArgumentOutOfRangeException("length", String.Format("{0} must be a positive integer.", "length"))
            End If

            Dim value As New StringBuilder(length)
            For index As Integer = 1 To length
                ' Each code from Next goes through Chr, so the bounds given are character codes.
                value.Append(Chr(Utility.Helpers.Random.Next(32, 127)))
            Next

            Return value.ToString()
        End Function


        ''' <summary>
        ''' Generates a cryptographically strong array of bytes as a key.
        ''' </summary>
        ''' <param name="password">The password to derive the key from.</param>
        ''' <param name="size">The byte array size.</param>
        ''' <param name="iterations">Number of iterations, defaults to <c>10000</c>.</param>
        ''' <returns>
        ''' A random byte array.
        ''' </returns>
        ''' <remarks>
        ''' This method uses the <see cref="Rfc2898DeriveBytes" /> class to generate a cryptographically strong
        ''' array of bytes as a key.
        ''' Initializes a new instance of the Rfc2898DeriveBytes class using a password, a salt, and a number
        ''' of iterations to derive the key.
        ''' </remarks>
        ''' <exception cref="ArgumentNullException">
        ''' The <paramref name="password" /> parameter is <see langword="Nothing" />.
        ''' </exception>
        ''' <exception cref="ArgumentOutOfRangeException">
        ''' Count of bytes must be a positive integer.
        ''' </exception>
        Public Shared Function Generate(ByVal password As String, ByVal size As Integer, Optional iterations As Integer = 10000) As Byte()
            If password.IsEmpty() Then
                Throw New ArgumentNullException("password", String.Format("{0} must contain at least one character.", "password"))
            End If

            ' size and iterations are checked before any salt work, so bad arguments fail without
            ' using the random generator.
            If size <= 0 Then
                Throw New ArgumentOutOfRangeException("size", String.Format("{0} value must be a positive integer.", "size"))
            End If

            If iterations <= 0 Then
                Throw New ArgumentOutOfRangeException("iterations", String.Format("{0} value must be a positive integer.", "iterations"))
            End If

            ' A VB array bound is the last index, so the salt holds one more byte than the value
            ' returned by Next.
            Dim salt As Byte() = New Byte(Utility.Helpers.Random.Next(4096, 8192)) {}
            ' The salt is filled fresh on every call and is not returned, so two calls with the
            ' same password give different bytes.
            Using rng As New RNGCryptoServiceProvider()
                rng.GetBytes(salt)
            End Using

            ' Rfc2898DeriveBytes is PBKDF2. GetBytes accepts any positive size, so size is not
            ' limited to the hash length.
            Using rfc2898 As New Rfc2898DeriveBytes(password, salt, iterations)
                Return rfc2898.GetBytes(size)
            End Using
        End Function

#End Region

    End Class
End Namespace
