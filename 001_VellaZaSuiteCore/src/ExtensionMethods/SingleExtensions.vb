' Formats a Single as a percentage and converts it to Integer.
Namespace ExtensionMethods
    Public Module SingleExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToPercentageString(value As Single) As String
            ' 0.25 gives "25%". The number is formatted with the current culture.
            Return String.Format("{0}%", (value * 100).ToString)
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToInteger(value As Single) As Integer
            ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. Values outside the
            ' Integer range throw OverflowException.
            Return CInt(value)
        End Function

    End Module
End Namespace
