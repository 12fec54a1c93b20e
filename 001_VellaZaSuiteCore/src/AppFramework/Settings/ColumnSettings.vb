Imports System.Xml.Serialization
Imports VellaZa.Suite.Controls.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports System.ComponentModel
Imports Newtonsoft.Json

Namespace AppFramework.Settings
    ''' <summary>
    ''' Contains a list of Column objects.
    ''' </summary>
    Public Class ColumnSettings
        ''' <summary>
        ''' A parameterless constructor lets serializers create the object; List starts empty.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The list of stored Column objects.
        ''' </summary>
        <Category(Constants.PROP_CAT_OVERALL)>
        <Description("")>
        <Browsable(True)>
        <JsonProperty()>
        Public Property List As New Collections.Generic.List(Of Column)

        Public Function ShouldSerializeList() As Boolean
            ' An empty or absent list is left out of serialized output.
            Return List IsNot Nothing AndAlso List.Count > 0
        End Function

        ''' <summary>
        ''' Using the current state of the specified ListView, adds or replaces Column items within the Columns property.
        ''' </summary>
        ''' <param name="listView">Specifies a ListView control to operate upon.</param>
        Public Sub Apply(listView As ListView, options As Column.StoreFlags)
            ' A disposed ListView is rejected with the same exception as Nothing.
            If listView Is Nothing OrElse listView.IsDisposed Then Throw New ArgumentNullException("listView", String.Format("{0} is either null (Nothing in Visual Basic), or disposed.", "listView"))
            ' For a header already stored, the stored values are written into the header.
            ' Otherwise the header's current state is recorded as a new Column. The first call on
            ' a ListView only records its columns, and later calls restore saved values.
            For Each ch As System.Windows.Forms.ColumnHeader In listView.Columns
                Dim col As Column = GetExistingColumnByColumnHeader(ch)
                If col IsNot Nothing Then
                    col.Apply(ch, options)
                Else
                    ' _List is the backing field of the List property.
                    _List.Add(New Column(ch, options))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Using the current state of the specified ListView, adds or replaces Column items within the Columns property.
        ''' </summary>
        ''' <param name="listView">Specifies a ListView control to operate upon.</param>
        Public Sub Apply(listView As ListView)
            ' Stores only widths unless flags are given.
            Apply(listView, Column.StoreFlags.Metrics)
        End Sub

        ''' <summary>
        ''' Using the current state of the specified ListView, update the previously added Column items within the Columns property.
        ''' </summary>
        ''' <param name="listView">Specifies a ListView control to operate upon.</param>
        Public Sub Update(listView As ListView)
            ' Unlike Apply, a Nothing or disposed ListView is silently ignored here.
            If listView Is Nothing OrElse listView.IsDisposed Then Exit Sub
            For Each ch As System.Windows.Forms.ColumnHeader In listView.Columns
                Dim col As Column = GetExistingColumnByColumnHeader(ch)
                If col IsNot Nothing Then
                    col.Update(ch)
                Else
                    ' Headers before the unknown one have already been updated when this throws,
                    ' so the stored state can end up partly updated.
                    Throw New InvalidOperationException($"Apply() was not previously called on the {listView.Name} ListView; it needs to be called before Update() can be used.")
                End If
            Next
        End Sub

        ''' <summary>
        ''' Obtains a reference to an existing Column (within the Columns collection) based on a specified ColumnHeader object.
        ''' </summary>
        ''' <param name="ch">Specifies the ColumnHeader for which the Column object should be obtained.</param>
        ''' <remarks>If no matching Columns object can be located, Nothing is returned.</remarks>
        Private Function GetExistingColumnByColumnHeader(ch As ColumnHeader) As Column
            ' A header not attached to a ListView has no key and is reported as not found.
            If ch.ListView Is Nothing Then Return Nothing
            ' A header needs a Name or a Tag to build its key; when both are set, Name is used.
            If ch.Name.IsEmpty AndAlso CStr(ch.Tag).IsEmpty Then
                Throw New InvalidOperationException($"Please ensure all ColumnHeaders within the {ch.ListView.Name} ListView have a populated Name property. If you are setting Name via the designer, also enter the name in the .Tag property as the Name property can't actually be obtained at runtime.")
            End If
            ' The key is the ListView's full path, a dot, and the header's Name, or its Tag when
            ' Name is empty. For example, path "P" and header "colSize" give "P.colSize". It must
            ' be built the same way as Column.Name in the Column constructor, or stored columns
            ' are never found again.
            Dim text As String = ch.ListView.GetFullPath & "." & If(ch.Name.IsNotEmpty, ch.Name, CStr(ch.Tag))
            text = text.ToUpperInvariant
            For Each col As Column In _List
                ' The comparison ignores case, so "P.COLSIZE" and "p.colsize" are the same column.
                ' The first match in List wins.
                If col.Name.ToUpperInvariant = text Then Return col
            Next
            Return Nothing
        End Function
    End Class

#Region "Column"
    ''' <summary>
    ''' Boilerplate container class for storing information about the metrics and text properties of ColumnHeader controls.
    ''' </summary>
    Public Class Column

        ''' <summary>
        ''' Specifies which properties of the ColumnHeader class should be stored and ultimately applied to the ColumnHeader.
        ''' </summary>
        <Flags()>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <XmlType("Controls.AppFramework.Settings.Column.StoreFlags")>
        Public Enum StoreFlags
            ''' <summary>
            ''' ColumnHeader.Width property
            ''' </summary>
            Metrics = 1
            ''' <summary>
            ''' ColumnHeader.TextAlign property
            ''' </summary>
            Text = 2
            ''' <summary>
            ''' All is 3, the combination of Metrics (1) and Text (2).
            ''' </summary>
            All = Metrics Or Text
        End Enum
        ''' <summary>
        ''' Specifies which properties of the ColumnHeader class should be stored and ultimately applied to the ColumnHeader.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        <JsonIgnore()>
        <Runtime.Serialization.IgnoreDataMember()>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Property StoreOptions As StoreFlags = StoreFlags.All

        ''' <summary>
        ''' Create a new instance of the Column class by specifying a ColumnHeader control to store.
        ''' </summary>
        ''' <param name="columnHeader">Specifies a ColumnHeader object to store metrics and properties for.</param>
        ''' <param name="storeOptions">Specifies whether all items should be stored or just the column metrics, or just the column text properties.</param>
        Public Sub New(columnHeader As ColumnHeader, storeOptions As StoreFlags)
            ' The header's current width and alignment become the baseline that Update compares
            ' against. Width and TextAlign stay Nothing, so a new Column holds no change.
            If columnHeader Is Nothing Then Throw New ArgumentNullException("columnHeader", String.Format("{0} is null (Nothing in Visual Basic).", "columnHeader"))
            Me.StoreOptions = storeOptions
            startingWidth = columnHeader.Width
            startingTextAlign = columnHeader.TextAlign
            ' Name keeps its original casing, while lookups compare in upper case. This must stay
            ' in step with the key built in GetExistingColumnByColumnHeader.
            _Name = $"{columnHeader.ListView.GetFullPath}.{If(columnHeader.Name.IsNotEmpty, columnHeader.Name, CStr(columnHeader.Tag))}"
        End Sub
        ''' <summary>
        ''' Create a new instance of the Column class. 
        ''' </summary>
        ''' <remarks>Used exclusively for Xml serialization.</remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The baselines are not serialized. A deserialized Column has a baseline width of 0 and
        ''' Left alignment, so Update on it records any nonzero width.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <Xml.Serialization.XmlIgnore()>
        <JsonIgnore()>
        <Runtime.Serialization.IgnoreDataMember()>
        Private startingWidth As Integer
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <Xml.Serialization.XmlIgnore()>
        <JsonIgnore()>
        <Runtime.Serialization.IgnoreDataMember()>
        Private startingTextAlign As HorizontalAlignment = HorizontalAlignment.Left

        ''' <summary>
        ''' Specifies the full control path of the ListView to which this Column is associated (ListView.Name + . + ColumnHeader.Name).
        ''' </summary>
        <Category(Constants.PROP_CAT_OVERALL)>
        <Description("")>
        <Browsable(True)>
        <DefaultValue("")>
        <JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property Name As String = ""
        ''' <summary>
        ''' Specifies whether the Width property of the ColumnHeader changed from when the Column object was created.
        ''' </summary>
        <Category(Constants.PROP_CAT_OVERALL)>
        <Description("")>
        <Browsable(True)>
        <JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property Width As Integer?
        ''' <summary>
        ''' For internal use only by the XML and Json Serialization service.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeWidth() As Boolean
            ' Width is written only when it holds a value, which Update sets only for a changed
            ' width.
            Return Width IsNot Nothing AndAlso Width IsNot Nothing
        End Function
        ''' <summary>
        ''' Specifies whether the TextAlign property of the ColumnHeader changed from when the Column object was created.
        ''' </summary>
        <Category(Constants.PROP_CAT_OVERALL)>
        <Description("")>
        <Browsable(True)>
        <JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
        Public Property TextAlign As HorizontalAlignment?
        ''' <summary>
        ''' For internal use only by the XML and Json Serialization service.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <Browsable(False)>
        Public Function ShouldSerializeTextAlign() As Boolean
            ' TextAlign is written only when it holds a value, which Update sets only for a
            ' changed alignment.
            Return TextAlign IsNot Nothing AndAlso TextAlign IsNot Nothing
        End Function

#Region "Methods"

        ''' <summary>
        ''' Update this object with the current state of the specified ColumnHeader object. It is assumed that the Name points to the specified ColumnHeader object.
        ''' </summary>
        ''' <param name="columnHeader">Specifies the ColumnHeader object to compare.</param>
        Public Sub Update(columnHeader As ColumnHeader, Optional purgeDefaultMetrics As Boolean = True)
            ' Only differences from the baseline are kept, and a value equal to the baseline
            ' clears back to Nothing. For example, a column created at width 120 and resized to
            ' 150 gets Width 150. Resized back to 120, Width becomes Nothing and is no longer
            ' written out.
            If StoreOptions.HasFlag(StoreFlags.Metrics) Then
                If startingWidth <> columnHeader.Width Then
                    Me.Width = columnHeader.Width
                Else
                    Me.Width = Nothing
                End If
            End If
            ' A flag that is not set leaves its stored value untouched, so switching options does
            ' not erase earlier values.
            If StoreOptions.HasFlag(StoreFlags.Text) Then
                If startingTextAlign <> columnHeader.TextAlign Then
                    Me.TextAlign = columnHeader.TextAlign
                Else
                    Me.TextAlign = Nothing
                End If
            End If
        End Sub
        ''' <summary>
        ''' Applies the properties stored in this instance into the specified ColumnHeader.
        ''' </summary>
        ''' <param name="columnHeader">Specifies the ColumnHeader object to apply the properties to.</param>
        ''' <param name="options">Specifies which properties to apply to the ColumnHeader.</param>
        Public Sub Apply(columnHeader As ColumnHeader, options As StoreFlags)
            ' The options passed here replace StoreOptions, so they also govern later Update calls
            ' on this Column.
            Me.StoreOptions = options
            If StoreOptions.HasFlag(StoreFlags.Metrics) Then
                ' When Width is Nothing, the comparison yields Nothing, which If treats as False,
                ' so the header keeps its width. Only stored changes are applied.
                If Width <> columnHeader.Width Then
                    columnHeader.Width = Width
                End If
            End If
            If StoreOptions.HasFlag(StoreFlags.Text) Then
                ' Same rule as Width: a Nothing TextAlign leaves the header's alignment as it is.
                If TextAlign <> columnHeader.TextAlign Then
                    columnHeader.TextAlign = TextAlign
                End If
            End If
        End Sub
        ''' <summary>
        ''' Applies the properties stored in this instance into the specified ColumnHeader.
        ''' </summary>
        ''' <param name="columnHeader">Specifies the ColumnHeader object to apply the properties to.</param>
        Public Sub Apply(columnHeader As ColumnHeader)
            ' StoreOptions is not serialized, so a deserialized Column applies with All.
            Apply(columnHeader, StoreOptions)
        End Sub

