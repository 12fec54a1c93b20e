Imports System.ComponentModel

Namespace AppFramework.Settings
    ''' <summary>
    ''' Settings which pertain to the Backup and Restore functionality that the Application provides.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
    <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
    Public Class BackupRestoreSettings
        Inherits System.Object

        <Xml.Serialization.XmlIgnore()>
        Friend _parent As App

        ''' <param name="app">The App object to which these settings are attached.</param>
        Public Sub New(app As App)
            ' Stored as given; Nothing is not rejected.
            _parent = app
            ' Locations starts as an empty collection, never Nothing, until the setter replaces
            ' it.
            _Locations = New Collections.ObjectModel.Collection(Of LocationBase)
        End Sub

        ''' <summary>
        ''' Which App object to which the BackupRestoreSettings apply.
        ''' </summary>
        ''' <value>An App object.</value>
        <Xml.Serialization.XmlIgnore()>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        Private _Locations As System.Collections.ObjectModel.Collection(Of LocationBase)
#Region "Locations"
        ''' <summary>
        ''' Settings which pertain to specific Locations and LocationGroups that specify which files and/or folders to backup and restore.
        ''' </summary>
        <ComponentModel.Category(Constants.PROP_CAT_OVERALL)>
        <Description("")>
        <Browsable(True)>
        <Xml.Serialization.XmlIgnore()>
        Public Property Locations As System.Collections.ObjectModel.Collection(Of LocationBase)
            Get
                Return _Locations
            End Get
            Set(value As System.Collections.ObjectModel.Collection(Of LocationBase))
                ' The collection reference is stored as given. Nothing is accepted, after which
                ' ContainsName throws.
                _Locations = value
            End Set
        End Property
        ''' <summary>
        ''' Gets the specific LocationBase object that matches the specific name specified.
        ''' </summary>
        ''' <param name="name">The name of the LocationBase object to find.</param>
        Public Function ContainsName(name As String) As LocationBase
            ' The search matches against each location's Items, not its Name, and ignores case
            ' through ToUpperInvariant. For example, "c:\data" finds a location whose items
            ' include "C:\Data". A Nothing name throws here. So does a location whose Items is
            ' Nothing, as with the parameterless constructor.
            name = name.ToUpperInvariant
            For Each loc As LocationBase In _Locations
                For Each item As String In loc.Items
                    ' Locations are scanned in collection order and the first one holding the item
                    ' wins. The same path in two locations always returns the earlier one.
                    If item.ToUpperInvariant = name Then Return loc
                Next
            Next
            ' Also returned when Locations is empty.
            Return Nothing
        End Function

#End Region

