' Tracks the forms an application registers with it, restores and saves their window metrics
' through the owning App's settings, applies the active theme, and records which forms were open
' so they can be reopened later. Register attaches ResizeEnd and FormClosing handlers. Those
' handlers save metrics through Update, and closing also unregisters the form, so each
' registration lasts until the form closes. Keys named "{form name}.IsOpen" are written by
' Register, removed on a user close and read by OpenAutoForms and ShouldAutoOpen. The Show methods
' open the built-in dialogs and tool windows, and the tool windows are kept as single instances on
' the App.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports System.Xml.Serialization

Imports VellaZa.Suite.Controls.ExtensionMethods
Imports VellaZa.Suite.Core.AppFramework.Forms
Imports VellaZa.Suite.Core.AppFramework.Forms.Editors
Imports VellaZa.Suite.Core.AppFramework.Settings
Imports VellaZa.Suite.Core.AppFramework.Theming
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Metro.Forms

Imports Newtonsoft.Json

Namespace AppFramework
	<EditorBrowsable(EditorBrowsableState.Advanced)>
	<JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
	<XmlType("VellaZa.Suite.Core.AppFramework.AppForms")>
	Public Class AppForms
#Region "Fields"
		''' <summary>
		''' Kept out of XML, JSON and data-contract output, so serializing this object never writes
		''' the owning App.
		''' </summary>
		<XmlIgnore>
		<JsonIgnore>
		<IgnoreDataMember>
		Friend _parent As App
		''' <summary>
		''' Maps each registered form to the options it was registered with. Register, Unregister,
		''' Update and both handlers check membership here, and FormClosing reads the OpenState flag
		''' back from it.
		''' </summary>
		Private _registered As Dictionary(Of Form, RegisterFormOptions)
		Private _Theming As Themes
#End Region

#Region "Constructors & Destructors"
		Public Sub New(app As App)
			_parent = app
			_registered = New Dictionary(Of Form, RegisterFormOptions)
			' The Themes object shares the same App. The Theming setter can replace it, and
			' Unregister cleans the cache of whichever instance is current.
			_Theming = New Themes(_parent)
		End Sub
#End Region

#Region "Properties"
		<XmlIgnore>
		<IgnoreDataMember>
		<JsonIgnore>
		Public ReadOnly Property Parent As App
			Get
				Return _parent
			End Get
		End Property

		<Category("")>
		<Description("")>
		<Browsable(True)>
		<XmlIgnore>
		Public ReadOnly Property Registered As ReadOnlyDictionary(Of Form, RegisterFormOptions)
			Get
				' A new read-only wrapper is made on each call, but it views the live dictionary,
				' so later registrations show through it.
				Return New ReadOnlyDictionary(Of Form, RegisterFormOptions)(_registered)
			End Get
		End Property

		<Category("")>
		<Description("")>
		<Browsable(True)>
		<XmlIgnore>
		Public Property Theming As Themes
			Get
				Return _Theming
			End Get
			Set
				_Theming = Value
			End Set
		End Property
#End Region

#Region "Methods"
		''' <summary>
		''' Returns False and changes nothing if the form is already registered. Otherwise it builds
		''' the metric mask, hooks events, themes, applies stored metrics and, on first launch,
		''' centres the form.
		''' </summary>
		Public Function Register(form As Form, Optional options As RegisterFormOptions = RegisterFormOptions.Auto) As Boolean
			If _registered.ContainsKey(form) Then Return False

			Dim _metricOptions As Metric.StoreFlags
			' Explicit options map each Metrics flag one to one. Auto ignores them: it always
			' stores location and state, and adds size only for resizable forms. Example: Auto on
			' a FixedDialog form gives Location and State; MetricsLocation with Theming gives
			' Location only.
			If Not options.HasFlag(RegisterFormOptions.Auto) Then
				If options.HasFlag(RegisterFormOptions.MetricsLocation) Then _metricOptions = _metricOptions Or Metric.StoreFlags.Location
				If options.HasFlag(RegisterFormOptions.MetricsSize) Then _metricOptions = _metricOptions Or Metric.StoreFlags.Size
				If options.HasFlag(RegisterFormOptions.MetricsState) Then _metricOptions = _metricOptions Or Metric.StoreFlags.State
			Else
				_metricOptions = _metricOptions Or Metric.StoreFlags.Location
				_metricOptions = _metricOptions Or Metric.StoreFlags.State
				If form.FormBorderStyle = FormBorderStyle.Sizable OrElse
				   form.FormBorderStyle = FormBorderStyle.SizableToolWindow OrElse
				   (TypeOf form Is MetroForm AndAlso CType(form, MetroForm).Sizable) Then
					_metricOptions = _metricOptions Or Metric.StoreFlags.Size
				End If
			End If

			' Forms that share a Name share this one key.
			If options.HasFlag(RegisterFormOptions.OpenState) Then Parent.Settings.System.Properties.Add($"{form.Name}.IsOpen", True)

			AddHandler form.ResizeEnd, AddressOf Form_ResizeEnd
			AddHandler form.FormClosing, AddressOf Form_FormClosing

			_registered.Add(form, options)

			' Theming runs only when it is enabled app-wide and a theme is active. The cache is
			' refreshed before Apply so the form's controls are picked up.
			If _parent.Settings.Application.EnableTheming AndAlso _Theming.Active IsNot Nothing Then
				If options.HasFlag(RegisterFormOptions.Auto) OrElse options.HasFlag(RegisterFormOptions.Theming) Then
					_Theming.RefreshCache(False)
					_Theming.Active.Apply(form, True)
				End If
			End If

			' Called even when the mask is empty, for example with options None.
			_parent.Settings.System.Metrics.Apply(form, _metricOptions)

			' Centring happens only on first launch and only while Location is still (0,0). The
			' owner takes precedence, so PositionToParentOnFirstOpen on a form with no Owner
			' leaves it where it is.
			If _parent.Statistics.IsFirstLaunch Then
				If form.Location.IsEmpty Then
					If form.Owner IsNot Nothing AndAlso (options.HasFlag(RegisterFormOptions.Auto) OrElse options.HasFlag(RegisterFormOptions.PositionToParentOnFirstOpen)) Then
						form.CenterWithinParent(form.Owner)
					ElseIf (options.HasFlag(RegisterFormOptions.Auto) OrElse options.HasFlag(RegisterFormOptions.PositionToScreenOnFirstOpen)) Then
						form.CenterWithinScreen(False)
					End If
				End If
			End If

			Return True
		End Function

		''' <summary>
		''' Drops the form's theme-cache entry and detaches both handlers. The result of Remove is
		''' True here because membership was checked first.
		''' </summary>
		Public Function Unregister(form As Form) As Boolean
			If Not _registered.ContainsKey(form) Then Return False

			If _Theming.ControlCache.ContainsKey(form) Then _Theming.ControlCache.Remove(form)

			RemoveHandler form.FormClosing, AddressOf Form_FormClosing
			RemoveHandler form.ResizeEnd, AddressOf Form_ResizeEnd
			Return _registered.Remove(form)
		End Function

		Public Sub Update(form As Form)
			' Both event handlers check membership before calling, so only outside callers can hit
			' this exception.
			If Not _registered.ContainsKey(form) Then Throw New InvalidOperationException("The specified form must be registered with Forms.Register() before Update() can be called upon it.")

			_parent.Settings.System.Metrics.Update(form)
		End Sub

		''' <summary>
		''' Collects the first dot-separated segment of every settings key that ContainsField
		''' matches on "IsOpen" as field 1. Example: "MainForm.IsOpen" yields "MainForm". The stored
		''' value is not checked.
		''' </summary>
		Public Function OpenAutoForms() As List(Of String)
			Dim _openAutoForms As New List(Of String)
			Dim _allOpenForms As Dictionary(Of String, Object) = _parent.Settings.System.Properties.GetList()

			For Each _formProperty As KeyValuePair(Of String, Object) In _allOpenForms
				If StringExtensions.ContainsField(_formProperty.Key, ".", "IsOpen", 1, StringSplitOptions.RemoveEmptyEntries) Then
					Dim _formName As String() = _formProperty.Key.Split("."c)
					_openAutoForms.Add(_formName(0))
				End If
			Next
			Return _openAutoForms
		End Function

		''' <summary>
		''' Reads the same key that Register writes for OpenState.
		''' </summary>
		Public Function ShouldAutoOpen(form As Form) As Boolean
			Return Parent.Settings.System.Properties.Item(Of Boolean)($"{form.Name}.IsOpen")
		End Function

		Public Function ShouldAutoOpen(formName As String) As Boolean
			Return Parent.Settings.System.Properties.Item(Of Boolean)($"{formName}.IsOpen")
		End Function

		''' <summary>
		''' The parent parameter hides the Parent property, so these methods reach the App through
		''' Me.Parent.
		''' </summary>
		Public Sub ShowBackupRestore(Optional parent As Form = Nothing)
			If Me.Parent.PluginHost IsNot Nothing Then Me.Parent.PluginHost.OnShowingBackupRestore(EventArgs.Empty)

			Using _f As New BackupRestore(Me.Parent)
				Me.Parent.Forms.Register(_f, RegisterFormOptions.Auto)
				_f.ShowDialog(parent)

				' Read after ShowDialog returns. By then the closing handler has already saved the
				' dialog's metrics and unregistered it, and the Using block then disposes it.
				If _f.BackupRestoreResult = BackupRestore.BackupRestoreResults.RestartRequired Then Me.Parent.Settings.System.RestartRequired = True
			End Using
		End Sub

		Public Function ShowLog(Optional parent As Form = Nothing) As Forms.Logging
			' A logging form that was closed and disposed is rebuilt. A hidden one is made visible
			' again and brought forward.
			If Me.Parent.LoggingForm Is Nothing OrElse Me.Parent.LoggingForm.IsDisposed Then
				Me.Parent.LoggingForm = New Forms.Logging(Me.Parent)
				Me.Parent.LoggingForm.Show(parent)
			Else
				Me.Parent.LoggingForm.Visible = True
				Me.Parent.LoggingForm.BringToFront()
			End If
			Return Me.Parent.LoggingForm
		End Function

		Public Sub ShowAbout(Optional parent As Form = Nothing)
			Using _f As New AboutMetroForm(Me.Parent)
				If Me.Parent.PluginHost IsNot Nothing Then Me.Parent.PluginHost.OnShowingAbout(EventArgs.Empty)
				_f.ShowDialog(parent)
			End Using
		End Sub

		Public Function ShowThemeEditor(Optional parent As Form = Nothing) As ThemeEditor
			' The stored editor is reused whenever the App field holds one. The plugin host is
			' notified only when a new editor is created.
			If Me.Parent.ThemeEditorForm Is Nothing Then
				If Me.Parent.PluginHost IsNot Nothing Then Me.Parent.PluginHost.OnShowingThemeEditor(EventArgs.Empty)
				Me.Parent.ThemeEditorForm = New ThemeEditor(Me.Parent)
				Me.Parent.ThemeEditorForm.Show(parent)
			Else
				Me.Parent.ThemeEditorForm.BringToFront()
			End If
			Return Me.Parent.ThemeEditorForm
		End Function

		''' <summary>
		''' A reused editor keeps the options and IgnoreControls it was created with. Only a newly
		''' created editor receives the arguments passed here.
		''' </summary>
		Public Function ShowLanguageEditor(options As LanguageEditor.LanguageOptions, Optional parent As Form = Nothing, Optional ignoreControls As List(Of Object) = Nothing) As LanguageEditor
			If Me.Parent.LanguageEditorForm Is Nothing Then
				If Me.Parent.PluginHost IsNot Nothing Then Me.Parent.PluginHost.OnShowingLanguageEditor(EventArgs.Empty)
				Me.Parent.LanguageEditorForm = New LanguageEditor(Me.Parent, options, Nothing) With {
					.IgnoreControls = ignoreControls
				}
				Me.Parent.LanguageEditorForm.Show(parent)
			Else
				Me.Parent.LanguageEditorForm.BringToFront()
			End If
			Return Me.Parent.LanguageEditorForm
		End Function
