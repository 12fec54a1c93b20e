Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports VellaZa.Suite.Core.ExtensionMethods
Namespace AppFramework.Settings

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    <JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
    Public Class LogSettings

        Public Sub New(ByVal app As App)
            _parent = app
        End Sub

        <XmlIgnore>
        Friend _parent As App

        <XmlIgnore>
        Public ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        <Category("Behavior")>
        <DefaultValue(True)>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore>
        Public Property EnableLogging As Boolean = True

        <Category("Behavior")>
        <Description("Determines whether the user can manually save the log file out to disk or clipboard via the logging form.")>
        <Browsable(True)>
        <DefaultValue(True)>
        <XmlIgnore>
        Public Property EnableUserSaving As Boolean = True

        <Category("Behavior")>
        <Description("Determines the maximum number of log files that are maintained across multiple sessions.")>
        <Browsable(True)>
        <DefaultValue(10)>
        <XmlIgnore>
        Public Property MaximumLogFiles As Integer = 10

        ''' <summary>
        ''' Use this method to clean all logs within the Logs folder.
        ''' </summary>
        ''' <returns>Returns an integer of how many files were cleaned.</returns>
        Public Function CleanAllLogFiles() As Integer

            ' This deletes every .log file whatever MaximumLogFiles holds. It returns only the
            ' count of successful deletions, which is 0 when the folder holds no logs.
            Dim Cleaned As Integer = 0

            Dim Files As FileSystem.IO.Directory.FileItems = FileSystem.IO.Directory.GetFilesFast(Parent.Locations.Path.Logs, "*.log", 0L, 1L, -1L)

            If Not Files.HasNoItems Then

                For Each File In Files.Items

                    If File.PathAndFilename.DeleteFromDisk(False).Item1 Then
                        Cleaned += 1
                    End If

                Next

            End If

            Return Cleaned

        End Function

        ''' <summary>
        ''' Use this method to clean unneeded logs within the Logs folder.
        ''' </summary>
        ''' <returns>Returns an integer of how many files were cleaned.</returns>
        Public Function CleanLogFiles() As Integer

            Dim Cleaned As Integer = 0

            Dim Files As FileSystem.IO.Directory.FileItems = FileSystem.IO.Directory.GetFilesFast(Parent.Locations.Path.Logs, "*.log", 0L, 1L, -1L)

            If Not Files.HasNoItems Then

                Dim FilesToKeep As New List(Of FileSystem.IO.Directory.FileItems.FileItem)
                Dim FilesToDelete As New List(Of FileSystem.IO.Directory.FileItems.FileItem)
                ' After this sort, the entries at the front of the list are the ones kept.
                Files.Sort(FileSystem.IO.Directory.FileItems.SortModes.DateModified, True)

                ' The limit is read from Parent.Settings.Logging, not from this instance's
                ' MaximumLogFiles. A zero or negative limit keeps every file.
                If Parent.Settings.Logging.MaximumLogFiles <= 0 Then
                    FilesToKeep.AddRange(Files.Items)
                Else
                    ' Example: with 15 files and a limit of 10, the first 10 are kept and 5 are
                    ' deleted. With 4 files, Math.Min gives 4, so GetRange stays in bounds and the
                    ' delete range is empty.
                    Dim FilesToKeepCount As Integer = Math.Min(Parent.Settings.Logging.MaximumLogFiles, Files.Items.Count)
                    FilesToKeep.AddRange(Files.Items.GetRange(0, FilesToKeepCount))
                    FilesToDelete.AddRange(Files.Items.GetRange(FilesToKeepCount, Files.Items.Count - FilesToKeepCount))
                End If

                For Each File In FilesToDelete

                    ' A failed delete is not counted and does not stop the loop, so the result can
                    ' be lower than the number of files selected for deletion.
                    If File.PathAndFilename.DeleteFromDisk(False).Item1 Then
                        Cleaned += 1
                    End If

                Next

            End If

            Return Cleaned

        End Function

    End Class

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class MetricsSettings

        <JsonIgnore>
        <XmlIgnore>
        Private _forms As New List(Of Form)

        ''' <summary>
        ''' Gets a list of forms for which metrics are being monitored.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlIgnore>
        <JsonIgnore>
        Public ReadOnly Property Forms As ObjectModel.ReadOnlyCollection(Of Form)
            Get
                ' A new read-only view is created on each call. The view follows later changes to
                ' the underlying list but cannot change it.
                Return New ObjectModel.ReadOnlyCollection(Of Form)(_forms)
            End Get
        End Property

        Private _List As New ObjectModel.Collection(Of Metric)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property List() As ObjectModel.Collection(Of Metric)
            Get
                Return _List
            End Get
            Set(value As ObjectModel.Collection(Of Metric))
                _List = value
            End Set
        End Property

        ''' <summary>
        ''' An empty list or a list of Nothing is left out when saved.
        ''' </summary>
        Public Function ShouldSerializeList() As Boolean
            Return (_List IsNot Nothing AndAlso _List.Count > 0)
        End Function

        ''' <summary>
        ''' Entries are matched by form Name, ignoring case. The first match is bound to this form
        ''' instance and restored to it, and then the method stops. With no match, a new entry is
        ''' built from the form's current bounds and the form itself is not changed. Two forms with
        ''' the same Name share one entry.
        ''' </summary>
        Public Overloads Sub Apply(ByVal form As Form, ByVal options As Metric.StoreFlags)

            If form Is Nothing OrElse form.IsDisposed = True Then
                Throw New ArgumentNullException(NameOf(form), String.Format("The {0} is either null (Nothing in Visual Basic), or disposed.", NameOf(form)))
            End If

            For Each Metric As Metric In _List
                If Metric.Name.ToUpperInvariant = form.Name.ToUpperInvariant Then
                    Metric.Form = form
                    Metric.Apply(Metric.Form, options)
                    Exit Sub
                End If
            Next

            _List.Add(New Metric(form, options))

        End Sub

        Public Overloads Sub Apply(ByVal form As Form)
            Apply(form, Metric.StoreFlags.All)
        End Sub

        ''' <summary>
        ''' Unlike Apply, entries here are matched by form instance, not by name. Only a form
        ''' already bound through Apply or the constructor is found; any other form is ignored
        ''' without error.
        ''' </summary>
        Public Sub Update(ByVal form As Form)

            If form Is Nothing OrElse form.IsDisposed = True Then
                Throw New ArgumentNullException(NameOf(form), String.Format("{0} is either null (Nothing in Visual Basic), or disposed.", NameOf(form)))
            End If


            For Each storedMetric In _List

                If storedMetric.Form IsNot Nothing Then
                    If storedMetric.Form Is form Then

                        storedMetric.Update(form)

                        Exit Sub
                    End If
                End If

            Next

        End Sub

        ''' <summary>
        ''' Sets the baseline size/coordinates for a monitored form. It is expected that this is set upon initialization
        ''' of the form, just after InitializeComponent() is called.
        ''' </summary>
        Public Sub SetDefaults(ByVal form As Form, Optional ByVal left As Integer = -1, Optional ByVal top As Integer = -1,
                               Optional ByVal width As Integer = -1, Optional ByVal height As Integer = -1)

            ' Every entry whose name matches is updated, not only the first. When no entry exists
            ' yet, nothing happens. A later Apply on the entry resets the baseline from the form,
            ' which overrides the values given here.
            For Each storedMetric In _List
                If storedMetric.Name.ToUpperInvariant = form.Name.ToUpperInvariant Then
                    storedMetric.SetDefaults(left, top, width, height)
                End If
            Next

        End Sub

    End Class

    <XmlInclude(GetType(Point))>
    <XmlInclude(GetType(Size))>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class Metric

        ''' <summary>
        ''' The live form is bound at run time only and is never saved. Update relies on it to find
        ''' the entry.
        ''' </summary>
        <JsonIgnore>
        <XmlIgnore>
        <IgnoreDataMember>
        Friend Property Form() As Form

        ''' <summary>
        ''' Gets or sets the name of the form to which the metrics applies.
        ''' </summary>
        ''' <returns>The name of the form to which the metrics applies.</returns>
        <XmlAttribute()>
        Public Property Name() As String

        Private _X As Integer?

        ''' <summary>
        ''' Gets or sets the X coordinate of the upper left corner of the form.
        ''' </summary>
        ''' <returns>The coordinates, in pixels, of the form's upper-left X corner relative to the upper-left corner of its container. The default is
        ''' the value determined by the system.</returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property X() As Integer?
            Get
                Return _X
            End Get
            Set(ByVal value As Integer?)
                _X = value
            End Set
        End Property

        ''' <summary>
        ''' Only a coordinate that holds a value is written. Nothing stays out of the saved
        ''' settings.
        ''' </summary>
        Public Function ShouldSerializeX() As Boolean
            Return _X.HasValue AndAlso _X.HasValue
        End Function

        Private _Y As Integer?

        ''' <summary>
        ''' Gets or sets the Y coordinate of the upper left corner of the form.
        ''' </summary>
        ''' <returns>The coordinates, in pixels, of the form's upper-left Y corner relative to the upper-left corner of its container. The default is
        ''' the value determined by the system.</returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property Y() As Integer?
            Get
                Return _Y
            End Get
            Set(ByVal value As Integer?)
                _Y = value
            End Set
        End Property

        Public Function ShouldSerializeY() As Boolean
            Return _Y.HasValue AndAlso _Y.HasValue
        End Function

        Private _Width As Integer?

        ''' <summary>
        ''' Gets or sets the width of the form.
        ''' </summary>
        ''' <returns>The width of the form, in pixels, relative to the upper-left corner of its container. The default is
        ''' the value determined by the system.</returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property Width() As Integer?
            Get
                Return _Width
            End Get
            Set(ByVal value As Integer?)
                _Width = value
            End Set
        End Property

        Public Function ShouldSerializeWidth() As Boolean
            Return _Width.HasValue AndAlso _Width.HasValue
        End Function

        Private _Height As Integer?

        ''' <summary>
        ''' Gets or sets the height of the form.
        ''' </summary>
        ''' <returns>The height of the form, in pixels, relative to the upper-left corner of its container. The default is
        ''' the value determined by the system.</returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property Height() As Integer?
            Get
                Return _Height
            End Get
            Set(ByVal value As Integer?)
                _Height = value
            End Set
        End Property

        Public Function ShouldSerializeHeight() As Boolean
            Return _Height.HasValue AndAlso _Height.HasValue
        End Function

        Private _State As FormWindowState = FormWindowState.Normal

        ''' <summary>
        ''' Gets or sets a <see cref="FormWindowState"/> Enumeration containing the window state of the form.
        ''' </summary>
        ''' <returns>
        ''' A <see cref="FormWindowState"/> Enumeration. The default is Normal (0).
        ''' </returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(FormWindowState), "Normal")>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property State() As FormWindowState
            Get
                Return _State
            End Get
            Set(ByVal value As FormWindowState)
                _State = value
            End Set
        End Property

        ''' <summary>
        ''' Normal is 0 and is not written. A missing state therefore reads back as Normal, the
        ''' field's initial value.
        ''' </summary>
        Public Function ShouldSerializeState() As Boolean
            Return _State <> FormWindowState.Normal
        End Function

        Private _TopMost As Boolean?

        ''' <summary>
        ''' Gets or sets a <see cref="Boolean"/> value that determines if the form should be a topmost form.
        ''' </summary>
        ''' <returns>
        ''' <see cref="Boolean"/>
        ''' </returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <XmlAttribute()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <DataMember(EmitDefaultValue:=False)>
        Public Property TopMost As Boolean?
            Get
                Return _TopMost
            End Get
            Set(ByVal value As Boolean?)
                _TopMost = value
            End Set
        End Property

        ''' <summary>
        ''' Only True is written. False and Nothing are both left out, and both load back as
        ''' Nothing, so Apply then leaves the form's TopMost unchanged.
        ''' </summary>
        Public Function ShouldSerializeTopMost() As Boolean
            Return (_TopMost.HasValue AndAlso _TopMost.HasValue AndAlso _TopMost.Value)
        End Function

        ''' <summary>
        ''' Gets or sets the desired storage method(s) for the form's metrics.
        ''' </summary>
        ''' <returns>This property contains one or more of the <see cref="StoreFlags"/> enumerators. The default is <seealso cref="StoreFlags.All"/>.</returns>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        <DefaultValue(GetType(StoreFlags), "All")>
        <JsonIgnore>
        <XmlIgnore>
        <IgnoreDataMember>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Property StoreOptions() As StoreFlags = StoreFlags.All

        ''' <summary>
        ''' The baseline bounds are not saved; Apply rebuilds them each session. Update compares
        ''' against them to decide which values to keep.
        ''' </summary>
        <JsonIgnore>
        <XmlIgnore()>
        <IgnoreDataMember()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Private startingX As Integer
        <JsonIgnore>
        <XmlIgnore()>
        <IgnoreDataMember()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Private startingY As Integer
        <JsonIgnore>
        <XmlIgnore()>
        <IgnoreDataMember()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Private startingWidth As Integer
        <JsonIgnore>
        <XmlIgnore()>
        <IgnoreDataMember()>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Private startingHeight As Integer

        ''' <summary>
        ''' Gets a <see cref="Boolean"/> value which indicates whether any properties have been set on the current object.
        ''' </summary>
        ''' <returns>If all properties are NULL (Nothing in Visual Basic) this property returns TRUE, otherwise FALSE.</returns>
        <JsonIgnore>
        <XmlIgnore>
        <IgnoreDataMember>
        Public ReadOnly Property IsEmpty() As Boolean
            Get
                ' State is not part of this test, so an entry can report empty while holding a
                ' Maximized or Minimized state.
                Return Not _X.HasValue AndAlso
                       Not _Y.HasValue AndAlso
                       Not _Width.HasValue AndAlso
                       Not _Height.HasValue AndAlso
                       Not _TopMost.HasValue
            End Get
        End Property

        ''' <summary>
        ''' Writes the form's current values back into this entry. TopMost is taken every time,
        ''' whatever StoreOptions holds. State is taken only when the State flag is set. Location
        ''' and size are read only while the window is Normal, so a maximized or minimized window
        ''' keeps the last normal bounds it had.
        ''' </summary>
        Public Sub Update(ByVal form As Form, Optional ByVal purgeDefaultMetrics As Boolean = True)

            If form Is Nothing Then
                Return
            End If

            If StoreOptions.HasFlag(StoreFlags.State) Then
                State = form.WindowState
            End If

            TopMost = form.TopMost

            If form.WindowState = FormWindowState.Normal Then

                If StoreOptions.HasFlag(StoreFlags.Location) Then
                    ' A value equal to the baseline is stored as Nothing. Its ShouldSerialize
                    ' method then returns False, so it is left out of the saved settings. Example:
                    ' with a baseline Left of 100, a form still at 100 gives X = Nothing, and a
                    ' form moved to 140 gives X = 140.
                    If startingX <> form.Left Then
                        X = form.Location.X
                    Else
                        X = Nothing
                    End If
                    If startingY <> form.Top Then
                        Y = form.Location.Y
                    Else
                        Y = Nothing
                    End If
                Else
                    ' With the Location flag off, any stored position is cleared, so an old value
                    ' is not saved again.
                    X = Nothing
                    Y = Nothing
                End If

                If StoreOptions.HasFlag(StoreFlags.Size) Then
                    If startingWidth <> form.Width Then
                        Width = form.Width
                    Else
                        Width = Nothing
                    End If
                    If startingHeight <> form.Height Then
                        Height = form.Height
                    Else
                        Height = Nothing
                    End If
                Else
                    ' With the Size flag off, any stored size is cleared, so an old value is not
                    ' saved again.
                    Width = Nothing
                    Height = Nothing
                End If

            End If

        End Sub

        ''' <summary>
        ''' Order matters here. The baseline is taken from the form before anything is changed,
        ''' because Update compares against it. The window state is restored before location and
        ''' size, because those are applied only when the resulting state is Normal.
        ''' </summary>
        Public Overloads Sub Apply(ByVal form As Form, ByVal options As StoreFlags)

            ' This is saved first so that the Update call below, and later calls to Update, use
            ' the same flags as this restore.
            Me.StoreOptions = options

            ' These are the form's bounds before restoring. They replace any baseline given
            ' earlier through SetDefaults.
            Me.startingX = form.Left
            Me.startingY = form.Top
            Me.startingWidth = form.Width
            Me.startingHeight = form.Height

            If options.HasFlag(StoreFlags.State) AndAlso form.WindowState <> Me.State Then

                form.WindowState = Me.State

            End If

            ' The form's TopMost is changed only when a value was loaded. Nothing leaves the
            ' form's own setting in place.
            If Me.TopMost.HasValue Then
                form.TopMost = Me.TopMost.Value
            End If

            If form.WindowState = FormWindowState.Normal Then

                If options.HasFlag(StoreFlags.Location) Then

                    ' The location is restored only when both coordinates are stored. With just
                    ' one present, the form stays where it is and both coordinates are taken from
                    ' it, so a later ToPoint finds both values.
                    If Me.X.HasValue AndAlso Me.Y.HasValue Then
                        form.Location = Me.ToPoint
                    Else
                        Me.X = form.Location.X
                        Me.Y = form.Location.Y
                    End If

                End If

                If options.HasFlag(StoreFlags.Size) Then

                    ' A lone width or height is applied on its own, because Update can clear
                    ' either one independently.
                    If Me.Width.HasValue AndAlso Me.Height.HasValue Then
                        form.Size = Me.ToSize
                    ElseIf Me.Width.HasValue Then
                        form.Width = Me.Width.Value
                    ElseIf Me.Height.HasValue Then
                        form.Height = Me.Height.Value
                    Else
                        ' With no size stored, the values are recomputed from the form. Anything
                        ' still equal to the baseline captured above becomes Nothing, and that
                        ' includes the location.
                        Me.Update(form, True)
                    End If

                End If

            End If

        End Sub

        Public Overloads Sub Apply(ByVal form As Form)
            Apply(form, Me.StoreOptions)
        End Sub

        ''' <summary>
        ''' A value of -1 keeps the current baseline. Any negative value is skipped the same way, so
        ''' a negative screen coordinate cannot be set as a baseline here. Example:
        ''' SetDefaults(top:=50) changes only startingY.
        ''' </summary>
        Public Sub SetDefaults(Optional ByVal left As Integer = -1, Optional ByVal top As Integer = -1,
                               Optional ByVal width As Integer = -1, Optional ByVal height As Integer = -1)

            If left > -1 Then
                Me.startingX = left
            End If

            If top > -1 Then
                Me.startingY = top
            End If

            If width > -1 Then
                Me.startingWidth = width
            End If

            If height > -1 Then
                Me.startingHeight = height
            End If

        End Sub

        ''' <summary>
        ''' Converts the stored X and Y coordinates to a <see cref="Point"/>.
        ''' </summary>
        ''' <returns>The <see cref="Point"/> structure that the stored coordinates represent.</returns>
        Public Function ToPoint() As Point
            ' This throws if X or Y has no value. Apply calls it only after checking both.
            Return New Point(Me.X.Value, Me.Y.Value)
        End Function

        ''' <summary>
        ''' Converts the stored width and height to a <see cref="Size"/>.
        ''' </summary>
        ''' <returns>The <see cref="Size"/> structure that the stored width and height represent.</returns>
        Public Function ToSize() As Size
            ' This throws if Width or Height has no value. Apply calls it only after checking
            ' both.
            Return New Size(Me.Width.Value, Me.Height.Value)
        End Function

        Public Overrides Function ToString() As String
            Return "{Name: " & Me.Name &
                   ", X: " & If(Me.X.HasValue, Me.X.ToString, "-") &
                   ", Y: " & If(Me.Y.HasValue, Me.Y.ToString, "-") &
                   ", Width: " & If(Me.Width.HasValue, Me.Width.ToString, "-") &
                   ", Height: " & If(Me.Height.HasValue, Me.Height.ToString, "-") &
                   ", State: " & Me.State.ToString &
                   ", StoreOptions: " & Me.StoreOptions.ToString & "}"
        End Function

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Class PointEx

            Private _X As Integer

            ''' <summary>
            ''' Gets or sets the x-coordinate of a Point.
            ''' </summary>
            ''' <returns>The x-coordinate of a Point.</returns>
            <DefaultValue(0)>
            <XmlAttribute()>
            Public Property X() As Integer
                Get
                    Return _X
                End Get
                Set(ByVal value As Integer)
                    _X = value
                End Set
            End Property

            Private _Y As Integer

            ''' <summary>
            ''' Gets or sets the y-coordinate of a Point.
            ''' </summary>
            ''' <returns>The y-coordinate of a Point.</returns>
            <DefaultValue(0)>
            <XmlAttribute()>
            Public Property Y() As Integer
                Get
                    Return _Y
                End Get
                Set(ByVal value As Integer)
                    _Y = value
                End Set
            End Property

            ''' <summary>
            ''' Initializes a new instance of the PointEx class with the specified coordinates.
            ''' </summary>
            ''' <param name="x">The horizontal, or X, coordinate.</param>
            ''' <param name="y">The vertical, or Y, coordinate.</param>
            Public Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.X = x
                Me.Y = y
            End Sub

            ''' <summary>
            ''' Initializes a new instance of the PointEx class from a Point value.
            ''' </summary>
            ''' <param name="point">
            ''' The <see cref="Point"/> from which to create the new <see cref="PointEx"/>.
            ''' </param>
            Public Sub New(ByVal point As Point)
                Me.X = point.X
                Me.Y = point.Y
            End Sub

            ''' <summary>
            ''' Initializes a new instance of the <see cref="PointEx"/> class.
            ''' </summary>
            ''' <remarks>
            ''' This constructor is REQUIRED by the XmlSerializer object and is not otherwise used.
            ''' </remarks>
            Public Sub New()
            End Sub

            ''' <summary>
            ''' Converts the <see cref="PointEx"/> to a <see cref="Point"/>.
            ''' </summary>
            ''' <returns>The <see cref="Point"/> structure that this <see cref="PointEx"/> represents.</returns>
            Public Function ToPoint() As Point
                Return New Point(Me.X, Me.Y)
            End Function

        End Class

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Class SizeEx

            Private _Width As Integer

            ''' <summary>
            ''' Gets or sets the horizontal component of a Size.
            ''' </summary>
            ''' <returns>The horizontal component of this Size.</returns>
            <DefaultValue(0)>
            <XmlAttribute()>
            Public Property Width() As Integer
                Get
                    Return _Width
                End Get
                Set(ByVal value As Integer)
                    _Width = value
                End Set
            End Property

            Private _Height As Integer

            ''' <summary>
            ''' Gets or sets the vertical component of a Size.
            ''' </summary>
            ''' <returns>The vertical component of this Size.</returns>
            <DefaultValue(0)>
            <XmlAttribute()>
            Public Property Height() As Integer
                Get
                    Return _Height
                End Get
                Set(ByVal value As Integer)
                    _Height = value
                End Set
            End Property

            ''' <summary>
            ''' Initializes a new instance of the <see cref="SizeEx"/> class with the specified dimensions.
            ''' </summary>
            ''' <param name="width">The horizontal component of this Size.</param>
            ''' <param name="height">The vertical component of this Size.</param>
            Public Sub New(ByVal width As Integer, ByVal height As Integer)

                Me.Width = width
                Me.Height = height

            End Sub

            ''' <summary>
            ''' Initializes a new instance of the <see cref="SizeEx"/> class from a Size value.
            ''' </summary>
            ''' <param name="size">The <see cref="System.Drawing.Size"/> value from which to initialize this <see cref="SizeEx"/> structure.</param>
            Public Sub New(ByVal size As Size)

                Me.Width = size.Width
                Me.Height = size.Height

            End Sub

            ''' <summary>
            ''' Initializes a new instance of the <see cref="SizeEx"/> class.
            ''' </summary>
            ''' <remarks>
            ''' This constructor is REQUIRED by the XmlSerializer object and is not otherwise used.
            ''' </remarks>
            Public Sub New()

            End Sub

            ''' <summary>
            ''' Converts the <see cref="SizeEx"/> to a <see cref="Size"/>.
            ''' </summary>
            ''' <returns>The <see cref="Size"/> structure that this <see cref="SizeEx"/> represents.</returns>
            Public Function ToSize() As Size
                Return New Size(Me.Width, Me.Height)
            End Function

        End Class

        ''' <summary>
        ''' These are bit values that combine, and All equals 7. XmlType fixes the serialized type
        ''' name, so renaming the enum in code leaves saved XML readable.
        ''' </summary>
        <Flags>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("AppFramework.Settings.MetricsSettings.Metric.StoreFlags")>
        Public Enum StoreFlags As Integer

            ''' <summary>
            ''' Specifies whether the location of the form should be stored.
            ''' </summary>
            Location = 1

            ''' <summary>
            ''' Specifies whether the size of the form should be stored.
            ''' </summary>
            Size = 2

            ''' <summary>
            ''' Specifies whether the state of the form should be stored.
            ''' </summary>
            State = 4

            ''' <summary>
            ''' Specifies that all properties should be stored.
            ''' </summary>
            All = Location Or Size Or State

        End Enum

        ''' <summary>
        ''' A new entry takes the form's current bounds as its baseline and as its stored values.
        ''' The next Update clears whichever values are still unchanged. A disposed form is rejected
        ''' in the same way as Nothing, and both are reported as ArgumentNullException.
        ''' </summary>
        Public Sub New(ByVal form As Windows.Forms.Form, ByVal storeOptions As Metric.StoreFlags)

            If form Is Nothing OrElse form.IsDisposed = True Then
                Throw New ArgumentNullException(NameOf(form), String.Format("{0} parameter is either null (Nothing in Visual Basic) or disposed.", NameOf(form)))
            End If

            Me.Form = form
            Me.Name = form.Name
            Me.StoreOptions = storeOptions

            SetDefaults(form.Left, form.Top, form.Width, form.Height)

            If Not Me.TopMost.HasValue OrElse Me.TopMost.Value <> form.TopMost Then
                Me.TopMost = form.TopMost
            End If

            Me.X = form.Left
            Me.Y = form.Top
            Me.Width = form.Width
            Me.Height = form.Height

        End Sub

        Public Sub New(ByVal form As Windows.Forms.Form)
            Me.New(form, StoreFlags.All)
        End Sub

        Public Sub New()

        End Sub

    End Class

End Namespace
