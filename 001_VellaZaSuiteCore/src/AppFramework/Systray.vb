Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace AppFramework
    ''' <summary>
    ''' Represents a singleton Systray that contains an icon, context menu and other properties
    ''' </summary>

    <Serializable, EditorBrowsable(EditorBrowsableState.Advanced)>
    <XmlType("VellaZa.Suite.Core.AppFramework.Systray")>
    Public Class Systray
        Implements IDisposable


        ''' <summary>
        ''' Reference to parent <see cref="VellaZa.Suite.Core.AppFramework.App"/> object
        ''' </summary>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Friend _parent As App

        ''' <summary>
        ''' The actual <see cref="System.Windows.Forms.NotifyIcon"/> object that will show in the systray
        ''' </summary>
        Private _notifyIcon As NotifyIcon

        ''' <summary>
        ''' Holds whether or not the Systray is switched on
        ''' </summary>
        Private _enabled As Boolean

        ''' <summary>
        ''' Holds whether or not the Systray is displayed when enabled
        ''' </summary>
        Private _visible As Boolean = True

        ''' <summary>
        ''' Holds the Systray text
        ''' </summary>
        Private _text As String = ""

        ''' <summary>
        ''' Holds the Systray icon
        ''' </summary>
        Private _bitmap As Bitmap

        ''' <summary>
        ''' Holds the <see cref="System.Windows.Forms.ContextMenuStrip"/> to display when the Systray's context menu is activated
        ''' </summary>
        Private _contextMenuStrip As ContextMenuStrip

        ''' <summary>
        ''' Holds the <see cref="System.Windows.Forms.ContextMenuStrip"/> assigned through the ContextMenu property
        ''' </summary>
        Private _contextMenu As ContextMenuStrip

        ''' <summary>
        ''' Holds whether or not the app's MainForm will hide in the Systray whenever it is minimised
        ''' </summary>
        Private _HideToSystrayOnMinimise As Boolean

        ''' <summary>
        ''' Holds whether or not the MainForm is hidden in the Systray
        ''' </summary>
        Private _isMainWindowInSystray As Boolean

        ''' <summary>
        ''' Reference to app's MainForm
        ''' </summary>
        Private _mainForm As Form

        ''' <summary>
        ''' Holds whether or not the handlers are attached to the MainForm
        ''' </summary>
        Private _mainFormHandlersAttached As Boolean

        ''' <summary>
        ''' Stores the owning app. Only an instance built this way can create its icon, because
        ''' Enabled and Initialize go through the parent.
        ''' </summary>
        Public Sub New(ByVal app As App)

            _parent = app

        End Sub

        ''' <summary>
        ''' Parameterless form for serialisers. The parent stays Nothing, so setting Enabled here
        ''' only records the flag.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Returns the parent App
        ''' </summary>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Protected Friend ReadOnly Property Parent() As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Returns the (O.S. level) notify icon
        ''' </summary>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public ReadOnly Property NotifyIcon() As NotifyIcon
            Get
                Return _notifyIcon
            End Get
        End Property

        ''' <summary>
        ''' Whether or not the Systray is switched on
        ''' </summary>
        <Category("Appearence")>
        <DefaultValue(False)>
        <Description("")>
        <DataMember(EmitDefaultValue:=False)>
        <Browsable(True)>
        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                ' The flag is stored before the parent check, so a deserialised value survives
                ' until a parent exists.
                _enabled = value
                If _parent Is Nothing Then Exit Property

                If _enabled Then
                    If _notifyIcon Is Nothing Then
                        ' Initialize copies the stored text, image, menu and visibility onto the
                        ' new icon, so values set while disabled are not lost.
                        Initialize()
                    End If
                Else

                    If _notifyIcon IsNot Nothing Then
                        ' Handlers come off before disposal, so a later Initialize on a new icon
                        ' attaches them only once.
                        RemoveHandlers()
                        _notifyIcon.Dispose()
                        _notifyIcon = Nothing
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Whether or not the Systray is displayed when enabled
        ''' </summary>
        <Category("Appearence")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)

                ' Stored even while the icon does not exist; Initialize applies it when the icon
                ' is created.
                _visible = value
                If _notifyIcon Is Nothing Then Return

                _notifyIcon.Visible = _visible

            End Set
        End Property

        ''' <summary>
        ''' Indicates the systray icon's tooltip text.
        ''' </summary>
        <Category("Appearence")>
        <DefaultValue("")>
        <Description("")>
        <Browsable(True)>
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                ' NotifyIcon rejects text longer than 63 characters with ArgumentException. With
                ' no icon, a long value is accepted here and fails later in Initialize.
                _text = value
                If _notifyIcon IsNot Nothing Then
                    _notifyIcon.Text = _text
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sets the icon of the systray
        ''' </summary>
        <Category("Appearence")>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public Property Image() As Bitmap
            Get
                Return _bitmap
            End Get
            Set(ByVal value As Bitmap)
                _bitmap = value

                If _notifyIcon IsNot Nothing Then

                    ' Nothing clears the tray image. Any other bitmap is converted to an Icon each
                    ' time the property is set.
                    SetNotifyIconImage()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Provides a reference to a <see cref="System.Windows.Forms.ContextMenuStrip"/> that will be displayed when the Systray's context menu is activated.
        ''' </summary>
        <Category("Behavior")>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public Property ContextMenuStrip() As ContextMenuStrip
            Get
                Return _contextMenuStrip
            End Get
            Set(ByVal value As ContextMenuStrip)
                _contextMenuStrip = value
                If _notifyIcon IsNot Nothing Then

                    _notifyIcon.ContextMenuStrip = _contextMenuStrip


                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds a <see cref="System.Windows.Forms.ContextMenuStrip"/>; the Systray displays the one set through ContextMenuStrip.
        ''' </summary>
        <Category("Behavior")>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public Property ContextMenu() As ContextMenuStrip
            Get
                Return _contextMenu
            End Get
            Set(ByVal value As ContextMenuStrip)
                _contextMenu = value
                If _notifyIcon IsNot Nothing Then

                    _notifyIcon.ContextMenuStrip = _contextMenuStrip
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets whether or not the app's MainForm will hide in the Systray whenever it is minimised
        ''' </summary>
        <Category("Behavior")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True)>
        Public Property HideToSystrayOnMinimise() As Boolean
            Get
                Return _HideToSystrayOnMinimise
            End Get
            Set(ByVal value As Boolean)
                _HideToSystrayOnMinimise = value
            End Set
        End Property

        ''' <summary>
        ''' Whether or not the MainForm is hidden in the Systray
        ''' </summary>
        <Category("Behavior")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True)>
        <JsonIgnore()>
        Public Property IsMainWindowInSystray() As Boolean
            Get
                Return _isMainWindowInSystray
            End Get
            Set(ByVal value As Boolean)
                ' The flag is stored before the window call, so it keeps the new value even when
                ' the call throws for a missing MainForm. HideWindow and ShowWindow also keep the
                ' flag in step with the form.
                _isMainWindowInSystray = value
                If _isMainWindowInSystray Then
                    HideWindow()
                Else
                    ShowWindow()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Toggles the MainForm between displayed (normal) and hidden (minimised)
        ''' </summary>
        Public Sub ToggleWindow(Optional ByVal widthCompensation As Integer = 0, Optional ByVal heightCompensation As Integer = 0)

            If _parent.MainForm Is Nothing Then Throw New InvalidOperationException("The MainForm property must not be null (Nothing in Visual Basic). Please set it before calling this method.")

            ' The form's current visibility decides the direction, not IsMainWindowInSystray.
            If _parent.MainForm.Visible Then
                HideWindow()
            Else
                ShowWindow(widthCompensation, heightCompensation)
            End If

        End Sub

        ''' <summary>
        ''' Shows the MainForm
        ''' </summary>
        Public Sub ShowWindow(Optional ByVal widthCompensation As Integer = 0, Optional ByVal heightCompensation As Integer = 0)

            If _parent.MainForm Is Nothing Then Throw New InvalidOperationException($"The {NameOf(_parent.MainForm)} property must not be null (Nothing in Visual Basic). Set it before calling this method.")

            _parent.MainForm.Show()
            _isMainWindowInSystray = False
            _parent.MainForm.WindowState = FormWindowState.Normal

            ' Compensation is added to the restored size. For example, 800 wide with
            ' widthCompensation 20 becomes 820. Zero leaves that dimension unchanged.
            If widthCompensation <> 0 OrElse heightCompensation <> 0 Then

                With _parent.MainForm
                    ' Suspended so that changing width and height triggers one layout pass, not
                    ' two.
                    .SuspendLayout()

                    If widthCompensation <> 0 Then
                        .Width += widthCompensation
                    End If
                    If heightCompensation <> 0 Then
                        .Height += heightCompensation
                    End If

                    .ResumeLayout()
                End With

            End If

            ' False tells listeners the form has left the tray.
            Call _parent.RaiseEvent_MainForm_MinimisedToSystray(_parent, New App.MainFormMinimisedToSystrayEventArgs(False))
        End Sub

        ''' <summary>
        ''' Hides the MainForm
        ''' </summary>
        Public Sub HideWindow()

            If _parent.MainForm Is Nothing Then Throw New InvalidOperationException("The MainForm property must not be null (Nothing in Visual Basic). Please set it before calling this method.")
            ' Minimising raises Resize, and Form_Resize calls this method again. That nested call
            ' finds the form already minimised and skips this step, which stops the recursion.
            If _parent.MainForm.WindowState <> FormWindowState.Minimized Then
                _parent.MainForm.WindowState = FormWindowState.Minimized 'Raises Resize event which hides the form
            End If
            _parent.MainForm.Hide()
            _isMainWindowInSystray = True


            ' True tells listeners the form is now in the tray.
            Call _parent.RaiseEvent_MainForm_MinimisedToSystray(_parent, New App.MainFormMinimisedToSystrayEventArgs(True))
        End Sub

        ''' <summary>
        ''' This is called when the MainForm of the parent App object is set. This is only here in case the form changes afterwards.
        ''' </summary>
        ''' <param name="form"></param>
        Friend Sub SetMainForm(ByVal form As Form)

            ' Detaches from the old form first, so it can no longer hide itself through
            ' Form_Resize. Passing Nothing only detaches.
            RemoveHandlersFromMainForm()
            _mainForm = form
            If _mainForm IsNot Nothing Then
                AddHandlersToMainForm()
            End If
        End Sub

        ''' <summary>
        ''' Initializes the Systray object within the OS
        ''' </summary>
        Public Sub Initialize()


            If _notifyIcon Is Nothing Then
                _notifyIcon = New NotifyIcon()
            End If

            ' An empty Text falls back to the application name from the parent's settings. The
            ' fallback is not written back to Text.
            _notifyIcon.Text = If(_text.IsNotEmpty(), _text, _parent.Settings.Application.Name)
            ' With no bitmap the icon is cleared, and the tray entry shows no image.
            SetNotifyIconImage()

            _notifyIcon.ContextMenuStrip = _contextMenuStrip
            _notifyIcon.Visible = _visible

            AddHandlers()

        End Sub

        ''' <summary>
        ''' Converts the stored bitmap to the tray icon and releases the previous icon
        ''' </summary>
        Private Sub SetNotifyIconImage()
            Dim oldIcon As Icon = _notifyIcon.Icon
            ' Nothing gives Nothing, which clears the icon.
            _notifyIcon.Icon = ExtensionMethods.BitmapExtensions.ToIcon(_bitmap)
            If oldIcon IsNot Nothing Then oldIcon.Dispose()
        End Sub

        ''' <summary>
        ''' Systray handlers (relaying events to main app)
        ''' </summary>
        Private Sub Systray_Click(ByVal sender As Object, ByVal e As EventArgs)
            _parent.RaiseEvent_Systray_Click(sender, e)
        End Sub

        Private Sub Systray_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            _parent.RaiseEvent_Systray_DoubleClick(sender, e)
        End Sub

        ''' <summary>
        ''' The app's handlers run before the toggle.
        ''' </summary>
        Private Sub Systray_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            _parent.RaiseEvent_Systray_MouseClick(sender, e)

            ' A left click flips the window in or out of the tray, but only when hide-to-tray is
            ' on. Other buttons are relayed only.
            If e.Button = MouseButtons.Left Then
                If _parent.Systray._HideToSystrayOnMinimise Then
                    Me.IsMainWindowInSystray = Not Me.IsMainWindowInSystray
                End If
            End If

        End Sub

        Private Sub Systray_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            _parent.RaiseEvent_Systray_MouseDoubleClick(sender, e)
        End Sub

        Private Sub Systray_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            _parent.RaiseEvent_Systray_Mousedown(sender, e)
        End Sub

        Private Sub Systray_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            _parent.RaiseEvent_Systray_Mousemove(sender, e)
        End Sub

        Private Sub Systray_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            _parent.RaiseEvent_Systray_MouseUp(sender, e)
        End Sub

        Private Sub Systray_BalloonTipShown(ByVal sender As Object, ByVal e As EventArgs)
            _parent.RaiseEvent_Systray_BalloonTipShown(sender, e)
        End Sub

        Private Sub Systray_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs)
            _parent.RaiseEvent_Systray_BalloonTipClicked(sender, e)
        End Sub

        Private Sub Systray_BalloonTipClosed(ByVal sender As Object, ByVal e As EventArgs)
            _parent.RaiseEvent_Systray_BalloonTipClosed(sender, e)
        End Sub


        ''' <summary>
        ''' Resize fires for every size change, and only the minimised state hides. This handler
        ''' hides only when HideToSystrayOnMinimise is on and the tray icon exists.
        ''' </summary>
        Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs)

            If _mainForm.WindowState = FormWindowState.Minimized AndAlso _HideToSystrayOnMinimise AndAlso _notifyIcon IsNot Nothing Then
                HideWindow()
            End If

        End Sub

        ''' <summary>
        ''' Adds the NotifyIcon handlers
        ''' </summary>
        Private Sub AddHandlers()

            AddHandler _notifyIcon.Click, AddressOf Systray_Click
            AddHandler _notifyIcon.DoubleClick, AddressOf Systray_DoubleClick
            AddHandler _notifyIcon.MouseClick, AddressOf Systray_MouseClick
            AddHandler _notifyIcon.MouseDoubleClick, AddressOf Systray_MouseDoubleClick
            AddHandler _notifyIcon.MouseDown, AddressOf Systray_MouseDown
            AddHandler _notifyIcon.MouseMove, AddressOf Systray_MouseMove
            AddHandler _notifyIcon.MouseUp, AddressOf Systray_MouseUp

            AddHandler _notifyIcon.BalloonTipShown, AddressOf Systray_BalloonTipShown
            AddHandler _notifyIcon.BalloonTipClicked, AddressOf Systray_BalloonTipClicked
            AddHandler _notifyIcon.BalloonTipClosed, AddressOf Systray_BalloonTipClosed

        End Sub

        ''' <summary>
        ''' Removes the NotifyIcon handlers
        ''' </summary>
        Private Sub RemoveHandlers()

            RemoveHandler _notifyIcon.Click, AddressOf Systray_Click
            RemoveHandler _notifyIcon.DoubleClick, AddressOf Systray_DoubleClick
            RemoveHandler _notifyIcon.MouseClick, AddressOf Systray_MouseClick
            RemoveHandler _notifyIcon.MouseDoubleClick, AddressOf Systray_MouseDoubleClick
            RemoveHandler _notifyIcon.MouseDown, AddressOf Systray_MouseDown
            RemoveHandler _notifyIcon.MouseMove, AddressOf Systray_MouseMove
            RemoveHandler _notifyIcon.MouseUp, AddressOf Systray_MouseUp

            RemoveHandler _notifyIcon.BalloonTipShown, AddressOf Systray_BalloonTipShown
            RemoveHandler _notifyIcon.BalloonTipClicked, AddressOf Systray_BalloonTipClicked
            RemoveHandler _notifyIcon.BalloonTipClosed, AddressOf Systray_BalloonTipClosed

        End Sub

        Private Sub AddHandlersToMainForm()

            ' Detaching first keeps Resize subscribed once. A second subscription would run
            ' HideWindow twice per minimise.
            If _mainFormHandlersAttached AndAlso _mainForm IsNot Nothing Then
                RemoveHandlersFromMainForm()
            End If
            If _mainForm IsNot Nothing Then
                AddHandler _mainForm.Resize, AddressOf Form_Resize
                _mainFormHandlersAttached = True
            End If
        End Sub

        Private Sub RemoveHandlersFromMainForm()

            If _mainFormHandlersAttached AndAlso _mainForm IsNot Nothing Then
                RemoveHandler _mainForm.Resize, AddressOf Form_Resize
            End If
            ' Cleared even when no form is held, so the next attach starts clean.
            _mainFormHandlersAttached = False
        End Sub

        ''' <summary>
        ''' IDisposable Support
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ''' <summary>
        ''' This code added by Visual Basic to correctly implement the disposable pattern.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then ' dispose managed state (managed objects).

                    ' The main form handlers are detached whether or not an icon exists.
                    RemoveHandlersFromMainForm()
                    If Not _notifyIcon Is Nothing Then
                        RemoveHandlers()

                        ' The icon is hidden and its image dropped before release, so the tray
                        ' entry goes away with it.
                        _notifyIcon.Visible = False
                        _notifyIcon.Icon = Nothing
                        _notifyIcon.Dispose()
                    End If

                    ' The reference is dropped but the bitmap is not disposed; it stays owned by
                    ' whoever set it.
                    _bitmap = Nothing

                End If

            End If
            Me.disposedValue = True
        End Sub


        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
