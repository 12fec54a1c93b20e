' Reads the Desktop Window Manager settings for the current user from the
' Software\Microsoft\Windows\DWM registry key and exposes them through shared read-only
' properties. The first property read calls GetProperties, which loads every value, derives
' ComputedColor by mixing the colorization colour with DecolorizationColor, and sets
' propertiesPopulated. Later reads then use the stored fields until RefreshProperties loads them
' again. GetDwm is separate: it asks dwmapi.dll for the current colorization parameters on every
' call and shares no state with the cached properties.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.AccessControl

Namespace Utility.SystemParameters
    Public Class DesktopWindowManager
        <DllImportAttribute("dwmapi.dll")>
        Private Shared Function DwmGetColorizationColor(ByRef ColorizationColor As UInteger, ByRef ColorizationOpaqueBlend As Boolean) As Integer
        End Function

        ''' <summary>
        ''' Set by GetProperties even when the registry read fails, so a failed read is not retried
        ''' until RefreshProperties is called.
        ''' </summary>
        Private Shared propertiesPopulated As Boolean
        Private Shared registryReadFailed As Boolean

        Private Shared _isCompositionEnabled As Boolean
        Private Shared _isAeroPeekEnabled As Boolean
        Private Shared _isWindowColorizationEnabled As Boolean
        Private Shared _isAlwaysHibernateThumbnailsEnabled As Boolean
        Private Shared _computedColor As Color
        Private Shared _colorizationColor As Color
        Private Shared _colorizationColorBalance As Integer
        ''' <summary>
        ''' Fixed at SystemColors.ButtonFace. Nothing in this class changes it, and
        ''' DecolorizationColor returns it without loading the registry values.
        ''' </summary>
        Private Shared _decolorizationColor As Color = SystemColors.ButtonFace

        <StructLayout(LayoutKind.Sequential)>
        Public Structure DWMCOLORIZATIONPARAMS
            Public ColorizationColor As UInteger
            Public ColorizationAfterglow As UInteger
            Public ColorizationColorBalance As UInteger
            Public ColorizationAfterglowBalance As UInteger
            Public ColorizationBlurBalance As UInteger
            Public ColorizationGlassReflectionIntensity As UInteger
            Public ColorizationOpaqueBlend As UInteger
        End Structure

        ''' <summary>
        ''' Bound by export ordinal 127 rather than by name. The structure is filled in place
        ''' through ByRef, so its sequential layout of seven UInteger fields must stay as declared.
        ''' </summary>
        <DllImport("dwmapi.dll", EntryPoint:="#127")>
        Public Shared Sub DwmGetColorizationParameters(ByRef dp As DWMCOLORIZATIONPARAMS)
        End Sub

        Public Shared Sub RefreshProperties()
            GetProperties()
        End Sub

        Private Shared Sub GetProperties()
            GetPropertiesFromRegistry()
            ' The registry balance is the share of the colorization colour, so 100 minus it is the
            ' share given to DecolorizationColor; a balance of 80 mixes in 20 percent. If a first
            ' load fails before the balance is read, the balance is still 0 and ComputedColor
            ' equals DecolorizationColor.
            _computedColor = BlendColor(_colorizationColor, _decolorizationColor, 100 - _colorizationColorBalance)
            propertiesPopulated = True
        End Sub

        Private Shared Function GetPropertiesFromRegistry() As Boolean
            Dim dwmKey As RegistryKey = Nothing
            Try
                ' If the key does not exist, OpenSubKey returns Nothing, the next line throws, and
                ' the Catch falls back to DodgerBlue. Values missing under an existing key come
                ' back as Nothing, which Convert turns into False or 0.
                dwmKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\DWM", RegistryKeyPermissionCheck.ReadSubTree, RegistryRights.QueryValues)
                _isCompositionEnabled = Convert.ToBoolean(dwmKey.GetValue("Composition"))
                _isAeroPeekEnabled = Convert.ToBoolean(dwmKey.GetValue("EnableAeroPeek"))
                _isWindowColorizationEnabled = Convert.ToBoolean(dwmKey.GetValue("EnableWindowColorization"))
                _isAlwaysHibernateThumbnailsEnabled = Convert.ToBoolean(dwmKey.GetValue("AlwaysHibernateThumbnails"))
                _colorizationColorBalance = Convert.ToInt32(dwmKey.GetValue("ColorizationColorBalance"))
                ' The colour is unpacked as 0xAARRGGBB. Each shift brings one channel to the low
                ' byte, and element 0 of BitConverter.GetBytes is that low byte on a little-endian
                ' machine. For 0xC40078D7 this gives red 0x00, green 0x78 and blue 0xD7; the
                ' stored alpha is dropped and 255 is used instead.
                Dim tempLong As Long = CLng(dwmKey.GetValue("ColorizationColor"))
                Dim red() As Byte = BitConverter.GetBytes(tempLong >> 16)
                Dim green() As Byte = BitConverter.GetBytes(tempLong >> 8)
                Dim blue() As Byte = BitConverter.GetBytes(tempLong)

                _colorizationColor = Color.FromArgb(CInt(BitConverter.GetBytes(255)(0)), CInt(red(0)), CInt(green(0)), CInt(blue(0)))
                propertiesPopulated = True
                Return True
            Catch ex As System.Exception
                ' Only the colour gets a fallback. The flags and the balance keep whatever values
                ' were set before the exception.
                _colorizationColor = Color.DodgerBlue
                registryReadFailed = True
                Return False
            Finally
                If dwmKey IsNot Nothing Then dwmKey.Close()
            End Try
        End Function

        ''' <summary>
        ''' Each channel is mixed linearly and the alpha of both inputs is ignored, so the result is
        ''' always fully opaque.
        ''' </summary>
        Private Shared Function BlendColor(color1 As Color, color2 As Color, color2Perc As Double) As Color
            Return Color.FromArgb(CInt(BlendColorChannel(color1.R, color2.R, color2Perc)), CInt(BlendColorChannel(color1.G, color2.G, color2Perc)), CInt(BlendColorChannel(color1.B, color2.B, color2Perc)))
        End Function

        ''' <summary>
        ''' For example, channel1 30, channel2 230 and channel2Perc 20 give 30 + 200 * 20 / 100 =
        ''' 70. channel2Perc must stay between 0 and 100 for the result to fit a byte; otherwise
        ''' CByte throws OverflowException.
        ''' </summary>
        Private Shared Function BlendColorChannel(channel1 As Double, channel2 As Double, channel2Perc As Double) As Byte
            Return Math.Min(CByte(channel1 + (channel2 - channel1) * channel2Perc / 100), CByte(255))
        End Function

        ''' <summary>
        ''' Reads live values on each call and does not update the cached fields. It uses the same
        ''' shift-and-low-byte unpacking as the registry path to turn ColorizationColor into an
        ''' opaque colour.
        ''' </summary>
        Public Shared Function GetDwm() As Color
            Dim parameters As New DesktopWindowManager.DWMCOLORIZATIONPARAMS()
            DwmGetColorizationParameters(parameters)

            Dim red() As Byte = BitConverter.GetBytes(parameters.ColorizationColor >> 16)
            Dim green() As Byte = BitConverter.GetBytes(parameters.ColorizationColor >> 8)
            Dim blue() As Byte = BitConverter.GetBytes(parameters.ColorizationColor)

            Return Color.FromArgb(CInt(BitConverter.GetBytes(255)(0)), CInt(red(0)), CInt(green(0)), CInt(blue(0)))
        End Function

        Public Shared ReadOnly Property IsCompositionEnabled As Boolean
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _isCompositionEnabled
            End Get
        End Property

        Public Shared ReadOnly Property IsAeroPeekEnabled As Boolean
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _isAeroPeekEnabled
            End Get
        End Property

        Public Shared ReadOnly Property IsWindowColorizationEnabled As Boolean
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _isWindowColorizationEnabled
            End Get
        End Property

        Public Shared ReadOnly Property IsAlwaysHibernateThumbnailsEnabled As Boolean
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _isAlwaysHibernateThumbnailsEnabled
            End Get
        End Property

        Public Shared ReadOnly Property ComputedColor As Color
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _computedColor
            End Get
        End Property

        Public Shared ReadOnly Property ColorizationColor As Color
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _colorizationColor
            End Get
        End Property

        Public Shared ReadOnly Property ColorizationColorBalance As Integer
            Get
                If Not propertiesPopulated Then
                    GetProperties()
                End If
                Return _colorizationColorBalance
            End Get
        End Property

        Public Shared ReadOnly Property DecolorizationColor() As Color
            Get
                Return _decolorizationColor
            End Get
        End Property
    End Class
End Namespace
