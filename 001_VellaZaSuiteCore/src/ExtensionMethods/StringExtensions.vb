Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports Color = System.Drawing.Color
Imports Image = System.Drawing.Image
Imports VellaZa.Suite.Core.Utility

Namespace ExtensionMethods

    ''' <summary>
    ''' extension methods for the <see cref="String"/> type.
    ''' </summary>
    Public Module StringExtensions

        ''' <summary>
        ''' Read once when the module loads. ContainsInvalidOsCharacters scans it only when
        ''' checkPathname is True.
        ''' </summary>
        Private invalidOsPathChars As Char() = Path.GetInvalidPathChars()
        ''' <summary>
        ''' On Windows this set includes '\', '/' and ':', so a full path such as "C:\a" counts as
        ''' invalid when checkFilename is True.
        ''' </summary>
        Private invalidOsFileChars As Char() = Path.GetInvalidFileNameChars()
        ''' <summary>
        ''' Backslash comes first, so it is escaped before EscapeRegex inserts the backslashes for
        ''' the later characters. Moved later, those inserted backslashes would be escaped again.
        ''' </summary>
        Private escapeCharsRegex As Char() = {"\"c, "|"c, "+"c, "."c, "-"c, "("c, ")"c, "["c, "]"c, "*"c, "?"c, "^"c, "$"c, "#"c, "{"c, "}"c}
        ''' <summary>
        ''' DebugPrint indexes this by character code for codes 0 to 31, so it must keep exactly 32
        ''' names in code order.
        ''' </summary>
        Private DebugPrint_LowNames As String() = {"NUL", "SOH", "STX", "ETX", "EOT", "ENQ", "ACK", "BEL",
            "BS", "HT", "LF", "VT", "FF", "CR", "SO", "SI",
            "DLE", "DC1", "DC2", "DC3", "DC4", "NAK", "SYN", "ETB",
            "CAN", "EM", "SUB", "ESC", "FS", "GS", "RS", "US"}

#Region " TO <T> "

        <Extension>
        Public Function ToInteger(value As String, Optional defaultValue As Integer = 0) As Integer
            Try
                Dim output As Integer
                ' TryParse returns False for Nothing, empty, non-numeric or out-of-range input, so
                ' "3000000000" gives defaultValue. Parsing follows the current culture.
                If Integer.TryParse(value, output) Then
                    Return output
                End If
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

        <Extension>
        Public Function ToLong(value As String, Optional defaultValue As Long = 0) As Long
            Try
                Dim output As Long
                ' Values outside the Long range, or text that does not parse, give defaultValue.
                If Long.TryParse(value, output) Then
                    Return output
                End If
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

        <Extension>
        Public Function ToULong(value As String, Optional defaultValue As ULong = 0) As ULong
            Try
                Dim output As ULong
                ' A negative number such as "-1" fails ULong.TryParse and gives defaultValue.
                If ULong.TryParse(value, output) Then
                    Return output
                End If
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

        <Extension>
        Public Function ToDecimal(value As String, Optional defaultValue As Decimal = 0) As Decimal
            Try
                Dim output As Decimal
                ' Decimal and group separators come from the current culture, so the same text can
                ' parse differently on another machine.
                If [Decimal].TryParse(value, output) Then
                    Return output
                End If
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

        <Extension>
        Public Function ToSingle(value As String, Optional defaultValue As Single = 0) As Single
            Try
                Dim output As Single
                ' Decimal and group separators come from the current culture, so the same text can
                ' parse differently on another machine.
                If [Single].TryParse(value, output) Then
                    Return output
                End If
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

        ''' <summary>
        ''' Specifies the string formats supported by the <see cref="StringExtensions.ToColor"/> method.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("VellaZa.Suite.Core.ExtensionMethods.StringExtensions.ColorConversionTypes")>
        Public Enum ColorConversionTypes As Integer
            ''' <summary>
            ''' Zero is the default of an unset field, so a value that was never assigned selects
            ''' Html.
            ''' </summary>
            Html = 0
        End Enum

        ''' <summary>
        ''' Converts a string to a type of <see cref="Color"/>.
        ''' </summary>
        ''' <param name="value">The value to convert, in Hexadecimal form (#00FF00 or just 00FF00).</param>
        ''' <param name="conversionFrom">A <see cref="ColorConversionTypes"/> value that specifies the string format</param>
        ''' <returns>A <see cref="Color"/> value.</returns>
        <Extension>
        Public Function ToColor(value As String, conversionFrom As StringExtensions.ColorConversionTypes) As Color
            ' Nothing assigned to a Color structure is Color.Empty. That is what comes back when
            ' the format is not handled or the conversion throws.
            Dim output As Color = Nothing
            Select Case conversionFrom
                Case ColorConversionTypes.Html
                    Try
                        ' "#" is added only when missing, so "00FF00" and "#00FF00" both arrive as
                        ' "#00FF00". Because the call sits inside the Try, a Nothing value also
                        ' ends as Color.Empty.
                        output = ColorTranslator.FromHtml(If(value.StartsWith("#"), "", "#") & value)
                    Catch ex As Exception
                    End Try
            End Select

            Return output
        End Function


        ''' <summary>
        ''' Converts a multi-line <see cref="String"/> to a <see cref="List{String}" />, optionally
        '''   ignoring empty lines.
        ''' </summary>
        ''' <param name="value">An instance of <see cref="String"/>.</param>
        ''' <returns>An instance of <see cref="List{String}" />.</returns>
        ''' <param name="ignoreEmptyEntries">Controls whether white lines will be removed.</param>
        ''' <remarks>Only recognised line ending are parsed.</remarks>
        <Extension>
        Public Function ToList(value As String, Optional ignoreEmptyEntries As Boolean = False) As List(Of String)
            ' The order of separators matters. CrLf must come before Cr and Lf so that "a" &
            ' vbCrLf & "b" gives two entries and not an empty one between CR and LF. With None, a
            ' trailing line break adds a final empty entry.
            Return value.Split({vbCrLf, vbCr, vbLf}, If(ignoreEmptyEntries, StringSplitOptions.RemoveEmptyEntries, StringSplitOptions.None)).ToList()
        End Function


        ''' <summary>
        ''' Converts a string to its representative point.
        ''' </summary>
        ''' <param name="value">The string to parse. It must be on the format x,y.</param>
        ''' <returns>A point.</returns>
        ''' <remarks>Throws an exception if incorrect syntax is used.</remarks>
        <Extension>
        Public Function ToPoint(value As String) As Point
            ' When IsEmpty reports the value empty, Point.Empty is returned rather than an
            ' exception.
            If value.IsEmpty() Then
                Return Point.Empty
            End If

            If Not value.Contains(",") Then
                Throw New ArgumentException("The parameter needs to contain two values that are delimited by a comma. Example: 400,100")
            End If

            ' Spaces are removed first, so "400, 100" parses like "400,100".
            value = value.Replace(" ", "")
            ' Only the first two fields are read, so "1,2,3" gives (1,2). "5," leaves an empty Y
            ' field and throws below.
            Dim values() = value.Split(","c)
            Dim x As Integer
            If Not Integer.TryParse(values(0), x) Then
                Throw New ArgumentException("The X component of the specified point string does not appear to be a valid integer value.")
            End If

            Dim y As Integer
            If Not Integer.TryParse(values(1), y) Then
                Throw New ArgumentException("The Y component of the specified point string does not appear to be a valid integer value.")
            End If

            Return New Point(x, y)
        End Function

        ''' <summary>
        ''' Converts a string to its representative size.
        ''' </summary>
        ''' <param name="value">The string to parse. It must be on the format width,height.</param>
        ''' <returns>A <see cref="Size"/>.</returns>
        ''' <remarks>Throws an exception if incorrect syntax is used.</remarks>
        <Extension>
        Public Function ToSize(value As String) As Size
            ' When IsEmpty reports the value empty, Size.Empty is returned rather than an
            ' exception.
            If value.IsEmpty() Then
                Return Size.Empty
            End If

            If Not value.Contains(",") Then
                Throw New ArgumentException("The parameter needs to contain two values that are delimited by a comma. Example: 400,100")
            End If

            value = value.Replace(" ", "")
            ' Only the first two fields are read, so "10,20,30" gives a size of 10 by 20. Negative
            ' values pass TryParse.
            Dim values() = value.Split(","c)
            Dim width As Integer
            If Not Integer.TryParse(values(0), width) Then
                Throw New ArgumentException("The WIDTH component of the specified point string does not appear to be a valid integer value.")
            End If

            Dim height As Integer
            If Not Integer.TryParse(values(1), height) Then
                Throw New ArgumentException("The HEIGHT component of the specified point string does not appear to be a valid integer value.")
            End If

            Return New Size(width, height)
        End Function


        ''' <summary>
        ''' Converts a <see cref="String"/> to a <see cref="SecureString"/>.
        ''' </summary>
        ''' <param name="value">The <see cref="String"/> value to be converted to a <see cref="SecureString"/> object.</param>
        ''' <returns>An instance containing the characters in <paramref name="value"/>.</returns>
        ''' <remarks>Sets <paramref name="value"/> to <c>Nothing</c>, so that it can be reclaimed by Garbage Collection.
        ''' See http://msdn.microsoft.com/en-us/library/system.security.securestring(v=vs.110).aspx</remarks>
        <Extension>
        Public Function ToSecureString(value As String, Optional nullifyString As Boolean = True) As SecureString
            ' The returned SecureString is not made read-only. The caller owns it and disposes it.
            ' A Nothing value throws in the For Each.
            Dim secureValue As New SecureString()
            For Each c As Char In value
                secureValue.AppendChar(c)
            Next

            If nullifyString Then
                value = Nothing
            End If

            Return secureValue
        End Function

        ''' <summary>
        ''' Prepares a <see cref="String"/> for Markdown Publishing, by escaping common markdown formatting characters.
        ''' </summary>
        ''' <param name="value">The string to escape.</param>
        ''' <returns>A string with common markdown formatting characters escaped.</returns>
        ''' <remarks>Only escapes Code, Asterisk, Underscore, #, &amp; >.  Doesn't escape Link characters.</remarks>
        <Extension>
        Public Function ToEscapedMarkdown(value As String) As String
            ' Empty or Nothing text comes back as it was.
            If value.IsEmpty() Then
                Return value
            End If

            ' Escape Code, Asterisk, Underscore, #, > characters
            value = value.Replace("`", "\`")
            value = value.Replace("*", "\*")
            value = value.Replace("_", "\_")
            value = value.Replace("\!", "\\!")
            value = value.Replace("#", "\#")
            value = value.Replace(">", "\>")
            Return value
        End Function

