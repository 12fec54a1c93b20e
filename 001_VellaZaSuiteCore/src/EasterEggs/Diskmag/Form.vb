' Runs a diskmag window that styles itself from a Database's Design, lists up to four editorial
' and eight article entries in an index panel, and switches to a viewer panel when one of them is
' clicked. Load calls ApplyDesign and then PopulateIndex. Each filled index label carries its
' Article in Tag, and the click handler passes that Article to DisplayArticle. The currentArticle
' field records whether the viewer is showing: Backspace, browser back, the first extra mouse
' button over the body and the Index menu item all go through DisplayIndex, which does nothing
' while it is Nothing.
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Controls.ExtensionMethods

Namespace EasterEggs.Diskmag
Friend Class Form

#Region "Declares"
    ''' <summary>
    ''' Supplies the design read by ApplyDesign and the article list read by PopulateIndex.
    ''' </summary>
    Private database As Database
    ''' <summary>
    ''' Nothing while the index panel is in front. DisplayArticle sets it and DisplayIndex clears
    ''' it.
    ''' </summary>
    Private currentArticle As Article
#End Region

#Region "Constructors"
    Public Sub New(database As Database)
        MyBase.New()
        InitializeComponent()
        ' Double-buffered user painting avoids flicker when the gradient background and the panels
        ' are redrawn.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.database = database
    End Sub
#End Region

#Region "Form events"
    Private Sub Diskmag_Load(sender As Object, e As EventArgs) Handles Me.Load
        ApplyDesign()
        PopulateIndex()
    End Sub

    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Any key other than these two is ignored. DisplayIndex returns at once when no article is
        ' open.
        Select Case e.KeyCode
            Case Keys.Back, Keys.BrowserBack
                DisplayIndex()
        End Select
    End Sub

    Private Sub Diskmag_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the form reference held in Controller when this window closes.
        Controller._diskmagForm = Nothing
    End Sub
#End Region

#Region "Control events"
    ''' <summary>
    ''' Highlights a filled slot on hover and gives its author label the same background, so the two
    ''' labels read as one row. Slots with empty text are skipped, which means unused slots never
    ''' react.
    ''' </summary>
    Private Sub labArticle_MouseEnter(sender As Object, e As System.EventArgs) Handles labArticle_Editorial0.MouseEnter, labArticle_Editorial1.MouseEnter, labArticle_Editorial2.MouseEnter, labArticle_Editorial3.MouseEnter, labArticle_Article0.MouseEnter, labArticle_Article1.MouseEnter, labArticle_Article2.MouseEnter, labArticle_Article3.MouseEnter, labArticle_Article4.MouseEnter, labArticle_Article5.MouseEnter, labArticle_Article6.MouseEnter, labArticle_Article7.MouseEnter
        Dim label As Label = CType(sender, Label)
        If label.Text.IsEmpty Then
            Return
        End If

        Dim author As Label = Nothing
        If label.Name.Contains("Editorial") Then
            ' The author label is found by rewriting the name, for example labArticle_Editorial2
            ' becomes labArticle_EditorialAuthor2. Find searches nested controls, and (0) expects
            ' exactly such a label to exist.
            author = DirectCast(Controls.Find((label.Name.Replace("_Editorial", "_EditorialAuthor")), True)(0), Label)
        ElseIf label.Name.Contains("_Article") Then
            ' Only the second "_Article" in labArticle_Article5 has a leading underscore, so the
            ' result is labArticle_ArticleAuthor5.
            author = DirectCast(Controls.Find((label.Name.Replace("_Article", "_ArticleAuthor")), True)(0), Label)
        End If

        label.ForeColor = Color.LightCyan
        ' Alpha 64 gives a faint translucent white over the gradient.
        label.BackColor = Color.FromArgb(64, Color.White)
        If author IsNot Nothing Then
            author.BackColor = label.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Reverses the hover highlight using the same name mapping, restoring cyan text and a
    ''' transparent background on both labels.
    ''' </summary>
    Private Sub labArticle_MouseLeave(sender As Object, e As System.EventArgs) Handles labArticle_Editorial0.MouseLeave, labArticle_Editorial1.MouseLeave, labArticle_Editorial2.MouseLeave, labArticle_Editorial3.MouseLeave, labArticle_Article0.MouseLeave, labArticle_Article1.MouseLeave, labArticle_Article2.MouseLeave, labArticle_Article3.MouseLeave, labArticle_Article4.MouseLeave, labArticle_Article5.MouseLeave, labArticle_Article6.MouseLeave, labArticle_Article7.MouseLeave
        Dim label As Label = CType(sender, Label)
        If label.Text.IsEmpty Then
            Return
        End If

        Dim author As Label = Nothing
        If label.Name.Contains("Editorial") Then
            author = DirectCast(Controls.Find((label.Name.Replace("_Editorial", "_EditorialAuthor")), True)(0), Label)
        ElseIf label.Name.Contains("_Article") Then
            author = DirectCast(Controls.Find((label.Name.Replace("_Article", "_ArticleAuthor")), True)(0), Label)
        End If

        label.ForeColor = Color.Cyan
        label.BackColor = Color.Transparent
        If author IsNot Nothing Then
            author.BackColor = label.BackColor
        End If
    End Sub

    Private Sub labArticle_Click(sender As Object, e As EventArgs) Handles labArticle_Editorial0.Click, labArticle_Editorial1.Click, labArticle_Editorial2.Click, labArticle_Editorial3.Click, labArticle_Article0.Click, labArticle_Article1.Click, labArticle_Article2.Click, labArticle_Article3.Click, labArticle_Article4.Click, labArticle_Article5.Click, labArticle_Article6.Click, labArticle_Article7.Click
        Dim label As Label = CType(sender, Label)
        If label.Text.IsEmpty Then
            Return
        End If
        ' Non-empty text means PopulateIndex filled this slot and stored its Article in Tag.
        DisplayArticle(DirectCast(label.Tag, Article))
    End Sub

    Private Sub labMenu_Update_Click(sender As Object, e As EventArgs) Handles labMenu_Update.Click

    End Sub

    Private Sub labMenu_Index_Click(sender As Object, e As EventArgs) Handles labMenu_Index.Click
        DisplayIndex()
    End Sub

    Private Sub labViewer_Body_MouseUp(sender As Object, e As MouseEventArgs) Handles labViewer_Body.MouseUp
        Select Case e.Button
            ' Only the first extra mouse button, usually "back", returns to the index. Other
            ' buttons are ignored.
            Case Windows.Forms.MouseButtons.XButton1
                DisplayIndex()
        End Select
    End Sub

    Private Sub labMenu_Quit_Click(sender As Object, e As EventArgs) Handles labMenu_Quit.Click
        Me.Close()
    End Sub
