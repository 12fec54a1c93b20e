Imports VellaZa.Suite.Controls
Namespace EasterEggs.Diskmag
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.graBkg = New VellaZa.Suite.Controls.GradientPanel()
        Me.labMenu_Index = New System.Windows.Forms.Label()
        Me.labMenu_Quit = New System.Windows.Forms.Label()
        Me.labMenu_Update = New System.Windows.Forms.Label()
        Me.panelMenu = New System.Windows.Forms.Panel()
        Me.labArticle_ArticleAuthor7 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor6 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor5 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor4 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor3 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor2 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor1 = New System.Windows.Forms.Label()
        Me.labArticle_ArticleAuthor0 = New System.Windows.Forms.Label()
        Me.labArticle_EditorialAuthor3 = New System.Windows.Forms.Label()
        Me.labArticle_EditorialAuthor2 = New System.Windows.Forms.Label()
        Me.labArticle_EditorialAuthor1 = New System.Windows.Forms.Label()
        Me.labArticle_EditorialAuthor0 = New System.Windows.Forms.Label()
        Me.labArticle_Article7 = New System.Windows.Forms.Label()
        Me.labArticle_Article6 = New System.Windows.Forms.Label()
        Me.labArticle_Article5 = New System.Windows.Forms.Label()
        Me.labArticle_Article4 = New System.Windows.Forms.Label()
        Me.labArticle_Article3 = New System.Windows.Forms.Label()
        Me.labArticle_Article2 = New System.Windows.Forms.Label()
        Me.labArticle_Article1 = New System.Windows.Forms.Label()
        Me.labArticle_Article0 = New System.Windows.Forms.Label()
        Me.labArticle_Editorial3 = New System.Windows.Forms.Label()
        Me.labArticle_Editorial2 = New System.Windows.Forms.Label()
        Me.labArticle_Editorial1 = New System.Windows.Forms.Label()
        Me.labArticle_Editorial0 = New System.Windows.Forms.Label()
        Me.labArticles = New System.Windows.Forms.Label()
        Me.labEditorial = New System.Windows.Forms.Label()
        Me.panelViewer = New System.Windows.Forms.Panel()
        Me.labViewer_Body = New System.Windows.Forms.Label()
        Me.labViewer_Author = New System.Windows.Forms.Label()
        Me.labViewer_Title = New System.Windows.Forms.Label()
        Me.labViewer_Header = New System.Windows.Forms.Label()
        Me.graBkg.SuspendLayout()
        Me.panelMenu.SuspendLayout()
        Me.panelViewer.SuspendLayout()
        Me.SuspendLayout()
        '
        'graBkg
        '
        Me.graBkg.BorderHighlight = System.Drawing.SystemColors.ControlDark
        Me.graBkg.BorderLowlight = System.Drawing.SystemColors.ControlLightLight
        Me.graBkg.Controls.Add(Me.labMenu_Index)
        Me.graBkg.Controls.Add(Me.labMenu_Quit)
        Me.graBkg.Controls.Add(Me.labMenu_Update)
        Me.graBkg.Controls.Add(Me.panelMenu)
        Me.graBkg.Controls.Add(Me.panelViewer)
        Me.graBkg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graBkg.EndColor = System.Drawing.Color.Navy
        Me.graBkg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graBkg.Location = New System.Drawing.Point(0, 0)
        Me.graBkg.MiddleColor = System.Drawing.SystemColors.ScrollBar
        Me.graBkg.Name = "graBkg"
        Me.graBkg.Size = New System.Drawing.Size(808, 525)
        Me.graBkg.StartColor = System.Drawing.Color.Black
        Me.graBkg.TabIndex = 0
        Me.graBkg.TitleColor = System.Drawing.SystemColors.ControlText
        Me.graBkg.TitleFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'labMenu_Index
        '
        Me.labMenu_Index.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.labMenu_Index.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labMenu_Index.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labMenu_Index.ForeColor = System.Drawing.Color.SteelBlue
        Me.labMenu_Index.Location = New System.Drawing.Point(8, 471)
        Me.labMenu_Index.Name = "labMenu_Index"
        Me.labMenu_Index.Size = New System.Drawing.Size(101, 46)
        Me.labMenu_Index.TabIndex = 34
        Me.labMenu_Index.Text = "menu"
        '
        'labMenu_Quit
        '
        Me.labMenu_Quit.AutoSize = True
        Me.labMenu_Quit.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.labMenu_Quit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labMenu_Quit.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labMenu_Quit.ForeColor = System.Drawing.Color.RoyalBlue
        Me.labMenu_Quit.Location = New System.Drawing.Point(720, 471)
        Me.labMenu_Quit.Name = "labMenu_Quit"
        Me.labMenu_Quit.Size = New System.Drawing.Size(76, 45)
        Me.labMenu_Quit.TabIndex = 32
        Me.labMenu_Quit.Text = "quit"
        '
        'labMenu_Update
        '
        Me.labMenu_Update.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.labMenu_Update.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labMenu_Update.ForeColor = System.Drawing.Color.SteelBlue
        Me.labMenu_Update.Location = New System.Drawing.Point(108, 471)
        Me.labMenu_Update.Name = "labMenu_Update"
        Me.labMenu_Update.Size = New System.Drawing.Size(120, 46)
        Me.labMenu_Update.TabIndex = 31
        Me.labMenu_Update.Text = "update"
        Me.labMenu_Update.Visible = False
        '
        'panelMenu
        '
        Me.panelMenu.BackColor = System.Drawing.Color.Transparent
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor7)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor6)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor5)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor4)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor3)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor2)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor1)
        Me.panelMenu.Controls.Add(Me.labArticle_ArticleAuthor0)
        Me.panelMenu.Controls.Add(Me.labArticle_EditorialAuthor3)
        Me.panelMenu.Controls.Add(Me.labArticle_EditorialAuthor2)
        Me.panelMenu.Controls.Add(Me.labArticle_EditorialAuthor1)
        Me.panelMenu.Controls.Add(Me.labArticle_EditorialAuthor0)
        Me.panelMenu.Controls.Add(Me.labArticle_Article7)
        Me.panelMenu.Controls.Add(Me.labArticle_Article6)
        Me.panelMenu.Controls.Add(Me.labArticle_Article5)
        Me.panelMenu.Controls.Add(Me.labArticle_Article4)
        Me.panelMenu.Controls.Add(Me.labArticle_Article3)
        Me.panelMenu.Controls.Add(Me.labArticle_Article2)
        Me.panelMenu.Controls.Add(Me.labArticle_Article1)
        Me.panelMenu.Controls.Add(Me.labArticle_Article0)
        Me.panelMenu.Controls.Add(Me.labArticle_Editorial3)
        Me.panelMenu.Controls.Add(Me.labArticle_Editorial2)
        Me.panelMenu.Controls.Add(Me.labArticle_Editorial1)
        Me.panelMenu.Controls.Add(Me.labArticle_Editorial0)
        Me.panelMenu.Controls.Add(Me.labArticles)
        Me.panelMenu.Controls.Add(Me.labEditorial)
        Me.panelMenu.Location = New System.Drawing.Point(0, 0)
        Me.panelMenu.Name = "panelMenu"
        Me.panelMenu.Size = New System.Drawing.Size(809, 468)
        Me.panelMenu.TabIndex = 4
        '
        'labArticle_ArticleAuthor7
        '
        Me.labArticle_ArticleAuthor7.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor7.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor7.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor7.Location = New System.Drawing.Point(616, 367)
        Me.labArticle_ArticleAuthor7.Name = "labArticle_ArticleAuthor7"
        Me.labArticle_ArticleAuthor7.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor7.TabIndex = 29
        Me.labArticle_ArticleAuthor7.Text = "author"
        Me.labArticle_ArticleAuthor7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor6
        '
        Me.labArticle_ArticleAuthor6.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor6.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor6.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor6.Location = New System.Drawing.Point(616, 348)
        Me.labArticle_ArticleAuthor6.Name = "labArticle_ArticleAuthor6"
        Me.labArticle_ArticleAuthor6.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor6.TabIndex = 28
        Me.labArticle_ArticleAuthor6.Text = "author"
        Me.labArticle_ArticleAuthor6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor5
        '
        Me.labArticle_ArticleAuthor5.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor5.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor5.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor5.Location = New System.Drawing.Point(616, 329)
        Me.labArticle_ArticleAuthor5.Name = "labArticle_ArticleAuthor5"
        Me.labArticle_ArticleAuthor5.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor5.TabIndex = 27
        Me.labArticle_ArticleAuthor5.Text = "author"
        Me.labArticle_ArticleAuthor5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor4
        '
        Me.labArticle_ArticleAuthor4.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor4.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor4.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor4.Location = New System.Drawing.Point(616, 310)
        Me.labArticle_ArticleAuthor4.Name = "labArticle_ArticleAuthor4"
        Me.labArticle_ArticleAuthor4.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor4.TabIndex = 26
        Me.labArticle_ArticleAuthor4.Text = "author"
        Me.labArticle_ArticleAuthor4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor3
        '
        Me.labArticle_ArticleAuthor3.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor3.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor3.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor3.Location = New System.Drawing.Point(616, 291)
        Me.labArticle_ArticleAuthor3.Name = "labArticle_ArticleAuthor3"
        Me.labArticle_ArticleAuthor3.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor3.TabIndex = 25
        Me.labArticle_ArticleAuthor3.Text = "author"
        Me.labArticle_ArticleAuthor3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor2
        '
        Me.labArticle_ArticleAuthor2.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor2.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor2.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor2.Location = New System.Drawing.Point(616, 272)
        Me.labArticle_ArticleAuthor2.Name = "labArticle_ArticleAuthor2"
        Me.labArticle_ArticleAuthor2.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor2.TabIndex = 24
        Me.labArticle_ArticleAuthor2.Text = "author"
        Me.labArticle_ArticleAuthor2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor1
        '
        Me.labArticle_ArticleAuthor1.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor1.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor1.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor1.Location = New System.Drawing.Point(616, 253)
        Me.labArticle_ArticleAuthor1.Name = "labArticle_ArticleAuthor1"
        Me.labArticle_ArticleAuthor1.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor1.TabIndex = 23
        Me.labArticle_ArticleAuthor1.Text = "author"
        Me.labArticle_ArticleAuthor1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_ArticleAuthor0
        '
        Me.labArticle_ArticleAuthor0.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_ArticleAuthor0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_ArticleAuthor0.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_ArticleAuthor0.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_ArticleAuthor0.Location = New System.Drawing.Point(616, 234)
        Me.labArticle_ArticleAuthor0.Name = "labArticle_ArticleAuthor0"
        Me.labArticle_ArticleAuthor0.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_ArticleAuthor0.TabIndex = 22
        Me.labArticle_ArticleAuthor0.Text = "author"
        Me.labArticle_ArticleAuthor0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_EditorialAuthor3
        '
        Me.labArticle_EditorialAuthor3.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_EditorialAuthor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_EditorialAuthor3.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_EditorialAuthor3.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_EditorialAuthor3.Location = New System.Drawing.Point(616, 137)
        Me.labArticle_EditorialAuthor3.Name = "labArticle_EditorialAuthor3"
        Me.labArticle_EditorialAuthor3.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_EditorialAuthor3.TabIndex = 21
        Me.labArticle_EditorialAuthor3.Text = "author"
        Me.labArticle_EditorialAuthor3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_EditorialAuthor2
        '
        Me.labArticle_EditorialAuthor2.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_EditorialAuthor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_EditorialAuthor2.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_EditorialAuthor2.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_EditorialAuthor2.Location = New System.Drawing.Point(616, 118)
        Me.labArticle_EditorialAuthor2.Name = "labArticle_EditorialAuthor2"
        Me.labArticle_EditorialAuthor2.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_EditorialAuthor2.TabIndex = 20
        Me.labArticle_EditorialAuthor2.Text = "author"
        Me.labArticle_EditorialAuthor2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_EditorialAuthor1
        '
        Me.labArticle_EditorialAuthor1.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_EditorialAuthor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_EditorialAuthor1.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_EditorialAuthor1.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_EditorialAuthor1.Location = New System.Drawing.Point(616, 99)
        Me.labArticle_EditorialAuthor1.Name = "labArticle_EditorialAuthor1"
        Me.labArticle_EditorialAuthor1.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_EditorialAuthor1.TabIndex = 19
        Me.labArticle_EditorialAuthor1.Text = "author"
        Me.labArticle_EditorialAuthor1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_EditorialAuthor0
        '
        Me.labArticle_EditorialAuthor0.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_EditorialAuthor0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_EditorialAuthor0.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_EditorialAuthor0.ForeColor = System.Drawing.Color.Yellow
        Me.labArticle_EditorialAuthor0.Location = New System.Drawing.Point(616, 80)
        Me.labArticle_EditorialAuthor0.Name = "labArticle_EditorialAuthor0"
        Me.labArticle_EditorialAuthor0.Size = New System.Drawing.Size(116, 19)
        Me.labArticle_EditorialAuthor0.TabIndex = 18
        Me.labArticle_EditorialAuthor0.Text = "author"
        Me.labArticle_EditorialAuthor0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labArticle_Article7
        '
        Me.labArticle_Article7.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article7.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article7.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article7.Location = New System.Drawing.Point(75, 367)
        Me.labArticle_Article7.Name = "labArticle_Article7"
        Me.labArticle_Article7.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article7.TabIndex = 17
        Me.labArticle_Article7.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article6
        '
        Me.labArticle_Article6.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article6.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article6.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article6.Location = New System.Drawing.Point(75, 348)
        Me.labArticle_Article6.Name = "labArticle_Article6"
        Me.labArticle_Article6.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article6.TabIndex = 16
        Me.labArticle_Article6.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article5
        '
        Me.labArticle_Article5.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article5.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article5.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article5.Location = New System.Drawing.Point(75, 329)
        Me.labArticle_Article5.Name = "labArticle_Article5"
        Me.labArticle_Article5.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article5.TabIndex = 15
        Me.labArticle_Article5.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article4
        '
        Me.labArticle_Article4.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article4.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article4.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article4.Location = New System.Drawing.Point(75, 310)
        Me.labArticle_Article4.Name = "labArticle_Article4"
        Me.labArticle_Article4.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article4.TabIndex = 14
        Me.labArticle_Article4.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article3
        '
        Me.labArticle_Article3.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article3.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article3.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article3.Location = New System.Drawing.Point(75, 291)
        Me.labArticle_Article3.Name = "labArticle_Article3"
        Me.labArticle_Article3.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article3.TabIndex = 13
        Me.labArticle_Article3.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article2
        '
        Me.labArticle_Article2.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article2.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article2.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article2.Location = New System.Drawing.Point(75, 272)
        Me.labArticle_Article2.Name = "labArticle_Article2"
        Me.labArticle_Article2.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article2.TabIndex = 12
        Me.labArticle_Article2.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article1
        '
        Me.labArticle_Article1.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article1.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article1.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article1.Location = New System.Drawing.Point(75, 253)
        Me.labArticle_Article1.Name = "labArticle_Article1"
        Me.labArticle_Article1.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article1.TabIndex = 11
        Me.labArticle_Article1.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Article0
        '
        Me.labArticle_Article0.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Article0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Article0.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Article0.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Article0.Location = New System.Drawing.Point(75, 234)
        Me.labArticle_Article0.Name = "labArticle_Article0"
        Me.labArticle_Article0.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Article0.TabIndex = 10
        Me.labArticle_Article0.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Editorial3
        '
        Me.labArticle_Editorial3.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Editorial3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Editorial3.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Editorial3.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Editorial3.Location = New System.Drawing.Point(75, 137)
        Me.labArticle_Editorial3.Name = "labArticle_Editorial3"
        Me.labArticle_Editorial3.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Editorial3.TabIndex = 9
        Me.labArticle_Editorial3.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Editorial2
        '
        Me.labArticle_Editorial2.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Editorial2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Editorial2.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Editorial2.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Editorial2.Location = New System.Drawing.Point(75, 118)
        Me.labArticle_Editorial2.Name = "labArticle_Editorial2"
        Me.labArticle_Editorial2.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Editorial2.TabIndex = 8
        Me.labArticle_Editorial2.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Editorial1
        '
        Me.labArticle_Editorial1.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Editorial1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Editorial1.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Editorial1.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Editorial1.Location = New System.Drawing.Point(75, 99)
        Me.labArticle_Editorial1.Name = "labArticle_Editorial1"
        Me.labArticle_Editorial1.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Editorial1.TabIndex = 7
        Me.labArticle_Editorial1.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticle_Editorial0
        '
        Me.labArticle_Editorial0.BackColor = System.Drawing.Color.Transparent
        Me.labArticle_Editorial0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.labArticle_Editorial0.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticle_Editorial0.ForeColor = System.Drawing.Color.Cyan
        Me.labArticle_Editorial0.Location = New System.Drawing.Point(75, 80)
        Me.labArticle_Editorial0.Name = "labArticle_Editorial0"
        Me.labArticle_Editorial0.Size = New System.Drawing.Size(548, 19)
        Me.labArticle_Editorial0.TabIndex = 6
        Me.labArticle_Editorial0.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labArticles
        '
        Me.labArticles.AutoSize = True
        Me.labArticles.Font = New System.Drawing.Font("Comic Sans MS", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labArticles.ForeColor = System.Drawing.Color.Lime
        Me.labArticles.Location = New System.Drawing.Point(31, 179)
        Me.labArticles.Name = "labArticles"
        Me.labArticles.Size = New System.Drawing.Size(154, 49)
        Me.labArticles.TabIndex = 1
        Me.labArticles.Text = "Articles"
        '
        'labEditorial
        '
        Me.labEditorial.AutoSize = True
        Me.labEditorial.Font = New System.Drawing.Font("Comic Sans MS", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labEditorial.ForeColor = System.Drawing.Color.Lime
        Me.labEditorial.Location = New System.Drawing.Point(31, 25)
        Me.labEditorial.Name = "labEditorial"
        Me.labEditorial.Size = New System.Drawing.Size(163, 49)
        Me.labEditorial.TabIndex = 0
        Me.labEditorial.Text = "Editorial"
        '
        'panelViewer
        '
        Me.panelViewer.BackColor = System.Drawing.Color.Transparent
        Me.panelViewer.Controls.Add(Me.labViewer_Body)
        Me.panelViewer.Controls.Add(Me.labViewer_Author)
        Me.panelViewer.Controls.Add(Me.labViewer_Title)
        Me.panelViewer.Controls.Add(Me.labViewer_Header)
        Me.panelViewer.Location = New System.Drawing.Point(0, 0)
        Me.panelViewer.Name = "panelViewer"
        Me.panelViewer.Size = New System.Drawing.Size(808, 468)
        Me.panelViewer.TabIndex = 33
        '
        'labViewer_Body
        '
        Me.labViewer_Body.BackColor = System.Drawing.Color.Transparent
        Me.labViewer_Body.Cursor = System.Windows.Forms.Cursors.Default
        Me.labViewer_Body.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labViewer_Body.ForeColor = System.Drawing.Color.Lime
        Me.labViewer_Body.Location = New System.Drawing.Point(13, 48)
        Me.labViewer_Body.Name = "labViewer_Body"
        Me.labViewer_Body.Size = New System.Drawing.Size(773, 401)
        Me.labViewer_Body.TabIndex = 23
        Me.labViewer_Body.Text = "this is the article body"
        '
        'labViewer_Author
        '
        Me.labViewer_Author.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.labViewer_Author.Cursor = System.Windows.Forms.Cursors.Default
        Me.labViewer_Author.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labViewer_Author.ForeColor = System.Drawing.Color.Yellow
        Me.labViewer_Author.Location = New System.Drawing.Point(620, 6)
        Me.labViewer_Author.Name = "labViewer_Author"
        Me.labViewer_Author.Size = New System.Drawing.Size(184, 19)
        Me.labViewer_Author.TabIndex = 22
        Me.labViewer_Author.Text = "author"
        Me.labViewer_Author.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labViewer_Title
        '
        Me.labViewer_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.labViewer_Title.Cursor = System.Windows.Forms.Cursors.Default
        Me.labViewer_Title.Font = New System.Drawing.Font("Impact", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labViewer_Title.ForeColor = System.Drawing.Color.Cyan
        Me.labViewer_Title.Location = New System.Drawing.Point(6, 6)
        Me.labViewer_Title.Name = "labViewer_Title"
        Me.labViewer_Title.Size = New System.Drawing.Size(591, 19)
        Me.labViewer_Title.TabIndex = 7
        Me.labViewer_Title.Text = "welcome to the brand new issue of t'word, son!"
        '
        'labViewer_Header
        '
        Me.labViewer_Header.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.labViewer_Header.Location = New System.Drawing.Point(0, 1)
        Me.labViewer_Header.Name = "labViewer_Header"
        Me.labViewer_Header.Size = New System.Drawing.Size(811, 29)
        Me.labViewer_Header.TabIndex = 24
        '
        'Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 525)
        Me.Controls.Add(Me.graBkg)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form"
        Me.Text = "The Word: Overdosage TNG"
        Me.graBkg.ResumeLayout(False)
        Me.graBkg.PerformLayout()
        Me.panelMenu.ResumeLayout(False)
        Me.panelMenu.PerformLayout()
        Me.panelViewer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents graBkg As GradientPanel
    Friend WithEvents panelMenu As Panel
    Friend WithEvents labArticles As Label
    Friend WithEvents labEditorial As Label
    Friend WithEvents labArticle_Editorial0 As Label
    Friend WithEvents labMenu_Quit As Label
    Friend WithEvents labMenu_Update As Label
    Friend WithEvents labArticle_Editorial1 As Label
    Friend WithEvents labArticle_Editorial3 As Label
    Friend WithEvents labArticle_Editorial2 As Label
    Friend WithEvents labArticle_Article3 As Label
    Friend WithEvents labArticle_Article2 As Label
    Friend WithEvents labArticle_Article1 As Label
    Friend WithEvents labArticle_Article0 As Label
    Friend WithEvents labArticle_Article7 As Label
    Friend WithEvents labArticle_Article6 As Label
    Friend WithEvents labArticle_Article5 As Label
    Friend WithEvents labArticle_Article4 As Label
    Friend WithEvents labArticle_EditorialAuthor0 As Label
    Friend WithEvents labArticle_ArticleAuthor7 As Label
    Friend WithEvents labArticle_ArticleAuthor6 As Label
    Friend WithEvents labArticle_ArticleAuthor5 As Label
    Friend WithEvents labArticle_ArticleAuthor4 As Label
    Friend WithEvents labArticle_ArticleAuthor3 As Label
    Friend WithEvents labArticle_ArticleAuthor2 As Label
    Friend WithEvents labArticle_ArticleAuthor1 As Label
    Friend WithEvents labArticle_ArticleAuthor0 As Label
    Friend WithEvents labArticle_EditorialAuthor3 As Label
    Friend WithEvents labArticle_EditorialAuthor2 As Label
    Friend WithEvents labArticle_EditorialAuthor1 As Label
    Friend WithEvents panelViewer As Panel
    Friend WithEvents labViewer_Title As Label
    Friend WithEvents labMenu_Index As Label
    Friend WithEvents labViewer_Author As Label
    Friend WithEvents labViewer_Body As Label
    Friend WithEvents labViewer_Header As Label
End Class
End Namespace