#End Region

#Region " GET "


        ''' <summary>
        ''' Gets the first line from the provided text.
        ''' </summary>
        ''' <param name="value">The text from which to get the first line.</param>
        ''' <param name="separator">The separator used to split <paramref name="value"/>.</param>
        ''' <returns>A <see cref="String"/> object.</returns>
        <Extension>
        Public Function GetFirstLine(value As String, Optional separator As String = vbCrLf) As String
            If value.IsEmpty() Then
                Return value
            End If
            If Not value.Contains(separator) Then
                Return value
            End If

            Dim index As Integer = value.IndexOf(separator)
            ' An index of 0 means the text begins with the separator, and the whole text is
            ' returned rather than an empty first line.
            If index <= 0 Then
                Return value
            End If

            Dim firstLine As String
            Try
                firstLine = value.Substring(0, index)
            Catch ex As Exception
                Return value
            End Try

            Return firstLine
        End Function

        ''' <summary>
        ''' Gets the piece of text between a command and tab.
        ''' </summary>
        ''' <param name="value">The string from which to get the text.</param>
        ''' <param name="command">The command.</param>
        ''' <param name="delimiter">The character that delimits each piece of data.</param>
        ''' <param name="equalsSign">The character that compares two values (usually, the character '=').</param>
        ''' <returns>A <see cref="String"/> object.</returns>
        <Extension>
        Public Function GetValue(value As String, command As String, Optional delimiter As String = vbTab, Optional equalsSign As String = "=") As String
            Return [String].GetValue(value, command, delimiter, equalsSign)
        End Function

#End Region

#Region " SET "


        ''' <summary>
        ''' Sets the value of a parameter of an input string, by searching for a specific command.
        ''' An example would be to inject the password in a MySQL connection string, to be able to
        '''   connect to the server.
        ''' </summary>
        ''' <param name="text">The input string that has the field to modity.</param>
        ''' <param name="command">The command to search for.</param>
        ''' <param name="value">The new value to inject.</param>
        ''' <param name="delimiter">The character that delimits each piece of data.</param>
        ''' <param name="equalsSign">The character that compares two values (usually, the character '=').</param>
        ''' <returns>A string with the updated data.</returns>
        <Extension>
        Public Function SetValue(text As String, command As String, value As String, Optional delimiter As String = vbTab, Optional equalsSign As String = "=") As String
            Return [String].SetValue(text, command, value, delimiter, equalsSign)
        End Function

#End Region

#Region " LEFT "


        ''' <summary>
        ''' Returns the Left side of a <see cref="String"/> object.
        ''' </summary>
        ''' <param name="text">String to be cut down.  Can be an Empty string.</param>
        ''' <param name="length">Number of characters to retrieve from the Left side of string.</param>
        ''' <param name="includeEllipsis">Set to True to include ellipsis (...) if string is longer than length.</param>
        ''' <returns>The left part of <paramref name="text"/> with <paramref name="length"/> characters.</returns>
        <Extension>
        <CLSCompliant(False)>
        Public Function Left(text As String, length As Integer, includeEllipsis As Boolean) As String
            ' A length at or above the text length returns the text unchanged and without an
            ' ellipsis. Left("abcdef", 3, True) gives "abc...", so the result can be longer than
            ' length.
            If text.Length <= length Then
                Return text
            End If

            Return text.Substring(0, length) & If(includeEllipsis, "...", "")
        End Function


        ''' <summary>
        ''' Returns the Left side of a string.
        ''' </summary>
        ''' <param name="text">String to be cut down.  Can be an Empty string.</param>
        ''' <param name="length">Number of characters to retrieve from the Left side of string.</param>
        ''' <returns>The left part of a string with <paramref name="length"/> characters.</returns>
        <Extension>
        Public Function Left(text As String, length As Integer) As String
            ' The two-argument form always adds the ellipsis when it cuts.
            Return Left(text, length, True)
        End Function


        ''' <summary>
        ''' Returns the Right side of a string.
        ''' </summary>
        ''' <param name="text">String to be cut down.  Can be an empty string.</param>
        ''' <param name="length">Number of characters to retrieve from the Right side of string.</param>
        ''' <returns>A string with the last <paramref name="length"/> characters of <paramref name="text"/>.</returns>
        <Extension>
        Public Function Right(text As String, length As Integer) As String
            If length >= text.Length Then
                Return text
            End If

            ' Right("abcdef", 2) gives "ef". A negative length makes Substring throw.
            Return text.Substring(text.Length - length)
        End Function


#End Region

