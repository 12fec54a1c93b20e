' Builds a tree of the translatable text in one or more forms and lets the user edit a translated
' caption and tooltip for each node, applying each edit to the live control at once.
' LanguageOptions carries the forms, and each TranslatableForm pairs a form with its ToolTip
' component and filter options. PopulateSections walks each form's control hierarchy through
' GetChildControls, creating one ControlNode per kept control. Each ControlNode owns a
' LanguageProperties that records the control's original text when the node is built and pushes
' translated text back to the control. The editor's SelectedControl setter fills the property
' panel with userFired cleared, so the TextChanged handlers only write to the selected node after
' that load has finished.
Imports System.ComponentModel
Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Core.AppFramework
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Metro.Forms.Controls

Namespace AppFramework.Forms.Editors

''' <summary>
''' Represents the language form editor.
''' </summary>
Public Class LanguageEditor
    Inherits Form

    Private Class ControlsCollection

        Friend Property Children() As List(Of Control)
        Friend Property Strings() As Dictionary(Of String, String)

        Public Sub New()
        End Sub

    End Class

#Region " Options Class "

    ''' <summary>
    ''' Holds the forms the editor walks; PopulateSections builds one root tree node per entry whose
    ''' Form is set.
    ''' </summary>
    Public Class LanguageOptions

#Region " Fields "

        Private _translatableForms As List(Of TranslatableForm)

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Copies the array into a new list, so later changes to the caller's array do not reach
        ''' the editor.
        ''' </summary>
        Public Sub New(forms() As TranslatableForm)
            _translatableForms = New List(Of TranslatableForm)
            For Each frm In forms
                _translatableForms.Add(frm)
            Next
        End Sub

        ''' <summary>
        ''' Starts with an empty list, which gives an empty Controls tree until forms are added
        ''' through TranslatableForms.
        ''' </summary>
        Public Sub New()
            _translatableForms = New List(Of TranslatableForm)
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property TranslatableForms() As List(Of TranslatableForm)
            Get
                Return _translatableForms
            End Get
        End Property

#End Region

    End Class

#End Region

#Region " LanguageProperties Class "

    ''' <summary>
    ''' Keeps the original and translated caption and tooltip for one tree node, reading from and
    ''' writing to the object held by the owning ControlNode.
    ''' </summary>
    Public Class LanguageProperties

#Region " Fields "

        Private _parent As ControlNode
        Private _toolTipControl As ToolTip
        Private _canTranslate As Boolean = True

        ''' <summary>
        ''' Protected Friend so derived classes that override SetOriginalText can store the captured
        ''' caption.
        ''' </summary>
        Protected Friend _originalText As String = ""

        Private _translatedText As String = ""
        Protected Friend _originalToolTipText As String = ""

        Private _translatedToolTipText As String = ""

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' SetOriginalText runs here, so the caption is captured as soon as the node exists and
        ''' before any translation is applied.
        ''' </summary>
        Public Sub New(parent As ControlNode, toolTipControl As ToolTip)
            _parent = parent
            _toolTipControl = toolTipControl
            SetOriginalText()
        End Sub

#End Region

#Region " Properties "

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Friend Overridable ReadOnly Property Parent() As ControlNode
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property ToolTipControl() As ToolTip
            Get
                Return _toolTipControl
            End Get
        End Property

        <Category("")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        Public Property CanTranslate() As Boolean
            Get
                Return _canTranslate
            End Get
            Set
                _canTranslate = Value
            End Set
        End Property

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Overridable ReadOnly Property OriginalText() As String
            Get
                Return _originalText
            End Get
        End Property

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Overridable Property TranslatedText() As String
            Get
                Return _translatedText
            End Get
            Set
                _translatedText = Value
                SetTranslatedText()
            End Set
        End Property

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Overridable ReadOnly Property OriginalToolTipText() As String
            Get
                Return _originalToolTipText
            End Get
        End Property

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Overridable Property TranslatedToolTipText() As String
            Get
                Return _translatedToolTipText
            End Get
            Set
                _translatedToolTipText = Value
                SetTranslatedToolTipText()
            End Set
        End Property

#End Region

#Region " Internals "

        ''' <summary>
        ''' Records the caption as the original and clears any translation. The original tooltip is
        ''' read only when a ToolTip component was supplied: a Control asks the ToolTip, a
        ''' ToolStripItem uses its own ToolTipText, and anything else gets an empty string. Without
        ''' a ToolTip component both tooltip values keep their current contents.
        ''' </summary>
        Friend Sub SetDefault(defaultText As String)
            _originalText = defaultText
            _translatedText = ""
            If _toolTipControl IsNot Nothing Then
                _originalToolTipText = If(TypeOf _parent.Control Is Control, _toolTipControl.GetToolTip(CType(_parent.Control, Control)), If(TypeOf _parent.Control Is ToolStripItem, CType(_parent.Control, ToolStripItem).ToolTipText, ""))
                _translatedToolTipText = ""
            End If
        End Sub

        ''' <summary>
        ''' Writes the original caption back to the control through the property setter, then clears
        ''' the stored translation so the editor shows an empty translated box again.
        ''' </summary>
        Friend Sub Reset()
            TranslatedText = _originalText
            _translatedText = ""
        End Sub

        ''' <summary>
        ''' Same two steps as Reset, applied to the tooltip.
        ''' </summary>
        Friend Sub ResetToolTip()
            TranslatedToolTipText = _originalToolTipText
            _translatedToolTipText = ""
        End Sub