#Region "LocationBase"
        ''' <summary>
        ''' Represents a group of files and/or folders as settings used by the Backup and Restore feature built into the App class.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public MustInherit Class LocationBase
            ''' <summary>
            ''' Create a new instance of the LocationBase class.
            ''' </summary>
            ''' <param name="group">Specifies which LocationGroup to which this Location belongs. Set to Nothing or an empty string to indicate no group.</param>
            ''' <param name="image">Specifies a System.Drawing.Image that is to be used to represent this Location.</param>
            ''' <param name="name">Specifies a name for the Location.</param>
            ''' <param name="description">Specifies a description for the Location.</param>
            ''' <param name="items">Specifies one or more files and/or folders that are included in this Location.</param>
            Public Sub New(group As String, image As Drawing.Image, name As String, description As String,
                            ParamArray items() As String)
                ' Arguments overwrite the field initializers, so passing Nothing for group, name
                ' or description stores Nothing rather than "".
                _group = group
                _image = image
                _name = name
                _description = description
                ' Items are copied into a new collection, so later changes to the caller's array
                ' do not reach this location.
                _items = New Collections.ObjectModel.Collection(Of String)
                For Each item As String In items
                    _items.Add(item)
                Next
            End Sub
            ''' <summary>
            ''' Create a new instance of the LocationBase class.
            ''' </summary>
            Public Sub New()
            End Sub

            Private _image As Drawing.Image
            ''' <summary>
            ''' An image that represents this Location.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <Description("")>
            <Browsable(True)>
            Public Property Image As Drawing.Image
                Get
                    Return _image
                End Get
                Set(value As Drawing.Image)
                    _image = value
                End Set
            End Property
            <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
            <Browsable(False)>
            Public Function ShouldSerializeImage() As Boolean
                ' Leaves the image out of serialized output when none is set.
                Return _image IsNot Nothing
            End Function

            ''' <summary>
            ''' The "" initializer matches DefaultValue(""), so an unnamed location created without
            ''' arguments counts as default.
            ''' </summary>
            Protected _name As String = ""
            ''' <summary>
            ''' The name of this Location.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <DefaultValue("")>
            <Description("")>
            <Browsable(True)>
            <Xml.Serialization.XmlAttribute()>
            Public Property Name As String
                Get
                    Return _name
                End Get
                Set(value As String)
                    _name = value
                End Set
            End Property
            Protected _description As String = ""
            ''' <summary>
            ''' The description of this Location.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <DefaultValue("")>
            <Description("")>
            <Browsable(True)>
            <Xml.Serialization.XmlAttribute()>
            Public Property Description As String
                Get
                    Return _description
                End Get
                Set(value As String)
                    _description = value
                End Set
            End Property

            ''' <summary>
            ''' There is no initializer, so an instance built with the parameterless constructor has
            ''' Items set to Nothing until it is assigned.
            ''' </summary>
            Private _items As Collections.ObjectModel.Collection(Of String)
            ''' <summary>
            ''' The list of items (text) that this Location represents.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <Description("")>
            <Browsable(True)>
            <Xml.Serialization.XmlAttribute()>
            Public Property Items As Collections.ObjectModel.Collection(Of String)
                Get
                    Return _items
                End Get
                Set(value As Collections.ObjectModel.Collection(Of String))
                    _items = value
                End Set
            End Property
            <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
            <Browsable(False)>
            Public Function ShouldSerializeItems() As Boolean
                ' Leaves the item list out of serialized output when it is absent or empty.
                Return _items IsNot Nothing AndAlso _items.Count > 0
            End Function

            Protected _group As String = ""
            ''' <summary>
            ''' The group to which this Location belongs.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <DefaultValue("")>
            <Description("")>
            <Browsable(True)>
            <Xml.Serialization.XmlAttribute()>
            Public Property Group As String
                Get
                    Return _group
                End Get
                Set(value As String)
                    _group = value
                End Set
            End Property

            ''' <summary>
            ''' True matches DefaultValue(True), so only unchecked locations differ from the
            ''' default.
            ''' </summary>
            Protected _isChecked As Boolean = True
            ''' <summary>
            ''' Specifies whether the UI element(s) for this location have been checked.
            ''' </summary>
            <Category(Constants.PROP_CAT_OVERALL)>
            <DefaultValue(True)>
            <Description("")>
            <Browsable(True)>
            <Xml.Serialization.XmlAttribute()>
            Public Property IsChecked As Boolean
                Get
                    Return _isChecked
                End Get
                Set(value As Boolean)
                    _isChecked = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' A LocationBase-derived class that intended to store a collection of file-system folder paths.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class LocationPath
            Inherits LocationBase
            ''' <summary>
            ''' Create a new instance of the LocationPath class.
            ''' </summary>
            ''' <param name="group">Specifies which LocationGroup to which this Location belongs. Set to Nothing or an empty string to indicate no group.</param>
            ''' <param name="image">Specifies a System.Drawing.Image that is to be used to represent this Location.</param>
            ''' <param name="name">Specifies a name for the Location.</param>
            ''' <param name="description">Specifies a description for the Location.</param>
            ''' <param name="items">Specifies one or more folders that are included in this Location.</param>
            Public Sub New(group As String, image As Drawing.Image, name As String, description As String, ParamArray items() As String)
                ' The items array is passed through unchanged; the base constructor copies it.
                MyBase.New(group, image, name, description, items)
            End Sub
            ''' <summary>
            ''' Create a new instance of the LocationPath class.
            ''' </summary>
            Public Sub New()
            End Sub

            ''' <summary>
            ''' Overridden to provide the Name property if populated, otherwise calls the base class (Object) implementation of the same.
            ''' </summary>
            Public Overrides Function ToString() As String
                ' Falls back to Object.ToString, the type's full name, when the name is Nothing or
                ' empty. LocationFile repeats the same rule, and LocationBase itself does not
                ' override ToString.
                If _name IsNot Nothing AndAlso _name.Length > 0 Then
                    Return _name
                Else
                    Return MyBase.ToString()
                End If
            End Function
        End Class
        ''' <summary>
        ''' A LocationBase-derived class that intended to store a collection of file-system file paths.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        Public Class LocationFile
            Inherits LocationBase
            ''' <summary>
            ''' Create a new instance of the LocationFile class.
            ''' </summary>
            ''' <param name="group">Specifies which LocationGroup to which this Location belongs. Set to Nothing or an empty string to indicate no group.</param>
            ''' <param name="image">Specifies a System.Drawing.Image that is to be used to represent this Location.</param>
            ''' <param name="name">Specifies a name for the Location.</param>
            ''' <param name="description">Specifies a description for the Location.</param>
            ''' <param name="items">Specifies one or more files that are included in this Location.</param>
            Public Sub New(group As String, image As Drawing.Image, name As String, description As String,
                            ParamArray items() As String)
                MyBase.New(group, image, name, description, items)
            End Sub
            ''' <summary>
            ''' Create a new instance of the LocationFile class.
            ''' </summary>
            Public Sub New()
            End Sub


            ''' <summary>
            ''' Overridden to provide the Name property if populated, otherwise calls the base class (Object) implementation of the same.
            ''' </summary>
            Public Overrides Function ToString() As String
                If _name IsNot Nothing AndAlso _name.Length > 0 Then
                    Return _name
                Else
                    Return MyBase.ToString()
                End If
            End Function
        End Class
#End Region

    End Class
End Namespace
