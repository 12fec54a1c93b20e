' Turns on window composition effects, such as blur or acrylic behind a window, by calling the
' Win32 SetWindowCompositionAttribute entry point. Both methods follow the same steps. Each fills
' an AccentPolicy, copies it into unmanaged memory, points a WindowCompositionAttributeData at
' that memory, makes the call and then frees the memory. Only the address of the policy is passed,
' so the block must stay allocated until the call returns.
Imports VellaZa.Suite.Core.Utility.Win32.User32
Imports VellaZa.Suite.Core.Utility.Win32.User32.UnsafeNativeMethods
Imports System.Runtime.InteropServices

Namespace ExtensionMethods
    Public Module FormExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function EnableEffect(form As System.Windows.Forms.IWin32Window, Optional effect As AccentStates = AccentStates.ACCENT_ENABLE_BLURBEHIND) As Boolean
            Dim accentPolicy As AccentPolicy = New AccentPolicy()
            accentPolicy.AccentState = effect

            Dim accentStructSize As Integer = Marshal.SizeOf(accentPolicy)
            ' The native side reads the policy through a pointer, so it is marshalled into a block
            ' sized by Marshal.SizeOf. SizeOfData below must report that same size.
            Dim accentPtr As IntPtr = Marshal.AllocHGlobal(accentStructSize)
            Marshal.StructureToPtr(accentPolicy, accentPtr, False)

            Dim data As WindowCompositionAttributeData = New WindowCompositionAttributeData()
            data.Attribute = WindowCompositionAttributes.WCA_ACCENT_POLICY
            data.SizeOfData = accentStructSize
            data.Data = accentPtr

            Dim applied As Boolean = CBool(SetWindowCompositionAttribute(form.Handle, data))
            ' The block is freed only after the call has returned, by which point the native side
            ' has already read the policy.
            Marshal.FreeHGlobal(accentPtr)
            Return applied
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function EnableAcrylicEffect(form As System.Windows.Forms.IWin32Window, Optional blurOpacity As UInteger = 0UI, Optional blurBackgroundColor As UInteger = &H990000UI) As Boolean
            Dim accentPolicy As AccentPolicy = New AccentPolicy()
            accentPolicy.AccentState = AccentStates.ACCENT_ENABLE_ACRYLICBLURBEHIND
            ' Alpha goes in the top byte, and the colour keeps only its low 24 bits. With
            ' blurOpacity &HCC and the default colour the result is &HCC990000, and the default
            ' opacity of 0 gives &H00990000. Bits of blurOpacity above its low byte are shifted
            ' out of the 32-bit value.
            accentPolicy.GradientColor = CUInt((blurOpacity << 24 Or (blurBackgroundColor And &HFFFFFFUL)))

            'GradientColor = 11(A) 22(B) 22(G) 22(R)
            'Color Format = BGR (Little-Endian)

            Dim accentStructSize As Integer = Marshal.SizeOf(accentPolicy)
            Dim accentPtr As IntPtr = Marshal.AllocHGlobal(accentStructSize)
            Marshal.StructureToPtr(accentPolicy, accentPtr, False)

            Dim data As WindowCompositionAttributeData = New WindowCompositionAttributeData()
            data.Attribute = WindowCompositionAttributes.WCA_ACCENT_POLICY
            data.SizeOfData = accentStructSize
            data.Data = accentPtr

            Dim applied As Boolean = CBool(SetWindowCompositionAttribute(form.Handle, data))
            Marshal.FreeHGlobal(accentPtr)
            Return applied
        End Function

    End Module
End Namespace
