' Implements a theme editor window in which a theme's list of control entries is built, checked,
' edited in a property grid, previewed and saved. Assigning ActiveTheme is the hub: it resets the
' title, menus, list and selection overlay, then makes the theme the app's active one and applies
' it. The list view holds one item per theme entry, each tagged with a BaseControlKeyValue whose
' Key is the entry itself. Edits in the property grid or a checkbox change that entry, reapply it
' to the preview and reapply the whole theme. The userFired flag is cleared around programmatic
' checkbox changes so the ItemChecked handler ignores them.
Imports VellaZa.Suite.Core.AppFramework.Theming
Imports VellaZa.Suite.Core.AppFramework.Theming.BaseControls
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Namespace AppFramework.Forms.Editors
Public Class ThemeEditor

    ''' <summary>
    ''' The app is kept for settings, messages, the theme list and the editor-form reference cleared
    ''' on close.
    ''' </summary>
    Public Sub New(parent As App)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        parentApp = parent
    End Sub

#Region "Constants"
    ''' <summary>
    ''' Shown in a list item's text in place of an empty Name, so a nameless entry of class T reads
    ''' "(match all) [T]".
    ''' </summary>
    Private Const MATCH_ALL = "(match all)"
#End Region

#Region "Private Classes"
    ''' <summary>
    ''' Pairs a theme entry (Key) with a freshly created instance of that entry's BaseType (Value);
    ''' stored in each list item's Tag.
    ''' </summary>
    Private Class BaseControlKeyValue
        Public Sub New(keyControl As BaseControl, valueControl As Control)
            _key = keyControl
            _value = valueControl
        End Sub
        Public Sub New()

        End Sub
        Friend Property Key As BaseControl
        Public Property Value As Control
    End Class
#End Region

