' Shows application log entries, either the live in-memory log or a saved .log file, filtered by
' checked categories and levels. Load fills cboDates with the current log and the saved log files,
' then builds the category and level checklist from the live entries, then selects the first item.
' A selection change parses the chosen log into activeLog and PopulateEntries shows the entries
' that match the checklist. activeLog is the shared state that the display, the clipboard copy and
' the file save all read. userFired keeps checklist events raised during setup from repopulating
' entries before loading finishes.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.Core.AppFramework.Logging
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.FileSystem.IO
Imports VellaZa.Suite.Metro.Forms
Imports ComboBoxEx = VellaZa.Suite.Controls.ComboBoxEx
Imports ListView = VellaZa.Suite.Controls.ListView
Imports Clipboard = VellaZa.Suite.FileSystem.Clipboard

Namespace AppFramework.Forms
Public Class Logging
	Inherits MetroForm

	''' <summary>
	''' Stays False until Logging_Load ends, so ItemChecked events raised while PopulateCategories
	''' adds pre-checked items do not call PopulateEntries while activeLog is still Nothing.
	''' </summary>
	Private userFired As Boolean
	''' <summary>
	''' Entries of whichever log is selected in cboDates. It is rebuilt on every selection change
	''' and read by PopulateEntries and GetLogAsString.
	''' </summary>
	Private activeLog As ReadOnlyCollection(Of Entry)

	Friend _app As App
	<XmlIgnore, JsonIgnore, IgnoreDataMember>
	Protected Friend ReadOnly Property App As App
		Get
			Return _app
		End Get
	End Property

	Public Sub New(app As App)
		InitializeComponent()
		_app = app
	End Sub

	Private Sub Logging_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		TextDescription = $"All logging information for {App.Settings.Application.Name} is listed below, depending on the active checkmarked categories."
		App.Forms.Register(Me, AppForms.RegisterFormOptions.Auto)

		' The checklist is built only from App.Logging.Entries, so an entry in a saved file whose
		' category is absent from the live log can still appear, but only through its level.
		PopulateLogs()
		PopulateCategories()
		' Runs after PopulateCategories because showing the selected log's entries reads the
		' checklist.
		cboDates.SelectFirstItem()

		userFired = True
	End Sub

	Private Sub Logging_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
	End Sub

