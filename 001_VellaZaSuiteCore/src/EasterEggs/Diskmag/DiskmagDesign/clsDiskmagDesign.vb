' Holds the colours, fonts and gradient settings for a diskmag's background, menu, index and
' article areas, with one class per area. Design is the root. Its field initializers create one
' BackgroundDesign, one MenuDesign, one IndexDesign and one ArticleDesign, so a new Design is
' fully populated with the defaults coded in each class's fields. Every property is a plain
' get/set over its backing field, with no validation or change notification, so a new value takes
' effect only when a reader next looks it up. The XmlType names fix the XML type names used by
' XmlSerializer, and the Browsable and DefaultValue attributes drive how a PropertyGrid lists,
' bolds and resets each value.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace EasterEggs.Diskmag.DiskmagDesign
    ''' <summary>
    ''' XmlType fixes the XML type name independently of the CLR namespace, so moving or renaming
    ''' the class in code leaves serialized XML unchanged as long as this string stays the same.
    ''' </summary>
    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign.ArticleDesign")>
    Public Class ArticleDesign
        ''' <summary>
        ''' FromArgb with three arguments gives an opaque colour (alpha 255) with red, green and
        ''' blue all 50. The "50,50,50" DefaultValue on HeaderBackColor is converted by
        ''' ColorConverter to that same colour, so an untouched value counts as the default.
        ''' </summary>
        Private _headerBackColor As Color = Color.FromArgb(50, 50, 50)
        Private _titleForeColor As Color = Color.Cyan
        Private _authorForeColor As Color = Color.Yellow
        Private _bodyForeColor As Color = Color.Lime
        ''' <summary>
        ''' Each ArticleDesign builds its own three Font objects, so two instances never share a
        ''' font unless a setter is handed the same one; 11.25 is in points, the Font constructor's
        ''' default unit.
        ''' </summary>
        Private _titleFont As Font = New Font("Impact", 11.25F)
        Private _authorFont As Font = New Font("Impact", 11.25F)
        Private _bodyFont As Font = New Font("Impact", 11.25F)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "50,50,50")>
        Public Property HeaderBackColor As Color
            Get
                Return _headerBackColor
            End Get
            Set(value As Color)
                _headerBackColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Cyan")>
        Public Property TitleForeColor As Color
            Get
                Return _titleForeColor
            End Get
            Set(value As Color)
                _titleForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property TitleFont As Font
            Get
                Return _titleFont
            End Get
            Set(value As Font)
                ' The setter stores the reference it is given, without copying it or disposing the
                ' previous font, so a Font passed here stays shared with the caller, and Nothing
                ' is stored as-is.
                _titleFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Yellow")>
        Public Property AuthorForeColor As Color
            Get
                Return _authorForeColor
            End Get
            Set(value As Color)
                _authorForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property AuthorFont As Font
            Get
                Return _authorFont
            End Get
            Set(value As Font)
                _authorFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Lime")>
        Public Property BodyForeColor As Color
            Get
                Return _bodyForeColor
            End Get
            Set(value As Color)
                _bodyForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property BodyFont As Font
            Get
                Return _bodyFont
            End Get
            Set(value As Font)
                _bodyFont = value
            End Set
        End Property

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign.BackgroundDesign")>
    Public Class BackgroundDesign
        ''' <summary>
        ''' Start and end colours are the two ends of the background gradient; with the Vertical
        ''' default, a LinearGradientBrush built from them blends from the top edge (start, Black)
        ''' to the bottom edge (end, Navy).
        ''' </summary>
        Private _backgroundStartColor As Color = Color.Black
        Private _backgroundEndColor As Color = Color.Navy
        Private _backgroundGradientDirection As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Black")>
        Public Property BackgroundStartColor As Color
            Get
                Return _backgroundStartColor
            End Get
            Set(value As Color)
                _backgroundStartColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property backgroundEndColor As Color
            Get
                Return _backgroundEndColor
            End Get
            Set(value As Color)
                _backgroundEndColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Drawing2D.LinearGradientMode), "Vertical")>
        Public Property BackgroundGradientDirection As Drawing2D.LinearGradientMode
            Get
                Return _backgroundGradientDirection
            End Get
            Set(value As Drawing2D.LinearGradientMode)
                ' Any LinearGradientMode value is accepted; the four defined modes are Horizontal,
                ' Vertical, ForwardDiagonal and BackwardDiagonal.
                _backgroundGradientDirection = value
            End Set
        End Property

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign.Design")>
    Public Class Design
        ''' <summary>
        ''' Each sub-design is created here, so on a freshly built Design, Background, Menu, Index
        ''' and Article never return Nothing and readers can chain straight into them.
        ''' </summary>
        Private _background As New BackgroundDesign()
        Private _menu As New MenuDesign()
        Private _index As New IndexDesign()
        Private _article As New ArticleDesign()

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(BackgroundDesign), Nothing)>
        Public Property Background As BackgroundDesign
            Get
                Return _background
            End Get
            Set(value As BackgroundDesign)
                ' The setter takes Nothing without a check; after that, code that reads through
                ' the property, such as Background.BackgroundStartColor, throws
                ' NullReferenceException. The same holds for Menu, Index and Article.
                _background = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(MenuDesign), Nothing)>
        Public Property Menu As MenuDesign
            Get
                Return _menu
            End Get
            Set(value As MenuDesign)
                _menu = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(IndexDesign), Nothing)>
        Public Property Index As IndexDesign
            Get
                Return _index
            End Get
            Set(value As IndexDesign)
                _index = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(ArticleDesign), Nothing)>
        Public Property Article As ArticleDesign
            Get
                Return _article
            End Get
            Set(value As ArticleDesign)
                _article = value
            End Set
        End Property

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign.IndexDesign")>
    Public Class IndexDesign
        ''' <summary>
        ''' The Cyan article, Yellow author and Impact 11.25 defaults match ArticleDesign's title
        ''' and author defaults, but the two classes keep separate values, so changing one leaves
        ''' the other as it was.
        ''' </summary>
        Private _categoryForeColor As Color = Color.Lime
        ''' <summary>
        ''' The category font is much larger than the entry fonts below it: 26.25 points against
        ''' 11.25. The fully qualified System.Drawing.Font is the same type as Font elsewhere in
        ''' this file.
        ''' </summary>
        Private _categoryFont As Font = New System.Drawing.Font("Comic Sans MS", 26.25F)
        Private _articleForeColor As Color = Color.Cyan
        Private _articleFont As Font = New Font("Impact", 11.25F)
        Private _authorForeColor As Color = Color.Yellow
        Private _authorFont As Font = New Font("Impact", 11.25F)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Lime")>
        Public Property CategoryForeColor As Color
            Get
                Return _categoryForeColor
            End Get
            Set(value As Color)
                _categoryForeColor = value
            End Set
        End Property

        ''' <summary>
        ''' As with every font here, the getter hands back the stored instance itself, so changes a
        ''' caller makes through that reference reach every place that reads this property.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property CategoryFont As Font
            Get
                Return _categoryFont
            End Get
            Set(value As Font)
                _categoryFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Cyan")>
        Public Property ArticleForeColor As Color
            Get
                Return _articleForeColor
            End Get
            Set(value As Color)
                _articleForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property ArticleFont As Font
            Get
                Return _articleFont
            End Get
            Set(value As Font)
                _articleFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "Yellow")>
        Public Property AuthorForeColor As Color
            Get
                Return _authorForeColor
            End Get
            Set(value As Color)
                _authorForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property AuthorFont As Font
            Get
                Return _authorFont
            End Get
            Set(value As Font)
                _authorFont = value
            End Set
        End Property

    End Class

    <XmlType("VellaZa.Suite.Core.EasterEggs.Diskmag.DiskmagDesign.MenuDesign")>
    Public Class MenuDesign
        ''' <summary>
        ''' The index and update buttons share SteelBlue while quit uses RoyalBlue. Each button
        ''' still gets its own Segoe UI 24-point Font instance, so replacing one button's font
        ''' leaves the other two alone.
        ''' </summary>
        Private _indexButtonForeColor As Color = Color.SteelBlue
        Private _indexButtonFont As Font = New Font("Segoe UI", 24.0F)
        Private _updateButtonForeColor As Color = Color.SteelBlue
        Private _updateButtonFont As Font = New Font("Segoe UI", 24.0F)
        Private _quitButtonForeColor As Color = Color.RoyalBlue
        Private _quitButtonFont As Font = New Font("Segoe UI", 24.0F)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "SteelBlue")>
        Public Property IndexButtonForeColor As Color
            Get
                Return _indexButtonForeColor
            End Get
            Set(value As Color)
                _indexButtonForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property IndexButtonFont As Font
            Get
                Return _indexButtonFont
            End Get
            Set(value As Font)
                ' Only the reference is replaced; the old Font object is left to whoever else
                ' holds it.
                _indexButtonFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "SteelBlue")>
        Public Property UpdateButtonForeColor As Color
            Get
                Return _updateButtonForeColor
            End Get
            Set(value As Color)
                _updateButtonForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property UpdateButtonFont As Font
            Get
                Return _updateButtonFont
            End Get
            Set(value As Font)
                _updateButtonFont = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Color), "RoyalBlue")>
        Public Property QuitButtonForeColor As Color
            Get
                Return _quitButtonForeColor
            End Get
            Set(value As Color)
                _quitButtonForeColor = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(Font), Nothing)>
        Public Property QuitButtonFont As Font
            Get
                Return _quitButtonFont
            End Get
            Set(value As Font)
                _quitButtonFont = value
            End Set
        End Property

    End Class

End Namespace
