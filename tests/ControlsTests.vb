Imports Xunit
Imports Controls = VellaZa.Suite.Controls

''' <summary>
''' The suite's controls (VellaZa.Suite.Controls): the rules that the log viewer, the input tester,
''' the settings dialog, the device capabilities list and the editions grid rest on. Controls need
''' a display, so these run under Xvfb.
''' </summary>
Public Class ControlsTests

    <Fact>
    Public Sub ComboBoxExReportsOldAndNewItemAndSelectsByData()
        ' The log viewer's list: the current log, a "Previous" separator, then saved logs.
        Dim combo As New Controls.ComboBoxEx()
        Dim handle = combo.Handle
        Dim current = combo.Items.Add("- current log -", Controls.ComboBoxEx.GetTransparentImageBySize(16, 16))
        combo.Items.Add(New Controls.ComboBoxEx.ComboBoxExItemSeparator("Previous"))
        Dim first = combo.Items.Add("first.log", Nothing, Color.Black, "A")
        Dim second = combo.Items.Add("second.log", Nothing, Color.Black, "B")
        Dim changes As New List(Of Tuple(Of Object, Object))
        AddHandler combo.SelectedItemChanged, Sub(sender, e) changes.Add(Tuple.Create(Of Object, Object)(e.OldItem, e.NewItem))

        combo.SelectFirstItem()
        combo.SelectItemByData("B", -1)
        ' Choosing the separator from below lands on the item above it.
        combo.SelectedIndex = 1
        Assert.Equal(0, combo.SelectedIndex)
        ' No match falls back to the default index.
        combo.SelectItemByData("missing", 2)
        ' The same item again is no change.
        combo.SelectItemByData("A", -1)

        Assert.Equal({Tuple.Create(Of Object, Object)(Nothing, current),
                      Tuple.Create(Of Object, Object)(current, second),
                      Tuple.Create(Of Object, Object)(second, current),
                      Tuple.Create(Of Object, Object)(current, first)}, changes)
        Assert.Equal("A", combo.SelectedItemData)
    End Sub

    <Fact>
    Public Sub ItemGridFillsOnlyTheHighlightedColumnOrRow()
        ' The editions grid: three edition columns, the user's edition highlighted.
        Dim grid As New Controls.ItemGrid() With {.Size = New Size(300, 90), .ColumnCount = 3, .RowCount = 3,
                                                  .BackColor = Color.White, .GridColor = Color.Black, .HighlightColor = Color.Red}

        grid.HighlightColumn = 1
        Using image = Render(grid)
            Assert.Equal(Color.Red.ToArgb(), image.GetPixel(150, 45).ToArgb())
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(50, 45).ToArgb())
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(250, 45).ToArgb())
        End Using

        grid.HighlightColumn = Nothing
        grid.HighlightRow = 2
        Using image = Render(grid)
            Assert.Equal(Color.Red.ToArgb(), image.GetPixel(50, 75).ToArgb())
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(150, 45).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ListViewKeepsOneGroupPerNameAndOrdersThemAlphabetically()
        ' The backup list adds items group by group, then asks for alphabetic order.
        Dim list As New Controls.ListView()
        Dim level = list.GetOrCreateGroup("Level")
        list.Items.Add(New ListViewItem("Warning") With {.Group = level})
        list.Items.Add(New ListViewItem("Main") With {.Group = list.GetOrCreateGroup("Category")})
        list.Items.Add(New ListViewItem("Fatal") With {.Group = list.GetOrCreateGroup("Level")})

        Assert.Same(level, list.GetOrCreateGroup("Level"))
        Assert.Equal(2, list.Groups.Count)

        list.SetGroupState(Controls.ListView.ListViewGroupState.Alphabetic)

        Assert.Equal({"Category", "Level"}, list.Groups.Cast(Of ListViewGroup).Select(Function(g) g.Header))
        Assert.Equal({"Level", "Category", "Level"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Group.Header))
        Assert.Same(level, list.GetOrCreateGroup("Level"))
    End Sub

    <Fact>
    Public Sub GradientPanelMakesTheRightmostButtonCancelAndItsNeighbourAccept()
        ' The settings dialog's bottom bar: Save, then Cancel at the right edge.
        Using form As New Form()
            Dim bar As New Controls.GradientPanel() With {.Size = New Size(526, 36)}
            Dim save As New Button() With {.Text = "&Save", .Left = 344}
            Dim cancel As New Button() With {.Text = "&Cancel", .Left = 434}
            bar.Controls.AddRange({cancel, save})
            form.Controls.Add(bar)

            bar.SetupDefaultButtons()

            Assert.Same(save, form.AcceptButton)
            Assert.Same(cancel, form.CancelButton)
        End Using
    End Sub

    Private Shared Function Render(control As Control) As Bitmap
        Dim image As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(image, New Rectangle(Point.Empty, control.Size))
        Return image
    End Function

End Class