#Region " STARTS WITH "


        ''' <summary>
        ''' Case-sensitive comparison with strings provided in an array, finding out if the string instance starts with the specified values.
        ''' </summary>
        ''' <param name="text">The <see cref="System.String"/> instance to check.</param>
        ''' <param name="values">An <b>Array</b> of <see cref="System.String"/> values to compare against the
        '''    value of this instance.</param>
        ''' <returns><b>True</b> if the provided <paramref name="values"/> are found in this value's instance;
        '''   otherwise <b>False</b>.</returns>
        <Extension>
        Public Function StartsWith(text As String, ParamArray values As String()) As Boolean
            ' Throws an exception if array is null or empty
            If values.IsEmpty() Then
                Throw New ArgumentException("value cannot be null (Nothing in Visual Basic) or empty.", "value")
            End If

            ' A call with a single string, such as text.StartsWith("a"), binds to
            ' String.StartsWith and never reaches this method, because an applicable instance
            ' method wins over an extension. This method runs for two or more values or for an
            ' explicit array.
            For Each s In values
                ' The True argument makes the match ignore case under the invariant culture, so
                ' "ABC" starts with "ab". The first match returns, and the order of values never
                ' changes the result.
                If text.StartsWith(s, True, System.Globalization.CultureInfo.InvariantCulture) Then
                    Return True
                End If
            Next

            Return False
        End Function


        ''' <summary>
        ''' Case-sensitive comparison with strings provided in an array, finding out if the <see cref="String"/>
        '''   ends with the specified values.
        ''' </summary>
        ''' <param name="text">The string instance to check.</param>
        ''' <param name="values">An Array of strings to compare against the value of this instance.</param>
        ''' <returns>True if any of the provided <paramref name="values"/> are found in this value's instance; False otherwise.</returns>
        <Extension>
        Public Function EndsWith(text As String, ParamArray values As String()) As Boolean
            ' Reached when IsEmpty reports the array empty, which includes a call with no values,
            ' since the ParamArray is then a zero-length array. A call with a single string binds
            ' to String.EndsWith instead.
            If values.IsEmpty() Then
                Throw New ArgumentNullException("values", "Values cannot be null (Nothing in Visual Basic).")
            End If

            For Each s In values
                ' The True argument makes the match ignore case under the invariant culture, so
                ' "FILE.TXT" ends with ".txt".
                If text.EndsWith(s, True, System.Globalization.CultureInfo.InvariantCulture) = True Then
                    Return True
                End If
            Next

            Return False
        End Function

#End Region

#Region " CONTAINS "


        ''' <summary>
        ''' Verifies whether the value contains invalid characters for files and/or
        '''    directories on a Windows-based system.
        ''' </summary>
        ''' <param name="value">Filename or path to check for invalid OS characters.</param>
        ''' <returns>True if invalid OS file/path characters; False otherwise.</returns>
        '''  <example>
        '''   The following code sample illustrates using this method:
        '''   <code lang="VB.NET">
        '''   Dim value As String = Console.ReadLine()
        '''   Dim containsInvalidCharacters = StringExtensions.ContainsInvalidOsCharacters(value)
        ''' </code>
        ''' </example>
        ''' <param name="checkFilename">True to verify invalid filename characters.</param>
        ''' <param name="checkPathname">True to verify invalid pathname characters.</param>
        ''' <seealso cref="System.IO.Path.GetInvalidFileNameChars"/>
        ''' <seealso cref="System.IO.Path.GetInvalidPathChars"/>
        ''' <remarks>Invalid file or path characters for a Windows-based system can be found here:
        '''   http://msdn2.microsoft.com/en-us/library/aa365247 </remarks>
        <Extension>
        Public Function ContainsInvalidOsCharacters(value As String, Optional checkFilename As Boolean = True, Optional checkPathname As Boolean = True) As Boolean
            ' Path characters are checked first. To validate a whole path rather than a single
            ' name, pass checkFilename as False, because the filename set rejects separators and
            ' the drive colon.
            If checkPathname Then
                For Each c As Char In invalidOsPathChars
                    If value.Contains(CStr(c)) Then
                        Return True
                    End If
                Next
            End If

            If checkFilename Then
                For Each c As Char In invalidOsFileChars
                    If value.Contains(CStr(c)) Then
                        Return True
                    End If
                Next
            End If

            Return False
        End Function


        ''' <summary>
        ''' Case-insensitive comparison with string values, finding out if the string instance contains a particular field.
        ''' </summary>
        ''' <param name="value">The <see cref="String"/> instance to check.</param>
        ''' <param name="delimiter">Used to separate fields in the string.</param>
        ''' <param name="field">The field to search for in the string.</param>
        ''' <returns>True if <paramref name="field"/> was found in the string, and if <paramref name="value"/> matches
        '''   the <paramref name="fieldIndex"/>.</returns>
        ''' <param name="fieldIndex">The position of the field to search for, when <paramref name="value"/> is split in a
        '''   collection of strings.</param>
        ''' <param name="stringSplitOptions">Determine whether to return empty elements when <paramref name="value"/>
        '''   is split in a collection of strings.</param>
        <Extension>
        Public Function ContainsField(value As String, delimiter As String, field As String, Optional fieldIndex As Integer = 0, Optional stringSplitOptions As StringSplitOptions = StringSplitOptions.RemoveEmptyEntries) As Boolean
            If value Is Nothing Then
                Throw New ArgumentNullException("value", "String cannot be null (Nothing in Visual Basic).")
            End If
            If value.Length = 0 Then
                Return False
            End If
            ' Without a delimiter the value counts as having no fields, so "abc" with "," and
            ' field "abc" returns False.
            If Not value.Contains(delimiter) Then
                Return False
            End If

            ' With the default RemoveEmptyEntries, empty fields are dropped and later indexes
            ' shift. In "a,,b", field 1 is "b".
            Dim fields As String() = value.Split({delimiter}, stringSplitOptions)
            ' A fieldIndex past the last field returns False. A negative fieldIndex still reaches
            ' the array access below and throws.
            If fields.Length <= fieldIndex Then
                Return False
            End If

            ' ToLower uses the current culture, so the case-insensitive match can differ between
            ' machines.
            Return fields(fieldIndex).ToLower() = field.ToLower()
        End Function


        ''' <summary>
        ''' Returns the string, or an empty string if it is Nothing.
        ''' </summary>
        ''' <param name="text">The string to check.</param>
        ''' <returns><paramref name="text"/>, or an empty string if it is Nothing.</returns>
        <Extension>
        Public Function GetStringOrEmpty(text As String) As String
            If text Is Nothing Then
                Return ""
            Else
                Return text
            End If
        End Function


#End Region

#Region " REPEAT "


        ''' <summary>
        ''' Repeats a string.
        ''' </summary>
        ''' <param name="text">The text to repeat.</param>
        ''' <param name="repetitions">The number of times to repeat.</param>
        ''' <returns>
        ''' <para>Null if the text is null</para>
        ''' <para>- or -</para>
        ''' <para>The string repeated the correct number of times.</para></returns>
        <Extension>
        Public Function Repeat(text As String, repetitions As Integer) As String
            If text Is Nothing Then
                Return Nothing
            End If
            ' Zero repetitions or empty text gives "" and never Nothing. Only a Nothing text
            ' returns Nothing.
            If text.Length = 0 OrElse repetitions = 0 Then
                Return ""
            End If

            ' Sized up front so the builder never grows. "ab" repeated 3 times reserves 7
            ' characters.
            Dim stringBuilder As New StringBuilder(text.Length * repetitions + 1)
            For i As Integer = 1 To repetitions
                stringBuilder.Append(text)
            Next
            Return stringBuilder.ToString()
        End Function

#End Region

#Region " REPLACE "


        ''' <summary>
        ''' Find and replace elements in a any combination of Lists, Arrays and Strings.
        ''' </summary>
        ''' <param name="text">The input string array to parse.</param>
        ''' <param name="replaceWith">Find each occurence of <paramref name="find"/> and replace the matches with the specified string.</param>
        ''' <param name="find">Specifies the substrings to find/replace in <paramref name="text"/>.</param>
        ''' <returns>A string or an array of strings with replaced elements.</returns>
        <Extension>
        Public Function Replace(text As String, replaceWith As String, ParamArray find As String()) As String
            ' An empty text returns before find is checked, so it never throws even when find is
            ' empty.
            If text.IsEmpty() Then
                Return text
            End If

            If find.IsEmpty() Then
                Throw New ArgumentNullException("text", "Requires at least one string to find.")
            End If

            For Each f As String In find
                ' CompareMethod.Text ignores case, and each find runs on the result of the one
                ' before. With "Abc", replaceWith "x" and find "a" then "xb", the text becomes
                ' "xbc" and then "xc".
                text = Strings.Replace(text, f, replaceWith, Compare:=CompareMethod.Text)
            Next

            Return text
        End Function


        ''' <summary>
        ''' Searches for the first occurence of specified substring in a string,
        '''   and replaces it with the specified data.
        ''' </summary>
        ''' <param name="value">The string to parse.</param>
        ''' <param name="find">The substring to find and replace with the new string.</param>
        ''' <param name="replacement">The new string to replace the old one.</param>
        ''' <returns>A string.</returns>
        ''' <remarks>The search for the substring in the input data is case-sensitive.</remarks>
        <Extension>
        Public Function ReplaceFirst(value As String, find As String, replacement As String) As String
            If value.IsEmpty() Then
                Return value
            End If
            If find.IsEmpty() Then
                Throw New ArgumentNullException("find", "Requires the string to find.")
            End If

            ' Binds to the culture-sensitive String.IndexOf, because an applicable instance method
            ' wins over an extension of the same name.
            Dim index As Integer = value.IndexOf(find)
            If index < 0 Then
                Return value
            End If

            ' Only the first match is replaced, so "a-b-c" with "-" and "+" gives "a+b-c".
            Return value.Substring(0, index) & replacement & value.Substring(index + find.Length)
        End Function

#End Region