#Region "Control Events"
	Private Sub cboDates_SelectedItemChanged(sender As Object, e As ComboBoxEx.SelectedItemChangedEventArgs) Handles cboDates.SelectedItemChanged
		Dim tmpLog As New List(Of Entry)

		If CBool(e.NewItem.Text.Contains("current")) Then
			tmpLog.AddRange(App.Logging.Entries)
		Else
			' For saved logs, Data holds the file path that PopulateLogs stored, and LoadAsString
			' returns a tuple whose first item is the file text.
			Dim logData As String = CStr(DirectCast(e.NewItem, ComboBoxEx.ComboBoxExBaseItem).Data).LoadAsString(Nothing).Item1

			If logData.IsNotEmpty Then
				Dim dataSplit As String() = logData.Split({vbCrLf, vbCr, vbLf}, StringSplitOptions.None)

				If Not dataSplit.IsEmpty AndAlso dataSplit.Length > 2 Then
					' Skips the first line, which is the header GetLogAsString writes, and the
					' last line, which is empty after the trailing newline. For example, a header,
					' two entries and a trailing newline split into 4 parts, so i runs from 1 to
					' 2.
					For i As Integer = 1 To dataSplit.Length - 2
						If Not dataSplit(i).IsEmpty Then
							Dim data As String() = dataSplit(i).Split(CChar(vbTab))

							' Only lines with exactly four tab-separated fields (time, category,
							' level, text) are kept. A line whose text itself contains a tab is
							' dropped.
							If data.Length = 4 Then
								Dim entry As New Entry()

								Try
									' If parsing fails, Time and Level keep their default values
									' and the entry is still added.
									Date.TryParse(data(0), entry.Time)
									entry.Category = data(1)
									[Enum].TryParse(data(2), entry.Level)
									entry.Text = data(3)
								Catch ex As Exception
									Continue For
								End Try

								tmpLog.Add(entry)
							End If
						End If
					Next
				End If
			End If
		End If

		activeLog = New ReadOnlyCollection(Of Entry)(tmpLog)
		' Clearing is offered only while the live log is shown.
		ctxMenu_ClearLog.Enabled = CBool(e.NewItem.Text.Contains("current"))
		PopulateEntries()
	End Sub

	Private Sub lvwCategories_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lvwCategories.ItemChecked
		If userFired Then PopulateEntries()
	End Sub

	Private Sub ctxMenu_SaveToClipboard_CurrentCategory_Click(sender As Object, e As EventArgs) Handles ctxMenu_SaveToClipboard_CurrentCategory.Click
		' Copies only the rows currently displayed in lvwEntries, so the active category and level
		' filters apply.
		Dim logString As String = GetLogAsString(False)

		If Not logString.IsEmpty Then
			If Clipboard.SetText(logString, TextDataFormat.Text, 4) Then
				App.Message("The log as been saved to the clipboard.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
			Else
				App.Message("There was a problem saving the log to the clipboard.||The clipboard may have been in-use by another application - please try again to see if that solves the issue.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
			End If
		End If
	End Sub

	Private Sub ctxMenu_SaveToClipboard_AllCategories_Click(sender As Object, e As EventArgs) Handles ctxMenu_SaveToClipboard_AllCategories.Click
		Dim logString As String = GetLogAsString(True)

		If Not logString.IsEmpty Then
			If Clipboard.SetText(logString, TextDataFormat.Text, 4) Then
				App.Message("The log as been saved to the clipboard.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
			Else
				App.Message("There was a problem saving the log to the clipboard.||The clipboard may have been in-use by another application - please try again to see if that solves the issue.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
			End If
		End If
	End Sub

	Private Sub ctxMenu_SaveToFile_CurrentCategory_Click(sender As Object, e As EventArgs) Handles ctxMenu_SaveToFile_CurrentCategory.Click
		dlgSave.Title = "Save current category log..."
		dlgSave.Filter = "Log Files (*.log)|*.log|All Files (*.*)|*.*"
		dlgSave.FileName = $"{App.Settings.Application.Name.MakeFilesystemLegal(False)}.log"

		If dlgSave.ShowDialog(Me) = DialogResult.OK Then
			' SaveAsString returns a tuple: Item1 reports success and Item2 carries the error text
			' shown on failure.
			Dim result = GetLogAsString(False).SaveAsString(dlgSave.FileName)

			If result.Item1 Then
				App.Message("The log has been saved to the specified file.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
			Else
				App.Message($"There was an error saving the log to the specified file.{vbNewLine}{vbNewLine}    Error: {result.Item2}", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
			End If
		End If
	End Sub

	Private Sub ctxMenu_SaveToFile_AllCategories_Click(sender As Object, e As EventArgs) Handles ctxMenu_SaveToFile_AllCategories.Click
		dlgSave.Title = "Save current category log..."
		dlgSave.Filter = "Log Files (*.log)|*.log|All Files (*.*)|*.*"
		dlgSave.FileName = $"{App.Settings.Application.Name.MakeFilesystemLegal(False)}.log"

		If dlgSave.ShowDialog(Me) = DialogResult.OK Then
			' Writes every entry of activeLog, ignoring the checklist filters.
			Dim result = GetLogAsString(True).SaveAsString(dlgSave.FileName)

			If result.Item1 Then
				App.Message("The log has been saved to the specified file.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information, "\t\")
			Else
				App.Message($"There was an error saving the log to the specified file.{vbNewLine}{vbNewLine}    Error: {result.Item2}", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
			End If
		End If
	End Sub

	Private Sub ctxMenu_ClearLog_Click(sender As Object, e As EventArgs) Handles ctxMenu_ClearLog.Click
		App.Logging.Clear()

		Try
			' Calls the selection handler directly with the first item as both old and new item,
			' so activeLog reloads from the now-cleared live log. PopulateLogs always adds the
			' current log first.
			cboDates_SelectedItemChanged(cboDates, New ComboBoxEx.SelectedItemChangedEventArgs(CType(cboDates.GetFirstItem(), ComboBoxEx.ComboBoxExItem), CType(cboDates.GetFirstItem(), ComboBoxEx.ComboBoxExItem)))
		Catch ex As Exception
			App.Message($"Error clearing log: {ex.Message}", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
		End Try
	End Sub
#End Region

#Region "Control Population"
	Private Sub PopulateLogs()
		' Each .log file found becomes an item after the "Previous" separator. Its full path is
		' stored as Data for cboDates_SelectedItemChanged to load.
		Dim logs As Directory.FileItems = Directory.GetFilesFast(App.Locations.Path.Logs, "*.log", 0L, 1L, -1L)
		Dim active As String = "- current log -"

		' Populate the log categories.
		With cboDates
			.BeginUpdate()
			.Items.Clear()

			' Add the current log.
			.Items.Add(active, ComboBoxEx.GetTransparentImageBySize(16, 16))
			.Items.Add(New ComboBoxEx.ComboBoxExItemSeparator("Previous"))

			For Each log As Directory.FileItems.FileItem In logs.Items
				.Items.Add(log.Name, ComboBoxEx.GetTransparentImageBySize(16, 16), cboDates.ForeColor, log.PathAndFilename)
			Next

			.EndUpdate()
		End With
	End Sub

	Private Sub PopulateCategories()
		With lvwCategories
			.BeginUpdate()
			.Items.Clear()
			Dim groupCategory As ListViewGroup = .GetOrCreateGroup("Category")
			Dim groupLevel As ListViewGroup = .GetOrCreateGroup("Level")

			Dim categories As New List(Of String)

			For Each log As Entry In App.Logging.Entries
				' Duplicates are detected case-insensitively through the lower-cased list. The
				' casing of the first occurrence is the one displayed.
				If log.Category IsNot Nothing AndAlso Not categories.Contains(log.Category.ToLower()) Then
					categories.Add(log.Category.ToLower())
					.Items.Add(New ListViewItem(log.Category) With {.Group = groupCategory})
				End If
			Next

			' Populate the log levels.
			.Items.Add(New ListViewItem("Debug") With {.Group = groupLevel, .Tag = Levels.Debug})
			.Items.Add(New ListViewItem("Verbose") With {.Group = groupLevel, .Tag = Levels.Verbose})
			.Items.Add(New ListViewItem("Information") With {.Group = groupLevel, .Checked = True, .Tag = Levels.Information})
			.Items.Add(New ListViewItem("Warning") With {.Group = groupLevel, .Checked = True, .Tag = Levels.Warning})
			.Items.Add(New ListViewItem("Fatal") With {.Group = groupLevel, .Checked = True, .Tag = Levels.Fatal})
			.SetGroupState(ListView.ListViewGroupState.Collapsible)

			.EndUpdate()
		End With
	End Sub

	Private Sub PopulateEntries()
		With lvwEntries
			.BeginUpdate()
			.Items.Clear()

			For Each logEntry As Entry In activeLog

				For Each category As ListViewItem In lvwCategories.Items
					' Ensure it's a checked category.

					If category.Checked Then
						Dim text As String = category.Text.ToLower()

						' Ensure it meets the criteria.
						If (text <> logEntry.Category?.ToLower()) AndAlso (text <> logEntry.Level.ToString().ToLower()) Then Continue For

						' Tag keeps the Entry so GetLogAsString(False) can rebuild exactly the
						' displayed rows.
						Dim item As New ListViewItem(logEntry.Time.ToString()) With {.Tag = logEntry}
						item.SubItems.Add(logEntry.Text)
						.Items.Add(item)
						Exit For
					End If
				Next
			Next

			.EndUpdate()
		End With
	End Sub
#End Region

	Private Function GetLogAsString(allCategories As Boolean) As String
		Dim result As New StringBuilder

		' Rows below are tab-separated. The loader skips this first line, whatever its contents.
		result.AppendLine("time,category,level,text")

		If allCategories Then
			For Each entry As Entry In activeLog
				' Time is written in the current culture's format and read back with Date.TryParse
				' when a saved log is opened.
				result.Append(entry.Time.ToString())
				result.Append(vbTab)
				result.Append(entry.Category)
				result.Append(vbTab)
				result.Append(entry.Level.ToString())
				result.Append(vbTab)
				result.AppendLine(entry.Text)
			Next
		Else
			For Each displayed As ListViewItem In lvwEntries.Items
				Dim entry As Entry = DirectCast(displayed.Tag, Entry)
				result.Append(entry.Time.ToString())
				result.Append(vbTab)
				result.Append(entry.Category)
				result.Append(vbTab)
				result.Append(entry.Level.ToString())
				result.Append(vbTab)
				result.AppendLine(entry.Text)
			Next
		End If

		Return result.ToString()
	End Function
End Class
End Namespace
