' Supplies the palette that the WinForms professional tool strip renderer reads when it paints
' strips, menus, buttons and status bars. Each overridden property returns a private backing field
' that starts with a fixed color. The constructor then calls UpdateColors, which overwrites some
' of those fields with shades of the active theme's accent. Fields that UpdateColors does not
' assign keep their starting values for the life of the object. Because the properties return
' stored fields, a later accent change reaches painting only after UpdateColors is called again.
Namespace Themes.Renderers

    Public Class MetroColorTable : Inherits System.Windows.Forms.ProfessionalColorTable

        ''' <summary>
        ''' Starts as White and is replaced in the constructor by the desktop window manager's
        ''' colorization color; the palette below is taken from the active theme instead.
        ''' </summary>
        Private colorizationColor As System.Drawing.Color = Color.White

#Region "Color Values"

        ''' <summary>
        ''' The constructor calls UpdateColors before any property can be read, so a starting value
        ''' here is never returned for any field that UpdateColors assigns. Only the unassigned
        ''' fields keep the colors written in this region. This one becomes Transparent.
        ''' </summary>
        Private _toolStripBorder As System.Drawing.Color = Color.FromArgb(242, 242, 242)
        Public Overrides ReadOnly Property ToolStripBorder() As System.Drawing.Color
            Get
                Return _toolStripBorder
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors does not assign this, so drop-down backgrounds keep this fixed near-white
        ''' whatever the accent.
        ''' </summary>
        Private _toolStripDropDownBackground As System.Drawing.Color = Color.FromArgb(253, 253, 253)
        Public Overrides ReadOnly Property ToolStripDropDownBackground() As System.Drawing.Color
            Get
                Return _toolStripDropDownBackground
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors sets this to the accent, and together with Middle and End this makes the
        ''' strip gradient a flat accent fill.
        ''' </summary>
        Private _toolStripGradientBegin As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property ToolStripGradientBegin() As System.Drawing.Color
            Get
                Return _toolStripGradientBegin
            End Get
        End Property

        Private _toolStripGradientEnd As System.Drawing.Color = Color.FromArgb(240, 240, 240)
        Public Overrides ReadOnly Property ToolStripGradientEnd() As System.Drawing.Color
            Get
                Return _toolStripGradientEnd
            End Get
        End Property

        Private _toolStripGradientMiddle As System.Drawing.Color = Color.FromArgb(248, 248, 248)
        Public Overrides ReadOnly Property ToolStripGradientMiddle() As System.Drawing.Color
            Get
                Return _toolStripGradientMiddle
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors does not assign the panel gradient pair, so it stays fixed.
        ''' </summary>
        Private _toolStripPanelGradientBegin As System.Drawing.Color = Color.FromArgb(240, 240, 240)
        Public Overrides ReadOnly Property ToolStripPanelGradientBegin() As System.Drawing.Color
            Get
                Return _toolStripPanelGradientBegin
            End Get
        End Property

        Private _toolStripPanelGradientEnd As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property ToolStripPanelGradientEnd() As System.Drawing.Color
            Get
                Return _toolStripPanelGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors assigns neither content panel color, and MetroToolStripRender clears the
        ''' content panel itself without using them.
        ''' </summary>
        Private _toolStripContentPanelGradientBegin As System.Drawing.Color = Color.FromArgb(63, 0, 64)
        Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As System.Drawing.Color
            Get
                Return _toolStripContentPanelGradientBegin
            End Get
        End Property

        Private _toolStripContentPanelGradientEnd As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As System.Drawing.Color
            Get
                Return _toolStripContentPanelGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' Both ends are overwritten with the accent, giving a flat accent status strip.
        ''' </summary>
        Private _statusStripGradientBegin As System.Drawing.Color = System.Drawing.SystemColors.ButtonFace
        Public Overrides ReadOnly Property StatusStripGradientBegin() As System.Drawing.Color
            Get
                Return _statusStripGradientBegin
            End Get
        End Property

        Private _statusStripGradientEnd As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property StatusStripGradientEnd() As System.Drawing.Color
            Get
                Return _statusStripGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors assigns none of the checked-button colors, so they keep these starting
        ''' values.
        ''' </summary>
        Private _buttonCheckedHighlightBorder As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonCheckedHighlightBorder() As System.Drawing.Color
            Get
                Return _buttonCheckedHighlightBorder
            End Get
        End Property

        Private _buttonCheckedHighlight As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonCheckedHighlight() As System.Drawing.Color
            Get
                Return _buttonCheckedHighlight
            End Get
        End Property

        Private _buttonCheckedGradientBegin As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As System.Drawing.Color
            Get
                Return _buttonCheckedGradientBegin
            End Get
        End Property

        Private _buttonCheckedGradientMiddle As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As System.Drawing.Color
            Get
                Return _buttonCheckedGradientMiddle
            End Get
        End Property

        Private _buttonCheckedGradientEnd As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As System.Drawing.Color
            Get
                Return _buttonCheckedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' The pressed highlight and pressed border keep these starting values; only the pressed
        ''' gradient is reassigned.
        ''' </summary>
        Private _buttonPressedHighlight As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedHighlight() As System.Drawing.Color
            Get
                Return _buttonPressedHighlight
            End Get
        End Property

        Private _buttonPressedHighlightBorder As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedHighlightBorder() As System.Drawing.Color
            Get
                Return _buttonPressedHighlightBorder
            End Get
        End Property

        Private _buttonPressedBorder As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedBorder() As System.Drawing.Color
            Get
                Return _buttonPressedBorder
            End Get
        End Property

        ''' <summary>
        ''' The pressed gradient becomes AccentLightLight at the start and the window color at the
        ''' middle and end.
        ''' </summary>
        Private _buttonPressedGradientBegin As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedGradientBegin() As System.Drawing.Color
            Get
                Return _buttonPressedGradientBegin
            End Get
        End Property

        Private _buttonPressedGradientMiddle As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As System.Drawing.Color
            Get
                Return _buttonPressedGradientMiddle
            End Get
        End Property

        Private _buttonPressedGradientEnd As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonPressedGradientEnd() As System.Drawing.Color
            Get
                Return _buttonPressedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors turns the selected border into AccentLightLight.
        ''' </summary>
        Private _buttonSelectedBorder As System.Drawing.Color = System.Drawing.Color.Orange
        Public Overrides ReadOnly Property ButtonSelectedBorder() As System.Drawing.Color
            Get
                Return _buttonSelectedBorder
            End Get
        End Property

        Private _buttonSelectedHighlight As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonSelectedHighlight() As System.Drawing.Color
            Get
                Return _buttonSelectedHighlight
            End Get
        End Property

        ''' <summary>
        ''' Not reassigned, so it keeps this starting value.
        ''' </summary>
        Private _buttonSelectedHighlightBorder As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonSelectedHighlightBorder() As System.Drawing.Color
            Get
                Return _buttonSelectedHighlightBorder
            End Get
        End Property

        ''' <summary>
        ''' The selected gradient runs AccentLightest, AccentLightest, then the window color.
        ''' </summary>
        Private _buttonSelectedGradientBegin As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As System.Drawing.Color
            Get
                Return _buttonSelectedGradientBegin
            End Get
        End Property

        Private _buttonSelectedGradientMiddle As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As System.Drawing.Color
            Get
                Return _buttonSelectedGradientMiddle
            End Get
        End Property

        Private _buttonSelectedGradientEnd As System.Drawing.Color = System.Drawing.Color.Purple
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As System.Drawing.Color
            Get
                Return _buttonSelectedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' The check background becomes the accent and the selected check background becomes
        ''' AccentDark; the pressed check color is not reassigned.
        ''' </summary>
        Private _checkBackground As System.Drawing.Color = Color.FromArgb(196, 225, 255)
        Public Overrides ReadOnly Property CheckBackground() As System.Drawing.Color
            Get
                Return _checkBackground
            End Get
        End Property

        Private _checkPressedBackground As System.Drawing.Color = Color.FromArgb(153, 204, 255)
        Public Overrides ReadOnly Property CheckPressedBackground() As System.Drawing.Color
            Get
                Return _checkPressedBackground
            End Get
        End Property

        Private _checkSelectedBackground As System.Drawing.Color = Color.FromArgb(153, 204, 255)
        Public Overrides ReadOnly Property CheckSelectedBackground() As System.Drawing.Color
            Get
                Return _checkSelectedBackground
            End Get
        End Property

        ''' <summary>
        ''' The grip colors are not reassigned and keep these values.
        ''' </summary>
        Private _gripLight As System.Drawing.Color = System.Drawing.SystemColors.Window
        Public Overrides ReadOnly Property GripLight() As System.Drawing.Color
            Get
                Return _gripLight
            End Get
        End Property

        Private _gripDark As System.Drawing.Color = Color.FromArgb(184, 184, 184)
        Public Overrides ReadOnly Property GripDark() As System.Drawing.Color
            Get
                Return _gripDark
            End Get
        End Property

        ''' <summary>
        ''' All six image margin colors are set to AccentLightest, so the margin beside menu items
        ''' paints flat whether or not it is revealed.
        ''' </summary>
        Private _imageMarginGradientBegin As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property ImageMarginGradientBegin() As System.Drawing.Color
            Get
                Return _imageMarginGradientBegin
            End Get
        End Property

        Private _imageMarginGradientMiddle As System.Drawing.Color = Color.FromArgb(248, 248, 248)
        Public Overrides ReadOnly Property ImageMarginGradientMiddle() As System.Drawing.Color
            Get
                Return _imageMarginGradientMiddle
            End Get
        End Property

        ''' <summary>
        ''' The starting value comes from the system Control color, but AccentLightest replaces it
        ''' during construction.
        ''' </summary>
        Private _imageMarginGradientEnd As System.Drawing.Color = System.Drawing.SystemColors.Control
        Public Overrides ReadOnly Property ImageMarginGradientEnd() As System.Drawing.Color
            Get
                Return _imageMarginGradientEnd
            End Get
        End Property

        Private _imageMarginRevealedGradientBegin As System.Drawing.Color = Color.FromArgb(249, 249, 249)
        Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As System.Drawing.Color
            Get
                Return _imageMarginRevealedGradientBegin
            End Get
        End Property

        Private _imageMarginRevealedGradientMiddle As System.Drawing.Color = System.Drawing.Color.WhiteSmoke
        Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle() As System.Drawing.Color
            Get
                Return _imageMarginRevealedGradientMiddle
            End Get
        End Property

        Private _imageMarginRevealedGradientEnd As System.Drawing.Color = Color.FromArgb(242, 242, 242)
        Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd() As System.Drawing.Color
            Get
                Return _imageMarginRevealedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' Both the menu border and the menu item border take the full accent.
        ''' </summary>
        Private _menuBorder As System.Drawing.Color = System.Drawing.Color.Gray
        Public Overrides ReadOnly Property MenuBorder() As System.Drawing.Color
            Get
                Return _menuBorder
            End Get
        End Property

        Private _menuItemBorder As System.Drawing.Color = System.Drawing.SystemColors.Highlight
        Public Overrides ReadOnly Property MenuItemBorder() As System.Drawing.Color
            Get
                Return _menuItemBorder
            End Get
        End Property

        ''' <summary>
        ''' Pressed menu items fade from AccentLightLight to the window color, like pressed buttons.
        ''' </summary>
        Private _menuItemPressedGradientBegin As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As System.Drawing.Color
            Get
                Return _menuItemPressedGradientBegin
            End Get
        End Property

        Private _menuItemPressedGradientMiddle As System.Drawing.Color = System.Drawing.Color.WhiteSmoke
        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As System.Drawing.Color
            Get
                Return _menuItemPressedGradientMiddle
            End Get
        End Property

        Private _menuItemPressedGradientEnd As System.Drawing.Color = Color.FromArgb(248, 248, 248)
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As System.Drawing.Color
            Get
                Return _menuItemPressedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' The hover color for menu items becomes AccentLightLight; the two selected gradient
        ''' colors below are not reassigned.
        ''' </summary>
        Private _menuItemSelected As System.Drawing.Color = System.Drawing.Color.FromArgb(196, 225, 255)
        Public Overrides ReadOnly Property MenuItemSelected() As System.Drawing.Color
            Get
                Return _menuItemSelected
            End Get
        End Property

        Private _menuItemSelectedGradientBegin As System.Drawing.Color = System.Drawing.Color.FromArgb(194, 224, 255)
        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As System.Drawing.Color
            Get
                Return _menuItemSelectedGradientBegin
            End Get
        End Property

        Private _menuItemSelectedGradientEnd As System.Drawing.Color = System.Drawing.Color.FromArgb(194, 224, 255)
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As System.Drawing.Color
            Get
                Return _menuItemSelectedGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' The menu strip gradient is not reassigned and stays from the system button face to
        ''' near-white.
        ''' </summary>
        Private _menuStripGradientBegin As System.Drawing.Color = System.Drawing.SystemColors.ButtonFace
        Public Overrides ReadOnly Property MenuStripGradientBegin() As System.Drawing.Color
            Get
                Return _menuStripGradientBegin
            End Get
        End Property

        Private _menuStripGradientEnd As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property MenuStripGradientEnd() As System.Drawing.Color
            Get
                Return _menuStripGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors does not assign the overflow button gradient, so it stays transparent.
        ''' </summary>
        Private _overflowButtonGradientBegin As System.Drawing.Color = System.Drawing.Color.Transparent
        Public Overrides ReadOnly Property OverflowButtonGradientBegin() As System.Drawing.Color
            Get
                Return _overflowButtonGradientBegin
            End Get
        End Property

        Private _overflowButtonGradientMiddle As System.Drawing.Color = System.Drawing.Color.Transparent
        Public Overrides ReadOnly Property OverflowButtonGradientMiddle() As System.Drawing.Color
            Get
                Return _overflowButtonGradientMiddle
            End Get
        End Property

        Private _overflowButtonGradientEnd As System.Drawing.Color = System.Drawing.Color.Transparent
        Public Overrides ReadOnly Property OverflowButtonGradientEnd() As System.Drawing.Color
            Get
                Return _overflowButtonGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' The rafting container colors are not reassigned.
        ''' </summary>
        Private _raftingContainerGradientBegin As System.Drawing.Color = System.Drawing.SystemColors.ButtonFace
        Public Overrides ReadOnly Property RaftingContainerGradientBegin() As System.Drawing.Color
            Get
                Return _raftingContainerGradientBegin
            End Get
        End Property

        Private _raftingContainerGradientEnd As System.Drawing.Color = Color.FromArgb(252, 252, 252)
        Public Overrides ReadOnly Property RaftingContainerGradientEnd() As System.Drawing.Color
            Get
                Return _raftingContainerGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' UpdateColors makes the light separator line transparent and the dark one
        ''' AccentLightLight, so a separator shows a single accent-tinted line.
        ''' </summary>
        Private _separatorLight As System.Drawing.Color = Color.FromArgb(189, 189, 189)
        Public Overrides ReadOnly Property SeparatorLight() As System.Drawing.Color
            Get
                Return _separatorLight
            End Get
        End Property

        Private _separatorDark As System.Drawing.Color = System.Drawing.SystemColors.ButtonHighlight
        Public Overrides ReadOnly Property SeparatorDark() As System.Drawing.Color
            Get
                Return _separatorDark
            End Get
        End Property
#End Region

        ''' <summary>
        ''' VellaZa.Suite.Metro.MetroBackend.ActiveTheme must already be set, because UpdateColors
        ''' reads its colors straight away.
        ''' </summary>
        Public Sub New()
            colorizationColor = Utility.SystemParameters.DesktopWindowManager.ColorizationColor

            ' Update the ColorTable to match the rest of the app
            UpdateColors()
        End Sub

        ''' <summary>
        ''' Copies the active theme's accent shades into the backing fields. Call it again after the
        ''' accent changes. Nothing here repaints, so strips take up the new colors on their next
        ''' paint.
        ''' </summary>
        Public Sub UpdateColors()
            With VellaZa.Suite.Metro.MetroBackend.ActiveTheme.Colors
                'Update Colors in ColorTable
                Me._toolStripGradientEnd = .AccentLightest
                Me._buttonSelectedBorder = .AccentLightLight
                Me._buttonSelectedHighlight = .AccentLight
                Me._buttonSelectedGradientBegin = .AccentLightest
                Me._buttonSelectedGradientMiddle = .AccentLightest
                ' This is the window system color, not a theme color, so the light end of the
                ' gradient follows the OS window color.
                Me._buttonSelectedGradientEnd = System.Drawing.SystemColors.Window
                Me._buttonPressedGradientBegin = .AccentLightLight
                Me._buttonPressedGradientMiddle = System.Drawing.SystemColors.Window
                Me._buttonPressedGradientEnd = System.Drawing.SystemColors.Window
                Me._menuBorder = .Accent
                Me._menuItemBorder = .Accent
                Me._menuItemPressedGradientBegin = .AccentLightLight
                Me._menuItemPressedGradientMiddle = System.Drawing.SystemColors.Window
                Me._menuItemPressedGradientEnd = System.Drawing.SystemColors.Window
                Me._menuItemSelected = .AccentLightLight
                Me._checkBackground = .Accent
                ' AccentDark is the darker shade, so a selected checked item paints darker than an
                ' unselected check on plain accent.
                Me._checkSelectedBackground = .AccentDark
                Me._toolStripGradientBegin = .Accent
                Me._toolStripGradientMiddle = .Accent
                ' This later assignment replaces the AccentLightest written at the start of the
                ' block, so the strip gradient ends in the plain accent.
                Me._toolStripGradientEnd = .Accent
                ' Transparent hides the strip border against the flat accent fill.
                Me._toolStripBorder = System.Drawing.Color.Transparent
                Me._imageMarginGradientBegin = .AccentLightest
                Me._imageMarginGradientMiddle = .AccentLightest
                Me._imageMarginGradientEnd = .AccentLightest
                Me._imageMarginRevealedGradientBegin = .AccentLightest
                Me._imageMarginRevealedGradientMiddle = .AccentLightest
                Me._imageMarginRevealedGradientEnd = .AccentLightest
                Me._separatorLight = System.Drawing.Color.Transparent
                ' Together with the transparent light line above, this leaves one visible
                ' separator line.
                Me._separatorDark = .AccentLightLight
                Me._statusStripGradientBegin = .Accent
                Me._statusStripGradientEnd = .Accent
            End With
        End Sub

    End Class

End Namespace
