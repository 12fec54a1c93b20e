Imports VellaZa.Suite.Core.AppFramework.Settings.BackupRestoreSettings
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.FileSystem.IO.File.Archive
Imports VellaZa.Suite.Controls.ExtensionMethods.FormExtensions
Imports VellaZa.Suite.Metro.Forms
Imports VellaZa.Suite.Metro.MetroBackend
Imports VellaZa.Suite.Metro.Themes
Imports Newtonsoft.Json
Imports System.Xml.Serialization

Namespace AppFramework.Forms
Public Class BackupRestore
    Inherits MetroForm
#Region "Private Fields"
    ''' <summary>
    ''' Each operation starts a new thread and overwrites this reference.
    ''' </summary>
    Private threadPerform As System.Threading.Thread
    ''' <summary>
    ''' A new archiver is built for each backup or restore, and the worker thread reads it.
    ''' </summary>
    Private archiver As FileSystem.IO.File.Archive
    ''' <summary>
    ''' This caches the detection result so later clicks can re-check only when it was False.
    ''' </summary>
    Private archiverAvailable As Boolean
#End Region

#Region "Internal Fields"
    Friend _app As App
#End Region

#Region "Private Delegates"
    ''' <summary>
    ''' This is used by SetProcessingState to re-enter itself on the UI thread.
    ''' </summary>
    Private Delegate Sub SetProcessingStateCallback(ByVal isProcessing As Boolean)
    Private Delegate Sub SetRestartTextDelegate()
#End Region

#Region "Public Enums"
    ''' <summary>
    ''' XmlType fixes the XML type name of this nested enum.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    <XmlType("VellaZa.Suite.Core.AppFramework.Forms.BackupRestore.BackupRestoreResults")>
    Public Enum BackupRestoreResults
        None
        ''' <summary>
        ''' This is set when the user confirms a restart after a restore, or clicks Restart.
        ''' </summary>
        RestartRequired
    End Enum

#End Region

#Region "Private Fields"
    ''' <summary>
    ''' None is kept when the dialog closes without a restart request.
    ''' </summary>
    Private _backupRestoreResult As BackupRestoreResults = BackupRestoreResults.None
#End Region

