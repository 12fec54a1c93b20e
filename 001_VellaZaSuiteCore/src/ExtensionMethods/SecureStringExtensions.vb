' Copies a SecureString into an ordinary managed String.
Imports System.Runtime.InteropServices
Imports System.Security

Namespace ExtensionMethods
    Public Module SecureStringExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function ToUnsecureString(secureString As SecureString) As String
            If secureString Is Nothing Then Return Nothing

            Dim unmanagedString As IntPtr = IntPtr.Zero
            Try
                ' The secret passes through an unmanaged Unicode buffer. The Finally block zeroes
                ' and frees that buffer whether or not the copy succeeds, leaving only the
                ' returned managed string.
                unmanagedString = Marshal.SecureStringToGlobalAllocUnicode(secureString)
                Return Marshal.PtrToStringUni(unmanagedString)
            Finally
                Marshal.ZeroFreeGlobalAllocUnicode(unmanagedString)
            End Try
        End Function

    End Module
End Namespace
