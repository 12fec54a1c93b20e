Imports System.ComponentModel

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' The Windows Forms ListView with alternate line colouring, groups looked up by name and a
    ''' last column that can follow the width of the list.
    ''' </summary>
    Public Class ListView : Inherits System.Windows.Forms.ListView

        ''' <summary>
        ''' Group states for SetGroupState. Alphabetic orders the groups by header. Windows Forms
        ''' for .NET Framework 4.8 (and Mono) has no managed way to collapse a group, so groups
        ''' stay shown expanded whatever the other flags say.
        ''' </summary>
        <Flags>
        Public Enum ListViewGroupState
            Normal = 0
            Collapsed = 1
            Collapsible = 8
            Expanded = 16
            Alphabetic = 32
        End Enum

        ''' <summary>
        ''' How the last column is sized. Proportional: it takes whatever width the other columns
        ''' leave, so the columns always fill the list.
        ''' </summary>
        Public Enum ColumnSizes
            None
            Proportional
        End Enum

        Private _alternateLineColor As Color = Color.Empty
        Private _lastColumnSizingMode As ColumnSizes = ColumnSizes.None

#Region "Properties"
        ''' <summary>
        ''' The back colour of every second line, counted within each group. Empty leaves all lines
        ''' in BackColor. Lines are recoloured when this is set and at EndUpdate.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(Color), "Empty")>
        Public Property AlternateLineColor As Color
            Get
                Return _alternateLineColor
            End Get
            Set(value As Color)
                _alternateLineColor = value
                ApplyAlternateLineColor()
            End Set
        End Property

        <Category("Appearance")>
        Public Property InsertionMarkColor As Color
            Get
                Return InsertionMark.Color
            End Get
            Set(value As Color)
                InsertionMark.Color = value
            End Set
        End Property

        <Category("Layout"), DefaultValue(GetType(ColumnSizes), "None")>
        Public Property LastColumnSizingMode As ColumnSizes
            Get
                Return _lastColumnSizingMode
            End Get
            Set(value As ColumnSizes)
                _lastColumnSizingMode = value
                SizeLastColumn()
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Ends an update started with BeginUpdate, recolours the alternate lines and sizes the last
        ''' column.
        ''' </summary>
        Public Shadows Sub EndUpdate()
            ApplyAlternateLineColor()
            SizeLastColumn()
            MyBase.EndUpdate()
        End Sub

        ''' <summary>
        ''' Returns the group whose Name is name, adding a new group with that name and header when
        ''' there is none, so each name has one group.
        ''' </summary>
        Public Function GetOrCreateGroup(name As String) As ListViewGroup
            For Each group As ListViewGroup In Groups
                If group.Name = name Then Return group
            Next

            Dim newGroup As New ListViewGroup(name, name)
            Groups.Add(newGroup)
            Return newGroup
        End Function

        ''' <summary>
        ''' Applies state to every group: with Alphabetic the groups are put in order of their
        ''' headers, each keeping its items.
        ''' </summary>
        Public Sub SetGroupState(state As ListViewGroupState)
            If state.HasFlag(ListViewGroupState.Alphabetic) Then SortGroups()
        End Sub

        ''' <summary>
        ''' Applies state to one group. Only Alphabetic has an effect, and it orders all groups.
        ''' </summary>
        Public Sub SetGroupState(group As ListViewGroup, state As ListViewGroupState)
            SetGroupState(state)
        End Sub

        Public Sub SelectFirstItem()
            If Items.Count > 0 Then SelectItem(Items(0))
        End Sub

        ''' <summary>
        ''' Makes item the only selected and the focused item, and scrolls it into view.
        ''' </summary>
        Public Sub SelectItem(item As ListViewItem)
            SelectedItems.Clear()
            item.Selected = True
            item.Focused = True
            item.EnsureVisible()
        End Sub
#End Region

        ''' <summary>
        ''' Puts the groups in order of their headers; each group keeps its items.
        ''' </summary>
        Private Sub SortGroups()
            Dim sorted = Groups.Cast(Of ListViewGroup).OrderBy(Function(g) g.Header, StringComparer.CurrentCultureIgnoreCase).ToList()
            Dim members = sorted.ToDictionary(Function(g) g, Function(g) g.Items.Cast(Of ListViewItem).ToList())

            BeginUpdate()
            Groups.Clear()
            For Each group As ListViewGroup In sorted
                Groups.Add(group)
                For Each item As ListViewItem In members(group)
                    item.Group = group
                Next
            Next
            EndUpdate()
        End Sub

        Private Sub ApplyAlternateLineColor()
            Dim lines As IEnumerable(Of IEnumerable(Of ListViewItem))
            If ShowGroups AndAlso Groups.Count > 0 Then
                lines = Groups.Cast(Of ListViewGroup).Select(Function(g) g.Items.Cast(Of ListViewItem)).
                    Concat({Items.Cast(Of ListViewItem).Where(Function(i) i.Group Is Nothing)})
            Else
                lines = {Items.Cast(Of ListViewItem)}
            End If

            For Each run In lines
                Dim index As Integer = 0
                For Each item As ListViewItem In run
                    Dim color As Color = If(index Mod 2 = 1 AndAlso Not _alternateLineColor.IsEmpty, _alternateLineColor, BackColor)
                    If item.BackColor <> color Then item.BackColor = color
                    index += 1
                Next
            Next
        End Sub

        Private Sub SizeLastColumn()
            If _lastColumnSizingMode <> ColumnSizes.Proportional OrElse View <> View.Details OrElse Columns.Count = 0 Then Return

            Dim others As Integer = 0
            For i As Integer = 0 To Columns.Count - 2
                others += Columns(i).Width
            Next
            ' Room is left for a vertical scroll bar when the items overflow and ClientSize does not
            ' already exclude it (Mono counts its scroll bars inside the client area).
            Dim width As Integer = ClientSize.Width
            If Items.Count > 0 AndAlso Items(Items.Count - 1).Bounds.Bottom > ClientSize.Height AndAlso Me.Width - width < SystemInformation.VerticalScrollBarWidth Then
                width -= SystemInformation.VerticalScrollBarWidth
            End If
            Columns(Columns.Count - 1).Width = Math.Max(20, width - others)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            SizeLastColumn()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            ApplyAlternateLineColor()
        End Sub

    End Class
End Namespace