#Region " SUBSTRING "


        <Extension>
        Public Function ToUri(text As String) As Uri
            Dim uriResult As Uri = Nothing
            ' RelativeOrAbsolute accepts most plain text as a relative URI, so "hello" succeeds.
            ' Nothing and unparseable text return Nothing.
            If Uri.TryCreate(text, UriKind.RelativeOrAbsolute, uriResult) = True Then
                Return uriResult
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Get the substring of a delimitted expression.
        ''' </summary>
        ''' <param name="value">The string from which to get the substring.</param>
        ''' <param name="startString">The substring that marks the start of the new string.</param>
        ''' <param name="endString">The substring that marks the end of the new string.</param>
        <Extension>
        Public Function GetSubstring(value As String, startString As String, Optional endString As String = Nothing) As String
            ' Find the start of the value.
            Dim start As Integer = value.IndexOf(startString)
            ' A missing startString gives Nothing, not an empty string.
            If start = -1 Then
                Return Nothing
            End If

            ' Find the end of the value.
            Dim [end] As Integer = If(endString.IsEmpty(), value.Length, value.IndexOf(endString, start + startString.Length))
            If [end] < 0 Then
                Return Nothing
            End If

            ' Now we can trim the string to just get the input.
            start += startString.Length ' Skip past the start marker.
            [end] -= start
            Return value.Substring(start, [end])
        End Function

        ''' <summary>
        ''' Specifies mandatory options for the <see cref="StringExtensions.OnlyContains"/> method.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Flags>
        Public Enum OnlyContainsOptions
            None = 0
            Letters = 1
            LowerCase = 2
            UpperCase = 4
            Numbers = 8
            Digits = 16
            WhiteSpace = 32
            Punctuation = 64
            Symbol = 128
            Separator = 256
            ''' <summary>
            ''' The combined value is 9. It is the default for OnlyContains.
            ''' </summary>
            LettersNumbers = 1 Or 8
        End Enum

        ''' <summary>
        ''' Checks whether a string only contains a specific class of characters by using <paramref name="options"/>.
        ''' </summary>
        ''' <param name="value">The string to parse.</param>
        ''' <param name="options">Specified the character classes that are allowed.</param>
        ''' <returns>Returns True if and only if <paramref name="value"/>'s characters are compatible with the
        ''' specified <paramref name="options" />.</returns>
        <Extension>
        Public Function OnlyContains(value As String, Optional options As OnlyContainsOptions = OnlyContainsOptions.LettersNumbers) As Boolean
            If value.IsEmpty() AndAlso (options And OnlyContainsOptions.None) = 0 Then
                Return True
            End If
            If value.IsEmpty() Then
                Return False
            End If

            ' Each character must fit at least one selected class. LowerCase and UpperCase are
            ' subsets of Letters, so they matter only when Letters is not set.
            For Each c As Char In value
                If (options And OnlyContainsOptions.Letters) = OnlyContainsOptions.Letters AndAlso Char.IsLetter(c) Then
                    Continue For
                ElseIf (options And OnlyContainsOptions.LowerCase) = OnlyContainsOptions.LowerCase AndAlso Char.IsLower(c) Then
                    Continue For
                ElseIf (options And OnlyContainsOptions.UpperCase) = OnlyContainsOptions.UpperCase AndAlso Char.IsUpper(c) Then
                    Continue For
                ElseIf (options And OnlyContainsOptions.Numbers) = OnlyContainsOptions.Numbers AndAlso Char.IsNumber(c) Then
                    ' IsNumber also accepts characters such as '²' and fraction characters. Digits
                    ' takes only decimal digits.
                    Continue For
                ElseIf (options And OnlyContainsOptions.Digits) = OnlyContainsOptions.Digits AndAlso Char.IsDigit(c) Then
                    Continue For
                Else
                    If (options And OnlyContainsOptions.WhiteSpace) = OnlyContainsOptions.WhiteSpace AndAlso Char.IsWhiteSpace(c) Then
                        Continue For
                    End If

                    If (options And OnlyContainsOptions.Punctuation) = OnlyContainsOptions.Punctuation AndAlso Char.IsPunctuation(c) Then
                        Continue For
                    End If

                    If (options And OnlyContainsOptions.Symbol) = OnlyContainsOptions.Symbol AndAlso Char.IsSymbol(c) Then
                        Continue For
                    End If

                    If (options And OnlyContainsOptions.Separator) = OnlyContainsOptions.Separator AndAlso Char.IsSeparator(c) Then
                        Continue For
                    End If
                End If

                ' Any character outside every selected class ends the check. With the default
                ' options, "abc 1" returns False because of the space.
                Return False
            Next

            Return True
        End Function


        ''' <summary>
        ''' Verifies whether the path is a directory.
        ''' </summary>
        ''' <param name="path">Path to check whether it is a directory path.</param>
        ''' <returns>True if path is a directory or false if not or if the path is an empty string ("").</returns>
        ''' <param name="quiet">Supresses the message box that's displayed in case of an error.</param>
        <Extension>
        Public Function IsDirectory(path As String, Optional quiet As Boolean = False) As Boolean
            ' Only the first element of the returned tuple is passed on.
            Return FileSystem.IO.Directory.IsDirectory(path, quiet).Item1
        End Function


        ''' <summary>
        ''' Verifies whether the file pathname is a valid disk file.
        ''' </summary>
        ''' <param name="fileName">The path and file name to verify.</param>
        ''' <returns>True if the value is an existing file; False otherwise.
        ''' </returns>
        ''' <param name="quiet">Supresses the message box that's displayed in case of an error.</param>
        <Extension>
        Public Function IsFile(fileName As String, Optional quiet As Boolean = False) As Boolean
            Return FileSystem.IO.File.IsFile(fileName, quiet)
        End Function


        ''' <summary>
        ''' Returns a <see cref="Boolean"/> denoting whether the file specified is a Read-Only file.
        ''' </summary>
        ''' <param name="fileName">File to verify as Read-Only.</param>
        ''' <returns>True if file is Read-Only, false if not.  If a <see cref="System.Exception"/> occurred, the
        '''   exception message is returned.</returns>
        <Extension>
        Public Function IsReadOnly(fileName As String) As (Boolean, String)
            Dim attributes As FileAttributes
            Try
                ' Any failure here returns False, whether the file is missing, the path is
                ' malformed or access is denied. A False result means read-only only when the
                ' message is Nothing.
                attributes = File.GetAttributes(fileName)
            Catch ex As Exception
                Return (False, ex.Message)
            End Try

            ' On success the message element is always Nothing.
            Return ((attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly, Nothing)
        End Function


        ''' <summary>
        ''' Makes a path legal by either removing or substituting illegal
        '''   characters in the provided file path.
        ''' </summary>
        ''' <param name="value">The path and file name to make filesystem-legal.</param>
        ''' <param name="removeReservedNames">True to remove reserved OS file or directory names;
        '''   otherwise, false.</param>
        ''' <returns>A legal filesystem name.</returns>
        ''' <example>
        '''   The following code sample illustrates using this method:
        '''   <code lang="VB.NET">
        '''   Dim path As String = Console.ReadLine()
        '''   path = StringExtensions.MakeFilesystemLegal(path)
        ''' </code>
        ''' </example>
        ''' <seealso cref="StringExtensions.ContainsInvalidOsCharacters"/>
        <Extension>
        Public Function MakeFilesystemLegal(value As String, Optional removeReservedNames As Boolean = False) As String
            Return FileSystem.IO.File.MakeFilesystemLegal(value, removeReservedNames)
        End Function


        ''' <summary>
        ''' Substitute illegal characters in a path or file.
        ''' </summary>
        ''' <param name="value">The path or file name to modify.</param>
        ''' <returns>A legal filesystem name.</returns>
        ''' <remarks>Some substitutions may suprise users.</remarks>
        <Extension>
        Public Function SubstituteIllegalCharacters(value As String) As String
            ' Built on every call. A Nothing value throws at the first Replace.
            Dim invalidChars As New Dictionary(Of String, String)
            invalidChars.Add(":", ";")
            invalidChars.Add("?", "")
            invalidChars.Add("""", "'")
            invalidChars.Add("|", "")
            invalidChars.Add("<", "")
            invalidChars.Add(">", "")
            invalidChars.Add("\", "")
            invalidChars.Add("/", "")
            invalidChars.Add("*", "")

            ' No replacement value is itself a key, so the order of the dictionary never changes
            ' the result. Separators are removed as well, so "C:\dir\f.txt" becomes "C;dirf.txt".
            For Each kll As KeyValuePair(Of String, String) In invalidChars
                value = value.Replace(kll.Key, kll.Value)
            Next

            Return value
        End Function

        <Extension>
        Public Function OnlyDiffersByCase(value As String, comparison As String) As Boolean
            ' Identical strings return False, so "abc" against "abc" is False. ToLower uses the
            ' current culture.
            Return value.ToLower() = comparison.ToLower() AndAlso value <> comparison
        End Function

        ''' <summary>
        ''' Returns only the name portion of a file path value.
        ''' </summary>
        ''' <param name="value">The value from which to get the name.</param>
        ''' <returns>A filesystem name.</returns>
        <Extension>
        Public Function Name(value As String) As String
            Return FileSystem.IO.File.GetName(value)
        End Function

        ''' <summary>
        ''' Copied from http://rosettacode.org/wiki/Entropy#VB.
        ''' </summary>
        ''' <param name="value">The input value.</param>
        <Extension>
        Public Function ShannonEntropy(value As String) As Double
            Dim [myBase] As Double
            Dim myPercentage As Double

            Dim charCounts As New Dictionary(Of Char, Integer)
            ' Counts UTF-16 units, so a surrogate pair adds two entries. Empty text leaves the
            ' loop below with nothing to add and returns 0.
            For Each c As Char In value
                If Not charCounts.ContainsKey(c) Then
                    charCounts.Add(c, 1)
                Else
                    charCounts(c) += 1
                End If
            Next

            [myBase] = 0.0
            For Each kvp As KeyValuePair(Of Char, Integer) In charCounts
                ' VB "/" is floating-point division, so no integer truncation happens here.
                myPercentage = CDbl(kvp.Value / value.Length)
                ' Change of base to log 2 gives bits per character. "aabb" gives 1.0, and "aaaa"
                ' gives 0 because log of 1 is 0.
                [myBase] = CDbl([myBase] - myPercentage * (Math.Log(myPercentage) / Math.Log(2)))
            Next
            Return [myBase]
        End Function

#End Region

#Region " REMOVE "


        ''' <summary>
        ''' Removes all spaces from a given <see cref="String"/> value.
        ''' </summary>
        ''' <param name="text">The <see cref="String"/> we want to remove all spaces from.</param>
        ''' <returns>A string without spaces.</returns>
        ''' <remarks>To remove one single character from a string, see <see cref="String.Remove"/>.
        ''' To remove one character from the end or the beginning of a string, see <see cref="String.Trim"/>.</remarks>
        <Extension>
        <DebuggerStepThrough()>
        Public Function RemoveSpaces(text As String) As String
            Dim stringBuilder As New StringBuilder(text.Length)
            For Each c As Char In text
                ' All whitespace is removed, including tabs and line breaks, so "a" & vbTab & "b
                ' c" becomes "abc".
                If Not Char.IsWhiteSpace(c) Then
                    stringBuilder.Append(c)
                End If
            Next

            Return stringBuilder.ToString
        End Function


        ''' <summary>
        ''' Obscures text.  Imported from XED.  Does not work with Unicode.
        ''' </summary>
        ''' <param name="value">The string to parse.</param>
        ''' <returns>A new <see cref="String"/> value with obscured data.</returns>
        <Extension>
        Public Function Rot13(value As String) As String
            Return Cryptography.Coding.Rot13(value)
        End Function

#End Region