#End Region


#Region "Event Handlers"
		''' <summary>
		''' Triggers logic between when a registered form's <see cref="Form.ResizeEnd"/> event is called so that 
		''' applicable windows are updated in <see cref="Metric"/> storage.
		''' </summary>
		''' <param name="sender">Registered form that was resized.</param>
		Private Sub Form_ResizeEnd(sender As Object, e As EventArgs)
			If _registered.ContainsKey(DirectCast(sender, Form)) Then Update(DirectCast(sender, Form))
		End Sub
		''' <summary>
		''' Triggers logic between when a registered form's <see cref="Form.FormClosing"/> event is called so that 
		''' applicable windows are updated in <see cref="Metric"/> storage.
		''' </summary>
		''' <param name="sender">Registered form that is closing.</param>
		Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs)
			Dim _form As Form = DirectCast(sender, Form)
			If _registered.ContainsKey(_form) Then
				If _registered(_form).HasFlag(RegisterFormOptions.OpenState) Then
					' The key is kept when the close comes from app exit or Windows shutdown, so
					' the form is reported as open on the next launch. A user close removes it.
					If e.CloseReason = CloseReason.None OrElse e.CloseReason = CloseReason.UserClosing Then Parent.Settings.System.Properties.Remove($"{_form.Name}.IsOpen")
				End If
				' Metrics are saved before Unregister, while the form is still in the dictionary
				' that Update requires.
				Update(_form)
				Unregister(_form)
			End If
		End Sub
#End Region

#Region "Constants & Enumurables"
		''' <summary>
		''' Values 1 to 64 are single bits. MetricsAll is 7 (1+2+4) and All is 127 (1 through 64).
		''' Auto is bit 16, so it can be combined with any of them, and Register treats Auto as
		''' covering metrics, theming and first-open positioning.
		''' </summary>
		<Flags>
		<EditorBrowsable(EditorBrowsableState.Advanced)>
		<XmlType("VellaZa.Suite.Core.AppFramework.AppForms.RegisterFormOptions")>
		Public Enum RegisterFormOptions
			None = 0
			MetricsLocation = 1
			MetricsSize = 2
			MetricsState = 4
			Theming = 8
			OpenState = 16
			PositionToParentOnFirstOpen = 32
			PositionToScreenOnFirstOpen = 64
			Auto = 65536
			MetricsAll = 7
			All = 127
			''' <summary>
			''' Asked for by forms that are toggled open and shut. Register keeps these with the form
			''' and does not act on them.
			''' </summary>
			HandleMessagesAfterClose = 128
			NoRepopulateUserSettings = 256
		End Enum
#End Region
	End Class
End Namespace
