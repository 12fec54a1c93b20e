' Persists an App's startup, usage-statistics, system and splitter-layout settings. Each class
' keeps a back reference to its App in a field that XML, JSON and data-contract output all skip.
' StatisticalSettings and SystemSettings load and save through the App.Serializers choice, Xml or
' Json, and throw ArgumentOutOfRangeException for any other value. Before writing, each Save
' prunes empty collections or swaps them for Nothing so the ShouldSerialize methods leave them
' out, then puts empty collections back. Splitter snapshots a SplitContainer when built, Update
' keeps only values that moved away from that snapshot, and Apply pushes stored values back onto a
' container.
Imports System.ComponentModel
Imports VellaZa.Suite.FileSystem
Imports System.Xml.Serialization
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Controls.ExtensionMethods
Imports System.Collections.ObjectModel
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

Namespace AppFramework.Settings

    ''' <summary>
    ''' Under MemberSerialization.OptIn, Json.NET writes only members marked JsonProperty or
    ''' DataMember. Neither property below carries one, so JSON output of this class holds no
    ''' members, and EnablePGO is also kept out of XML.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    <JsonObject(MemberSerialization:=MemberSerialization.OptIn)>
    Public Class StartupSettings

        ''' <summary>
        ''' Back reference to the owning App, excluded from XML, JSON and data-contract output so
        ''' serializing these settings never walks into the App object.
        ''' </summary>
        <XmlIgnore, JsonIgnore, IgnoreDataMember()>
        Friend _parent As App

        Public Sub New(ByVal app As App)
            _parent = app
        End Sub

        <XmlIgnore, JsonIgnore, IgnoreDataMember>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        <Category(""), DefaultValue(True)>
        <Description("")>
        <Browsable(True), XmlIgnore, JsonIgnore, IgnoreDataMember>
        Public Property EnablePGO As Boolean = True

        ''' <summary>
        ''' Because DefaultValue matches the initializer, XmlSerializer omits the element while
        ''' TaskDelay still holds 4500.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True), DefaultValue(4500)>
        Public Property TaskDelay As Integer = 4500

    End Class

    ''' <summary>
    ''' Represents the usage statistics of an <see cref="App"></see>.
    ''' </summary>
    ''' <remarks></remarks>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class StatisticalSettings

        <JsonIgnore, XmlIgnore, IgnoreDataMember>
        Friend _parent As App

        <JsonIgnore, XmlIgnore, IgnoreDataMember>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        ''' <summary>
        ''' Backing fields are Protected Friend, so other code in the assembly can change the
        ''' counters directly without going through the property setters.
        ''' </summary>
        Protected Friend _trackStatistics As Boolean = True
        ''' <summary>
        ''' _lastLaunched starts at Date.Now, so a newly constructed instance reports its
        ''' construction time until a loaded value or a caller replaces it. _lastExited starts empty
        ''' and both durations start at zero.
        ''' </summary>
        Protected Friend _lastLaunched As Date? = Date.Now
        Protected Friend _lastExited As Date?
        Protected Friend _lastDuration As TimeSpan = New TimeSpan
        Protected Friend _totalDuration As TimeSpan = New TimeSpan
        Protected Friend _launchCount As Integer

        ''' <summary>
        ''' Both constructors create an empty CustomItems dictionary. The parameterless one, which
        ''' XmlSerializer requires, leaves _parent as Nothing.
        ''' </summary>
        Public Sub New(ByVal app As App)
            _parent = app
            Me._CustomItems = New Dictionary(Of String, String)
        End Sub

        Public Sub New()
            Me._CustomItems = New Dictionary(Of String, String)
        End Sub

        ''' <summary>
        ''' The flag is kept out of XML and JSON output. Save reads it from the App's Statistics
        ''' object to choose between writing the file and deleting it.
        ''' </summary>
        <Category("Behavior")>
        <Description("")>
        <Browsable(True), DefaultValue(True)>
        <XmlIgnore, JsonIgnore>
        Public Property TrackStatistics As Boolean
            Get
                Return Me._trackStatistics
            End Get
            Set(value As Boolean)
                Me._trackStatistics = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property LastLaunched As Date?
            Get
                Return Me._lastLaunched
            End Get
            Set(value As Date?)
                Me._lastLaunched = value
            End Set
        End Property
        ''' <summary>
        ''' XmlSerializer and Json.NET both honour ShouldSerializeX methods, so LastLaunched is
        ''' written only when it holds a date.
        ''' </summary>
        Public Function ShouldSerializeLastLaunched() As Boolean
            Return Me._lastLaunched.HasValue AndAlso Me._lastLaunched.HasValue
        End Function

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property LastExited As Date?
            Get
                Return Me._lastExited
            End Get
            Set(value As Date?)
                Me._lastExited = value
            End Set
        End Property
        ''' <summary>
        ''' LastExited is left out of the file until it holds a date.
        ''' </summary>
        Public Function ShouldSerializeLastExited() As Boolean
            Return Me._lastExited.HasValue AndAlso Me._lastExited.HasValue
        End Function

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property LastDuration As TimeSpan
            Get
                Return Me._lastDuration
            End Get
            Set(value As TimeSpan)
                Me._lastDuration = value
            End Set
        End Property

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property TotalDuration As TimeSpan
            Get
                Return Me._totalDuration
            End Get
            Set(value As TimeSpan)
                Me._totalDuration = value
            End Set
        End Property

        ''' <summary>
        ''' DefaultValue(0) lets XmlSerializer skip the element while the count is zero.
        ''' </summary>
        <DefaultValue(0), JsonProperty>
        Public Property LaunchCount As Integer
            Get
                Return Me._launchCount
            End Get
            Set(value As Integer)
                Me._launchCount = value
            End Set
        End Property

        ''' <summary>
        ''' True only when LaunchCount is exactly 1. A count of 0 and any count of 2 or more both
        ''' give False. The value is not persisted.
        ''' </summary>
        <XmlIgnore(), JsonIgnore>
        Public ReadOnly Property IsFirstLaunch As Boolean
            Get
                Return Me._launchCount = 1
            End Get
        End Property

        Private _CustomItems As Dictionary(Of String, String)
        ''' <summary>
        ''' Property. [Optional], CustomItems As Dictionary(Of string, string)
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property CustomItems As Dictionary(Of String, String)
            Get
                Return _CustomItems
            End Get
            Set
                _CustomItems = Value
            End Set
        End Property
        ''' <summary>
        ''' A missing or empty dictionary is left out of the output. Save also swaps an empty
        ''' dictionary for Nothing while it writes.
        ''' </summary>
        Public Function ShouldSerializeCustomItems() As Boolean
            Return _CustomItems IsNot Nothing AndAlso _CustomItems.Count > 0
        End Function

        ''' <summary>
        ''' The reader is chosen from the serializer argument, not from an App. The result's _parent
        ''' is never set here, and Save reads _parent, so the caller must supply it before saving.
        ''' </summary>
        Friend Shared Function Load(ByVal fileName As String, ByVal serializer As App.Serializers) As StatisticalSettings

            Dim config As StatisticalSettings
            ' Xml and Json go to different helpers in FileSystem.IO.File, and only these two enum
            ' values are accepted.
            If serializer = App.Serializers.Xml Then
                config = FileSystem.IO.File.Xml.Load(Of StatisticalSettings)(fileName)

            ElseIf serializer = App.Serializers.Json Then
                config = FileSystem.IO.File.Serializer.LoadJson(Of StatisticalSettings)(fileName, FileSystem.IO.File.Serializer.SerializerOptions.None)

            Else
                ' Any other enum value ends here, including an undefined one cast from an integer.
                Throw New ArgumentOutOfRangeException("serializer", $"The {NameOf(serializer)} parameter is not of a supported type.")
            End If

            ' A reader result of Nothing is passed straight back. Otherwise CustomItems is made
            ' non-null, so callers can add entries without checking first.
            If config IsNot Nothing
                If config._CustomItems Is Nothing
                    config._CustomItems = New Dictionary(Of String, String)
                End If
            End If

            Return config
        End Function

        ''' <summary>
        ''' Writes the statistics with the App's chosen serializer. When the App's
        ''' Statistics.TrackStatistics is False, it deletes fileName instead, so no older statistics
        ''' file stays on disk.
        ''' </summary>
        Friend Sub Save(Of T)(ByVal fileName As String)

            ' The flag is read through _parent.Statistics rather than Me, so the App's current
            ' statistics object decides, and _parent must not be Nothing.
            If (Not Me._parent.Statistics.TrackStatistics) Then
                'if we shouldn't be saving settings at this time then we should at least
                '  clean-up any remaining settings file

                fileName.DeleteFromDisk(False)

                Return
            End If

            ' Swapping an empty dictionary for Nothing makes ShouldSerializeCustomItems return
            ' False, so the element is left out. purgeCustomItems records that an empty dictionary
            ' must be put back afterwards.
            Dim purgeCustomItems As Boolean

            If _CustomItems IsNot Nothing AndAlso _CustomItems.Count = 0 Then
                _CustomItems = Nothing
                purgeCustomItems = True
            End If

            If _parent.Serializer = App.Serializers.Xml Then
                FileSystem.IO.File.Xml.Save(Me, fileName)

            ElseIf _parent.Serializer = App.Serializers.Json Then
                FileSystem.IO.File.Serializer.SaveJson(Me, fileName, FileSystem.IO.File.Serializer.SerializerOptions.None)

            Else
                Throw New ArgumentOutOfRangeException(NameOf(_parent.Serializer), $"The {NameOf(_parent.Serializer)} parameter is not of a supported type.")
            End If

            'restore (and protect) modified properties

            If purgeCustomItems Then
                ' This restores the rule set by the constructors and Load that CustomItems is not
                ' Nothing between calls. It runs only when the write above returns normally.
                _CustomItems = New Dictionary(Of String, String)
            End If

        End Sub

    End Class


    ''' <summary>
    ''' Represents the system settings of an <see cref="App"></see>.
    ''' </summary>
    ''' <remarks></remarks>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    Public Class SystemSettings

        ''' <summary>
        ''' The field is marked XmlIgnore, but the RestartRequired property carries only JsonIgnore,
        ''' so XML output includes the flag while JSON output does not.
        ''' </summary>
        <XmlIgnore, JsonIgnore>
        Private _restartRequired As Boolean
        <XmlIgnore, JsonIgnore>
        Friend _parent As App

        ''' <summary>
        ''' Both constructors create empty Metrics, Columns, Properties and SplitterContainers, so
        ''' the ShouldSerialize methods and Save can dereference them. Only this constructor sets
        ''' _parent, which Save needs for the serializer choice.
        ''' </summary>
        Public Sub New(ByVal app As App)
            _parent = app
            _Metrics = New MetricsSettings()
            _Columns = New ColumnSettings()
            _properties = New PropertyCollection
            _SplitterContainers = New SplitterContainerSettings()
        End Sub

        Public Sub New()
            _Metrics = New MetricsSettings()
            _Columns = New ColumnSettings()
            _properties = New PropertyCollection
            _SplitterContainers = New SplitterContainerSettings()
        End Sub


        ''' <summary>
        ''' Property. [Optional], RestartRequired As Boolean
        ''' </summary>
        <Category("")>
        <DefaultValue(False)>
        <Description("")>
        <Browsable(True), JsonIgnore>
        Public Property RestartRequired As Boolean
            Get
                Return Me._restartRequired
            End Get
            Set(value As Boolean)
                Me._restartRequired = value
            End Set
        End Property

        <XmlIgnore(), JsonIgnore>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        Private _Metrics As MetricsSettings
        ''' <summary>
        ''' The <see cref="Metric"></see> definitions of an <see cref="App"></see>.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True), JsonProperty>
        Public Property Metrics As MetricsSettings
            Get
                Return _Metrics
            End Get
            Set(value As MetricsSettings)
                _Metrics = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeMetrics() As Boolean
            ' Metrics are written only when at least one metric is listed. The check also accepts
            ' the Nothing list that Save sets while it writes.
            Return _Metrics IsNot Nothing AndAlso _Metrics.List IsNot Nothing AndAlso _Metrics.List.Count > 0
        End Function


        Private _Columns As ColumnSettings
        ''' <summary>
        ''' The Columns settings for this <see cref="App"></see>.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True), JsonProperty>
        Public Property Columns As ColumnSettings
            Get
                Return _Columns
            End Get
            Set(value As ColumnSettings)
                _Columns = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeColumns() As Boolean
            ' This reads _Columns.List.Count directly, so List must be non-null whenever
            ' serialization runs. Save keeps it that way by replacing an empty list rather than
            ' clearing it to Nothing.
            Return _Columns IsNot Nothing AndAlso _Columns.List.Count > 0
        End Function


        Private _SplitterContainers As SplitterContainerSettings
        ''' <summary>
        ''' The SplitterContainers settings for this <see cref="App"></see>.
        ''' </summary>
        <Category("")>
        <Description("")>
        <Browsable(True), JsonProperty>
        Public Property SplitterContainers As SplitterContainerSettings
            Get
                Return _SplitterContainers
            End Get
            Set(value As SplitterContainerSettings)
                _SplitterContainers = value
            End Set
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeSplitterContainers() As Boolean
            Return _SplitterContainers IsNot Nothing AndAlso _SplitterContainers.List.Count > 0
        End Function

        ''' <summary>
        ''' Properties has no setter, so this object owns the collection. Besides the constructors,
        ''' only Save replaces it, and only briefly with Nothing around the write.
        ''' </summary>
        Dim _properties As PropertyCollection
        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public ReadOnly Property Properties As PropertyCollection
            Get
                Return _properties
            End Get
        End Property
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ShouldSerializeProperties() As Boolean
            Return _properties IsNot Nothing AndAlso _properties.Count > 0
        End Function
        ''' <summary>
        ''' The result's _parent is not set here. Save reads _parent.Serializer, so the caller must
        ''' set _parent before saving.
        ''' </summary>
        Friend Shared Function Load(ByVal app As App, ByVal fileName As String, ByVal serializer As App.Serializers) As SystemSettings

            Dim Settings As SystemSettings
            If serializer = App.Serializers.Xml Then
                Settings = FileSystem.IO.File.Xml.Load(Of SystemSettings)(fileName)

            ElseIf serializer = App.Serializers.Json Then
                Settings = FileSystem.IO.File.Serializer.LoadJson(Of SystemSettings)(fileName, FileSystem.IO.File.Serializer.SerializerOptions.None)

            Else
                Throw New ArgumentOutOfRangeException("serializer", $"{NameOf(serializer)} is not of a supported type.")
            End If

            Return Settings

        End Function

        ''' <summary>
        ''' Prunes and normalizes the collections, writes with the App's serializer, then restores
        ''' non-null collections. The restore lines run only if the write returns normally;
        ''' otherwise Metrics.List and Properties stay Nothing.
        ''' </summary>
        Friend Sub Save(Of T)(ByVal fileName As String)

            If Metrics IsNot Nothing Then
                ' Walking from the last index down to 0 means RemoveAt never shifts an item that
                ' has not been visited yet. For example, with [a, empty, empty], index 2 and then
                ' index 1 are removed and a stays at 0.
                For i = _Metrics.List.Count - 1 To 0 Step -1
                    If _Metrics.List.Item(i).IsEmpty Then _Metrics.List.RemoveAt(i)
                Next
                ' An all-empty list becomes Nothing so ShouldSerializeMetrics drops the Metrics
                ' element. The end of Save puts a new Collection(Of Metric) back.
                If _Metrics.List.Count = 0 Then _Metrics.List = Nothing
            End If

            ' An empty Columns list is swapped for a new empty List(Of Column).
            ' ShouldSerializeColumns still returns False, so the element is omitted, but List
            ' stays non-null.
            If _Columns IsNot Nothing AndAlso _Columns.List.Count = 0 Then
                _Columns.List = New List(Of Column)
            End If

            ' Setting an empty PropertyCollection to Nothing makes ShouldSerializeProperties
            ' return False, so the element is skipped. It is recreated after the write.
            If _properties.Count = 0 Then
                _properties = Nothing
            End If

            If _parent.Serializer = App.Serializers.Xml Then
                FileSystem.IO.File.Xml.Save(Me, fileName)

            ElseIf _parent.Serializer = App.Serializers.Json Then
                FileSystem.IO.File.Serializer.SaveJson(Me, fileName, FileSystem.IO.File.Serializer.SerializerOptions.None)

            Else
                Throw New ArgumentOutOfRangeException(NameOf(_parent.Serializer), $"{NameOf(_parent.Serializer)} is not of a supported type.")
            End If


            ' Restores the non-null collections the constructors provide, so code reading
            ' Metrics.List, Columns.List or Properties after a save never meets Nothing.
            If _Metrics IsNot Nothing AndAlso _Metrics.List Is Nothing Then Metrics.List = New Collection(Of Metric)()
            If _Columns IsNot Nothing AndAlso _Columns.List Is Nothing Then _Columns.List = New List(Of Column)()
            If _properties Is Nothing Then _properties = New PropertyCollection()

        End Sub

    End Class


    ''' <summary>
    ''' Holds one SplitContainer's panel and splitter state under Name, and records only values that
    ''' differ from what the container had when this object was built.
    ''' </summary>
    Public Class Splitter

        ''' <summary>
        ''' The parameterless constructor leaves the starting snapshot at 0 and False, so Update on
        ''' such an instance compares against those values rather than a real container state.
        ''' </summary>
        Sub New()

        End Sub

        ''' <summary>
        ''' Takes two copies of the container's state. The private starting fields are assigned only
        ''' here and serve as Update's baseline. The nullable properties start filled, so a save
        ''' before any Update writes every value.
        ''' </summary>
        Sub New(ByVal splitContainer As SplitContainer, ByVal storeOptions As StoreFlags)

            If splitContainer Is Nothing OrElse splitContainer.IsDisposed Then
                Throw New ArgumentNullException(NameOf(splitContainer), $"{NameOf(splitContainer)} is either null (Nothing in Visual Basic) or disposed.")
            End If

            Me.startingSplitterWidth = splitContainer.SplitterWidth
            Me.startingSplitterDistance = splitContainer.SplitterDistance
            Me.startingSplitterIncrement = splitContainer.SplitterIncrement
            Me.startingPanel1Collapsed = splitContainer.Panel1Collapsed
            Me.startingPanel2Collapsed = splitContainer.Panel2Collapsed

            ' Name is the path string returned by the GetFullPath extension, and ToString returns
            ' it.
            _Name = splitContainer.GetFullPath()

            Me.StoreOptions = storeOptions
            Me._SplitterWidth = splitContainer.SplitterWidth
            Me._SplitterDistance = splitContainer.SplitterDistance
            Me._SplitterIncrement = splitContainer.SplitterIncrement
            Me._Panel1Collapsed = splitContainer.Panel1Collapsed
            Me._Panel2Collapsed = splitContainer.Panel2Collapsed

        End Sub

        ''' <summary>
        ''' PanelStates is 1, SplitterStates is 2 and All is 3, so HasFlag tests each group on its
        ''' own.
        ''' </summary>
        <Xml.Serialization.XmlType("Controls.AppFramework.Settings.Splitter.StoreFlags"), Flags()>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Enum StoreFlags
            PanelStates = 1
            SplitterStates = 2
            All = PanelStates Or SplitterStates
        End Enum

        ''' <summary>
        ''' StoreOptions is not serialized, so a deserialized Splitter starts at All until
        ''' Apply(container, options) changes it.
        ''' </summary>
        <XmlIgnore(), Newtonsoft.Json.JsonIgnore(), System.Runtime.Serialization.IgnoreDataMember()>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Property StoreOptions As StoreFlags = StoreFlags.All
        Private startingSplitterWidth As Integer
        Private startingSplitterDistance As Integer
        Private startingSplitterIncrement As Integer
        Private startingPanel1Collapsed As Boolean
        Private startingPanel2Collapsed As Boolean


        Private _Name As String = ""
        <Category(""), Description(""), Browsable(True)>
        <DefaultValue("")>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(value As String)
                Me._Name = value
            End Set
        End Property

        Private _SplitterWidth As Integer?
        <Category(""), Description(""), Browsable(True)>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property SplitterWidth As Integer?
            Get
                Return _SplitterWidth
            End Get
            Set
                _SplitterWidth = Value
            End Set
        End Property
        ''' <summary>
        ''' Each nullable value is written only when it holds a value, so the Nothing values set by
        ''' Update drop out of the file.
        ''' </summary>
        Public Function ShouldSerializeSplitterWidth() As Boolean
            Return _SplitterWidth.HasValue AndAlso _SplitterWidth.HasValue
        End Function

        Private _SplitterDistance As Integer?
        <Category(""), Description(""), Browsable(True)>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property SplitterDistance As Integer?
            Get
                Return _SplitterDistance
            End Get
            Set
                _SplitterDistance = Value
            End Set
        End Property
        Public Function ShouldSerializeSplitterDistance() As Boolean
            Return _SplitterDistance.HasValue AndAlso _SplitterDistance.HasValue
        End Function

        Private _SplitterIncrement As Integer?
        <Category(""), Description(""), Browsable(True)>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property SplitterIncrement As Integer?
            Get
                Return _SplitterIncrement
            End Get
            Set(value As Integer?)
                _SplitterIncrement = value
            End Set
        End Property
        Public Function ShouldSerializeSplitterIncrement() As Boolean
            Return _SplitterIncrement.HasValue AndAlso _SplitterIncrement.HasValue
        End Function

        Private _Panel1Collapsed As Boolean?
        <Category(""), Description(""), Browsable(True)>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property Panel1Collapsed As Boolean?
            Get
                Return _Panel1Collapsed
            End Get
            Set(value As Boolean?)
                _Panel1Collapsed = value
            End Set
        End Property
        Public Function ShouldSerializePanel1Collapsed() As Boolean
            Return _Panel1Collapsed.HasValue AndAlso _Panel1Collapsed.HasValue
        End Function

        Private _Panel2Collapsed As Boolean?
        <Category(""), Description(""), Browsable(True)>
        <Newtonsoft.Json.JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property Panel2Collapsed As Boolean?
            Get
                Return _Panel2Collapsed
            End Get
            Set(value As Boolean?)
                _Panel2Collapsed = value
            End Set
        End Property
        Public Function ShouldSerializePanel2Collapsed() As Boolean
            Return _Panel2Collapsed.HasValue AndAlso _Panel2Collapsed.HasValue
        End Function

        ''' <summary>
        ''' For each group enabled in StoreOptions, keeps the container's current value when it
        ''' differs from the starting snapshot and sets Nothing when it matches. For example, a
        ''' starting distance of 200 and a current one of 260 stores 260, while a container dragged
        ''' back to 200 stores Nothing. Groups that are not enabled keep their previous values.
        ''' </summary>
        Public Sub Update(ByVal splitContainer As SplitContainer, Optional purgeDefaultMetrics As Boolean = True)

            If Me.StoreOptions.HasFlag(StoreFlags.PanelStates) = True Then

                If Me.startingPanel1Collapsed <> splitContainer.Panel1Collapsed Then
                    Me.Panel1Collapsed = splitContainer.Panel1Collapsed
                Else
                    Me.Panel1Collapsed = Nothing
                End If
                If Me.startingPanel2Collapsed <> splitContainer.Panel2Collapsed Then
                    Me.Panel2Collapsed = splitContainer.Panel2Collapsed
                Else
                    Me.Panel2Collapsed = Nothing
                End If

            End If


            If Me.StoreOptions.HasFlag(StoreFlags.SplitterStates) = True Then

                If Me.startingSplitterWidth <> splitContainer.SplitterWidth Then
                    Me.SplitterWidth = splitContainer.SplitterWidth
                Else
                    Me.SplitterWidth = Nothing
                End If
                If Me.startingSplitterDistance <> splitContainer.SplitterDistance Then
                    Me.SplitterDistance = splitContainer.SplitterDistance
                Else
                    Me.SplitterDistance = Nothing
                End If
                If Me.startingSplitterIncrement <> splitContainer.SplitterIncrement Then
                    Me.SplitterIncrement = splitContainer.SplitterIncrement
                Else
                    Me.SplitterIncrement = Nothing
                End If

            End If
        End Sub

        ''' <summary>
        ''' Overwrites StoreOptions with options, so a later Update and the one-argument Apply use
        ''' the same groups.
        ''' </summary>
        Public Sub Apply(ByVal splitContainer As SplitContainer, ByVal options As StoreFlags)

            Me.StoreOptions = options

            If Me.StoreOptions.HasFlag(StoreFlags.PanelStates) = True Then

                ' When a stored panel state is Nothing, the nullable comparison yields Nothing,
                ' which If treats as False, so the container keeps its current state.
                If Not Me.Panel1Collapsed = splitContainer.Panel1Collapsed Then splitContainer.Panel1Collapsed = Me.Panel1Collapsed
                If Not Me.Panel2Collapsed = splitContainer.Panel2Collapsed Then splitContainer.Panel2Collapsed = Me.Panel2Collapsed
            End If


            If Me.StoreOptions.HasFlag(StoreFlags.SplitterStates) = True Then

                ' Only splitter values that hold a value and differ from the container are
                ' assigned, and distance is set before increment and width.
                If Me.SplitterDistance.HasValue Then
                    If Not Me.SplitterDistance.Value = splitContainer.SplitterDistance Then splitContainer.SplitterDistance = Me.SplitterDistance.Value
                End If
                If Me.SplitterIncrement.HasValue Then
                    If Not Me.SplitterIncrement.Value = splitContainer.SplitterIncrement Then splitContainer.SplitterIncrement = Me.SplitterIncrement.Value
                End If
                If Me.SplitterWidth.HasValue Then
                    If Not Me.SplitterWidth.Value = splitContainer.SplitterWidth Then splitContainer.SplitterWidth = Me.SplitterWidth.Value
                End If
            End If

        End Sub

        ''' <summary>
        ''' Reapplies with the stored options, which are All unless the constructor or the
        ''' two-argument Apply set something else.
        ''' </summary>
        Public Sub Apply(ByVal splitContainer As SplitContainer)

            Apply(splitContainer, Me.StoreOptions)

        End Sub

        Public Overrides Function ToString() As String
            Return _Name
        End Function
    End Class

End Namespace