#Region " REMOVE LEFT and RIGHT "


        ''' <summary>
        ''' Remove a substring from a string.
        ''' </summary>
        ''' <param name="text">The complete string.</param>
        ''' <param name="count">The number of characters to remove from the left.</param>
        ''' <seealso cref="RemoveRight"/>
        ''' <returns>A <see cref="String"/> value.</returns>
        <Extension>
        <DebuggerStepThrough()>
        Public Function RemoveLeft(text As String, count As Integer) As String
            If text Is Nothing OrElse text.Length = 0 Then
                Return text
            End If

            If count = 0 Then
                Return text
            End If

            ' A count equal to the length reaches Substring and returns "". A negative count makes
            ' Substring throw. RemoveLeft("abcdef", 2) gives "cdef".
            If count > text.Length Then
                Return String.Empty
            End If

            Return text.Substring(count)
        End Function


        ''' <summary>
        ''' Remove a substring from a string.
        ''' </summary>
        ''' <param name="text">A <see cref="String"/> to remove characters from.</param>
        ''' <param name="count">The number of characters to remove from the right.</param>
        ''' <seealso cref="RemoveLeft"/>
        ''' <returns>A <see cref="String"/> value.</returns>
        <Extension>
        <DebuggerStepThrough()>
        Public Function RemoveRight(text As String, count As Integer) As String
            If text Is Nothing OrElse text.Length = 0 Then
                Return text
            End If

            If count = 0 Then
                Return text
            End If

            ' A negative count makes Substring throw. RemoveRight("abcdef", 2) gives "abcd".
            If count > text.Length Then
                Return String.Empty
            End If

            Return text.Substring(0, text.Length - count)
        End Function

#End Region

#Region " TRIM "


        ''' <summary>
        ''' Removes every occurence of the specified <paramref name="trimStrings" /> from the specified string,
        '''   in a case-insensitive way. The operation repeats itself until the <see cref="String"/> doesn't
        '''   begin or end with the specified strings.
        ''' </summary>
        ''' <param name="value">The string to trim.</param>
        ''' <param name="trimStrings">The substring to find, delete and repeat.</param>
        ''' <returns>A <see cref="String"/>, this method never returns Nothing and doesn't throw an exception when empty strings are passed.</returns>
        ''' <exception cref="ArgumentNullException">If <paramref name="trimStrings" /> is Nothing.</exception>
        <Extension>
        Public Function Trim(value As String, ParamArray trimStrings As String()) As String
            If value.IsEmpty() Then
                Return value
            End If

            If trimStrings Is Nothing Then
                Throw New ArgumentNullException("trimStrings", String.Format("{0} cannot be null (Nothing in Visual Basic).", "trimStrings"))
            End If

            Dim trimString As String = Nothing
            For Each ts As String In trimStrings
                ' An empty entry is skipped because every string starts with "", and Substring(0)
                ' would never shrink value, so the loop below would never end.
                If Not ts.IsEmpty() Then
                    trimString = ts.ToUpper()
                    ' Both sides are upper-cased copies, so the match ignores case while the
                    ' remaining text keeps its own casing.
                    Do While value.ToUpper().StartsWith(trimString)
                        value = value.Substring(trimString.Length)
                    Loop
                End If
            Next

            For Each ts As String In trimStrings
                If ts.IsEmpty() Then
                    Continue For
                End If

                Do While value.ToUpper().EndsWith(ts.ToUpper())
                    value = value.Substring(0, value.Length - ts.Length)
                Loop
            Next

            Return value
        End Function


        ''' <summary>
        ''' Repeatedly removes the specified trim strings from the start of the
        '''   string until the first value no longer matches any of the specified
        '''   trim strings.
        ''' </summary>
        ''' <param name="value">The string on which to perform the trim operation.
        '''   Setting to Empty or Nothing results in no operation.</param>
        ''' <param name="trimStrings">The string values to trim from the left/start
        '''   side of the string.</param>
        ''' <returns>A trimmed <see cref="String" /> value or Empty or Nothing if the
        '''   value is the same.</returns>
        <Extension>
        Public Function TrimStart(value As String, ParamArray trimStrings As String()) As String
            If value.IsEmpty() Then
                Return value
            End If

            If trimStrings Is Nothing Then
                Throw New ArgumentNullException("trimStrings", String.Format("{0} cannot be null (Nothing in Visual Basic).", "trimStrings"))
            End If

            For Each ts As String In trimStrings
                ' Empty entries are skipped because every string starts with "", and removing zero
                ' characters would leave this loop running forever.
                If ts.IsEmpty() Then
                    Continue For
                End If

                ' The case-insensitive match keeps the remaining text in its original case.
                Do While value.ToUpperInvariant().StartsWith(ts.ToUpper())
                    value = value.Substring(ts.ToUpper().Length)
                Loop
            Next

            For Each s As String In trimStrings
                ' Second pass, for an entry exposed only after a later entry was removed. With "a"
                ' and "b", "baX" becomes "aX" after the first pass and "X" after this one.
                If s.IsEmpty() Then
                    Continue For
                End If

                Do While value.ToUpperInvariant().StartsWith(s.ToUpper())
                    value = value.Substring(s.ToUpper().Length)
                Loop
            Next
            Return value
        End Function


        ''' <summary>
        ''' Repeatedly removes the specified trim string from the start of the
        '''   string until the first value no longer matches any occurence of the
        '''   specified trim string.
        ''' </summary>
        ''' <param name="value">The string on which to perform the trim operation.
        '''   Setting to Empty or Nothing results in no operation.</param>
        ''' <param name="trimString">The string value to trim from the left/start
        '''   side of the string.</param>
        ''' <returns>A trimmed <see cref="String" /> value or Empty or Nothing if the
        '''   value is the same.</returns>
        <Extension>
        Public Function TrimStart(value As String, trimString As String) As String
            If value.IsEmpty() Then
                Return value
            End If

            ' Throws here because an empty trimString matches every string and would keep the loop
            ' below running forever.
            If trimString.IsEmpty() Then
                Throw New ArgumentNullException("trimString", String.Format("{0} cannot be null (Nothing in Visual Basic).", "trimString"))
            End If

            ' Upper-cased once outside the loop, so the match ignores case.
            trimString = trimString.ToUpper()

            Do While value.ToUpper().StartsWith(trimString)
                value = value.Substring(trimString.Length)
            Loop

            Return value
        End Function


        ''' <summary>
        ''' Repeatedly removes the specified trim string from the end of the
        '''   string until the first value no longer matches any occurence of the
        '''   specified <paramref name="trimString"/>.
        ''' </summary>
        ''' <param name="value">The string on which to perform the trim operation.
        '''   Setting to Empty or Nothing results in no operation.</param>
        ''' <param name="trimString">The string value to trim from the right/end
        '''   side of the string.</param>
        ''' <returns>A trimmed <see cref="String" /> value or Empty or Nothing if the
        '''   value is the same.</returns>
        <Extension>
        Public Function TrimEnd(value As String, trimString As String) As String
            If value.IsEmpty() Then
                Return value
            End If

            ' Throws here because every string ends with an empty trimString, so the loop below
            ' would never end.
            If trimString.IsEmpty() Then
                Throw New ArgumentNullException("trimString", String.Format("{0} cannot be null (Nothing in Visual Basic).", "trimString"))
            End If

            ' Upper-cased once outside the loop, so the match ignores case.
            trimString = trimString.ToUpper()

            Do While value.ToUpper().EndsWith(trimString)
                value = value.Substring(0, value.Length - trimString.Length)
            Loop

            Return value
        End Function


        ''' <summary>
        ''' Repeatedly removes the specified trim strings from the end of the string
        '''   until the last value no longer matches any of the specified trim strings.
        ''' </summary>
        ''' <param name="value">The string on which to perform the trim operation.
        '''   Setting to Empty or Nothing results in no operation.</param>
        ''' <param name="trimStrings">The string values to trim from the right/end
        '''   side of the string.</param>
        ''' <returns>A trimmed <see cref="String" /> value or Empty or Nothing if the value
        '''   is the same.</returns>
        <Extension>
        Public Function TrimEnd(value As String, ParamArray trimStrings As String()) As String
            If value.IsEmpty() Then
                Return value
            End If

            If trimStrings Is Nothing Then
                Throw New ArgumentNullException("trimStrings", String.Format("{0} cannot be null (Nothing in Visual Basic).", "trimStrings"))
            End If

            For Each ts As String In trimStrings
                ' Empty entries are skipped because every string ends with "", and removing zero
                ' characters would never end the loop.
                If ts.IsEmpty() Then
                    Continue For
                End If

                Do While value.ToUpper().EndsWith(ts.ToUpper())
                    value = value.Substring(0, value.Length - ts.Length)
                Loop
            Next

            ' Second pass, for an entry exposed only after a later entry was removed. With "a" and
            ' "b", "Xab" becomes "Xa" after the first pass and "X" after this one.
            For Each ts As String In trimStrings
                If ts.IsEmpty() Then
                    Continue For
                End If

                Do While value.ToUpper().EndsWith(ts.ToUpper())
                    value = value.Substring(0, value.Length - ts.Length)
                Loop
            Next
            Return value
        End Function

#End Region