#End Region

#Region " Protected Friend Functions "

        ''' <summary>
        ''' Nodes without a control keep empty texts, and forms are marked not translatable. The
        ''' type checks are ordered so that MenuStrip is tested before the general Control branch,
        ''' and GradientPanel is read through Title instead of Text. An object matching no branch,
        ''' such as a ToolStripItem that is neither a menu item nor a status label, keeps an empty
        ''' original.
        ''' </summary>
        Protected Friend Overridable Sub SetOriginalText()
            If _parent Is Nothing OrElse _parent.Control Is Nothing Then
                _originalText = ""
                _translatedText = ""
                Return
            End If
            If TypeOf _parent.Control Is Form Then
                _originalText = ""
                _canTranslate = False
                Return
            End If

            ' Reset to True on each call because an earlier call on a form node may have cleared
            ' it.
            _canTranslate = True
            If TypeOf _parent.Control Is MenuStrip Then
                SetDefault(CType(_parent.Control, MenuStrip).Text)
            ElseIf TypeOf _parent.Control Is ToolStripMenuItem Then
                SetDefault(CType(_parent.Control, ToolStripMenuItem).Text)
            ElseIf TypeOf _parent.Control Is ToolStripStatusLabel Then
                SetDefault(CType(_parent.Control, ToolStripStatusLabel).Text)
            ElseIf TypeOf _parent.Control Is GradientPanel Then
                SetDefault(CType(_parent.Control, GradientPanel).Title)
            ElseIf TypeOf _parent.Control Is Control Then
                SetDefault(CType(_parent.Control, Control).Text)
            End If
        End Sub

        ''' <summary>
        ''' Applies the stored translation to the matching property of the live object, using the
        ''' same null and form guards as SetOriginalText.
        ''' </summary>
        Protected Friend Overridable Sub SetTranslatedText()
            If _parent Is Nothing OrElse _parent.Control Is Nothing Then
                _originalText = ""
                _translatedText = ""
                Return
            End If
            If TypeOf _parent.Control Is Form Then
                _originalText = ""
                _canTranslate = False
                Return
            End If
            If TypeOf _parent.Control Is MenuStrip Then
                CType(_parent.Control, MenuStrip).Text = _translatedText
            ElseIf TypeOf _parent.Control Is ToolStrip Then
                CType(_parent.Control, ToolStrip).Text = _translatedText
            ElseIf TypeOf _parent.Control Is ToolStripMenuItem Then
                CType(_parent.Control, ToolStripMenuItem).Text = _translatedText
            ElseIf TypeOf _parent.Control Is GradientPanel Then
                CType(_parent.Control, GradientPanel).Title = _translatedText
            ElseIf TypeOf _parent.Control Is Control Then
                CType(_parent.Control, Control).Text = _translatedText
            End If
        End Sub

        ''' <summary>
        ''' Does nothing when the owning TranslatableForm has no ToolTip component. ToolStripItems
        ''' carry their own ToolTipText, while ordinary controls have their tooltip set through the
        ''' form's ToolTip component.
        ''' </summary>
        Protected Friend Overridable Sub SetTranslatedToolTipText()
            If _parent.TranslatableForm.ToolTipControl Is Nothing Then Return

            If TypeOf _parent.Control Is Form Then
                _canTranslate = False
            ElseIf TypeOf _parent.Control Is ToolStripItem Then
                CType(_parent.Control, ToolStripItem).ToolTipText = _translatedToolTipText
            ElseIf TypeOf _parent.Control Is Control Then
                _parent.TranslatableForm.ToolTipControl.SetToolTip(CType(_parent.Control, Control), _translatedToolTipText)
            End If
        End Sub