#Region "Private Variables"
    Dim parentApp As App
    ''' <summary>
    ''' True while changes come from the user; set False around code that checks list items so
    ''' lvwControls_ItemChecked skips its work.
    ''' </summary>
    Dim userFired As Boolean
    ''' <summary>
    ''' Reset to False whenever a theme is assigned.
    ''' </summary>
    Dim isModified As Boolean

#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Setting this is how any theme, including Nothing, enters the editor; every open, new and
    ''' load path goes through it.
    ''' </summary>
    Private Property ActiveTheme As Theming.Theme
        Get
            Return _activeTheme
        End Get
        Set(value As Theming.Theme)
            _activeTheme = value
            ' With no theme, the save menus and add/remove buttons are disabled and the property
            ' grid is emptied.
            Dim hasTheme As Boolean = (_activeTheme IsNot Nothing)

            isModified = False
            ' A theme with an empty name shows as "Theme Editor - [Untitled]"; no theme shows just
            ' "Theme Editor".
            Text = "Theme Editor" + If(_activeTheme IsNot Nothing, " - [" + If(_activeTheme.ThemeInfo.Name.IsNotEmpty(), _activeTheme.ThemeInfo.Name, "Untitled") + "]", "")
            mnuFile_Save.Enabled = hasTheme
            mnuFile_SaveAs.Enabled = hasTheme

            tbrControls_Add.Enabled = hasTheme
            tbrControls_Remove.Enabled = hasTheme

            prpThemeInfo.SelectedObject = If(_activeTheme IsNot Nothing, _activeTheme.ThemeInfo, Nothing)

            ' Rebuilding the list sets each item's Checked state, which would otherwise run the
            ' ItemChecked handler and reapply the theme once per item.
            userFired = False
            PopulateThemeControls()
            userFired = True
            ' Runs after the list is rebuilt so the overlay text reflects the new item count.
            UpdateSelectionState()

            If _activeTheme IsNot Nothing Then
                ' The edited theme becomes the app's active one, so Apply restyles the running app
                ' while editing.
                _activeTheme._parent.Forms.Theming.Active = _activeTheme
                _activeTheme.Apply()
            End If
        End Set
    End Property
    Dim _activeTheme As Theme
#End Region

#Region "Loading and Closing"
    Private Sub ThemeEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Restores stored window metrics; FormClosing stores them back.
        parentApp.Settings.System.Metrics.Apply(Me)

        ' Both menus must be filled before ActiveTheme is set, since the setter enables the add
        ' button.
        PopulateBaseControls()
        PopulateBuiltInThemes()

        ActiveTheme = parentApp.Forms.Theming.Active
    End Sub

    Private Sub ThemeEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        parentApp.Settings.System.Metrics.Update(Me)
        ' Clears the app's reference to this form as it closes.
        parentApp.ThemeEditorForm = Nothing
    End Sub
#End Region

#Region "Toolbar and Menu Handlers"
    Private Sub mnuFile_New_Click(sender As Object, e As EventArgs) Handles mnuFile_New.Click
        ' A new theme starts empty, so the list is empty and the overlay asks for a new control.
        ActiveTheme = New Theme(parentApp, "Untitled")
        prpControl.SelectedObject = Nothing
    End Sub
    Private Sub mnuFile_Open_File_Click(sender As Object, e As EventArgs) Handles mnuFile_Open_File.Click
        dlgOpen.Title = "Open existing theme..."

        If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
            ' Themes.Load returns Nothing on failure, which is the only case that shows the error
            ' message.
            Dim loadedTheme = Themes.Load(dlgOpen.FileName, parentApp)
            If loadedTheme IsNot Nothing Then
                prpControl.SelectedObject = Nothing
                ActiveTheme = loadedTheme
            Else
                parentApp.Message("There was an error loading the selected theme.", "Open Theme Error", MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
            End If
        End If
    End Sub
    Private Sub mnuFile_Open_BuiltIn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mnuFile_Open_BuiltIn.SelectedIndexChanged
        ' The combo holds the app's own Theme objects, so editing a built-in theme changes that
        ' object directly.
        Dim selectedTheme As Theme = DirectCast(mnuFile_Open_BuiltIn.SelectedItem, Theme)
        If selectedTheme IsNot Nothing Then
            prpControl.SelectedObject = Nothing
            ActiveTheme = selectedTheme
        End If
    End Sub
    Private Sub mnuFile_Save_Click(sender As Object, e As EventArgs) Handles mnuFile_Save.Click
        ' Asks for confirmation only when an existing file would be overwritten by a theme with no
        ' list items; answering No stops the save.
        If _activeTheme.FileName.IsNotEmpty() AndAlso lvwControls.Items.Count = 0 AndAlso _activeTheme._parent.Message("The current theme has no controls within its theming list; are you sure you want to overwrite the existing theme file?", "Save Empty Theme", MessageBoxButtons.YesNo, MessageBoxIcon.Question, "\t\") = DialogResult.No Then
            Return
        End If

        ' A theme without a file name is handled by Save As so the user can pick one.
        If _activeTheme.FileName.IsEmpty() Then
            mnuFile_SaveAs.PerformClick()
        Else
            ' Save returns an error text, and an empty string means success.
            Dim result As String = ActiveTheme.Save(ActiveTheme.FileName)
            If result.IsNotEmpty() Then
                parentApp.Message(String.Format("There was an error saving the {0} theme to disk.||        Error: {1}", ActiveTheme.ThemeInfo.Name, result), "Theme Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
            End If
        End If
    End Sub
    Private Sub mnuFile_SaveAs_Click(sender As Object, e As EventArgs) Handles mnuFile_SaveAs.Click
        dlgSave.Title = "Save theme as..."
        ' Prefills the dialog with the current file so Save As defaults to overwriting it.
        If _activeTheme.FileName.IsNotEmpty() Then dlgSave.FileName = _activeTheme.FileName

        If dlgSave.ShowDialog(Me) = DialogResult.OK Then
            Dim result As String = ActiveTheme.Save(dlgSave.FileName)
            If result.IsEmpty() Then
                ' File name and size are read from the theme's FileName after the save, using the
                ' first item of SizeOnDisk for the size.
                parentApp.Message(String.Format("The {0} theme was saved successfully.||    Filename: {1}||    Size: {2}", ActiveTheme.ThemeInfo.Name, IO.Path.GetFileName(ActiveTheme.FileName), ActiveTheme.FileName.SizeOnDisk.Item1.ToFormattedFilesizeMBMax()), "Theme Saved", MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
            Else
                parentApp.Message(String.Format("There was an error saving the {0} theme to disk.||        Error: {1}", ActiveTheme.ThemeInfo.Name, result), "Theme Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
            End If
        End If
    End Sub
    Private Sub mnuFile_Close_Click(sender As Object, e As EventArgs) Handles mnuFile_Close.Click
        Me.Close()
    End Sub
    Private Sub mnuHelp_About_Click(sender As Object, e As EventArgs) Handles mnuHelp_About.Click
        parentApp.Message("Theme Editor by Sample Author|http://www.author.example", "Theme Editor", MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
    End Sub
    Private Sub tbrMain_File_New_Click(sender As Object, e As EventArgs) Handles tbrMain_File_New.Click
        mnuFile_New.PerformClick()
    End Sub
    ''' <summary>
    ''' Wired with AddressOf in PopulateBaseControls; each menu item's Tag is the pool entry whose
    ''' type is to be added.
    ''' </summary>
    Private Sub tbrControls_AddControl_Click(sender As Object, e As EventArgs)
        AddNewControl(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, BaseControl))
    End Sub
    ''' <summary>
    ''' Adds one entry per pool item that has a BaseType, deferring selection and group updates so
    ''' the list is redrawn once at the end.
    ''' </summary>
    Private Sub tbrControls_All_AddAll_Click(sender As Object, e As EventArgs)
        lvwControls.BeginUpdate()
        For Each bc As BaseControl In ControlPool.List
            ' Pool items without a BaseType are skipped because AddThemeControlPart creates an
            ' instance of BaseType.
            If bc.BaseType IsNot Nothing Then AddNewControl(bc, True)
        Next
        lvwControls.EndUpdate()

        lvwControls.SelectFirstItem()
        lvwControls.SetGroupState(VellaZa.Suite.Controls.ListView.ListViewGroupState.Expanded Or VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsible)

        ' One theme apply covers every entry added in the loop.
        RefreshTheme()
    End Sub
#End Region

#Region "lvwControls"
    Private Sub lvwControls_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwControls.SelectedIndexChanged
        ' Remove stays enabled for any nonzero selection, since removal handles several items.
        tbrControls_Remove.Enabled = lvwControls.SelectedItems.Count > 0

        'Preview
        ' A preview is kept by its BaseControl and shown again; only the placeholder labels are made anew.
        For i As Integer = graPreview.Controls.Count - 1 To 0 Step -1
            If TypeOf graPreview.Controls(i) Is Label AndAlso graPreview.Controls(i).Dock = DockStyle.Fill Then graPreview.Controls(i).Dispose()
        Next
        ' Removes the kept preview instances from the box without disposing them.
        graPreview.Controls.Clear()
        graPreview.Refresh()

        UpdateSelectionState()
        ' Editing and preview need exactly one selected item; zero or several clear the property
        ' grid.
        If lvwControls.SelectedItems.Count <> 1 Then
            prpControl.SelectedObject = Nothing
        Else
            Dim bc As BaseControl = DirectCast(lvwControls.SelectedItems(0).Tag, BaseControlKeyValue).Key
            prpControl.SelectedObject = bc
            ' The preview is 10 pixels smaller than the box and placed at (5,5), leaving a 5-pixel
            ' margin, e.g. a 300x200 box gives a 290x190 control.
            Dim instance As Control = bc.CreateEditorInstance(New Size(graPreview.Width - 10, graPreview.Height - 10))
            If instance IsNot Nothing Then
                bc.EditorControlInstance.Location = New Point(5, 5)
                ' A Form cannot be placed in the preview box, so a placeholder label is shown
                ' instead.
                If Not (TypeOf bc.EditorControlInstance Is Form) Then
                    ' Styles the preview with the current entry before it becomes visible.
                    _activeTheme.Apply(bc)
                    graPreview.Controls.Add(bc.EditorControlInstance)
                Else
                    graPreview.Controls.Add(New Label With {.Text = "- preview not available - ", .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.Transparent, .ForeColor = Color.Gray, .Dock = DockStyle.Fill})
                End If
            Else
                graPreview.Controls.Add(New Label With {.Text = "- error during preview - ", .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.Transparent, .ForeColor = Color.DarkRed, .Dock = DockStyle.Fill})
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ignored while userFired is False, so only user clicks change an entry's Enabled state.
    ''' </summary>
    Private Sub lvwControls_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvwControls.ItemChecked
        If userFired Then
            Dim bc As BaseControl = DirectCast(e.Item.Tag, BaseControlKeyValue).Key
            bc.Enabled = e.Item.Checked
            ' Keeps the grid's Enabled value in step when the checked item is the one being
            ' edited.
            If prpControl.SelectedObject Is bc Then prpControl.Refresh()
            RefreshTheme()
        End If
    End Sub