#Region " PREFIX "


        ''' <summary>
        ''' Prefixes every line in a multi-line string with the specified.
        ''' </summary>
        ''' <param name="value">The multi-line string.</param>
        ''' <param name="prefix">The prefix.</param>
        ''' <returns>The multi-line string with a prefix on each line.</returns>
        <Extension>
        <DebuggerStepThrough()>
        Public Function PrefixEachLine(value As String, prefix As String) As String
            ' Only CRLF marks several lines here. Text broken by a lone LF or CR gets a single
            ' prefix and no trailing line break.
            If Not value.Contains(vbCrLf) Then
                Return $"{prefix}{value}"
            End If

            Dim stringBuilder As New StringBuilder(value.Length)
            Dim lines As String() = value.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            For Each line As String In lines
                stringBuilder.Append(prefix)
                ' AppendLine adds Environment.NewLine after every line, including the last. "a" &
                ' vbCrLf & "b" with "> " gives "> a", "> b", each followed by a line break.
                stringBuilder.AppendLine(line)
            Next

            Return stringBuilder.ToString
        End Function

#End Region

#Region " INDEX OF "


        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Enum IndexModes
            Start
            [End]
        End Enum

        <Extension>
        Public Function IndexOf(value As String, find As String, Optional mode As IndexModes = IndexModes.Start, Optional findCount As Integer = 1) As Integer
            Throw New NotImplementedException("Not done yet, sorry!")
        End Function

#End Region