#End Region

    End Class

#End Region

#Region " Used Classes "

    ''' <summary>
    ''' Pairs a form with the ToolTip component that holds its tooltips and the options that control
    ''' which child controls enter the tree.
    ''' </summary>
    Public Class TranslatableForm

        ''' <summary>
        ''' Flag values combine bitwise; GetChildControls tests IgnoreControlsWithEmptyText with
        ''' HasFlag.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <Flags>
        Public Enum TranslatableFormOptions
            None = 0
            IgnoreControlsWithEmptyText = 1
        End Enum

        Private _form As Form
        Private _toolTipControl As ToolTip
        ''' <summary>
        ''' Constructors that take no options keep this default, so those forms skip Buttons, Labels
        ''' and leaf controls whose text is empty.
        ''' </summary>
        Private _options As TranslatableFormOptions = TranslatableFormOptions.IgnoreControlsWithEmptyText
        Private _ignoreControls As List(Of String)

        Public Sub New(form As Form, toolTipControl As ToolTip, options As TranslatableFormOptions, ignoreControls() As String)
            _form = form
            _toolTipControl = toolTipControl
            _options = options
            _ignoreControls = New List(Of String)()
            For Each s In ignoreControls
                _ignoreControls.Add(s)
            Next
        End Sub

        Public Sub New(form As Form, toolTipControl As ToolTip, options As TranslatableFormOptions)
            _form = form
            _toolTipControl = toolTipControl
            _options = options
            _ignoreControls = New List(Of String)()
            For Each s In IgnoreControls
                _ignoreControls.Add(s)
            Next
        End Sub

        Public Sub New(form As Form, toolTipControl As ToolTip)
            _form = form
            _toolTipControl = toolTipControl
        End Sub

        Public Sub New(form As Form)
            _form = form
        End Sub

        Public ReadOnly Property Form() As Form
            Get
                Return _form
            End Get
        End Property

        Public ReadOnly Property ToolTipControl() As ToolTip
            Get
                Return _toolTipControl
            End Get
        End Property

        Public ReadOnly Property Options() As TranslatableFormOptions
            Get
                Return _options
            End Get
        End Property

        Public ReadOnly Property IgnoreControls() As List(Of String)
            Get
                Return _ignoreControls
            End Get
        End Property

        ''' <summary>
        ''' Returns the form's name when it has one, otherwise the type name from the base
        ''' implementation.
        ''' </summary>
        Public Overrides Function ToString() As String
            If _form IsNot Nothing AndAlso _form.Name.IsNotEmpty Then
                Return _form.Name
            End If
            Return MyBase.ToString
        End Function

    End Class

    ''' <summary>
    ''' Tree node for one control or menu item. The node's caption is the control's name, its hover
    ''' text is the control's type name, and its icon is chosen from the control's type.
    ''' </summary>
    Public Class ControlNode
        Inherits TreeNode

#Region " Fields "

        Private _translatableForm As TranslatableForm
        Private _control As Object
        Private _languageProperties As LanguageProperties

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' _control and _translatableForm must be assigned before LanguageProperties is created,
        ''' because that constructor reads the control's caption through this node straight away.
        ''' </summary>
        Public Sub New(ctrl As Object, translatableForm As TranslatableForm)
            _control = ctrl
            _translatableForm = translatableForm
            _languageProperties = New LanguageProperties(Me, translatableForm.ToolTipControl)

            ToolTipText = TypeName(ctrl)
            Text = GetControlName()
            SetImageName()
        End Sub

#End Region

#Region " Properties "

        Public ReadOnly Property TranslatableForm() As TranslatableForm
            Get
                Return _translatableForm
            End Get
        End Property

        <Category("")>
        <DefaultValue(GetType(Object), Nothing)>
        <Description("")>
        <Browsable(True)>
        Public Property Control() As Object
            Get
                Return _control
            End Get
            Set
                _control = Value
            End Set
        End Property

        <Category("")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property LanguageProperties() As LanguageProperties
            Get
                Return _languageProperties
            End Get
            Set
                _languageProperties = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Reads Name from a Control or ToolStripItem. Any other object, for example a plain
        ''' string, yields "&lt;Unknown: String&gt;".
        ''' </summary>
        Public Function GetControlName() As String
            If TypeOf _control Is System.Windows.Forms.Control Then
                Return CType(_control, System.Windows.Forms.Control).Name
            ElseIf TypeOf _control Is Form Then
                Return CType(_control, Form).Name
            ElseIf TypeOf _control Is ToolStripItem Then
                Return CType(_control, ToolStripItem).Name
            ElseIf TypeOf _control Is SplitterPanel Then
                Return CType(_control, SplitterPanel).Name
            Else
                Return $"<Unknown: {TypeName(_control)}>"
            End If
        End Function

        ''' <summary>
        ''' Any Form subclass reports "Form" instead of its concrete type name; other objects report
        ''' TypeName, such as "Button".
        ''' </summary>
        Public Function GetControlType() As String
            If TypeOf _control Is Form Then
                Return "Form"
            Else
                Return TypeName(_control)
            End If
        End Function

        Private Sub SetImageName()
            ' The final key is "ui" plus this name and must match a key set on imlImages. For
            ' example, a Separator gives "uiVellaZaSeparator". Derived types are tested before
            ' the WinForms base types they inherit from.
            Dim img = "Blank"
            If TypeOf _control Is Form Then
                img = "Form"
            ElseIf TypeOf _control Is VellaZa.Suite.Controls.Button Then
                img = "Button"
            ElseIf TypeOf _control Is TextBoxEx Then
                img = "TextBox"
            ElseIf TypeOf _control Is SimpleLabel Then
                img = "Label"
            ElseIf TypeOf _control Is ScrollLabel Then
                img = "VellaZaScrollLabel"
            ElseIf TypeOf _control Is VellaZa.Suite.Controls.RichTextBox Then
                img = "RichTextBox"
            ElseIf TypeOf _control Is Strength Then
                img = "VellaZaStrength"
            ElseIf TypeOf _control Is Separator Then
                img = "VellaZaSeparator"
            ElseIf TypeOf _control Is BorderPanel Then
                img = "VellaZaBorder"
            ElseIf TypeOf _control Is GradientPanel Then
                img = "VellaZaGradientPanel"
            ElseIf TypeOf _control Is VellaZa.Suite.Controls.ProgressBar Then
                img = "ProgressBar"
            ElseIf TypeOf _control Is SimpleGradientPanel Then
                img = "VellaZaGradientPanel"
            ElseIf TypeOf _control Is MetroSeparator Then
                img = "VellaZaSeparator"
            ElseIf TypeOf _control Is MetroCheckBox Then
                img = "VellaZaMetroCheckBox"
            ElseIf TypeOf _control Is MetroPanel Then
                img = "VellaZaGradientPanel"
            ElseIf TypeOf _control Is HotKeyTextBox Then
                img = "VellaZaHotKeyTextBox"
            ElseIf TypeOf _control Is System.Windows.Forms.LinkLabel Then
                img = "LinkLabel"
            ElseIf TypeOf _control Is System.Windows.Forms.Label Then
                img = "Label"
            ElseIf TypeOf _control Is System.Windows.Forms.Button Then
                img = "Button"
            ElseIf TypeOf _control Is System.Windows.Forms.CheckBox Then
                img = "CheckBox_Checked"
            ElseIf TypeOf _control Is System.Windows.Forms.RadioButton Then
                img = "RadioButton"
            ElseIf TypeOf _control Is System.Windows.Forms.ProgressBar Then
                img = "ProgressBar"
            ElseIf TypeOf _control Is System.Windows.Forms.TextBox Then
                img = "TextBox"
            ElseIf TypeOf _control Is System.Windows.Forms.RichTextBox Then
                img = "RichTextBox"
            ElseIf TypeOf _control Is System.Windows.Forms.TreeView Then
                img = "TreeView"
            ElseIf TypeOf _control Is System.Windows.Forms.ListView Then
                img = "ListView"
            ElseIf TypeOf _control Is System.Windows.Forms.GroupBox Then
                img = "GroupBox"
            ElseIf TypeOf _control Is System.Windows.Forms.SplitContainer Then
                img = "SplitContainer"
            ElseIf TypeOf _control Is System.Windows.Forms.Panel Then
                img = "Panel"
            ElseIf TypeOf _control Is System.Windows.Forms.TabControl Then
                img = "TabControl"

            ElseIf TypeOf _control Is System.Windows.Forms.MenuStrip Then
                img = "MenuStrip"
            ElseIf TypeOf _control Is System.Windows.Forms.StatusStrip Then
                img = "StatusStrip"
            ElseIf TypeOf _control Is System.Windows.Forms.ToolStrip Then
                img = "ToolStrip"

            Else
                Console.WriteLine($"Image not set for control: {TypeName(_control)}")
            End If
            ' An unmatched type keeps "Blank", so it gets the key "uiBlank" after the console
            ' message.
            img = $"ui{img}"
            ImageKey = img
            StateImageKey = img
            SelectedImageKey = img
        End Sub

    End Class

#End Region

#Region " Fields "

    ''' <summary>
    ''' The App passed to the constructor.
    ''' </summary>
    Private _app As App
    Private langControls As ControlsCollection = New ControlsCollection()
    ''' <summary>
    ''' False while code loads values into the property panel, so the TextChanged and CheckedChanged
    ''' handlers skip writing those values back to the selected node.
    ''' </summary>
    Private userFired As Boolean
    Private _options As LanguageOptions

    ''' <summary>
    ''' Objects listed here, together with everything inside them, are left out of the tree. They
    ''' are matched by reference in IsIgnoredControl.
    ''' </summary>
    Private _ignoreControls As List(Of Object)
    Private _selectedControl As ControlNode