#End Region

#Region "Methods"
    Private Sub ApplyDesign()
        ' Without a Design the designer's colours and fonts stay in place.
        If database.Design IsNot Nothing Then
            With database.Design.Background
                graBkg.StartColor = .BackgroundStartColor
                graBkg.EndColor = .backgroundEndColor
                graBkg.GradientDirection = .BackgroundGradientDirection
            End With

            With database.Design.Menu
                labMenu_Index.ForeColor = .IndexButtonForeColor
                labMenu_Index.Font = .IndexButtonFont
                labMenu_Update.ForeColor = .UpdateButtonForeColor
                labMenu_Update.Font = .UpdateButtonFont
                labMenu_Quit.ForeColor = .QuitButtonForeColor
                labMenu_Quit.Font = .QuitButtonFont
            End With

            With database.Design.Index
                labEditorial.ForeColor = .CategoryForeColor
                labEditorial.Font = .CategoryFont

                labArticles.ForeColor = .CategoryForeColor
                labArticles.Font = .CategoryFont

                ' Covers every editorial and article slot and their author labels. Names
                ' containing "Author" get the author style and the rest get the article style.
                For Each control As Control In panelMenu.Controls
                    If control.Name.StartsWith("labArticle_") = True AndAlso TypeOf control Is Label Then
                        Dim lab As Label = CType(control, Label)
                        lab.ForeColor = If(lab.Name.Contains("Author"), database.Design.Index.AuthorForeColor, database.Design.Index.ArticleForeColor)
                        lab.Font = If(lab.Name.Contains("Author"), database.Design.Index.AuthorFont, database.Design.Index.ArticleFont)
                    End If
                Next
            End With

            With database.Design.Article
                labViewer_Header.BackColor = .HeaderBackColor
                labViewer_Title.ForeColor = .TitleForeColor
                labViewer_Title.Font = .TitleFont
                labViewer_Author.ForeColor = .AuthorForeColor
                labViewer_Author.Font = .AuthorFont
                labViewer_Body.ForeColor = .BodyForeColor
                labViewer_Body.Font = .BodyFont
            End With
        End If
    End Sub

    Private Sub PopulateIndex()
        labArticle_Editorial0.Text = ""
        labArticle_Editorial0.Cursor = Cursors.Default
        labArticle_Editorial1.Text = ""
        labArticle_Editorial1.Cursor = Cursors.Default
        labArticle_Editorial2.Text = ""
        labArticle_Editorial2.Cursor = Cursors.Default
        labArticle_Editorial3.Text = ""
        labArticle_Editorial3.Cursor = Cursors.Default

        ' Every slot is reset before filling: text cleared, cursor set to default and Tag set to
        ' Nothing. The empty text is what the hover and click handlers test.
        For f = 0 To 3
            panelMenu.Controls("labArticle_Editorial" & f.ToString).Text = ""
            panelMenu.Controls("labArticle_Editorial" & f.ToString).Cursor = Cursors.Default
            panelMenu.Controls("labArticle_Editorial" & f.ToString).Tag = Nothing
            panelMenu.Controls("labArticle_EditorialAuthor" & f.ToString).Text = ""
        Next

        For i = 0 To 7
            panelMenu.Controls("labArticle_Article" & i.ToString).Text = ""
            panelMenu.Controls("labArticle_Article" & i.ToString).Cursor = Cursors.Default
            panelMenu.Controls("labArticle_Article" & i.ToString).Tag = Nothing
            panelMenu.Controls("labArticle_ArticleAuthor" & i.ToString).Text = ""
        Next

        ' Both counters start at 0 and serve as the next free slot index for their category.
        Dim cntEditorial As Integer
        Dim cntArticle As Integer
        ' Only four editorial and eight article slots exist. A fifth editorial or ninth article
        ' has no slot and is not listed.
        For Each article As Article In database.Articles
            ' The category is compared in lower case, so "Editorial" and "EDITORIAL" both match.
            ' Any other category is not listed. For example, the third editorial goes to
            ' labArticle_Editorial2, with its author in labArticle_EditorialAuthor2.
            If article.Category.ToLower = "editorial" Then
                If cntEditorial > 3 Then
                    Continue For
                End If
                panelMenu.Controls("labArticle_Editorial" & cntEditorial.ToString).Text = article.Name
                panelMenu.Controls("labArticle_Editorial" & cntEditorial.ToString).Cursor = Cursors.Hand
                panelMenu.Controls("labArticle_Editorial" & cntEditorial.ToString).Tag = article
                panelMenu.Controls("labArticle_EditorialAuthor" & cntEditorial.ToString).Text = article.Author
                cntEditorial += 1
            ElseIf article.Category.ToLower = "article" Then
                If cntArticle > 7 Then
                    Continue For
                End If
                panelMenu.Controls("labArticle_Article" & cntArticle.ToString).Text = article.Name
                panelMenu.Controls("labArticle_Article" & cntArticle.ToString).Cursor = Cursors.Hand
                panelMenu.Controls("labArticle_Article" & cntArticle.ToString).Tag = article
                panelMenu.Controls("labArticle_ArticleAuthor" & cntArticle.ToString).Text = article.Author
                cntArticle += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' The early return means repeated back presses on the index do no redraw work.
    ''' </summary>
    Private Sub DisplayIndex()
        If currentArticle Is Nothing Then
            Return
        End If

        currentArticle = Nothing
        ' The panel swap sits between SuspendDrawing and ResumeDrawing, and these two calls must
        ' stay paired.
        Me.SuspendDrawing()
        ' The index and viewer panels are swapped by z-order: whichever is brought to front is the
        ' one seen.
        panelMenu.BringToFront()
        Me.ResumeDrawing()
    End Sub

    Private Sub DisplayArticle(article As Article)
        ' Set first so that the back handlers know an article is open.
        currentArticle = article
        Me.SuspendDrawing()
        labViewer_Title.Text = article.Name
        labViewer_Author.Text = article.Author
        labViewer_Body.Text = article.Body

        ' Height is estimated as line count × (font size + 8). For example, 40 lines at a 10-point
        ' font gives 40 × 18 = 720.
        Dim bodyHeight As Integer = CInt(article.Body.GetLineCount * (labViewer_Body.Font.Size + 8))
        ' The minimum width is kept 120 below the panel's width, so scrolling is driven by the
        ' body height.
        panelViewer.AutoScrollMinSize = New Size(panelViewer.Width - 120, bodyHeight)
        labViewer_Body.Height = bodyHeight
        panelViewer.BringToFront()
        Me.ResumeDrawing()
    End Sub


#End Region


End Class
End Namespace
