' Holds a theme's palette as three parallel tables of colors, brushes and pens, plus a table of
' fonts. The theme constructor builds each table with a reference back to the theme. Colors is the
' only table with logic: each settable color replaces its matching brush and pen. Setting Accent
' also recomputes the accent shades and the fixed control, text and glyph colors, then calls
' MetroBackend.NotifySubscriptions once. AnimateToAccent drives a ColorRamp whose ColorChanging
' events send each intermediate color back through the Accent setter, so every step rebuilds the
' whole derived set and notifies again. FinishAnimation, ResetAccentColor and IsAnimating act on
' that same ramp.
Imports System.ComponentModel
Imports VellaZa.Suite.Metro.Forms.Controls.Internal

Namespace Themes

    ''' <summary>
    ''' Being MustInherit, only derived themes are created. In VB a derived constructor runs
    ''' MyBase.New before its own body, so by the time that body runs all four tables exist and
    ''' assigning Colors.Accent there can reach Brushes and Pens.
    ''' </summary>
    Public MustInherit Class BaseTheme

        ''' <summary>
        ''' Every settable BaseColors property writes into Brushes and Pens through its
        ''' back-reference, so those two tables must exist before any color setter runs. No setter
        ''' is called in this constructor, so this order is only safe as long as no color assignment
        ''' is placed before the Brushes and Pens lines.
        ''' </summary>
        Public Sub New()
            ' Each table receives Me so that its members can reach the sibling tables; Colors
            ' depends on this to push new brushes and pens.
            Colors = New BaseColors(Me)
            Brushes = New BaseBrushes(Me)
            Pens = New BasePens(Me)
            Fonts = New BaseFonts(Me)
        End Sub

#Region "Multiple Runtime Color-Changing "

        ''' <summary>
        ''' Reports False when AnimateToAccent has never been called, because the ramp is created
        ''' lazily and stays Nothing until then; otherwise it defers to the ramp's own flag.
        ''' </summary>
        Public ReadOnly Property IsAnimating() As Boolean
            Get
                Return If(accentRamp Is Nothing, False, accentRamp.IsAnimating)
            End Get
        End Property

        ''' <summary>
        ''' Animates Colors.Accent from its current value to destinationColor; steps is handed to
        ''' ColorRamp.Steps and defaults to 92. Because the start color is read from the live
        ''' accent, a second call made mid-animation continues from the color already reached rather
        ''' than jumping back to the first call's start.
        ''' </summary>
        Public Sub AnimateToAccent(destinationColor As Color, Optional steps As Integer = 92)
            ' Assigning the WithEvents field hooks colorRamp_ColorChanging through its Handles
            ' clause, so the new ramp reports to this theme without any explicit AddHandler.
            If accentRamp Is Nothing Then
                accentRamp = New ColorRamp() With {.Steps = steps}
            Else
                ' The running animation is stopped before Steps and the end colors change, so its
                ' remaining ColorChanging events do not interleave with the new run; the same ramp
                ' instance and its event hookup are reused.
                accentRamp.StopAnimation()
                accentRamp.Steps = steps
            End If

            With accentRamp
                ' StartColor comes from Colors.Accent at the moment of the call, which is the last
                ' value any previous ramp step wrote.
                .StartColor = Colors.Accent
                .EndColor = destinationColor
                .StartAnimation()
            End With
        End Sub

        ''' <summary>
        ''' Does nothing when no ramp was ever created. Otherwise the ramp decides how the end color
        ''' is reached, and any Accent change it makes still arrives through ColorChanging and the
        ''' Accent setter.
        ''' </summary>
        Public Sub FinishAnimation()
            If accentRamp IsNot Nothing Then
                accentRamp.FinishAnimation()
            End If
        End Sub

        ''' <summary>
        ''' This applies the system accent at once through the Accent setter, with no animation. It
        ''' stops any running ramp first, so that ramp's next ColorChanging event cannot set Accent
        ''' again.
        ''' </summary>
        Public Sub ResetAccentColor()
            If accentRamp IsNot Nothing Then
                accentRamp.StopAnimation()
            End If
            ' Goes through the full Accent setter, so shades, brushes and pens are all rebuilt and
            ' subscribers notified exactly as for one animation step.
            Colors.Accent = Colors.AccentSystem
        End Sub

#End Region

#Region "Business Logic"

        ''' <summary>
        ''' Retrieve Name of the Theme to display in Designer
        ''' </summary>
        Public Property Name() As String
        ''' <summary>
        ''' The tables are publicly replaceable. A replacement keeps the back-reference it was
        ''' constructed with, so a BaseColors built for another theme would push its brushes and
        ''' pens into that other theme, not this one.
        ''' </summary>
        Public Property Colors() As BaseColors
        Public Property Brushes() As BaseBrushes
        Public Property Pens() As BasePens
        Public Property Fonts() As BaseFonts
        ''' <summary>
        ''' Nothing until the first AnimateToAccent call. IsAnimating, AnimateToAccent,
        ''' FinishAnimation and ResetAccentColor all act on this single instance, and the Handles
        ''' clause below follows whatever instance is assigned here.
        ''' </summary>
        Private WithEvents accentRamp As ColorRamp
        ''' <summary>
        ''' Protected Friend, so derived themes and code in this assembly can assign it. Outside
        ''' code only reads it, through IsDefaultColor.
        ''' </summary>
        Protected Friend _isDefaultColor As Boolean

        Public ReadOnly Property IsDefaultColor() As Boolean
            Get
                Return Me._isDefaultColor
            End Get
        End Property

        ''' <summary>
        ''' Each intermediate color from the ramp runs the complete Accent setter. Every step
        ''' therefore allocates a fresh set of brushes and pens, overwrites the fixed control colors
        ''' again and raises one NotifySubscriptions call.
        ''' </summary>
        Private Sub colorRamp_ColorChanging(sender As Object, e As ColorRamp.ColorChangedEventArgs) Handles accentRamp.ColorChanging
            Me.Colors.Accent = e.Color
        End Sub

#End Region

        ''' <summary>
        ''' Used to store one set of colors for MetroFramework.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Class BaseColors
            ''' <summary>
            ''' Back-reference set once by the constructor; every setter below uses it to reach the
            ''' theme's Brushes and Pens tables.
            ''' </summary>
            Private _baseTheme As BaseTheme

            Public Sub New(theme As BaseTheme)
                _baseTheme = theme
            End Sub

            Public ReadOnly Property BaseTheme() As BaseTheme
                Get
                    Return _baseTheme
                End Get
            End Property

            ''' <summary>
            ''' Access or Set the Accent Color.
            ''' Also sets the other colors related to it (Light, Dark etc).
            ''' </summary>
            <Category("Appearance")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            <Description("")>
            Public Property Accent() As Color
                Get
                    Return _accent
                End Get
                Set(value As Color)
                    ' The field is stored first because the brush, pen and shade lines further
                    ' down read _accent, not value.
                    _accent = value
                    ' The text colors are fixed and do not depend on the accent. Any custom
                    ' AccentText or AccentGreyText is replaced on every Accent assignment.
                    AccentText = Color.White
                    AccentGreyText = Utility.ColorHelper.ChangeColorBrightness(Color.Black, 210)

                    ' The control family is black at fixed alphas out of 255: 45 is about 18%
                    ' opacity, 25 about 10%, 11 about 4%, 70 about 27% and 120 about 47%. These
                    ' are reset on every Accent assignment, including each animation step, so
                    ' values assigned directly to these properties do not survive the next accent
                    ' change.
                    Control = Color.FromArgb(45, Color.Black)
                    ControlLight = Color.FromArgb(25, Color.Black)
                    ControlLightLight = Color.FromArgb(11, Color.Black)
                    ControlDark = Color.FromArgb(70, Color.Black)
                    ControlDarkDark = Color.FromArgb(120, Color.Black)
                    ' ControlText must be assigned before ControlGreyText, because the next line
                    ' derives the grey text from the ControlText property and would otherwise read
                    ' the previous value.
                    ControlText = Color.Black
                    ControlGreyText = Utility.ColorHelper.ChangeColorBrightness(ControlText, 180)

                    ' WindowBackColor is pulled back to the system window color each time,
                    ' discarding any custom value.
                    WindowBackColor = SystemColors.Window

                    Glyph = Color.Black

                    ' The Accent brush and pen are built here because the BaseBrushes and BasePens
                    ' setters only store what they receive and derive nothing.
                    _baseTheme.Brushes.Accent = New SolidBrush(_accent)
                    _baseTheme.Pens.Accent = New Pen(_accent)

                    ' Three light shades come from ControlPaint.Light with factors 0.33, 0.75 and
                    ' 1.7. Each goes through its own property setter, so its brush and pen are
                    ' replaced as well.
                    AccentLight = ControlPaint.Light(_accent, 0.33F)
                    AccentLightLight = ControlPaint.Light(_accent, 0.75F)
                    AccentLightest = ControlPaint.Light(_accent, 1.7F)

                    ' Color.FromArgb(alpha, baseColor) keeps the RGB of the darkened accent and
                    ' replaces its alpha. AccentDark is therefore about half transparent at 128,
                    ' while AccentDarkDark and AccentDarkest share the same 0.1 darkening and
                    ' differ only in opacity, 200 versus 235.
                    AccentDark = Color.FromArgb(128, ControlPaint.Dark(_accent, 0.01F))
                    AccentDarkDark = Color.FromArgb(200, ControlPaint.Dark(_accent, 0.1F))
                    AccentDarkest = Color.FromArgb(235, ControlPaint.Dark(_accent, 0.1F))
                    ' The contrasting color is kept faint with alpha 50, roughly 20% opacity, so
                    ' it tints rather than covers.
                    AccentContrast = Color.FromArgb(50, Utility.ColorHelper.GetContrastingColor(_accent))
                    ' The disabled shade is the accent itself at alpha 70. For example, an accent
                    ' of DodgerBlue, RGB 30,144,255, yields ARGB 70,30,144,255.
                    AccentDisabled = Color.FromArgb(70, _accent)

                    ' Subscribers are notified once, after every derived color, brush and pen has
                    ' been written, so they never see a half-updated set. In this class only the
                    ' Accent setter notifies; the other color setters update their brush and pen
                    ' without notifying anyone.
                    MetroBackend.NotifySubscriptions()
                End Set
            End Property

            ''' <summary>
            ''' Read-only here; the backing field is Protected Friend, so only derived or
            ''' same-assembly code sets it. ResetAccentColor copies this value into Accent, so it
            ''' holds whatever was last assigned to _accentSystem, or Color.Empty if nothing was.
            ''' </summary>
            <Category("")>
            <Description("")>
            <Browsable(True)>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            Public ReadOnly Property AccentSystem() As Color
                Get
                    Return _accentSystem
                End Get
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLight() As Color
                Get
                    Return _accentLight
                End Get
                Set(value As Color)
                    ' Like every remaining color setter, this stores the value and then replaces
                    ' the matching brush and pen with new ones built from it. It derives no other
                    ' colors and calls no notification, so a direct assignment is lost at the next
                    ' Accent change.
                    _accentLight = value

                    _baseTheme.Brushes.AccentLight = New SolidBrush(_accentLight)
                    _baseTheme.Pens.AccentLight = New Pen(_accentLight)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentLightLight() As Color
                Get
                    Return _accentLightLight
                End Get
                Set(value As Color)
                    _accentLightLight = value

                    _baseTheme.Brushes.AccentLightLight = New SolidBrush(_accentLightLight)
                    _baseTheme.Pens.AccentLightLight = New Pen(_accentLightLight)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentLightest() As Color
                Get
                    Return _accentLightest
                End Get
                Set(value As Color)
                    _accentLightest = value

                    _baseTheme.Brushes.AccentLightest = New SolidBrush(_accentLightest)
                    _baseTheme.Pens.AccentLightest = New Pen(_accentLightest)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentDark() As Color
                Get
                    Return _accentDark
                End Get
                Set(value As Color)
                    ' Receives a translucent color from the Accent setter, so the brush and pen
                    ' made here paint with that alpha rather than opaque.
                    _accentDark = value

                    _baseTheme.Brushes.AccentDark = New SolidBrush(_accentDark)
                    _baseTheme.Pens.AccentDark = New Pen(_accentDark)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDarkDark() As Color
                Get
                    Return _accentDarkDark
                End Get
                Set(value As Color)
                    _accentDarkDark = value

                    _baseTheme.Brushes.AccentDarkDark = New SolidBrush(_accentDarkDark)
                    _baseTheme.Pens.AccentDarkDark = New Pen(_accentDarkDark)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentDarkest() As Color
                Get
                    Return _accentDarkest
                End Get
                Set(value As Color)
                    _accentDarkest = value

                    _baseTheme.Brushes.AccentDarkest = New SolidBrush(_accentDarkest)
                    _baseTheme.Pens.AccentDarkest = New Pen(_accentDarkest)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentContrast() As Color
                Get
                    Return _accentContrast
                End Get
                Set(value As Color)
                    _accentContrast = value

                    _baseTheme.Brushes.AccentContrast = New SolidBrush(_accentContrast)
                    _baseTheme.Pens.AccentContrast = New Pen(_accentContrast)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentDisabled() As Color
                Get
                    Return _accentDisabled
                End Get
                Set(value As Color)
                    _accentDisabled = value

                    _baseTheme.Brushes.AccentDisabled = New SolidBrush(_accentDisabled)
                    _baseTheme.Pens.AccentDisabled = New Pen(_accentDisabled)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentText() As Color
                Get
                    Return _accentText
                End Get
                Set(value As Color)
                    _accentText = value

                    _baseTheme.Brushes.AccentText = New SolidBrush(_accentText)
                    _baseTheme.Pens.AccentText = New Pen(_accentText)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property AccentGreyText() As Color
                Get
                    Return _accentGreyText
                End Get
                Set(value As Color)
                    _accentGreyText = value

                    _baseTheme.Brushes.AccentGreyText = New SolidBrush(_accentGreyText)
                    _baseTheme.Pens.AccentGreyText = New Pen(_accentGreyText)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(SystemColors), "Window")>
            <Browsable(True)>
            <Description("")>
            Public Property WindowBackColor() As Color
                Get
                    Return _windowBackColor
                End Get
                Set(value As Color)
                    ' The Accent setter resets this to SystemColors.Window each time, so a custom
                    ' window color must be assigned after any accent change to stick.
                    _windowBackColor = value

                    _baseTheme.Brushes.WindowBackColor = New SolidBrush(_windowBackColor)
                    _baseTheme.Pens.WindowBackColor = New Pen(_windowBackColor)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "White")>
            <Browsable(True)>
            Public Property Control() As Color
                Get
                    Return _control
                End Get
                Set(value As Color)
                    ' Writing Brushes.Control works here because that brush's setter is Friend and
                    ' this class is in the same assembly.
                    _control = value

                    _baseTheme.Brushes.Control = New SolidBrush(_control)
                    _baseTheme.Pens.Control = New Pen(_control)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            <Description("")>
            Public Property ControlLight() As Color
                Get
                    Return _controlLight
                End Get
                Set(value As Color)
                    _controlLight = value

                    _baseTheme.Brushes.ControlLight = New SolidBrush(_controlLight)
                    _baseTheme.Pens.ControlLight = New Pen(_controlLight)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property ControlLightLight() As Color
                Get
                    Return _controlLightLight
                End Get
                Set(value As Color)
                    _controlLightLight = value

                    _baseTheme.Brushes.ControlLightLight = New SolidBrush(_controlLightLight)
                    _baseTheme.Pens.ControlLightLight = New Pen(_controlLightLight)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property ControlDark() As Color
                Get
                    Return _controlDark
                End Get
                Set(value As Color)
                    _controlDark = value

                    _baseTheme.Brushes.ControlDark = New SolidBrush(_controlDark)
                    _baseTheme.Pens.ControlDark = New Pen(_controlDark)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property ControlDarkDark() As Color
                Get
                    Return _controlDarkDark
                End Get
                Set(value As Color)
                    _controlDarkDark = value

                    _baseTheme.Brushes.ControlDarkDark = New SolidBrush(_controlDarkDark)
                    _baseTheme.Pens.ControlDarkDark = New Pen(_controlDarkDark)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property ControlText() As Color
                Get
                    Return _controlText
                End Get
                Set(value As Color)
                    _controlText = value

                    _baseTheme.Brushes.ControlText = New SolidBrush(_controlText)
                    _baseTheme.Pens.ControlText = New Pen(_controlText)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property ControlGreyText() As Color
                Get
                    Return _controlGreyText
                End Get
                Set(value As Color)
                    _controlGreyText = value

                    _baseTheme.Brushes.ControlGreyText = New SolidBrush(_controlGreyText)
                    _baseTheme.Pens.ControlGreyText = New Pen(_controlGreyText)
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Color), "0,0,0,0")>
            <Browsable(True)>
            Public Property Glyph() As Color
                Get
                    Return _glyph
                End Get
                Set(value As Color)
                    _glyph = value

                    _baseTheme.Brushes.Glyph = New SolidBrush(_glyph)
                    _baseTheme.Pens.Glyph = New Pen(_glyph)
                End Set
            End Property

            ''' <summary>
            ''' The initializers write the fields directly and bypass the setters, so at
            ''' construction no brush or pen exists for any color. _windowBackColor and _control
            ''' start non-empty, yet their brushes and pens stay Nothing until Accent or their own
            ''' setter runs.
            ''' </summary>
            Private _accent As Color = Color.Empty
            ''' <summary>
            ''' Protected Friend so it can be seeded from outside this nested class, since
            ''' AccentSystem exposes no setter.
            ''' </summary>
            Protected Friend _accentSystem As Color = Color.Empty
            Private _accentLight As Color = Color.Empty
            Private _accentLightLight As Color = Color.Empty
            Private _accentLightest As Color = Color.Empty
            Private _accentDark As Color = Color.Empty
            Private _accentDarkDark As Color = Color.Empty
            Private _accentDarkest As Color = Color.Empty
            Private _accentContrast As Color = Color.Empty
            Private _accentDisabled As Color = Color.Empty
            Private _accentText As Color = Color.Empty
            Private _accentGreyText As Color = Color.Empty
            Private _windowBackColor As Color = SystemColors.Window
            Private _control As Color = Color.White
            Private _controlLight As Color = Color.Empty
            Private _controlLightLight As Color = Color.Empty
            Private _controlDark As Color = Color.Empty
            Private _controlDarkDark As Color = Color.Empty
            Private _controlText As Color = Color.Empty
            Private _controlGreyText As Color = Color.Empty
            Private _glyph As Color = Color.Empty

        End Class

        ''' <summary>
        ''' Used to store one set of colors for MetroFramework.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Class BaseBrushes
            ''' <summary>
            ''' Back-reference supplied by the theme constructor; no member of this table reads it
            ''' except the BaseTheme property.
            ''' </summary>
            Private _baseTheme As BaseTheme

            Public Sub New(theme As BaseTheme)
                _baseTheme = theme
            End Sub

            Public ReadOnly Property BaseTheme() As BaseTheme
                Get
                    Return _baseTheme
                End Get
            End Property

            ''' <summary>
            ''' Written by the Colors.Accent setter on every accent change, so the instance returned
            ''' here changes after each assignment and each animation step.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Accent() As Brush
                Get
                    Return _accent
                End Get
                Set(value As Brush)
                    _accent = value
                End Set
            End Property

            ''' <summary>
            ''' Read-only and never written by any color setter. It stays on its DodgerBlue default
            ''' unless code with access to _accentSystem replaces it, independently of
            ''' Colors.AccentSystem.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public ReadOnly Property AccentSystem() As Brush
                Get
                    Return _accentSystem
                End Get
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLight() As Brush
                Get
                    Return _accentLight
                End Get
                Set(value As Brush)
                    _accentLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLightLight() As Brush
                Get
                    Return _accentLightLight
                End Get
                Set(value As Brush)
                    _accentLightLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLightest() As Brush
                Get
                    Return _accentLightest
                End Get
                Set(value As Brush)
                    _accentLightest = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDark() As Brush
                Get
                    Return _accentDark
                End Get
                Set(value As Brush)
                    _accentDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDarkDark() As Brush
                Get
                    Return _accentDarkDark
                End Get
                Set(value As Brush)
                    _accentDarkDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDarkest() As Brush
                Get
                    Return _accentDarkest
                End Get
                Set(value As Brush)
                    _accentDarkest = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentContrast() As Brush
                Get
                    Return _accentContrast
                End Get
                Set(value As Brush)
                    _accentContrast = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDisabled() As Brush
                Get
                    Return _accentDisabled
                End Get
                Set(value As Brush)
                    _accentDisabled = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentText() As Brush
                Get
                    Return _accentText
                End Get
                Set(value As Brush)
                    _accentText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentGreyText() As Brush
                Get
                    Return _accentGreyText
                End Get
                Set(value As Brush)
                    _accentGreyText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property WindowBackColor() As Brush
                Get
                    Return _windowBackColor
                End Get
                Set(value As Brush)
                    _windowBackColor = value
                End Set
            End Property

            ''' <summary>
            ''' The setter is Friend, so only code in this assembly, such as the Colors.Control
            ''' setter, can replace the Control brush.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Control() As Brush
                Get
                    Return _control
                End Get
                Friend Set(value As Brush)
                    _control = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlLight() As Brush
                Get
                    Return _controlLight
                End Get
                Set(value As Brush)
                    _controlLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlLightLight() As Brush
                Get
                    Return _controlLightLight
                End Get
                Set(value As Brush)
                    _controlLightLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlDark() As Brush
                Get
                    Return _controlDark
                End Get
                Set(value As Brush)
                    _controlDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlDarkDark() As Brush
                Get
                    Return _controlDarkDark
                End Get
                Set(value As Brush)
                    _controlDarkDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlText() As Brush
                Get
                    Return _controlText
                End Get
                Set(value As Brush)
                    _controlText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlGreyText() As Brush
                Get
                    Return _controlGreyText
                End Get
                Set(value As Brush)
                    _controlGreyText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Brush), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Glyph() As Brush
                Get
                    Return _glyph
                End Get
                Set(value As Brush)
                    _glyph = value
                End Set
            End Property

            ''' <summary>
            ''' Nothing until the matching Colors setter runs or a caller assigns a brush, so a
            ''' reader before the first Accent assignment must expect Nothing for every entry but
            ''' AccentSystem.
            ''' </summary>
            Private _accent As Brush
            ''' <summary>
            ''' Starts as the stock System.Drawing DodgerBlue brush rather than a brush built from a
            ''' Colors value.
            ''' </summary>
            Protected Friend _accentSystem As Brush = System.Drawing.Brushes.DodgerBlue
            Private _accentLight As Brush
            Private _accentLightLight As Brush
            Private _accentLightest As Brush
            Private _accentDark As Brush
            Private _accentDarkDark As Brush
            Private _accentDarkest As Brush
            Private _accentContrast As Brush
            Private _accentDisabled As Brush
            Private _accentText As Brush
            Private _accentGreyText As Brush
            Private _windowBackColor As Brush

            Private _control As Brush
            Private _controlLight As Brush
            Private _controlLightLight As Brush
            Private _controlDark As Brush
            Private _controlDarkDark As Brush
            Private _controlText As Brush
            Private _controlGreyText As Brush
            Private _glyph As Brush
        End Class

        ''' <summary>
        ''' EditorBrowsable Never hides this table from IntelliSense, but it stays public and
        ''' reachable through the theme's Pens property.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Class BasePens
            Private _baseTheme As BaseTheme

            Public Sub New(theme As BaseTheme)
                _baseTheme = theme
            End Sub

            Public ReadOnly Property BaseTheme() As BaseTheme
                Get
                    Return _baseTheme
                End Get
            End Property

            ''' <summary>
            ''' Replaced by the Colors.Accent setter with a new one-pixel Pen of the accent on every
            ''' accent change and every animation step.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Accent() As Pen
                Get
                    Return _accent
                End Get
                Set(value As Pen)
                    _accent = value
                End Set
            End Property

            ''' <summary>
            ''' Read-only and independent of Colors.AccentSystem. Only assignments to _accentSystem
            ''' change it, and its default is the stock DodgerBlue pen.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public ReadOnly Property AccentSystem() As Pen
                Get
                    Return _accentSystem
                End Get
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLight() As Pen
                Get
                    Return _accentLight
                End Get
                Set(value As Pen)
                    _accentLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLightLight() As Pen
                Get
                    Return _accentLightLight
                End Get
                Set(value As Pen)
                    _accentLightLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentLightest() As Pen
                Get
                    Return _accentLightest
                End Get
                Set(value As Pen)
                    _accentLightest = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDark() As Pen
                Get
                    Return _accentDark
                End Get
                Set(value As Pen)
                    _accentDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDarkDark() As Pen
                Get
                    Return _accentDarkDark
                End Get
                Set(value As Pen)
                    _accentDarkDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDarkest() As Pen
                Get
                    Return _accentDarkest
                End Get
                Set(value As Pen)
                    _accentDarkest = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentContrast() As Pen
                Get
                    Return _accentContrast
                End Get
                Set(value As Pen)
                    _accentContrast = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentDisabled() As Pen
                Get
                    Return _accentDisabled
                End Get
                Set(value As Pen)
                    _accentDisabled = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentText() As Pen
                Get
                    Return _accentText
                End Get
                Set(value As Pen)
                    _accentText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property AccentGreyText() As Pen
                Get
                    Return _accentGreyText
                End Get
                Set(value As Pen)
                    _accentGreyText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property WindowBackColor() As Pen
                Get
                    Return _windowBackColor
                End Get
                Set(value As Pen)
                    _windowBackColor = value
                End Set
            End Property

            ''' <summary>
            ''' Unlike the Control brush, this setter is public, so callers outside the assembly can
            ''' swap the Control pen, although the next Control color assignment replaces it again.
            ''' </summary>
            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Control() As Pen
                Get
                    Return _control
                End Get
                Set(value As Pen)
                    _control = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlLight() As Pen
                Get
                    Return _controlLight
                End Get
                Set(value As Pen)
                    _controlLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlLightLight() As Pen
                Get
                    Return _controlLightLight
                End Get
                Set(value As Pen)
                    _controlLightLight = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlDark() As Pen
                Get
                    Return _controlDark
                End Get
                Set(value As Pen)
                    _controlDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlDarkDark() As Pen
                Get
                    Return _controlDarkDark
                End Get
                Set(value As Pen)
                    _controlDarkDark = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlText() As Pen
                Get
                    Return _controlText
                End Get
                Set(value As Pen)
                    _controlText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property ControlGreyText() As Pen
                Get
                    Return _controlGreyText
                End Get
                Set(value As Pen)
                    _controlGreyText = value
                End Set
            End Property

            <Category("")>
            <DefaultValue(GetType(Pen), Nothing)>
            <Browsable(True)>
            <Description("")>
            Public Property Glyph() As Pen
                Get
                    Return _glyph
                End Get
                Set(value As Pen)
                    _glyph = value
                End Set
            End Property

            ''' <summary>
            ''' Each pen field stays Nothing until its Colors setter runs or a caller assigns one,
            ''' mirroring the brush table.
            ''' </summary>
            Private _accent As Pen
            ''' <summary>
            ''' Defaults to the stock System.Drawing DodgerBlue pen, not a pen built from Colors.
            ''' </summary>
            Protected Friend _accentSystem As Pen = System.Drawing.Pens.DodgerBlue
            Private _accentLight As Pen
            Private _accentLightLight As Pen
            Private _accentLightest As Pen
            Private _accentDark As Pen
            Private _accentDarkDark As Pen
            Private _accentDarkest As Pen
            Private _accentContrast As Pen
            Private _accentDisabled As Pen
            Private _accentText As Pen
            Private _accentGreyText As Pen
            Private _windowBackColor As Pen

            Private _control As Pen
            Private _controlLight As Pen
            Private _controlLightLight As Pen
            Private _controlDark As Pen
            Private _controlDarkDark As Pen
            Private _controlText As Pen
            Private _controlGreyText As Pen
            Private _glyph As Pen
        End Class

        ''' <summary>
        ''' Plain storage for named fonts. Unlike the brush and pen tables, nothing in the theme
        ''' writes to it, so every font stays Nothing until assigned.
        ''' </summary>
        Public Class BaseFonts

            Private _baseTheme As BaseTheme


            Public Sub New(theme As BaseTheme)
                _baseTheme = theme
            End Sub

            ''' <summary>
            ''' Exposes the owning theme, so code holding only the font table can still reach the
            ''' colors, brushes and pens.
            ''' </summary>
            Public ReadOnly Property BaseTheme() As BaseTheme
                Get
                    Return _baseTheme
                End Get
            End Property

            ''' <summary>
            ''' Stores the reference as given; setting one font never affects the others or any
            ''' color.
            ''' </summary>
            Public Property Header1() As Font
                Get
                    Return _Header1
                End Get
                Set(value As Font)
                    _Header1 = value
                End Set
            End Property

            Public Property Header2() As Font
                Get
                    Return _Header2
                End Get
                Set(value As Font)
                    _Header2 = value
                End Set
            End Property

            Public Property Header3() As Font
                Get
                    Return _Header3
                End Get
                Set(value As Font)
                    _Header3 = value
                End Set
            End Property

            Public Property Header4() As Font
                Get
                    Return _Header4
                End Get
                Set(value As Font)
                    _Header4 = value
                End Set
            End Property

            Public Property Section() As Font
                Get
                    Return _Section
                End Get
                Set(value As Font)
                    _Section = value
                End Set
            End Property

            Public Property Caption() As Font
                Get
                    Return _Caption
                End Get
                Set(value As Font)
                    _Caption = value
                End Set
            End Property

            Public Property Body() As Font
                Get
                    Return _Body
                End Get
                Set(value As Font)
                    _Body = value
                End Set
            End Property

            ''' <summary>
            ''' Kept as a separate font slot from the text fonts, next to the Glyphs character
            ''' constants declared below.
            ''' </summary>
            Public Property Glyph() As Font
                Get
                    Return _Glyph
                End Get
                Set(value As Font)
                    _Glyph = value
                End Set
            End Property


            ''' <summary>
            ''' No initializers, so all eight fonts are Nothing after construction.
            ''' </summary>
            Private _Header1 As Font
            Private _Header2 As Font
            Private _Header3 As Font
            Private _Header4 As Font
            Private _Section As Font
            Private _Caption As Font
            Private _Body As Font
            Private _Glyph As Font


            ''' <summary>
            ''' Single-character string constants named for window-button actions.
            ''' </summary>
            Public Class Glyphs
                ''' <summary>
                ''' Being Const, these values are embedded at compile time into any assembly that
                ''' references them. Changing one requires recompiling those callers.
                ''' </summary>
                Public Const WINDOWBUTTON_CLOSE As String = "r"
                Public Const WINDOWBUTTON_MINIMIZE As String = "0"
                Public Const WINDOWBUTTON_MAXIMIZE As String = "1"
                Public Const WINDOWBUTTON_RESTORE As String = "2"
                Public Const WINDOWBUTTON_HELP As String = "s"
                Public Const WINDOWBUTTON_DROPDOWN As String = "6"
            End Class
        End Class

    End Class

End Namespace