#End Region

#Region " Enumerations "

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Private Enum Sections
        ''' <summary>
        ''' The values follow the order of the items that PopulateControls adds to cboSections,
        ''' which cboSections_SelectedItemChanged relies on when it maps the selected index.
        ''' </summary>
        Controls
        Dialogs
        Messages
    End Enum

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' InitializeComponent must run first because the designer creates the controls the rest of the
    ''' editor uses.
    ''' </summary>
    Public Sub New(parent As App, options As LanguageOptions, Optional ignoreControls As List(Of Object) = Nothing)
        InitializeComponent()

        _app = parent
        _options = options
        Me.IgnoreControls = ignoreControls
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Options() As LanguageOptions
        Get
            Return _options
        End Get
    End Property

    Public Property IgnoreControls() As List(Of Object)
        Get
            Return _ignoreControls
        End Get
        Set
            _ignoreControls = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a node fills the whole property panel; assigning Nothing shows "-" and empty boxes
    ''' and disables the panel.
    ''' </summary>
    Friend Property SelectedControl() As ControlNode
        Get
            Return _selectedControl
        End Get
        Set
            _selectedControl = Value

            ' Cleared so that filling the text boxes and check boxes below does not write those
            ' values back to the control through the change handlers.
            userFired = False

            labProperties_ControlAttributes_Name.Text = If(_selectedControl IsNot Nothing, _selectedControl.GetControlName(), "-")
            labProperties_ControlAttributes_Type.Text = If(_selectedControl IsNot Nothing, _selectedControl.GetControlType(), "-")
            chkProperties_ControlAttributes_Flags_RightToLeft.Checked = _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form AndAlso CType(_selectedControl.Control, Form).RightToLeft = System.Windows.Forms.RightToLeft.Yes
            chkProperties_ControlAttributes_Flags_RightToLeft.Enabled = _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form
            chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Checked = _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form AndAlso CType(_selectedControl.Control, Form).RightToLeftLayout
            ' Mirror layout is offered only for a form whose right-to-left box is already checked.
            chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Enabled = _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form AndAlso chkProperties_ControlAttributes_Flags_RightToLeft.Checked

            lnkProperties_String_Default.Enabled = False
            txtProperties_Original.Text = If(_selectedControl IsNot Nothing, _selectedControl.LanguageProperties.OriginalText, "")
            txtProperties_Translated.Text = If(_selectedControl IsNot Nothing, _selectedControl.LanguageProperties.TranslatedText, "")
            ' The restore-default link is enabled only when a translation already exists, judged
            ' from the text just loaded.
            lnkProperties_String_Default.Enabled = txtProperties_Translated.TextLength > 0

            lnkProperties_StringToolTip_Default.Enabled = False
            txtProperties_OriginalToolTip.Text = If(_selectedControl IsNot Nothing, _selectedControl.LanguageProperties.OriginalToolTipText, "")
            txtProperties_TranslatedToolTip.Text = If(_selectedControl IsNot Nothing, _selectedControl.LanguageProperties.TranslatedToolTipText, "")
            lnkProperties_StringToolTip_Default.Enabled = txtProperties_TranslatedToolTip.TextLength > 0

            panelProperties.Enabled = Value IsNot Nothing
            If txtProperties_Translated.Enabled <> panelProperties.Enabled Then
                txtProperties_Translated.Enabled = panelProperties.Enabled
                txtProperties_TranslatedToolTip.Enabled = panelProperties.Enabled
            End If

            ' Form nodes are not translatable, so their translated boxes stay disabled even when
            ' the panel is enabled.
            txtProperties_Translated.Enabled = _selectedControl IsNot Nothing AndAlso Not (TypeOf (_selectedControl.Control) Is Form)
            txtProperties_TranslatedToolTip.Enabled = _selectedControl IsNot Nothing AndAlso Not (TypeOf (_selectedControl.Control) Is Form)

            ' From here on, edits typed by the user are applied to the selected node.
            userFired = True
        End Set
    End Property

