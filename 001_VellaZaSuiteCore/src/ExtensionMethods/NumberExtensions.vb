' Extension methods on the numeric types clamp values into a range, pick the larger of two values,
' compute percentages, round to powers, spell integers out in English words and scale byte counts
' into units. The file-size formatters share one scheme. They divide by 1024 while the running
' size is above 1024 and record the unit reached. Then they put the size and unit into the %size%
' and %unit% tokens of a pattern. The shorter overloads forward to the three-argument ones with
' the pattern "%size% %unit%", and ToWrittenNumber recurses through a private helper that builds
' the words by magnitude range.
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty.StringEmptyExtensions

Namespace ExtensionMethods

    Public Module NumberExtensions

        ''' <summary>
        ''' Converts a Decimal value to Short
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToShort(value As Decimal) As Short
            ' Convert.ToInt16 rounds a Decimal to the nearest whole number, with halves going to
            ' the even one, so 2.5 gives 2 and 3.5 gives 4. Values outside the Short range throw
            ' OverflowException.
            Return Convert.ToInt16(value)
        End Function

        ''' <summary>
        ''' Converts a Decimal value to Integer
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToInteger(value As Decimal) As Integer
            ' Same rounding as ToShort, but into the Integer range: 7.5 gives 8 and 6.5 gives 6.
            Return Convert.ToInt32(value)
        End Function

        ''' <summary>
        ''' Ensure the value falls in the specified range
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="min"></param>
        ''' <param name="max"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function EnsureBetween(value As Decimal, min As Decimal, max As Decimal) As Decimal
            ' min is tested before max and the two bounds are never compared, so with min 10 and
            ' max 5 a value of 7 returns 10 while 12 returns 5.
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        ''' <summary>
        ''' Ensure the value falls in the specified range
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="min"></param>
        ''' <param name="max"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function EnsureBetween(value As Single, min As Single, max As Single) As Single
            ' A NaN value fails both comparisons and is returned unchanged.
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        ''' <summary>
        ''' Compares value with the maxValue and returns the highest of both values
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="maxValue"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function Max(value As Integer, maxValue As Integer) As Integer
            ' On equal inputs maxValue is returned, which is the same number.
            If value > maxValue Then
                Return value
            Else
                Return maxValue
            End If
        End Function

        ''' <summary>
        ''' Takes the Value and Maximum Value and returns a percentage
        ''' </summary>
        ''' <param name="value">The value to compare against the Maximum</param>
        ''' <param name="maximumValue">The value which is 100%</param>
        ''' <returns>Double</returns>
        ''' <example value="50" maximumvalue="100">Result = 50</example>
        <Runtime.CompilerServices.Extension()>
        Public Function ToPercentage(value As Integer, maximumValue As Integer) As Double
            ' Only the case where both are zero is caught. VB's / on two Integers yields a Double,
            ' so 1 of 8 gives 12.5 rather than 0.
            If value = 0 AndAlso maximumValue = 0 Then
                Return 0
            Else
                Return (value / maximumValue) * 100
            End If
        End Function

        ''' <summary>
        ''' Converts an integer to a boolean
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToBoolean(value As Integer) As Boolean
            ' The Boolean False compares as 0, so 0 gives False and every other value, negative
            ' ones included, gives True.
            Return Not value = False
        End Function

        ''' <summary>
        ''' Ensure the value falls in the specified range
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="min"></param>
        ''' <param name="max"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function EnsureBetween(value As Integer, min As Integer, max As Integer) As Integer
            ' Same bound order as the Decimal overload: when min is above max, a value below min
            ' returns min before max is looked at.
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function GetNearestPower(value As Integer, Optional toThePowerOf As Integer = 2) As Integer
            ' The ratio of logarithms gives the exponent, rounded down, and the nearer of that power
            ' and the next one is returned, the higher one on a tie. The Double is converted to
            ' Integer on return. With base 2, 5 gives 4 and 6 gives 8.
            Dim lower As Double = Math.Pow(toThePowerOf, Math.Floor(Math.Log(value) / Math.Log(toThePowerOf)))
            ' An exact power is returned as itself: 8 gives lower 8 and upper 16. For 0 the
            ' logarithm is negative infinity, so lower and upper are both 0 and 0 is returned.
            Dim upper As Double = lower * toThePowerOf
            Return If(value - lower < upper - value, lower, upper)
        End Function

        ''' <summary>
        ''' Rounds up by taking the ceiling of the logarithm ratio and raising the base to it: 5
        ''' gives 2 to the 3rd, so 8, while 4 stays 4. The Double from Math.Pow is converted to
        ''' Integer on return.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function GetNextPower(value As Integer, Optional toThePowerOf As Integer = 2) As Integer
            Return Math.Pow(toThePowerOf, Math.Ceiling(Math.Log(value) / Math.Log(toThePowerOf)))
        End Function

        ''' <summary>
        ''' Converts an Integer to its written form (1 -> One, 100 -> One Hundred, etc)
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToWrittenNumber(value As Integer) As String
            ' Each recursive part comes back through this method and is trimmed, so only the
            ' outermost trailing space needs removing. 20 is built as "Twenty " and returned as
            ' "Twenty", and 0 returns an empty string.
            Return doToWrittenNumber(value).Trim
        End Function

        ''' <summary>
        ''' Process the Written Nummber request
        ''' </summary>
        Private Function doToWrittenNumber(value As Integer) As String
            ' Select Case takes the first matching branch, so 1,000,000 to 1,999,999 hit the "One
            ' Million" branch before the overlapping 1,000,000 to 999,999,999 one. Negatives fall
            ' past every positive range to the exception, and Case Else holds 2,000,000,000 up to
            ' Integer.MaxValue.
            Select Case value
                Case 0
                    Return ""
                Case 1 To 19
                    Dim arr As String() = New String() {"One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
                    ' value - 1 maps 1 to index 0; the trailing space is removed by the Trim in
                    ' ToWrittenNumber.
                    Return String.Format("{0} ", arr(value - 1))
                Case 20 To 99
                    Dim arr As String() = New String() {"Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}
                    ' The tens index is value \ 10 - 2, so 47 gives index 2, "Forty", followed by
                    ' the words for 7: "Forty Seven".
                    Return String.Format("{0} {1}", arr(value \ 10 - 2), ToWrittenNumber(value Mod 10))
                Case 100 To 199
                    Return String.Format("One Hundred {0}", ToWrittenNumber(value Mod 100))
                Case 200 To 999
                    ' 345 gives "Three Hundreds Forty Five"; the plural word is used for every
                    ' hundreds count from two up.
                    Return String.Format("{0} Hundreds {1}", ToWrittenNumber(value \ 100), ToWrittenNumber(value Mod 100))
                Case 1000 To 1999
                    Return String.Format("One Thousand {0}", ToWrittenNumber(value Mod 1000))
                Case 2000 To 999999
                    ' The thousands count is spelled by the same method, so 123,456 gives "One
                    ' Hundred Twenty Three Thousands Four Hundreds Fifty Six".
                    Return String.Format("{0} Thousands {1}", ToWrittenNumber(value \ 1000), ToWrittenNumber(value Mod 1000))
                Case 1000000 To 1999999
                    Return String.Format("One Million {0}", ToWrittenNumber(value Mod 1000000))
                Case 1000000 To 999999999
                    Return String.Format("{0} Millions {1}", ToWrittenNumber(value \ 1000000), ToWrittenNumber(value Mod 1000000))
                Case 1000000000 To 1999999999
                    Return String.Format("One Billion {0}", ToWrittenNumber(value Mod 1000000000))
                Case Is < 0
                    Throw New System.ArgumentOutOfRangeException("value")
                Case Else
                    ' For 2,147,483,647 the billions count is 2, giving "Two Billion" followed by
                    ' the words for 147,483,647.
                    Return String.Format("{0} Billion {1}", ToWrittenNumber(value \ 1000000000), ToWrittenNumber(value Mod 1000000000))
            End Select
        End Function

        ''' <summary>
        ''' Converts an Integer Type to Short Type
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToInteger(value As Integer) As Short
            ' Narrowing Integer to Short throws OverflowException for values outside -32,768 to
            ' 32,767 under VB's default overflow checking.
            Return CType(value, Short)
        End Function

        ''' <summary>
        ''' Converts a filesize in Integer form to readable form
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As Integer, sizeFormat As String, format As String) As String
            ' Each step divides only when the size is strictly above 1024, so 1024 bytes stays
            ' "1,024 bytes" and 1,048,576 bytes becomes 1024 KB, not 1 MB. GB is the largest unit
            ' here.
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "MB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "GB"
            End If
            ' Byte counts are whole numbers, so they use N0 whatever sizeFormat says; the scaled
            ' units use sizeFormat when one is given. N0 rounds and adds the current culture's
            ' group separators, so 1.5 KB shows as "2 KB".
            If sizeFormat.IsEmpty Then
                Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
            Else
                If unit = "bytes" Then
                    Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
                Else
                    Return format.Replace("%size%", filesize.ToString(sizeFormat)).Replace("%unit%", unit)
                End If
            End If
        End Function

        ''' <summary>
        ''' Converts a filesize in Integer form to readable form
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As Integer) As String
            Return ToFormattedFilesize(value, Nothing, "%size% %unit%")
        End Function

        ''' <summary>
        ''' Converts a value in bytes into kilobytes
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToKilobytes(value As Long) As Long
            ' \ is integer division, so partial kilobytes are dropped: 1023 gives 0 and 2047 gives
            ' 1.
            Return value \ 1024
        End Function

        ''' <summary>
        ''' Converts a value in bytes into megabytes
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToMegabytes(value As Long) As Long
            ' Both divisions truncate, so 2,097,151 bytes gives 1.
            Return value \ 1024 \ 1024
        End Function

        ''' <summary>
        ''' Converts a value in bytes into gigabytes
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToGigabytes(value As Long) As Long
            ' Truncates to whole gigabytes: 3,221,225,471 bytes gives 2.
            Return value \ 1024 \ 1024 \ 1024
        End Function

        ''' <summary>
        ''' Converts a value in bytes into terabytes
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToTerabytes(value As Long) As Long
            ' Anything under 1,099,511,627,776 bytes gives 0.
            Return value \ 1024 \ 1024 \ 1024 \ 1024
        End Function

        ''' <summary>
        ''' Compares value with the maxValue and returns the highest of both values
        ''' </summary>
        ''' <param name="value1"></param>
        ''' <param name="value2"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function Max(value1 As Long, value2 As Long) As Long
            ' On a tie value2 is returned, which is the same number.
            If value1 > value2 Then
                Return value1
            Else
                Return value2
            End If
        End Function

        ''' <summary>
        ''' Ensure the value falls in the specified range
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="min"></param>
        ''' <param name="max"></param>
        <Runtime.CompilerServices.Extension()>
        Public Function EnsureBetween(value As Long, min As Long, max As Long) As Long
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        ''' <summary>
        ''' Converts a Long Int to Integer Type
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToInteger(value As Long) As Integer
            ' Narrowing Long to Integer throws OverflowException beyond the Integer range under
            ' VB's default overflow checking.
            Return CType(value, Integer)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function ToShort(value As Long) As Short
            ' Values outside -32,768 to 32,767 throw OverflowException under the same default
            ' checking.
            Return CType(value, Short)
        End Function

        ''' <summary>
        ''' Long counterpart of the Integer percentage: both zero gives 0; otherwise the quotient is
        ''' taken as a Double, so 1 of 3 gives about 33.33.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToPercentage(value As Long, maximumValue As Long) As Double
            If value = 0 AndAlso maximumValue = 0 Then
                Return 0
            Else
                Return (value / maximumValue) * 100
            End If
        End Function

        ''' <summary>
        ''' Forwards to the Long three-argument overload with the default pattern.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As Long) As String
            Return ToFormattedFilesize(value, Nothing, "%size% %unit%")
        End Function

        ''' <summary>
        ''' Converts a filesize in Long form to readable form
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As Long, sizeFormat As String) As String
            ' Keeps the default pattern and passes the caller's sizeFormat, which applies only
            ' once the size has been scaled past bytes.
            Return ToFormattedFilesize(value, sizeFormat, "%size% %unit%")
        End Function

        ''' <summary>
        ''' Converts a filesize in Long form to readable form
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As Long, sizeFormat As String, format As String) As String
            ' Same 1024 steps as the Integer overload plus a fourth step to TB, so 5,368,709,120
            ' bytes becomes 5 GB.
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "MB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "GB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "TB"
            End If
            If sizeFormat.IsEmpty Then
                ' Without a sizeFormat, GB and TB get two fixed decimals, as in "5.00 GB". Bytes,
                ' KB and MB are rounded to whole numbers with group separators.
                Return format.Replace("%size%", If(unit = "TB" OrElse unit = "GB", filesize.ToString("0.00"), filesize.ToString("N0"))).Replace("%unit%", unit)
            Else
                If unit = "bytes" Then
                    Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
                Else
                    Return format.Replace("%size%", filesize.ToString(sizeFormat)).Replace("%unit%", unit)
                End If
            End If
        End Function

        ''' <summary>
        ''' Scales at most once, so every size above 1024 bytes is shown in KB: 5,242,880 bytes
        ''' gives "5,120 KB". No pattern or size format is taken.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesizeKBMax(value As Long) As String
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            Return String.Format("{0} {1}", filesize.ToString("N0"), unit)
        End Function

        ''' <summary>
        ''' Same scheme as ToFormattedFilesize but capped at MB, so 2,147,483,648 bytes gives 2,048
        ''' with unit MB.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesizeMBMax(value As Long, sizeFormat As String, format As String) As String
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "MB"
            End If
            If sizeFormat.IsEmpty Then
                Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
            Else
                If unit = "bytes" Then
                    Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
                Else
                    Return format.Replace("%size%", filesize.ToString(sizeFormat)).Replace("%unit%", unit)
                End If
            End If
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesizeMBMax(value As Long) As String
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "MB"
            End If
            Return String.Format("{0} {1}", filesize.ToString("N0"), unit)
        End Function

        ''' <summary>
        ''' Forwards to the ULong three-argument overload with the default pattern.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As ULong) As String
            Return ToFormattedFilesize(value, Nothing, "%size% %unit%")
        End Function

        ''' <summary>
        ''' Converts a filesize in ULong form to readable form
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesize(value As ULong, sizeFormat As String, format As String) As String
            ' Zero returns an empty string here, unlike the Integer and Long overloads, which
            ' format it as 0 bytes.
            If value = 0 Then
                Return ""
            Else
                Dim filesize As Double = value
                Dim unit As String = "bytes"
                If filesize > 1024 Then
                    filesize /= 1024
                    unit = "KB"
                End If
                If filesize > 1024 Then
                    filesize /= 1024
                    unit = "MB"
                End If
                If filesize > 1024 Then
                    filesize /= 1024
                    unit = "GB"
                End If
                If filesize > 1024 Then
                    filesize /= 1024
                    unit = "TB"
                End If
                If sizeFormat.IsEmpty Then
                    Dim s As String = ""
                    ' GB and TB are first printed with two decimals and reprinted with none when
                    ' those decimals are zero. Exactly 2 GB shows "2", while 2.5 GB shows "2.50".
                    If unit = "GB" OrElse unit = "TB" Then
                        s = filesize.ToString("0.00")
                        If s.EndsWith("00") Then s = filesize.ToString("0")
                    Else
                        s = filesize.ToString("N0")
                    End If
                    Return format.Replace("%size%", s).Replace("%unit%", unit)
                Else
                    If unit = "bytes" Then
                        Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
                    Else
                        Return format.Replace("%size%", filesize.ToString(sizeFormat)).Replace("%unit%", unit)
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' ULong counterpart of the MB-capped formatter. Unlike the ULong ToFormattedFilesize, zero
        ''' is not special-cased and formats as 0 with unit bytes.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function ToFormattedFilesizeMBMax(value As ULong, sizeFormat As String, format As String) As String
            Dim filesize As Double = value
            Dim unit As String = "bytes"
            If filesize > 1024 Then
                filesize /= 1024
                unit = "KB"
            End If
            If filesize > 1024 Then
                filesize /= 1024
                unit = "MB"
            End If
            If sizeFormat.IsEmpty Then
                Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
            Else
                If unit = "bytes" Then
                    Return format.Replace("%size%", filesize.ToString("N0")).Replace("%unit%", unit)
                Else
                    Return format.Replace("%size%", filesize.ToString(sizeFormat)).Replace("%unit%", unit)
                End If
            End If
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function ToPercentage(value As ULong, maximumValue As ULong) As Double
            ' ULong division also yields a Double, so 1 of 4 gives 25.
            If value = 0 AndAlso maximumValue = 0 Then
                Return 0
            Else
                Return (value / maximumValue) * 100
            End If
        End Function

    End Module

End Namespace
