' Reports which Windows release the process runs on by comparing the major and minor numbers of
' Environment.OSVersion.Version against fixed pairs, such as 6.1 for the Windows7 checks. Each
' check computes its answer on first read and stores it in a shared nullable field, so later reads
' return that cached value without looking at the version again. The theming checks combine a
' release test with IsThemingEnabled, which in turn depends on IsWindowsVistaOrAbove and
' Application.RenderWithVisualStyles. WindowsProductName walks the exact-release checks in order
' to pick one ProductName value.
Imports System.ComponentModel

Namespace Utility
    Public Class OperatingSystem

#Region "Fields"

        ''' <summary>
        ''' Each shared nullable field is a lazily filled cache. Nothing means the matching property
        ''' has not been read yet, and once the field holds True or False it is never reset for the
        ''' life of the process.
        ''' </summary>
        Private Shared _isWindows2000 As Boolean?
        Private Shared _isWindowsXp As Boolean?
        Private Shared _isWindows2003 As Boolean?
        Private Shared _isWindowsVista As Boolean?
        Private Shared _isWindows7 As Boolean?
        Private Shared _isWindows8 As Boolean?
        Private Shared _isWindows81 As Boolean?
        Private Shared _isWindows10 As Boolean?
        Private Shared _isWindowsXpOrAbove As Boolean?
        Private Shared _isWindowsVistaOrAbove As Boolean?
        Private Shared _isWindows7orAbove As Boolean?
        Private Shared _isWindows8orAbove As Boolean?
        Private Shared _isWindows81orAbove As Boolean?
        Private Shared _isWindows10orAbove As Boolean?
        ''' <summary>
        ''' Stays Nothing while IsThemingEnabled is only read on a release below major 6, because
        ''' that path returns False without storing anything.
        ''' </summary>
        Private Shared _isThemingEnabled As Boolean?
        ''' <summary>
        ''' Remains Nothing when the version matches none of the exact-release checks, so
        ''' WindowsProductName runs the checks again on every read in that case.
        ''' </summary>
        Private Shared _windowsProductName As ProductName?

#End Region

#Region "Enums"

        ''' <summary>
        ''' Each member is a value WindowsProductName can pick, and each matches one exact
        ''' major.minor pair tested by an IsWindows* property, for example Windows81 for 6.3.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum ProductName
            Windows2000
            WindowsXP
            Windows2003
            WindowsVista
            Windows7
            Windows8
            Windows81
            Windows10
        End Enum

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gives True only for version 5.0. The getter fills the field before returning it, so
        ''' callers never receive Nothing from this nullable property.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows2000 As Boolean?
            Get
                If Not _isWindows2000.HasValue Then
                    _isWindows2000 = (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor = 0)
                End If
                Return _isWindows2000
            End Get
        End Property

        ''' <summary>
        ''' An exact match on 5.1 only; 5.0 and 5.2 are reported by IsWindows2000 and IsWindows2003
        ''' instead.
        ''' </summary>
        Public Shared ReadOnly Property IsWindowsXp As Boolean?
            Get
                If Not _isWindowsXp.HasValue Then
                    _isWindowsXp = (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor = 1)
                End If
                Return _isWindowsXp
            End Get
        End Property

        Public Shared ReadOnly Property IsWindows2003 As Boolean?
            Get
                If Not _isWindows2003.HasValue Then
                    _isWindows2003 = (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor = 2)
                End If
                Return _isWindows2003
            End Get
        End Property

        ''' <summary>
        ''' An exact match on 6.0; other 6.x minors fall to the following exact checks.
        ''' </summary>
        Public Shared ReadOnly Property IsWindowsVista As Boolean?
            Get
                If Not _isWindowsVista.HasValue Then
                    _isWindowsVista = (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 0)
                End If
                Return _isWindowsVista
            End Get
        End Property

        Public Shared ReadOnly Property IsWindows7 As Boolean?
            Get
                If Not _isWindows7.HasValue Then
                    _isWindows7 = (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 1)
                End If
                Return _isWindows7
            End Get
        End Property

        Public Shared ReadOnly Property IsWindows8 As Boolean?
            Get
                If Not _isWindows8.HasValue Then
                    _isWindows8 = (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 2)
                End If
                Return _isWindows8
            End Get
        End Property

        Public Shared ReadOnly Property IsWindows81 As Boolean?
            Get
                If Not _isWindows81.HasValue Then
                    _isWindows81 = (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 3)
                End If
                Return _isWindows81
            End Get
        End Property

        ''' <summary>
        ''' Matches only 10.0. A version such as 10.1 would be reported by IsWindows10orAbove but
        ''' not here.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows10 As Boolean?
            Get
                If Not _isWindows10.HasValue Then
                    _isWindows10 = (Environment.OSVersion.Version.Major = 10 AndAlso Environment.OSVersion.Version.Minor = 0)
                End If
                Return _isWindows10
            End Get
        End Property

        ''' <summary>
        ''' Major 5 needs a minor of at least 1, so 5.0 gives False while 5.1 or 5.2 give True.
        ''' Every other major is compared with 5, so 4.x gives False and 6.0 or 10.0 give True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindowsXpOrAbove As Boolean?
            Get
                If Not _isWindowsXpOrAbove.HasValue Then
                    If Environment.OSVersion.Version.Major = 5 Then
                        _isWindowsXpOrAbove = (Environment.OSVersion.Version.Minor >= 1)
                    Else
                        _isWindowsXpOrAbove = (Environment.OSVersion.Version.Major > 5)
                    End If
                End If
                Return _isWindowsXpOrAbove
            End Get
        End Property

        ''' <summary>
        ''' Any major of 6 or more counts, whatever the minor, so 6.0 and 10.0 both give True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindowsVistaOrAbove As Boolean?
            Get
                If Not _isWindowsVistaOrAbove.HasValue Then
                    _isWindowsVistaOrAbove = (Environment.OSVersion.Version.Major >= 6)
                End If
                Return _isWindowsVistaOrAbove
            End Get
        End Property

        ''' <summary>
        ''' The three branches cover every major number, so the field always ends up with a value.
        ''' For example, 5.1 gives False, 6.0 gives False, 6.1 gives True and 10.0 gives True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows7orAbove As Boolean?
            Get
                If Not _isWindows7orAbove.HasValue Then
                    If Environment.OSVersion.Version.Major < 6 Then
                        _isWindows7orAbove = False
                    ElseIf Environment.OSVersion.Version.Major = 6 Then
                        _isWindows7orAbove = Environment.OSVersion.Version.Minor >= 1
                    ElseIf Environment.OSVersion.Version.Major > 6 Then
                        _isWindows7orAbove = True
                    End If
                End If
                Return _isWindows7orAbove
            End Get
        End Property

        ''' <summary>
        ''' Uses the same split as IsWindows7orAbove but with a minor threshold of 2. So 6.1 gives
        ''' False, 6.2 gives True, and any major above 6 gives True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows8orAbove As Boolean?
            Get
                If Not _isWindows8orAbove.HasValue Then
                    If Environment.OSVersion.Version.Major < 6 Then
                        _isWindows8orAbove = False
                    ElseIf Environment.OSVersion.Version.Major = 6 Then
                        _isWindows8orAbove = Environment.OSVersion.Version.Minor >= 2
                    ElseIf Environment.OSVersion.Version.Major > 6 Then
                        _isWindows8orAbove = True
                    End If
                End If
                Return _isWindows8orAbove
            End Get
        End Property

        ''' <summary>
        ''' Uses a minor threshold of 3 within major 6, so 6.2 gives False while 6.3 and 10.0 give
        ''' True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows81orAbove As Boolean?
            Get
                If Not _isWindows81orAbove.HasValue Then
                    If Environment.OSVersion.Version.Major < 6 Then
                        _isWindows81orAbove = False
                    ElseIf Environment.OSVersion.Version.Major = 6 Then
                        _isWindows81orAbove = Environment.OSVersion.Version.Minor >= 3
                    ElseIf Environment.OSVersion.Version.Major > 6 Then
                        _isWindows81orAbove = True
                    End If
                End If
                Return _isWindows81orAbove
            End Get
        End Property

        ''' <summary>
        ''' Only the major number is checked, so any 10.x or higher version gives True.
        ''' </summary>
        Public Shared ReadOnly Property IsWindows10orAbove As Boolean?
            Get
                If Not _isWindows10orAbove.HasValue Then
                    _isWindows10orAbove = (Environment.OSVersion.Version.Major >= 10)
                End If
                Return _isWindows10orAbove
            End Get
        End Property

        ''' <summary>
        ''' Below major 6 this returns False at once without touching the cache. From major 6 up it
        ''' reads Application.RenderWithVisualStyles once and keeps that answer, so a later change
        ''' to visual styles in the same process is not reflected.
        ''' </summary>
        Public Shared ReadOnly Property IsThemingEnabled As Boolean?
            Get
                ' The IsWindowsVistaOrAbove getter assigns True or False before returning, so
                ' reading .Value here does not throw.
                If Not IsWindowsVistaOrAbove.Value Then
                    Return False
                Else
                    If Not _isThemingEnabled.HasValue Then
                        _isThemingEnabled = Application.RenderWithVisualStyles
                    End If
                    Return _isThemingEnabled.Value
                End If
            End Get
        End Property
        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows XP and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindowsXpAndThemingBothAvailable As Boolean
            Get
                If IsWindowsXp.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows Vista and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindowsVistaAndThemingBothAvailable As Boolean
            Get
                ' Version 6.0 passes the release test, so the answer is whatever IsThemingEnabled
                ' reports from RenderWithVisualStyles; any other version gives False.
                If IsWindowsVista.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows XP or above and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindowsXpOrAboveAndThemingBothAvailable() As Boolean
            Get
                If IsWindowsXpOrAbove.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows Vista or above and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindowsVistaOrAboveAndThemingBothAvailable() As Boolean
            Get
                ' IsThemingEnabled already returns False below major 6, so for every version this
                ' result equals IsThemingEnabled.
                If IsWindowsVistaOrAbove.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows 8 or above and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindows8orAboveAndThemingBothAvailable As Boolean
            Get
                ' On 6.1 the release test fails and False is returned without reading the theming
                ' state. On 6.2 or 10.0 the result comes from IsThemingEnabled.
                If IsWindows8orAbove.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows 8.1 or above and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindows81orAboveAndThemingBothAvailable As Boolean
            Get
                If IsWindows81orAbove.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' [Advanced] 
        ''' Checks if the application is running on Windows 10 or above and RenderWithVisualStyles
        ''' (i.e if the theming is enabled).
        ''' </summary>
        ''' <remarks>Utility Method: Cannot be set, just returns a boolean value.</remarks>
        Public Shared ReadOnly Property IsWindows10orAboveAndThemingBothAvailable As Boolean
            Get
                ' Any major of 10 or more defers to IsThemingEnabled, which at that point depends
                ' only on RenderWithVisualStyles.
                If IsWindows10orAbove.Value Then
                    Return IsThemingEnabled.Value
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Tries the exact-release checks from 5.0 upward and caches the first match. The checks
        ''' are mutually exclusive, so their order only decides how many are evaluated. If none
        ''' matches, for example on 6.4 or 4.0, the result is Nothing and nothing is cached.
        ''' </summary>
        Public Shared ReadOnly Property WindowsProductName As ProductName?
            Get
                If Not _windowsProductName.HasValue Then
                    ' The Boolean? results serve directly as conditions. Each exact check always
                    ' holds True or False after its getter runs, so these tests never see Nothing.
                    If IsWindows2000 Then
                        _windowsProductName = ProductName.Windows2000
                        Return _windowsProductName
                    ElseIf IsWindowsXp Then
                        _windowsProductName = ProductName.WindowsXP
                        Return _windowsProductName
                    ElseIf IsWindows2003 Then
                        _windowsProductName = ProductName.Windows2003
                        Return _windowsProductName
                    ElseIf IsWindowsVista Then
                        _windowsProductName = ProductName.WindowsVista
                        Return _windowsProductName
                    ElseIf IsWindows7 Then
                        _windowsProductName = ProductName.Windows7
                        Return _windowsProductName
                    ElseIf IsWindows8 Then
                        _windowsProductName = ProductName.Windows8
                        Return _windowsProductName
                    ElseIf IsWindows81 Then
                        _windowsProductName = ProductName.Windows81
                        Return _windowsProductName
                    ElseIf IsWindows10 Then
                        _windowsProductName = ProductName.Windows10
                        Return _windowsProductName
                    End If
                End If
                ' Reached both on the cached path and on the no-match path, where it returns
                ' Nothing.
                Return _windowsProductName
            End Get
        End Property

#End Region

    End Class
End Namespace