#End Region
    End Class
#End Region

#Region "PropertyCollection"
    ''' <summary>
    ''' Represents a generic collection of name/value pairs.
    ''' </summary>
    Public Class PropertyCollection
        ''' <summary>
        ''' Create a new instance of the PropertyCollection class.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Values are stored as Object, so their type after a JSON round trip depends on Json.NET.
        ''' Whole numbers come back as Int64 and lists as JSON arrays unless type information is
        ''' written.
        ''' </summary>
        <JsonProperty()>
        Friend _list As New Generic.Dictionary(Of String, Object)

        Public Function ShouldSerializeList() As Boolean
            Return _list IsNot Nothing AndAlso _list.Count > 0
        End Function
        ''' <summary>
        ''' Add an item (property for a specified Control) to this collection.
        ''' </summary>
        ''' <param name="ctrl">Specifies the Control to which this property belongs. The Control must have a populated Name property.</param>
        ''' <param name="property">The name of the property to add.</param>
        ''' <param name="value">The value of the property to add.</param>
        Public Overloads Sub Add(ctrl As Control, [property] As String, value As Integer)
            ' The key is the control's full path, a dot, and the property name, matching the key
            ' Item builds from a control. A Nothing control is not checked here and throws on
            ' Name.
            If ctrl.Name.IsEmpty Then Throw New ArgumentNullException("Name", "The specified control must have a non-empty Name property.")
            If [property].IsEmpty Then Throw New ArgumentNullException("property", String.Format("{0} must contain the name of the property that is being saved.", "property"))
            AddItem($"{ctrl.GetFullPath}.{[property]}", value)
        End Sub
        ''' <summary>
        ''' Add an item to this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to add.</param>
        ''' <param name="value">The value of the item to add.</param>
        Public Overloads Sub Add(key As String, value As Collections.Generic.List(Of String))
            AddItem(key, value)
        End Sub
        ''' <summary>
        ''' Add an item to this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to add.</param>
        ''' <param name="value">The value of the item to add.</param>
        Public Overloads Sub Add(key As String, value As Integer)
            AddItem(key, value)
        End Sub
        ''' <summary>
        ''' Add an item to this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to add.</param>
        ''' <param name="value">The value of the item to add.</param>
        Public Overloads Sub Add(key As String, value As String)
            AddItem(key, value)
        End Sub
        ''' <summary>
        ''' Add an item to this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to add.</param>
        ''' <param name="value">The value of the item to add.</param>
        Public Overloads Sub Add(key As String, value As Boolean)
            AddItem(key, value)
        End Sub
        ''' <summary>
        ''' Add an item to this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to add.</param>
        ''' <param name="value">The value of the item to add.</param>
        Public Overloads Sub Add(key As String, value As Date)
            AddItem(key, value)
        End Sub
        ''' <summary>
        ''' Remove an item from this collection.
        ''' </summary>
        ''' <param name="key">The name of the item to remove.</param>
        Public Sub Remove(key As String)
            ' Keys use the dictionary's default case-sensitive string comparison. A missing key is
            ' ignored.
            If _list.ContainsKey(key) Then
                _list.Remove(key)
            End If
        End Sub
        ''' <summary>
        ''' Returns the specified item's value stored in this collection.
        ''' </summary>
        ''' <typeparam name="T">The type of item expected to be returned.</typeparam>
        ''' <param name="ctrl">Specifies the Control object to which the property belongs.</param>
        ''' <param name="property">The name of the item.</param>
        ''' <param name="defaultValue">The default value of the item if not found.</param>
        ''' <returns>The item's value, if found. If not found, the default value is returned.</returns>
        Public Overloads Function Item(Of T)(ctrl As Control, [property] As String, Optional defaultValue As T = Nothing) As T
            ' A Nothing or unnamed control returns defaultValue instead of throwing as Add does.
            If ctrl Is Nothing OrElse ctrl.Name.IsEmpty Then Return defaultValue
            If [property].IsEmpty Then Throw New ArgumentNullException("property", String.Format("{0} must contain the name of the property that settings are being obtained from.", "property"))
            Dim key As String = $"{ctrl.GetFullPath}.{[property]}"
            If _list.ContainsKey(key) Then
                ' The stored Object is converted to T on return; a value that cannot convert to T
                ' throws.
                Return _list(key)
            Else
                Return defaultValue
            End If
        End Function
        ''' <summary>
        ''' Returns the specified item's value stored in this collection.
        ''' </summary>
        ''' <typeparam name="T">The type of item expected to be returned.</typeparam>
        ''' <param name="key">The name of the item.</param>
        ''' <returns>The item's value, if found. If not found the default value of the item's type is returned. If item is a reference class and not found, null (nothing in Visual Basic) is returned.</returns>
        Public Overloads Function Item(Of T)(key As String) As T
            If _list.ContainsKey(key) Then
                ' Missing keys give the default of T: 0, False or Nothing.
                Return CType(_list(key), T)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Returns the live dictionary, not a copy; changes made through it change this collection.
        ''' </summary>
        Friend Function GetList() As Generic.Dictionary(Of String, Object)
            Return _list
        End Function
        ''' <summary>
        ''' Returns the total number of items currently stored in this collection.
        ''' </summary>
        Public Function Count() As Integer
            ' Returns 0 rather than throwing when _list is Nothing.
            If _list Is Nothing Then Return 0
            Return _list.Count
        End Function
        Private Sub AddItem(key As String, value As Object)
            ' Adding an existing key replaces its value. The last write wins, and one key can hold
            ' values of different types over time.
            If Not _list.ContainsKey(key) Then
                _list.Add(key, value)
            Else
                _list(key) = value
            End If
        End Sub
    End Class
#End Region

End Namespace