#End Region

#Region " Form Events "

    Private Sub LanguageEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        MenuStrip.RenderMode = ToolStripRenderMode.Professional
        ' Builds the section list; this runs from Load so the designer controls and Options are
        ' both in place.
        PopulateControls()
    End Sub

    Private Sub LanguageEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

#End Region

#Region " MenuStrip Events "

    Private Sub mnuFile_LoadTranslation_Click(sender As Object, e As EventArgs) Handles mnuFile_LoadTranslation.Click
        dlgOpen.Title = "Load an existing translation file..."
        ' The first filter entry limits the dialog to .aft files, with a fallback to all files.
        dlgOpen.Filter = "Translation (*.aft)|*.aft|All Files (*.*)|*.*"

        dlgOpen.ShowDialog(Me)
    End Sub

    Private Sub mnuFile_SaveTranslation_Click(sender As Object, e As EventArgs) Handles mnuFile_SaveTranslation.Click

    End Sub

    Private Sub mnuFile_SaveTranslationAs_Click(sender As Object, e As EventArgs) Handles mnuFile_SaveTranslationAs.Click
        dlgSave.Title = "Save translation file..."
        dlgSave.Filter = "Translation (*.aft)|*.aft|All Files (*.*)|*.*"

        dlgSave.ShowDialog(Me)
    End Sub

    Private Sub mnuFile_Exit_Click(sender As Object, e As EventArgs) Handles mnuFile_Exit.Click
        Close()
    End Sub

    Private Sub mnuHelp_About_Click(sender As Object, e As EventArgs) Handles mnuHelp_About.Click
        MessageBox.Show($"Language Editor by Jane Doe{vbCrLf}http://www.author.example{vbCrLf}{vbCrLf}Part of the VellaZa.Suite.Core library.", "About", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

#End Region

#Region " cboSections Events "

    Private Sub cboSections_SelectedItemChanged(sender As Object, e As ComboBoxEx.SelectedItemChangedEventArgs) Handles cboSections.SelectedItemChanged
        ' The index matches the order in which PopulateControls adds items, for example index 1
        ' selects Sections.Dialogs.
        Select Case cboSections.SelectedIndex
            Case 0
                PopulateSections(Sections.Controls)
            Case 1
                PopulateSections(Sections.Dialogs)
            Case 2
                PopulateSections(Sections.Messages)
        End Select
    End Sub

#End Region

#Region " tvwSections Events "

    ''' <summary>
    ''' Clearing the selection empties the panel; a node that is not a ControlNode leaves the
    ''' current selection unchanged.
    ''' </summary>
    Private Sub tvwSections_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwSections.AfterSelect
        If tvwSections.SelectedNode Is Nothing Then
            SelectedControl = Nothing
            Return
        End If

        If TypeOf tvwSections.SelectedNode Is ControlNode Then SelectedControl = tvwSections.SelectedNode
    End Sub

#End Region

#Region " ControlAttributes Events "

    Private Sub chkProperties_ControlAttributes_Flags_RightToLeft_CheckedChanged(sender As Object, e As EventArgs) Handles chkProperties_ControlAttributes_Flags_RightToLeft.CheckedChanged
        ' Acts only for user clicks on a form node, because the SelectedControl setter sets
        ' Checked while userFired is False.
        If userFired AndAlso _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form Then
            CType(_selectedControl.Control, Form).RightToLeft = If(chkProperties_ControlAttributes_Flags_RightToLeft.Checked, System.Windows.Forms.RightToLeft.Yes, System.Windows.Forms.RightToLeft.No)
            ' Keeps the mirror-layout box enabled only while the form is right-to-left.
            chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Enabled = CType(_selectedControl.Control, Form).RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
    End Sub

    Private Sub chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout_CheckedChanged(sender As Object, e As EventArgs) Handles chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.CheckedChanged
        ' Same guard as the right-to-left handler: only user clicks on a form node change
        ' RightToLeftLayout.
        If userFired AndAlso _selectedControl IsNot Nothing AndAlso TypeOf (_selectedControl.Control) Is Form Then
            CType(_selectedControl.Control, Form).RightToLeftLayout = chkProperties_ControlAttributes_Flags_RightToLeft_MirrorLayout.Checked
        End If
    End Sub

#End Region

#Region " Language Property Events "

    Private Sub txtProperties_Original_TextChanged(sender As Object, e As EventArgs) Handles txtProperties_Original.TextChanged
        ' Enables the copy link whether or not the user typed the text, so it also updates when a
        ' node is loaded.
        lnkProperties_String_CopyToTranslated.Enabled = txtProperties_Original.TextLength > 0
        If Not userFired Then Return

        SelectedControl.LanguageProperties.TranslatedText = txtProperties_Original.Text
    End Sub

    Private Sub lnkProperties_String_CopyToTranslated_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProperties_String_CopyToTranslated.LinkClicked
        ' Setting the translated box raises its TextChanged, which stores and applies the copied
        ' text.
        txtProperties_Translated.Text = txtProperties_Original.Text
    End Sub

    Private Sub txtProperties_Translated_TextChanged(sender As Object, e As EventArgs) Handles txtProperties_Translated.TextChanged
        If Not userFired Then Return
        ' Any user edit, even one that empties the box, makes the restore-default link available.
        If Not lnkProperties_String_Default.Enabled Then lnkProperties_String_Default.Enabled = True

        SelectedControl.LanguageProperties.TranslatedText = txtProperties_Translated.Text
    End Sub

    ''' <summary>
    ''' userFired is cleared so that clearing the box does not push an empty caption into the
    ''' control. Reset then writes the original caption back to the control and empties the stored
    ''' translation.
    ''' </summary>
    Private Sub lnkProperties_String_Default_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProperties_String_Default.LinkClicked
        userFired = False
        txtProperties_Translated.Clear()

        SelectedControl.LanguageProperties.Reset()
        lnkProperties_String_Default.Enabled = False

        userFired = True
    End Sub

    Private Sub txtProperties_OriginalToolTip_TextChanged(sender As Object, e As EventArgs) Handles txtProperties_OriginalToolTip.TextChanged
        ' Same pattern as the caption box, applied to the tooltip copy link.
        lnkProperties_StringToolTip_CopyToTranslated.Enabled = txtProperties_OriginalToolTip.TextLength > 0
        If Not userFired Then Return

        SelectedControl.LanguageProperties.TranslatedToolTipText = txtProperties_OriginalToolTip.Text
    End Sub

    Private Sub lnkProperties_StringToolTip_CopyToTranslated_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProperties_StringToolTip_CopyToTranslated.LinkClicked
        ' Raises TextChanged on the translated tooltip box, which applies the copied text.
        txtProperties_TranslatedToolTip.Text = txtProperties_OriginalToolTip.Text
    End Sub

    Private Sub txtProperties_TranslatedToolTip_TextChanged(sender As Object, e As EventArgs) Handles txtProperties_TranslatedToolTip.TextChanged
        If Not userFired Then Return
        If Not lnkProperties_StringToolTip_Default.Enabled Then lnkProperties_StringToolTip_Default.Enabled = True

        SelectedControl.LanguageProperties.TranslatedToolTipText = txtProperties_TranslatedToolTip.Text
    End Sub

    ''' <summary>
    ''' Same order as the caption restore: suppress handlers, clear the box, restore the original
    ''' tooltip, then allow user edits again.
    ''' </summary>
    Private Sub lnkProperties_StringToolTip_Default_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProperties_StringToolTip_Default.LinkClicked
        userFired = False
        txtProperties_TranslatedToolTip.Clear()

        SelectedControl.LanguageProperties.ResetToolTip()
        lnkProperties_StringToolTip_Default.Enabled = False

        userFired = True
    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Fills the section combo between BeginUpdate and EndUpdate and selects the first entry,
    ''' Controls.
    ''' </summary>
    Private Sub PopulateControls()
        With cboSections
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(Sections.Controls, "Controls", My.Resources._16_VSToolBox2017_ListBox)
            .Items.Add(Sections.Dialogs, "Dialogs", My.Resources.window_dialog)
            .Items.Add(Sections.Messages, "Messages", My.Resources.message)
            .SelectedIndex = 0
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Clears the tree and rebuilds it for the chosen section, with one root node per form whose
    ''' Form is set.
    ''' </summary>
    Private Sub PopulateSections(section As Sections)
        tvwSections.BeginUpdate()
        tvwSections.Nodes.Clear()

        If section = Sections.Controls Then
            For Each ownerForm In Options.TranslatableForms
                If ownerForm.Form Is Nothing Then
                    Continue For
                End If
                ' The form itself becomes the root; its LanguageProperties marks it not
                ' translatable, so only its children carry text.
                Dim rootNode = New ControlNode(ownerForm.Form, ownerForm)
                GetChildControls(rootNode, ownerForm.Form, ownerForm)
                tvwSections.Nodes.Add(rootNode)
            Next
        ElseIf section = Sections.Dialogs Then
        ElseIf section = Sections.Messages Then
        End If

        tvwSections.EndUpdate()
    End Sub

    ''' <summary>
    ''' Recursively adds tree nodes for parentControl's children. Ignored controls and ComboBoxes
    ''' are skipped along with anything inside them. When the owning form has
    ''' IgnoreControlsWithEmptyText set, Buttons and Labels with empty text are skipped, and so are
    ''' leaf controls with empty text. Containers are kept whatever their text, so their children
    ''' can still be reached.
    ''' </summary>
    Private Sub GetChildControls(parentNode As TreeNode, parentControl As Control, ownerForm As TranslatableForm)
        For Each ctrl In parentControl.Controls
            If IsIgnoredControl(ctrl) = True Then
                Continue For
            ElseIf TypeOf ctrl Is System.Windows.Forms.ComboBox Then
                Continue For
            End If

            ' The empty first branch means that without the flag, none of the empty-text checks
            ' below apply.
            If ownerForm.Options.HasFlag(TranslatableForm.TranslatableFormOptions.IgnoreControlsWithEmptyText) = False Then
            ElseIf TypeOf (ctrl) Is System.Windows.Forms.Button AndAlso DirectCast(ctrl, System.Windows.Forms.Button).Text.IsEmpty Then
                Continue For
            ElseIf TypeOf (ctrl) Is System.Windows.Forms.Label AndAlso DirectCast(ctrl, System.Windows.Forms.Label).Text.IsEmpty Then
                Continue For
            End If

            ' A MenuStrip with items gets a node with one child per top-level item, leaving out
            ' ignored items; nested drop-down items are not walked. Its Controls collection is
            ' then walked as for any container.
            If TypeOf ctrl Is MenuStrip AndAlso CType(ctrl, MenuStrip).Items.Count > 0 Then
                Dim cnParent = New ControlNode(ctrl, ownerForm)
                parentNode.Nodes.Add(cnParent)
                For Each item In CType(ctrl, MenuStrip).Items
                    If IsIgnoredControl(item) = True Then
                        Continue For
                    End If
                    cnParent.Nodes.Add(New ControlNode(item, ownerForm))
                Next
                GetChildControls(cnParent, ctrl, ownerForm)

            ElseIf TypeOf ctrl Is System.Windows.Forms.Control AndAlso CType(ctrl, System.Windows.Forms.Control).HasChildren Then
                Dim cnParent = New ControlNode(ctrl, ownerForm)
                parentNode.Nodes.Add(cnParent)
                GetChildControls(cnParent, ctrl, ownerForm)
            Else
                ' The empty Then branch drops the leaf; for example, a CheckBox with Text "" is
                ' left out when the flag is set, and added when it is not.
                If ownerForm.Options.HasFlag(TranslatableForm.TranslatableFormOptions.IgnoreControlsWithEmptyText) = True AndAlso CType(ctrl, Control).Text.IsEmpty Then
                Else
                    parentNode.Nodes.Add(New ControlNode(ctrl, ownerForm))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares by reference identity, so only the very object placed in IgnoreControls is matched;
    ''' another object with the same name does not count.
    ''' </summary>
    Private Function IsIgnoredControl(ctrl As Object) As Boolean
        If _ignoreControls.IsEmpty Then
            Return False
        End If

        For Each o In _ignoreControls
            If o Is ctrl Then
                Return True
            End If
        Next

        Return False
    End Function

#End Region

End Class
End Namespace