#Region "Internal Properties"
    ''' <summary>
    ''' This keeps the App reference out of XML and JSON serialization.
    ''' </summary>
    <XmlIgnore, JsonIgnore>
    Protected Friend ReadOnly Property App As App
        Get
            Return _app
        End Get
    End Property
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' RestartRequired means the copied backup takes effect only after the application restarts.
    ''' Otherwise this stays None.
    ''' </summary>
    ReadOnly Property BackupRestoreResult As BackupRestoreResults
        Get
            Return _backupRestoreResult
        End Get
    End Property
#End Region

#Region "Class Lifetime"
    ''' <summary>
    ''' Load dereferences App, so parent must not be Nothing.
    ''' </summary>
    Public Sub New(parent As App)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _app = parent
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Items are populated before txtFile.Text is set because setting the text fires TextChanged,
    ''' which enables OK only if items are already checked. The default name follows "&lt;app
    ''' name&gt; Backup [dd-MMM-yyyy].afb" on the desktop, and the month abbreviation follows the
    ''' current culture.
    ''' </summary>
    Private Sub BackupRestoreMetroForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set this form's button handlers
        AcceptButton = cmdOkay
        CancelButton = cmdCancel

        ' -- Set default button
        cmdOkay.Font = New Font(cmdOkay.Font, FontStyle.Bold)

        ' -- Register this form
        Me.App.Forms.Register(Me, AppForms.RegisterFormOptions.Auto)

        ' -- Allow form moving
        AddFormDragger(graBottom)

        ' -- Setup
        ' ---- No items to backup label
        graNoItemsToBackup.Body = graNoItemsToBackup.Body.Replace("{app}", Me.App.Settings.Application.Name)

        ' ---- File
        dlgSave.FileName = String.Format("{0} Backup [{1}].afb", Me.App.Settings.Application.Name, Date.Now.ToString("dd-MMM-yyyy"))

        ' ---- Populate items
        PopulateItems()

        ' ---- Is the archiver available?
        archiverAvailable = DetectArchiverExecutable()

        ' ---- File
        txtFile.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), dlgSave.FileName)
    End Sub

    ''' <summary>
    ''' The accent colours show only while this form is the active window.
    ''' </summary>
    Private Sub BackupRestoreMetroForm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        SetAccents(True)
    End Sub

    Private Sub BackupRestoreMetroForm_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        SetAccents(False)
    End Sub

    ''' <summary>
    ''' This pairs with AddFormDragger in Load.
    ''' </summary>
    Private Sub BackupRestoreMetroForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Keep the form open while a worker thread still uses it, unless a restart was requested
        If threadPerform IsNot Nothing AndAlso threadPerform.IsAlive AndAlso _backupRestoreResult <> BackupRestoreResults.RestartRequired Then
            e.Cancel = True
            Exit Sub
        End If

        ' Remove dragging ability
        RemoveFormDragger(graBottom)
    End Sub

    Private Sub radBackup_CheckedChanged(sender As Object, e As EventArgs) Handles radBackup.CheckedChanged
        cmdOkay.Text = "&Backup"
        graRestore.Visible = False

        ' We only want to show this no items to backup panel IF there are NO items in the list
        If lvwItems.Items.Count = 0 Then
            ' Both panels share the list's area, so the one shown must be brought to the top.
            graNoItemsToBackup.BringToFront()
            graNoItemsToBackup.Visible = True
        End If
    End Sub

    Private Sub radRestore_CheckedChanged(sender As Object, e As EventArgs) Handles radRestore.CheckedChanged
        cmdOkay.Text = "&Restore"

        ' The restore panel covers the same area, and restore does not depend on the location
        ' list.
        If graNoItemsToBackup.Visible Then graNoItemsToBackup.Visible = False

        graRestore.BringToFront()
        graRestore.Visible = True
    End Sub

    Private Sub txtFile_TextChanged(sender As Object, e As EventArgs) Handles txtFile.TextChanged
        ' OK is enabled only when the path is not empty and, for a backup, at least one location is checked.
        cmdOkay.Enabled = (radRestore.Checked OrElse lvwItems.CheckedItems.Count > 0) AndAlso (txtFile.TextLength > 0)
    End Sub

    Private Sub cmdFile_Click(sender As Object, e As EventArgs) Handles cmdFile.Click
        If radBackup.Checked Then
            ' Backup file
            dlgSave.Title = "Enter filename for backup..."
            ' Backups are saved only as .afb, while restore also accepts any file.
            dlgSave.Filter = "Backup Files (*.afb)|*.afb"

            ' Cancelling leaves the current path unchanged.
            If dlgSave.ShowDialog(Me) = DialogResult.OK Then
                ' -- User selected a file
                txtFile.Text = dlgSave.FileName
            End If
        Else
            ' Restore file
            dlgOpen.Title = "Select existing backup file..."
            dlgOpen.Filter = "Backup Files (*.afb)|*.afb|All Files (*.*)|*.*"

            If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
                ' -- User selected a file
                txtFile.Text = dlgOpen.FileName
            End If
        End If
    End Sub

    Private Sub lvwItems_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvwItems.ItemChecked
        ' In restore mode the checked items do not decide the OK state, so checking or unchecking
        ' items leaves it alone.
        If cmdOkay.Text <> "&Restore" Then cmdOkay.Enabled = (lvwItems.CheckedItems.Count > 0) AndAlso (txtFile.TextLength > 0)
    End Sub

    ''' <summary>
    ''' The button text also acts as the mode flag. "Restart" (no ampersand) is set only by
    ''' SetRestartText after a restore copy the user chose not to restart for.
    ''' </summary>
    Private Sub cmdOkay_Click(sender As Object, e As EventArgs) Handles cmdOkay.Click
        ' Does the user want to restart the app?
        If cmdOkay.Text = "Restart" Then
            ' -- Set the restart action required return value
            _backupRestoreResult = BackupRestoreResults.RestartRequired

            ' -- Close this form
            Me.Close()

            ' -- Quit here
            Exit Sub
        End If

        ' --- Check for the archiver
        If Not archiverAvailable Then
            ' The check is repeated on each click so the archiver can be placed after the dialog
            ' opened. If it is still missing, the message shows again and no backup or restore
            ' starts.
            archiverAvailable = DetectArchiverExecutable()
            If Not archiverAvailable Then Exit Sub

            radRestore.Enabled = True
            radBackup.Enabled = True
            txtFile.Enabled = True
            cmdFile.Enabled = True
        End If

        ' --- Set the processing state
        SetProcessingState(True)

        ' --- Perform backup or restore?
        If radBackup.Checked Then
            ' ----- Perform Backup
            Try
                PerformBackup()
            Catch ex As ArgumentException
                SetProcessingState(False)
                Throw
            End Try
        Else
            ' ----- Perform Restore
            PerformRestore()
        End If
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Populates the location items.
    ''' </summary>
    Private Sub PopulateItems()
        ' An image is keyed by its hash code as a string, so an image whose key is already present
        ' reuses that entry.
        With lvwItems
            ' Do we have a group?
            Dim hasGroup As Boolean

            ' --- Reset listview
            .BeginUpdate()
            .Items.Clear()

            ' --- Populate the items
            For Each locItem As LocationBase In Me.App.Settings.BackupRestore.Locations
                ' ----- Create the item
                Dim item As New ListViewItem(locItem.Name) With {.Checked = locItem.IsChecked, .Tag = locItem}

                ' ----- Get an equivalent image if one has been provided
                If locItem.Image IsNot Nothing Then
                    ' ------- Add the image into the list image
                    If Not imlImages.Images.ContainsKey(locItem.Image.GetHashCode.ToString) Then imlImages.Images.Add(locItem.Image.GetHashCode.ToString, locItem.Image)

                    ' ------- Set the Item image key
                    item.ImageKey = locItem.Image.GetHashCode.ToString
                End If

                ' ----- Add Any Groups
                If locItem.Group.IsNotEmpty Then
                    ' ------- Add the group if necessary for this
                    item.Group = .GetOrCreateGroup(locItem.Group)

                    ' ------- Set group state
                    hasGroup = True
                End If

                ' ----- Add Description into first subItem
                item.SubItems.Add(locItem.Description)

                ' ----- Add the item
                .Items.Add(item)
            Next

            ' --- End updating
            .EndUpdate()

            ' --- Render groups
            If hasGroup Then .SetGroupState(VellaZa.Suite.Controls.ListView.ListViewGroupState.Alphabetic)
        End With

        ' If no items, show the no items to backup label
        If lvwItems.Items.Count = 0 Then
            ' -- Show the no items to backup label
            graNoItemsToBackup.BringToFront()
            graNoItemsToBackup.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' When the archiver path is empty or the file is missing, both modes, the path box and the
    ''' browse button are disabled. Nothing here re-enables them.
    ''' </summary>
    Private Function DetectArchiverExecutable() As Boolean
        ' The emptiness test runs first so File.Exists is never given an empty path. Item1 of the
        ' returned tuple is the existence flag.
        If Me.App.Locations.File.Archiver.IsEmpty OrElse Not FileSystem.IO.File.Exists(Me.App.Locations.File.Archiver).Item1 Then
            ' -- Disable backup panel
            radRestore.Enabled = False
            radBackup.Enabled = False
            txtFile.Enabled = False
            cmdFile.Enabled = False

            ' -- Show message
            MessageBox.Show("The Tools\7z.exe program does not exist; back-up and restoring will not be available until the program is placed into that location, along with its 7z.dll file.", "Not Available", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' -- Cannot proceed
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' This is called from the worker threads, so it is marshalled to the UI thread. BeginInvoke
    ''' does not wait, so the caller can carry on before the buttons change.
    ''' </summary>
    Private Sub SetProcessingState(isProcessing As Boolean)
        If Me.InvokeRequired Then
            Dim d As New SetProcessingStateCallback(AddressOf SetProcessingState)
            Me.BeginInvoke(d, isProcessing)
        Else
            ' -- Busy Indicator
            If isProcessing Then
                busyIndicator.Start(True)
            Else
                busyIndicator.Stop(True)
            End If

            ' -- OK and Cancel buttons
            cmdOkay.Enabled = Not (isProcessing)
            ' Close stays disabled while a worker thread is using the archiver and this form.
            cmdCancel.Enabled = Not (isProcessing)
        End If
    End Sub

#Region "Backup"
    ''' <summary>
    ''' Performs the backup.
    ''' </summary>
    Private Sub PerformBackup()
        ' --- Set the archive
        archiver = New FileSystem.IO.File.Archive(Me.App.Locations.File.Archiver) With {.Archiver = ArchiveTypes.ArchiverNet, .MultiThreaded = True, .SolidArchive = True, .Filename = txtFile.Text}

        ' --- Add items
        For Each lvwItem As ListViewItem In lvwItems.Items
            ' Is the location checked?
            If lvwItem.Checked Then
                ' -- Get the location
                Dim loc As LocationBase = DirectCast(lvwItem.Tag, LocationBase)

                ' -- The location can contain one or more items
                For Each archItem As String In loc.Items
                    ' --- The location item must have a path or file name specified
                    If archItem.IsEmpty Then Throw New ArgumentException($"The {loc.Name} location item has no path/file specified.")

                    ' --- Add the item
                    archiver.Items.Add(archItem)
                Next
            End If
        Next

        ' --- Perform the backup
        ' ----- Create thread
        threadPerform = New Threading.Thread(New Threading.ThreadStart(AddressOf DoPerformBackup)) With {.Name = "Backup"}

        ' ----- Start thread
        threadPerform.Start()
    End Sub

    ''' <summary>
    ''' Performs the backup by creating a new archive and backing up all items.
    ''' </summary>
    Private Sub DoPerformBackup()
        ' --- Perform backup
        Dim rslt As ArchiveResult = archiver.Compress

        ' --- Was it a success?
        If rslt.Successful Then
            ' ----- Show success
            MessageBox.Show("The backup has successfully been created.", "Backup Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' ----- Show failure
            MessageBox.Show($"The backup has failed: {rslt.Message}", "Backup Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' --- Set the processing state
        SetProcessingState(False)
    End Sub
#End Region

#Region "Restore"
    ''' <summary>
    ''' Performs the restore.
    ''' </summary>
    Private Sub PerformRestore()
        ' --- Check the input file
        If Not FileSystem.IO.File.Exists(txtFile.Text).Item1 Then
            ' ----- The file does not exist
            SetProcessingState(False)
            ' No worker thread is started on this path, so the buttons must be re-enabled here.
            MessageBox.Show("The selected backup file does not exist.", "Cannot Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' ----- Quit here
            Exit Sub
        End If

        ' --- Set the archive
        archiver = New FileSystem.IO.File.Archive(Me.App.Locations.File.Archiver) With {.Archiver = ArchiveTypes.ArchiverNet, .MultiThreaded = True, .Filename = txtFile.Text}

        ' --- Perform the restore
        ' ----- Create thread
        threadPerform = New Threading.Thread(New Threading.ThreadStart(AddressOf DoPerformRestore)) With {.Name = "Restore"}

        ' ----- Start thread
        threadPerform.Start()
    End Sub

    ''' <summary>
    ''' Performs the restore process.
    ''' </summary>
    Private Sub DoPerformRestore()
        ' --- Copy the backup file into the Updates directory with a fixed filename
        Dim rslt As Tuple(Of Boolean, String, Exception) = FileSystem.IO.File.Copy(archiver.Filename, IO.Path.Combine(Me.App.Locations.Path.Updates, "Restore.afb"), 1024 * 1024, FileSystem.IO.File.CopyOptions.Overwrite)

        ' --- Was it successful?
        If rslt.Item1 Then
            ' ----- Show restart question
            If MessageBox.Show($"The backup file has been prepared for restoration.{vbNewLine}{vbNewLine}To complete the restoration process, {Me.App.Settings.Application.Name} needs to restart. Any settings changes that are made until the restart will be lost.{vbNewLine}{vbNewLine}Restart {Me.App.Settings.Application.Name} now?", "Restore Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' ------- Set the restart action required return value
                _backupRestoreResult = BackupRestoreResults.RestartRequired

                ' ------- Close this form
                Me.CloseAsync(0)
            Else
                ' ------- Set the restart label
                SetRestartText()
            End If
        Else
            ' ----- Show failure
            MessageBox.Show("There was a problem copying the restoration file to the Updates directory.", "Restore Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' --- Set the processing state
        SetProcessingState(False)
    End Sub

    ''' <summary>
    ''' This is called from the restore worker thread after the backup file copied. The caller's
    ''' later SetProcessingState(False) is queued after this, so OK ends up enabled.
    ''' </summary>
    Private Sub SetRestartText()
        If Me.InvokeRequired Then
            Dim d As New SetRestartTextDelegate(AddressOf SetRestartText)
            Me.BeginInvoke(d)
        Else
            ' This must match the exact string tested in cmdOkay_Click.
            cmdOkay.Text = "Restart"
            cmdOkay.Enabled = True
        End If
    End Sub
#End Region

    Private Sub SetAccents(active As Boolean)
        ' -- Title background
        graBottom.BackColor = If(active, ActiveTheme.Colors.Accent, ActiveTheme.Colors.ControlLightLight)

        ' -- Busy indicator backcolor
        busyIndicator.BackColor = If(active, ActiveTheme.Colors.Accent, graBottom.BackColor)
        busyIndicator.BackColor = graBottom.BackColor

        ' -- Busy indicator fore theme
        busyIndicator.ForeTheme = If(active, AccentedColors.Theme, AccentedColors.Default)
    End Sub
#End Region
End Class
End Namespace