#Region " [SOTD] String Extensions "


        ''' <summary>
        ''' Retrieves a <see cref="String">substring</see> left of a specified <paramref name="delimiter"></paramref>.
        ''' </summary>
        ''' <param name="value">The input string to parse.</param>
        ''' <param name="delimiter">A <see cref="Char"/> to use as a delimiter.</param>
        ''' <remarks>Returns the substring before the delimiter, if it's empty, then return an empty string.</remarks>
        <Extension>
        <CLSCompliant(False)>
        Public Function GetLeftOf(value As String, delimiter As Char) As String
            If Not value.Contains(delimiter) Then
                Return ""
            End If

            ' Binds to String.IndexOf rather than an extension of the same name, because an
            ' applicable instance method wins.
            Dim index As Integer = value.IndexOf(delimiter)
            ' A delimiter at position 0 leaves nothing to its left, so "" is returned. "key=value"
            ' with "="c gives "key".
            If index <= 0 Then
                Return ""
            End If

            Return value.Substring(0, index)
        End Function

        <Extension>
        <CLSCompliant(False)>
        Public Function GetRightOf(value As String, delimiter As Char) As String
            If Not value.Contains(delimiter) Then
                Return ""
            End If

            ' Adding 1 skips the delimiter itself.
            Dim index As Integer = value.IndexOf(delimiter) + 1
            If index >= value.Length Then
                Return ""
            End If

            Return value.Substring(index)
        End Function

        ''' <summary>
        ''' Returns a portion of a string before the first occurrence of a given string.
        ''' </summary>
        ''' <param name="text">The source string.</param>
        ''' <param name="upto">The string at which to stop.</param>
        <Extension>
        Public Function StringUpto(text As String, upto As String) As String
            If text.IsEmpty() Then
                Throw New ArgumentNullException("text", "text is null (Nothing in Visual Basic) or empty.")
            End If
            If upto.IsEmpty() Then
                Throw New ArgumentNullException("upto", "upto is null (Nothing in Visual Basic) or empty.")
            End If

            Dim iPos As Integer = text.IndexOf(upto, StringComparison.CurrentCulture)
            ' Not found, or found at position 0, both give "". "name: x" with ":" gives "name".
            If iPos > 0 Then
                Return text.Substring(0, iPos)
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Returns a portion of a string after the first occurance of a given string.
        ''' </summary>
        ''' <param name="text">The source string.</param>
        ''' <param name="from">The string from which to commence.</param>
        <Extension>
        Public Function StringFrom(text As String, from As String) As String
            If text.IsEmpty() Then
                Throw New ArgumentNullException("text", "text is null (Nothing in Visual Basic) or empty.")
            End If
            If from.IsEmpty() Then
                Throw New ArgumentNullException("from", "from is null (Nothing in Visual Basic) or empty.")
            End If

            Dim iPos As Integer = text.IndexOf(from, StringComparison.CurrentCulture)
            If iPos >= 0 Then
                ' The result starts with the from string itself, so "a=b" with "=" gives "=b".
                Return text.Substring(iPos)
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Strips all line-ending character.  This includes Carriage Return and
        '''   Line Feed characters.
        ''' </summary>
        ''' <param name="value">Input value.</param>
        ''' <returns>String with line-ending characters removed.</returns>
        <Extension>
        Public Function StripLineEndings(value As String) As String
            If value Is Nothing Then
                Throw New ArgumentNullException("text", "Text is null (Nothing in Visual Basic) or empty.")
            End If

            If value.Length = 0 Then
                Return ""
            End If

            ' CR and LF are removed separately, so CRLF, CR and LF all vanish with no space left.
            ' "a" & vbCrLf & "b" becomes "ab".
            Return value.Replace(vbCr, "").Replace(vbLf, "")
        End Function

        ''' <summary>
        ''' Adds a prefix to the Value if the original string is not Empty or Nothing.
        ''' </summary>
        ''' <param name="value">The string to be prefixed (if not empty).</param>
        ''' <param name="stringToCheckForEmpty">The string to check for Empty.</param>
        ''' <param name="prefix">The string to use as the prefix.</param>
        ''' <remarks>Originally from the XED Editor source code.</remarks>
        <Extension>
        Public Function PrefixIfNotEmpty(value As String, stringToCheckForEmpty As String, prefix As String) As String
            ' The test is on stringToCheckForEmpty, not on value, so an empty value still gets the
            ' prefix.
            If stringToCheckForEmpty.IsNotEmpty() Then
                Return prefix & value
            Else
                Return value
            End If
        End Function


        ''' <summary>
        ''' Gets a string composed of <paramref name="text"/>'s length, and filled with '*' characters.
        ''' </summary>
        ''' <param name="text">Input string.</param>
        ''' <param name="character">Masking character.</param>
        ''' <returns>A masked string.</returns>
        <Extension>
        Public Function Mask(text As String, character As Char) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", "Text is null (Nothing in Visual Basic) or empty.")
            End If
            If text.Length = 0 Then
                Return ""
            End If

            Dim stringBuilder As New StringBuilder(text.Length)
            ' One mask character for each UTF-16 unit, so "abc" becomes "***" and a surrogate pair
            ' gives two.
            stringBuilder.Append(character, text.Length)

            Return stringBuilder.ToString
        End Function


        ''' <summary>
        ''' Gets a string composed of <paramref name="text"/>'s length, and filled with the default '*' character.
        ''' </summary>
        ''' <param name="text">Input string.</param>
        ''' <returns>A masked string.</returns>
        <Extension>
        Public Function Mask(text As String) As String
            Return text.Mask("*"c)
        End Function

        ''' <summary>
        ''' Add a character, or string, at the start and end of another string. If the character to wrap the string with
        ''' is different at the start to that at the end then pass in both values. However if just the "start" value is
        ''' provided, and the "end" value is omitted, then the characters at the start and end will be the same.
        ''' </summary>
        ''' <param name="text">The string to wrap.</param>
        ''' <param name="start">The character, or string, to place at the start of the string.</param>
        ''' <param name="end">The character, or string, to place at the end of the string.</param>
        <Extension>
        Public Function Wrap(text As String, start As String, Optional [end] As String = Nothing) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", "Text is null (Nothing in Visual Basic) or empty.")
            End If

            ' Only Nothing copies start. Passing "" as end wraps with no closing string. Wrap("x",
            ' "[") gives "[x[".
            If [end] Is Nothing Then
                ' If the end is not provided (Nothing in Visual Basic) then make the ending string the same as the starting string.
                [end] = start
            End If

            ' String.Format renders a Nothing start or end as empty. The placeholder order puts
            ' start first, then text, then end.
            Return String.Format("{1}{0}{2}", text, start, [end])
        End Function

        ''' <summary>
        ''' Wraps the string based on the character count, and by inserting characters at the start and end of each line.
        ''' </summary>
        ''' <param name="text">The string to wrap.</param>
        ''' <param name="lineLength">The length of the wrapped line.</param>
        ''' <param name="prefix">The string to place at the start of every line.</param>
        ''' <param name="suffix">The end of line string.</param>
        <Extension>
        Public Function CharacterWrap(text As String, lineLength As Integer, prefix As String, suffix As String) As String
            If text.IsEmpty() Then
                Return text
            End If

            If prefix Is Nothing Then
                prefix = ""
            End If
            If suffix Is Nothing Then
                suffix = ""
            End If

            ' Adjust the text length if prefixes or suffixes are being used.
            lineLength = lineLength - (prefix.Length + suffix.Length)
            If lineLength <= 0 Then
                ' When the prefix and suffix leave no room, the text is returned unwrapped.
                Return text
            End If

            Dim stringBuilder As New StringBuilder()
            Dim counter As Integer
            For Each c As Char In text
                counter += 1
                ' The counter goes back to 0 after each full line, so the prefix starts every
                ' line, including a final partial one.
                If counter = 1 AndAlso prefix.Length > 0 Then
                    stringBuilder.Append(prefix)
                End If

                stringBuilder.Append(c)
                If counter = lineLength Then
                    ' The suffix and a line break close only full lines. "abcdefgh" at length 3
                    ' gives "abc", "def", "gh", and "gh" has no line break. Line breaks already in
                    ' the text count as characters.
                    stringBuilder.AppendLine(suffix)
                    counter = 0
                End If
            Next

            Return stringBuilder.ToString
        End Function


        ''' <summary>
        ''' Wraps the string based on the character count.
        ''' </summary>
        ''' <param name="text">The string to wrap.</param>
        ''' <param name="lineLength">The length of the wrapped line.</param>
        ''' <remarks>Call into the most comprehensive <b>wrap()</b> function.</remarks>
        <Extension>
        Public Function CharacterWrap(text As String, lineLength As Integer) As String
            ' Nothing for prefix and suffix becomes "" in the full overload.
            Return text.CharacterWrap(lineLength, Nothing, Nothing)
        End Function


        ''' <summary>
        ''' Removes the specified character from the start and end of the string (if present at both locations).
        ''' A maximum of 2 characters will be removed.
        ''' </summary>
        ''' <param name="text">The string to trim.</param>
        ''' <param name="wrapCharacter">The character to strip from the text.</param>
        <Extension>
        Public Function Unwrap(text As String, wrapCharacter As Char) As String
            If text Is Nothing OrElse text.Length = 0 Then
                Throw New ArgumentNullException("text", "text parameter is null (Nothing in Visual Basic) or empty.")
            End If

            If Not (text.StartsWith(CStr(wrapCharacter)) AndAlso text.EndsWith(CStr(wrapCharacter))) Then
                Return text
            End If

            Return If(text.Length = 1, "", text.Substring(1, text.Length - 2))
        End Function


        ''' <summary>
        ''' Gets the count of a specified character in a string. If <paramref name="text" /> is null (Nothing in Visual Basic) or empty then
        ''' 0 is returned.
        ''' </summary>
        ''' <param name="text">The text to parse.</param>
        ''' <param name="character">The character to count.</param>
        <Extension>
        Public Function GetCharacterCount(text As String, character As Char) As Integer
            If text Is Nothing OrElse text.Length = 0 Then
                Return 0
            End If

            ' Both sides are lower-cased, so the count ignores case: "Aa" counted for 'a' gives 2.
            text = text.ToLower()
            Dim val As Char = Char.ToLower(character)

            Dim count As Integer
            For Each c As Char In text
                If c = val Then
                    count += 1
                End If
            Next

            Return count
        End Function


        ''' <summary>
        ''' Gets the number of lines in a string; N characters is not a new line if it is at the end.
        ''' </summary>
        ''' <param name="value">The input string.</param>
        ''' <returns>An <see cref="Integer"/> value.</returns>
        <Extension>
        Public Function GetLineCount(value As String) As Integer
            If value.IsEmpty() Then
                Return 0
            End If

            ' Line count; N characters is not a new line if it is at the end.
            Dim count As Integer = value.Length - value.Replace(vbLf, String.Empty).Length

            ' Only LF is counted. A text that does not end in LF adds its last line, so "a" & vbLf
            ' & "b" and "a" & vbLf & "b" & vbLf both give 2. A lone CR does not count as a line
            ' break.
            If CStr(value(value.Length - 1)) <> vbLf Then
                count += 1
            End If

            Return count
        End Function


        ''' <summary>
        ''' Performs the same function of the old Visual Basic Purify() function.
        ''' </summary>
        ''' <param name="text">The string to purify.</param>
        <Extension>
        Public Function Purify(text As String) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", "Text is null (Nothing in Visual Basic).")
            End If

            Dim stringBuilder As New StringBuilder(text.Length)
            For i As Integer = 0 To text.Length - 1
                ' Keeps characters whose Asc code, taken through the current ANSI code page, is
                ' above zero, so NUL characters are dropped.
                If Asc(text.Substring(i, 1)) > 0 Then
                    stringBuilder.Append(text.Substring(i, 1))
                End If
            Next

            Return stringBuilder.ToString()
        End Function


        ''' <summary>
        ''' Capitalises the first letter of the string.
        ''' </summary>
        ''' <param name="text">String to be changed.  Cannot be Nothing.</param>
        <Extension>
        Public Function CapitaliseInitial(text As String) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic).", "text"))
            End If
            If text.Length = 0 Then
                Return text
            End If
            If text.Length = 1 Then
                Return text.ToUpper()
            End If

            ' The rest of the text is lower-cased, so "hELLO" becomes "Hello".
            Return String.Format("{0}{1}", text.Substring(0, 1).ToUpper, text.Substring(1).ToLower)
        End Function


        ''' <summary>
        ''' Randomises the case of each character in the text.
        ''' </summary>
        ''' <param name="text">The string to parse.</param>
        ''' <returns>An <see cref="String"/> object with randomised characters.</returns>
        <Extension>
        Public Function RandomiseCase(text As String) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic).", "text"))
            End If

            If text.Length = 0 Then
                Return text
            End If

            Dim stringBuilder As New StringBuilder(text.Length)
            For Each c As Char In text
                ' The upper bound of Next is exclusive, so each character has an even chance of
                ' either case. The output cannot be reproduced.
                If Helpers.Random.Next(0, 2) = 0 Then
                    stringBuilder.Append(Char.ToLower(c))
                Else
                    stringBuilder.Append(Char.ToUpper(c))
                End If
            Next

            Return stringBuilder.ToString
        End Function


        ''' <summary>
        ''' Flips the case of every alternating letter from lower to upper. Does not flip the case of any non-letter characters.
        ''' </summary>
        ''' <param name="text">The string to flip.</param>
        ''' <param name="startWithInitial">Specifies if upper case should be first.</param>
        ''' <returns>An <see cref="String"/> object with flipped characters.</returns>
        <Extension>
        Public Function AlternateCase(text As String, startWithInitial As Boolean) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic).", "text"))
            End If

            If text.Length = 0 Then
                Return text
            End If

            Dim stringBuilder As New StringBuilder(text.Length)
            Dim lower As Boolean = startWithInitial
            For Each c As Char In text
                If lower Then
                    stringBuilder.Append(Char.ToUpper(c))
                Else
                    stringBuilder.Append(Char.ToLower(c))
                End If

                ' The toggle advances on every character, including spaces and digits, so "ab c"
                ' with True gives "Ab c".
                lower = Not lower
            Next

            Return stringBuilder.ToString()
        End Function


        ''' <summary>
        ''' Flips the case of every alternating letter from lower to upper. The first character is set to uppercase.
        ''' Does not flip the case of any non-letter characters.
        ''' </summary>
        ''' <param name="text">The string to flip.</param>
        ''' <returns>An <see cref="String"/> object with flipped characters.</returns>
        <Extension>
        Public Function AlternateCase(text As String) As String
            Return text.AlternateCase(True)
        End Function


        ''' <summary>
        ''' Capitalises the start of each word.
        ''' </summary>
        ''' <param name="text">The string to capitalise.</param>
        ''' <param name="wordExceptions">An array of strings containing scores of type <see cref="System.String"/>
        '''   that match any <see cref="String"/> values found in the <paramref name="text"/>.  These values
        '''   will be omitted during the Capitalisation process.</param>
        ''' <returns>An <see cref="String"/> object.</returns>
        <Extension>
        Public Function CapitaliseWords(text As String, wordExceptions As String()) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", String.Format("{0} is null (Nothing in Visual Basic).", "text"))
            End If
            If text.Length = 0 Then
                Return ""
            End If

            Dim isException As Boolean
            Dim words() As String = text.Split(" "c)
            Dim stringBuilder As New StringBuilder(text.Length)
            For Each word As String In words
                If wordExceptions.IsNotEmpty() Then
                    For Each exc As String In wordExceptions
                        ' Exceptions match regardless of case and keep the word's original casing.
                        If word.ToLower() = exc.ToLower Then
                            isException = True
                            Exit For
                        End If
                    Next
                End If

                If word.Length <= 1 Then
                    If Not isException Then
                        stringBuilder.Append(word.ToUpper)
                    Else
                        stringBuilder.Append(word)
                    End If

                    stringBuilder.Append(" ")
                Else
                    If Not isException Then
                        stringBuilder.Append(word.Substring(0, 1).ToUpper)
                        ' The rest of each word is lower-cased, so "mcDONALD" becomes "Mcdonald".
                        stringBuilder.Append(word.Substring(1).ToLower)
                    Else
                        stringBuilder.Append(word)
                    End If

                    stringBuilder.Append(" ")
                End If

                ' Reset so that an exception does not carry over to the next word.
                isException = False
            Next

            Dim tempString As String = stringBuilder.ToString()
            ' Drops the single space added after the last word. "the cat" with exception "the"
            ' gives "the Cat".
            Return tempString.Substring(0, tempString.Length - 1)
        End Function


        ''' <summary>
        ''' Capitalises the start of each word.
        ''' </summary>
        ''' <param name="text">The string to capitalise.</param>
        ''' <returns>An <see cref="String"/> object.</returns>
        <Extension>
        Public Function CapitaliseWords(text As String) As String
            Return text.CapitaliseWords(Nothing)
        End Function


        ''' <summary>
        ''' Returns the file extension of the selected filter in a file dialog's filter. For example if several image types
        ''' are in the filter "Images (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif" the extension of the selected entry is returned.
        ''' </summary>
        ''' <param name="value">The <see cref="System.Windows.Forms.FileDialog"/> to get the selected filter extension from.</param>
        ''' <returns>The selected file extension.</returns>
        <Extension> <CLSCompliant(False)>
        Public Function GetSelectedFilterExtension(value As FileDialog) As String
            If value.Filter.IsEmpty() Then
                Throw New ArgumentNullException("FileDialog.Filter", "The file dialog's Filter property is empty; it needs to have at least one filter defined.")
            End If

            Dim index As Integer = value.FilterIndex
            Dim filters() As String = value.Filter.Split("|"c)
            Dim relevant As String = filters(index * 2 - 1)
            If relevant.IsEmpty() Then
                Return Nothing
            End If

            If relevant.Contains(".") Then
                relevant = Path.GetExtension(relevant).Replace(".", "")
            End If

            Return relevant
        End Function