#End Region

#Region "prpControl"
    Private Sub prpControl_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles prpControl.PropertyValueChanged
        ' The edited object is the entry of the first selected item, which is the one given to the
        ' grid.
        Dim bc As BaseControl = DirectCast(lvwControls.SelectedItems(0).Tag, BaseControlKeyValue).Key

        ' For Color properties on entries that don't support transparency, any alpha below 255
        ' (e.g. 128) is put back to the old value and nothing is reapplied.
        If e.ChangedItem.PropertyDescriptor.PropertyType Is GetType(Color) Then
            If Not bc.SupportsTransparency Then
                If DirectCast(e.ChangedItem.Value, Color).A < 255 Then
                    e.ChangedItem.PropertyDescriptor.SetValue(bc, DirectCast(e.OldValue, Color))
                    parentApp.Message("The selected control does not support transparency.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
                    Return
                End If
            End If
        End If

        ' Renaming rebuilds the item text with the same format AddThemeControlPart uses.
        If e.ChangedItem.Label = "(Name)" AndAlso lvwControls.SelectedItems.Count > 0 Then
            lvwControls.SelectedItems(0).Text = String.Format("{0} [{1}]", If(bc.Name.IsNotEmpty(), bc.Name, MATCH_ALL), bc.[GetType]().Name)
        End If
        If e.ChangedItem.Label = "Enabled" AndAlso lvwControls.SelectedItems.Count > 0 Then
            ' Syncs the checkbox without letting ItemChecked apply the theme a second time.
            userFired = False
            lvwControls.SelectedItems(0).Checked = bc.Enabled
            userFired = True
        End If

        ' Reapplies the entry to its preview control, then the whole theme so the app reflects the
        ' change.
        _activeTheme.Apply(bc)
        graPreview.Refresh()

        RefreshTheme()
    End Sub
#End Region

#Region "tbrControls"
    Private Sub tbrControls_Remove_ButtonClick(sender As Object, e As EventArgs) Handles tbrControls_Remove.ButtonClick
        RemoveSelectedControlPart(False)
    End Sub
    Private Sub tbrControls_Remove_All_Click(sender As Object, e As EventArgs) Handles tbrControls_Remove_All.Click
        RemoveSelectedControlPart(True)
    End Sub
#End Region

#Region "Private Methods"
    Private Sub UpdateSelectionState()
        ' The overlay covers the editing area unless exactly one item is selected; in that case
        ' its text is left as it was.
        graNoSelection.Visible = lvwControls.SelectedItems.Count <> 1
        If _activeTheme Is Nothing Then
            graNoSelection.TextString = "please create or load a theme"
        Else
            Dim totalSelected As Integer = lvwControls.SelectedItems.Count
            If totalSelected = 0 Then
                ' With nothing selected the hint depends on whether the list has items.
                graNoSelection.TextString = If(lvwControls.Items.Count > 0, "please select a control", "please add a new control")
            ElseIf totalSelected > 1 Then
                graNoSelection.TextString = "please select one control"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restyles the app with the whole active theme; callers must have a theme set.
    ''' </summary>
    Private Sub RefreshTheme()
        _activeTheme.Apply()
    End Sub
    ''' <summary>
    ''' Builds the add menu from the shared control pool, grouping entries into submenus by category
    ''' and origin.
    ''' </summary>
    Private Sub PopulateBaseControls()
        Dim tsiList As New Dictionary(Of String, ToolStripMenuItem)
        For Each bc As BaseControl In ControlPool.List
            ' The plain BaseControl class has no menu item; only its subclasses do.
            If TypeName(bc) = "BaseControl" Then Continue For
            Dim tsi As ToolStripMenuItem
            Dim newCategory As Boolean
            ' Category and origin together key a submenu, e.g. "Common-WinForms" and
            ' "Common-Custom" are separate.
            Dim categoryId As String = String.Format("{0}-{1}", bc.BaseCategory, bc.Origin.ToString())
            If Not tsiList.ContainsKey(categoryId) Then
                tsi = New ToolStripMenuItem(bc.BaseCategory)
                tsiList.Add(categoryId, tsi)
                newCategory = True
            Else
                tsi = tsiList(categoryId)
                newCategory = False
            End If
            Dim tsiItem As New ToolStripMenuItem(bc.[GetType]().Name, bc.BaseImage, AddressOf tbrControls_AddControl_Click) With {.Tag = bc}
            tsi.DropDownItems.Add(tsiItem)

            ' A new WinForms category goes under Standard and a new Custom one under Custom, with
            ' "Common" moved to the top; later items of a known category only join its submenu.
            If bc.Origin = BaseControl.Origins.WinForms Then
                If newCategory Then
                    If bc.BaseCategory = "Common" Then
                        tbrControls_Standard.DropDownItems.Insert(0, tsi)
                    Else
                        tbrControls_Standard.DropDownItems.Add(tsi)
                    End If
                End If
            ElseIf bc.Origin = BaseControl.Origins.Custom Then
                If newCategory Then
                    If bc.BaseCategory = "Common" Then
                        tbrControls_Custom.DropDownItems.Insert(0, tsi)
                    Else
                        tbrControls_Custom.DropDownItems.Add(tsi)
                    End If
                End If
            Else
                ' Entries of any other origin are placed directly at the top of the add menu,
                ' without a category submenu.
                tbrControls_Add.DropDownItems.Insert(0, tsiItem)
            End If
        Next

        ' Separator and "Add All" are appended after all pool items, so they stay last.
        tbrControls_Add.DropDownItems.Add(New ToolStripSeparator())
        tbrControls_Add.DropDownItems.Add(New ToolStripMenuItem("Add All", Nothing, AddressOf tbrControls_All_AddAll_Click))
    End Sub
    Private Sub PopulateBuiltInThemes()
        Dim cb As ComboBox = mnuFile_Open_BuiltIn.ComboBox
        cb.BeginUpdate()
        cb.Items.Clear()

        ' Only themes whose CanEdit is True are offered for editing.
        For Each builtInTheme As Theme In parentApp.Forms.Theming.List
            If builtInTheme.CanEdit Then cb.Items.Add(builtInTheme)
        Next

        cb.EndUpdate()
        cb = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the active theme's entries; with no theme the list stays empty.
    ''' </summary>
    Private Sub PopulateThemeControls()
        With lvwControls
            .BeginUpdate()
            .Items.Clear()

            If _activeTheme IsNot Nothing Then
                For Each bc In _activeTheme.Controls
                    AddThemeControlPart(bc)
                Next
            End If

            .EndUpdate()
            .SetGroupState(VellaZa.Suite.Controls.ListView.ListViewGroupState.Expanded Or VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsible)
        End With
    End Sub
    Private Sub AddNewControl(newControl As BaseControl, Optional deferSelection As Boolean = False)
        ' The menus hand in the shared pool entry, so the theme gets a fresh entry of its kind.
        newControl = DirectCast(Activator.CreateInstance(newControl.GetType()), BaseControl)
        ' The new entry joins the theme before its list item is made, so the two stay in step.
        _activeTheme.Controls.Add(newControl)
        Dim lvi As ListViewItem = AddThemeControlPart(newControl)

        ' Selection is skipped during Add All so it happens once for the whole batch.
        If Not deferSelection Then
            lvwControls.SelectItem(lvi)
            lvwControls.SetGroupState(VellaZa.Suite.Controls.ListView.ListViewGroupState.Expanded Or VellaZa.Suite.Controls.ListView.ListViewGroupState.Collapsible)
        End If
    End Sub
    ''' <summary>
    ''' Callers may pass item text; otherwise the "Name [Type]" format is used, falling back to
    ''' MATCH_ALL.
    ''' </summary>
    Private Function AddThemeControlPart(bc As BaseControl, Optional itemText As String = Nothing) As ListViewItem
        If itemText.IsEmpty() Then itemText = String.Format("{0} [{1}]", If(bc.Name.IsNotEmpty(), bc.Name, MATCH_ALL), bc.[GetType]().Name)

        ' An entry's Group chooses its list group, with an empty Group going to "Global".
        Dim objLvi As New ListViewItem(itemText) With {.Checked = bc.Enabled, .Group = lvwControls.GetOrCreateGroup(If(bc.Group.IsNotEmpty(), bc.Group, "Global"))}
        objLvi.Tag = New BaseControlKeyValue(bc, Activator.CreateInstance(bc.BaseType))
        lvwControls.Items.Add(objLvi)
        Return objLvi
    End Function
    ''' <summary>
    ''' Walks the list from the end so removing an item does not shift the indexes still to be
    ''' visited.
    ''' </summary>
    Private Sub RemoveSelectedControlPart(removeAll As Boolean)
        Dim totalRemoved As Integer
        For i As Integer = lvwControls.Items.Count - 1 To 0 Step -1
            If removeAll OrElse lvwControls.Items(i).Selected Then
                Dim kvp As BaseControlKeyValue = DirectCast(lvwControls.Items(i).Tag, BaseControlKeyValue)
                ' An entry's preview control is taken out of the box, disposed and cleared so a
                ' later selection builds a new one.
                If kvp.Key.EditorControlInstance IsNot Nothing Then
                    If graPreview.Controls.Contains(kvp.Key.EditorControlInstance) Then graPreview.Controls.Remove(kvp.Key.EditorControlInstance)
                    kvp.Key.EditorControlInstance.Dispose()
                    kvp.Key._editorControlInstance = Nothing
                End If
                ' The entry leaves the theme and the list together.
                _activeTheme.Controls.Remove(kvp.Key)
                lvwControls.Items(i).Remove()
                totalRemoved += 1
            End If
        Next

        ' The theme is reapplied only if something was removed.
        If totalRemoved > 0 Then
            RefreshTheme()
        End If
    End Sub
    Private Sub DumpResource(asm As Assembly, resourceName As String)
        Using s As Stream = asm.GetManifestResourceStream(String.Format("System.Windows.Forms.{0}.bmp", resourceName))
            Using br As New BinaryReader(s)
                Dim bytes As Byte() = br.ReadBytes(CInt(s.Length))

                File.WriteAllBytes(String.Format("X:\!!!{0}.bmp", resourceName), bytes)

            End Using
        End Using
    End Sub
#End Region
End Class
End Namespace