#End Region

#Region "  Escape Characters "

        ''' <summary>
        ''' Prepares fot regular expression parsing.
        ''' </summary>
        ''' <param name="value">The input data to parse.</param>
        <Extension>
        Public Function EscapeRegex(value As String) As String
            If value.IsEmpty() Then
                Return value
            End If

            For Each c As Char In escapeCharsRegex
                If Not value.Contains("\" & New String(escapeCharsRegex)) Then
                    value = value.Replace(CStr(c), $"\{c}")
                End If
            Next

            Return value
        End Function

        ''' <summary>
        ''' Escapes a WmiInstanceName for Regex comparison, from the string.
        ''' </summary>
        ''' <param name="value">The string to escape.</param>
        ''' <returns>An escaped string.</returns>
        <Extension>
        Public Function EscapeWmiInstanceName(value As String) As String
            If value Is Nothing Then
                Return value
            End If

            ' Each listed character is mapped one to one, so "Intel(R) #1" becomes "Intel[R] _1".
            ' Empty text comes back unchanged.
            Return value.Replace("("c, "["c) _
                        .Replace(")"c, "]"c) _
                        .Replace("#"c, "_"c) _
                        .Replace("/"c, "_"c) _
                        .Replace("\"c, "_"c)
        End Function


        ''' <summary>
        ''' Escapes a string for CSV (Comma Separated Values) by:
        '''    a) Duplicating all speech marks in the string
        '''    b) If any speech marks or commas were in the string of a,
        '''       putting speech marks around the whole string
        ''' </summary>
        ''' <param name="value">A string to escape.</param>
        ''' <returns>A string that has been escaped as CSV</returns>
        <Extension>
        Public Function EscapeAsCsv(value As String) As String
            Dim flag As Boolean
            If value.Contains("""") Then
                ' Quotes are doubled before wrapping, so a"b becomes "a""b". A Nothing value
                ' throws here.
                value = value.Replace("""", """""")
                flag = True
            End If

            ' A comma alone also triggers wrapping, so a,b becomes "a,b".
            If value.Contains(",") Then
                flag = True
            End If

            Return If(flag, value.Wrap("""", """"), value)
        End Function

#End Region

#Region " BONUS TOOLS "


        ''' <summary>
        ''' Prints data character by character to the <see cref="Console.Out"/> window.
        ''' </summary>
        ''' <param name="text">The text to parse.</param>
        <Extension>
        Public Sub DebugPrint(text As String)
            Console.WriteLine("-------------------------------------")
            Console.WriteLine("String Length: " & text.Length)

            For Each c As Char In text
                ' Codes below a space are named from the table. Code 127 falls to the last branch
                ' and prints as itself.
                If c < " "c Then
                    Console.WriteLine("  <{0}> U+{1:x4}", DebugPrint_LowNames(AscW(c)), AscW(c))
                ElseIf c > ChrW(127) Then
                    Console.WriteLine("  (Possibly non-printable) U+{0:x4}", AscW(c))
                Else
                    Console.WriteLine("  {0} U+{1:x4}", c, AscW(c))
                End If
            Next

            Console.WriteLine("-------------------------------------")
        End Sub


        ''' <summary>
        ''' Removes everything except numbers from the string.
        ''' </summary>
        ''' <param name="text">The string to purify.</param>
        <Extension>
        Public Function NumericOnly(text As String) As String
            If text Is Nothing Then
                Throw New ArgumentNullException("text", "Text is null (Nothing in Visual Basic) or empty.")
            End If
            If text.Length = 0 Then
                Return ""
            End If

            Dim stringBuilder As New StringBuilder(text.Length)
            For Each c As Char In text
                ' IsNumber keeps only number characters, including non-ASCII ones such as '²', and
                ' removes signs and decimal separators, so "-1.5" becomes "15".
                If Char.IsNumber(c) Then
                    stringBuilder.Append(c)
                End If
            Next

            Return stringBuilder.ToString
        End Function


#End Region

#Region " FILE SYSTEM "


        ''' <summary>
        ''' Writes the string to the specified file.
        ''' </summary>
        ''' <param name="value">The text to write.</param>
        ''' <param name="fileName">The file to write to.</param>
        ''' <returns>True if the file was written; False otherwise.</returns>
        <Extension>
        Public Function ToFile(value As String, fileName As String) As Boolean
            ' Only the success flag is passed on. SaveAsString returns the full tuple from the
            ' same call.
            Return FileSystem.IO.File.ToFile(fileName, value).Item1
        End Function

        ''' <summary>
        ''' Loads the file named by the string as an image.
        ''' </summary>
        ''' <param name="value">The image file name.</param>
        ''' <param name="convertToPixelFormat">The pixel format to convert the image to.</param>
        <Extension>
        Public Function LoadAsImage(value As String, Optional convertToPixelFormat As PixelFormat = PixelFormat.Undefined) As (Image, String)
            Return FileSystem.IO.File.LoadImage(value, convertToPixelFormat)
        End Function

        ''' <summary>
        ''' Loads the contents of the file named by the string.
        ''' </summary>
        ''' <param name="value">The file name.</param>
        ''' <param name="defaultString">The value to use when the file can't be read.</param>
        <Extension>
        Public Function LoadAsString(value As String, Optional defaultString As String = Nothing) As (String, String)
            Return FileSystem.IO.File.LoadString(value, defaultString)
        End Function

        ''' <summary>
        ''' Saves the string to the specified file.
        ''' </summary>
        ''' <param name="value">The text to save.</param>
        ''' <param name="fileName">The file to save to.</param>
        <Extension>
        Public Function SaveAsString(value As String, fileName As String) As (Boolean, String)
            Return FileSystem.IO.File.ToFile(fileName, value)
        End Function

        <Extension>
        Public Function ExistsOnDisk(fileName As String) As (Boolean, String)
            Return FileSystem.IO.File.Exists(fileName)
        End Function

        <Extension>
        Public Function DirectoryExistsOnDisk(path As String) As (Boolean, String)
            Return FileSystem.IO.Directory.Exists(path)
        End Function

        <Extension>
        Public Function DirectoryIsWritable(value As String, Optional applicationName As String = "VellaZa.Suite.FileSystem") As Boolean
            Return FileSystem.IO.Directory.IsWritable(value, applicationName)
        End Function

        <Extension>
        Public Function ExploreDirectory(path As String, Optional preSelect As Boolean = False) As Boolean
            Return FileSystem.IO.Directory.Explore(path, preSelect, Nothing)
        End Function

        <Extension>
        Public Function LaunchInBrowser(value As String, Optional errorMessage As String = Nothing) As Boolean
            ' Only Nothing selects the one-argument overload. An empty string still goes to the
            ' two-argument one.
            If errorMessage Is Nothing Then
                Return FileSystem.Shell.LaunchBrowser(value)
            Else
                Return FileSystem.Shell.LaunchBrowser(value, errorMessage)
            End If
        End Function

        <Extension>
        Public Function RenameOnDisk(originalName As String, newName As String, Optional deleteIfExists As Boolean = True) As (Boolean, String)
            Return FileSystem.IO.File.Rename(originalName, newName, deleteIfExists)
        End Function

        <Extension>
        Public Function CreateDirectory(path As String, Optional ByRef alreadyExists As Boolean = False) As Boolean
            ' alreadyExists is passed by reference, so whatever Directory.Create writes to it
            ' reaches the caller.
            Return FileSystem.IO.Directory.Create(path, alreadyExists, Nothing)
        End Function

        <Extension>
        Public Function DeleteDirectoryFromDisk(path As String, Optional deleteToRecycleBin As Boolean = False, Optional keepFolderItself As Boolean = False) As Boolean
            Return FileSystem.IO.Directory.Delete(path, deleteToRecycleBin, keepFolderItself, Nothing)
        End Function

        <Extension>
        Public Function DeleteFromDisk(fileName As String, Optional deleteToRecycleBin As Boolean = False) As (Boolean, String)
            Return FileSystem.IO.File.Delete(fileName, deleteToRecycleBin)
        End Function

        <Extension>
        Public Function SizeOnDisk(fileName As String) As (Long, String)
            Return FileSystem.IO.File.FileSize(fileName)
        End Function

#End Region

    End Module

End Namespace
