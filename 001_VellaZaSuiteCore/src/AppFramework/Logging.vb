Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Text

Namespace AppFramework
    ''' <summary>
    ''' Provides various methods and parameters in order to add, save and load log entries of the application.
    ''' </summary>
    <System.Xml.Serialization.XmlType("AppFramework.Logging")>
    Public NotInheritable Class Logging

#Region " Private Fields "

        Friend _parent As App

        ''' <summary>
        ''' This is the live store. Callers see it only through Entries, which wraps it rather than
        ''' copying it.
        ''' </summary>
        Private _entries As List(Of Entry)

#End Region

#Region " Public Properties "

        <System.Xml.Serialization.XmlIgnore, Newtonsoft.Json.JsonIgnore, System.Runtime.Serialization.IgnoreDataMember>
        Protected Friend ReadOnly Property Parent As App
            Get
                Return Me._parent
            End Get
        End Property

        ''' <summary>
        ''' Each call returns a new read-only view over the live list, not a snapshot. Later Add and
        ''' Clear calls show through it, and adding an entry while it is being enumerated throws.
        ''' </summary>
        Public ReadOnly Property Entries As ReadOnlyCollection(Of Entry)
            Get
                Return New ReadOnlyCollection(Of Entry)(Me._entries)
            End Get
        End Property

        ''' <summary>True if the enabled listeners failed to start.</summary>
        Protected Friend _hasStartupErrors As Boolean

        ''' <summary>Returns true if the enabled listeners failed to start.</summary>
        Public ReadOnly Property HasStartupErrors As Boolean
            Get
                Return Me._hasStartupErrors
            End Get
        End Property

#End Region

#Region " Constructors "

        Public Sub New(app As App)
            Me._parent = app

            Me._entries = New List(Of Entry)
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Adds a log entry to the log. The returned LogEntry will also have defaults values assigned to any other properties.
        ''' </summary>
        ''' <param name="text">The text to add to the log.</param>
        ''' <param name="level">One of the enumerated LogLevel values.</param>
        ''' <param name="category">An optional category to assign to this entry.</param>
        Public Function Add(ByVal text As String, Optional ByVal level As Levels = Levels.Information, Optional ByVal category As String = Nothing) As Entry

            ' setup the entry
            Dim entry As Entry = New Entry(text:=text, level:=level, category:=category)

            ' append the event list
            Me._entries.Add(entry)

            Dim frm = Me._parent.LoggingForm

            ' return the log entry for caller
            Return entry
        End Function

        ''' <summary>
        ''' Adds a log entry to the log and returns the added log entry.
        ''' </summary>
        ''' <remarks>The added LogEntry will have an Information log level.</remarks>
        Public Function Add() As Entry
            ' The text stays "", so GetAsString prints this entry as a blank line and Save writes
            ' it without a level.
            Dim entry As Entry = New Entry

            ' append the event list
            Me._entries.Add(entry)

            ' return the log entry for caller
            Return entry
        End Function

#Region " Loading / Saving / Clear "

        ''' <summary>
        ''' Loads a collection of LogEntries from a log file. All errors are handled internally and return Nothing.
        ''' </summary>
        ''' <param name="fileName">The log file to load.</param>
        Public Shared Function Load(ByVal fileName As String) As Collection(Of Entry)

            ' A missing file returns Nothing rather than an empty collection, so callers must
            ' handle both results.
            If fileName.ExistsOnDisk.Item1 = False Then Return Nothing

            Dim entriesCollection = New Collection(Of Entry)

            Try
                Using reader As TextReader = File.OpenText(fileName)
                    ' Each line is expected as time, category, level and text separated by tabs, the
                    ' layout Save writes.
                    While reader.Peek <> -1
                        Dim line As String = reader.ReadLine

                        If line.IsNotEmpty AndAlso line.Contains(vbTab) Then
                            Dim itm = line.Split(vbTab)
                            If itm IsNot Nothing AndAlso itm.Length <> 0 Then
                                Dim dt As DateTime, le As Levels
                                ' Lines whose time or level fail to parse are skipped silently.
                                ' Enum.TryParse also accepts a numeric level. A line with fewer than
                                ' three fields throws here, and the catch then returns Nothing for the
                                ' whole file.
                                If DateTime.TryParse(itm(0), dt) AndAlso [Enum].TryParse(itm(2), le) Then
                                    ' Time is overwritten after construction, replacing DateTime.Now.
                                    ' A line with exactly three fields throws here. A Category saved
                                    ' as Nothing comes back as "", and the \t and \n escapes written
                                    ' by Save stay as literal text.
                                    entriesCollection.Add(New Entry(text:=itm(3), level:=le, category:=itm(1)) With {.Time = dt})
                                End If
                            End If
                        End If
                    End While
                End Using
            Catch ex As Exception
                ' Any error discards every entry read so far.
                Return Nothing
            End Try

            Return entriesCollection
        End Function

        ''' <summary>
        ''' Saves the LogEntries to log file. Returns True if successful. All errors are handled internally so you should just check the returned value and not expect to get any error message from this function.
        ''' </summary>
        ''' <param name="fileName">The log file to save.</param>
        Public Function Save(ByVal fileName As String) As Boolean

            ' An empty log returns False without creating or touching the file, so any earlier log
            ' on disk stays as it was.
            If Me.Entries.Count = 0 Then Return False

            Dim sb As New StringBuilder

            ' The header is for readers only. It contains no tab, so Load skips it.
            sb.AppendLine("time,category,level,text")

            For Each i As Entry In Me.Entries
                ' Times are kept only to the second, so reloaded times can differ from the
                ' originals by less than a second.
                sb.Append(i.Time.ToString("yyyy/MM/dd HH:mm:ss"))
                sb.Append(vbTab)
                ' Tabs and line breaks are escaped so that each entry stays on one line with four fields.
                sb.Append(If(i.Category Is Nothing, "", i.Category.Replace(vbTab, "\t").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")))
                sb.Append(vbTab)
                ' The level is written only for entries that have text. Load cannot parse a blank
                ' level, so it drops those lines.
                sb.Append(If(i.Text.IsNotEmpty, i.Level.ToString, ""))
                sb.Append(vbTab)
                sb.AppendLine(If(i.Text.IsNotEmpty, i.Text.Replace(vbTab, "\t").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n"), ""))
            Next

            Try
                ' CreateText overwrites any existing file and writes UTF-8.
                Using writer As TextWriter = File.CreateText(fileName)
                    writer.Write(sb.ToString)
                    writer.Flush()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Saves the log entries to a log file named according to the default log file name of the current application. Returns True if successful. All errors are handled internally so you should just check the returned value and not expect to get any error message from this function.
        ''' </summary>
        Public Function Save() As Boolean
            Return Me.Save(fileName:=Me.Parent.Locations.File.Log)
        End Function

        ''' <summary>
        ''' Removes all log entries from the collection.
        ''' </summary>
        Public Sub Clear()
            ' Only the in-memory list is cleared. Any saved file is left as it is.
            Me._entries.Clear()
        End Sub

#End Region

        ''' <summary>
        ''' Returns all log entries as a multi-line string, with one entry/line per log entry. Time, Level and Category are prepended to the output for each line and a trailing line is added to the end of the string.
        ''' </summary>
        Public Function GetAsString(Optional ByVal level As Levels = Levels.Debug, Optional ByVal prefixEachLine As String = "") As String

            Dim sb As New StringBuilder

            For Each entry As Entry In Me._entries
                ' This relies on the numeric order of Levels. The default, Debug, is the lowest
                ' value, so every entry passes.
                If entry.Level >= level Then
                    If entry.Text.IsNotEmpty Then
                        If prefixEachLine.IsNotEmpty Then sb.Append(prefixEachLine)
                        ' Long date and time formats follow the current culture. This output is
                        ' meant for display and is not the layout Load reads.
                        sb.Append(entry.Time.ToLongDateString)
                        sb.Append(" at ")
                        sb.Append(entry.Time.ToLongTimeString)
                        sb.Append(vbTab)
                        sb.Append(entry.Level.ToString)
                        sb.Append(vbTab)
                        sb.Append(entry.Category)
                        sb.Append(vbTab)
                        sb.AppendLine(entry.Text)
                    Else
                        ' An entry without text becomes a blank line, even when a prefix is given.
                        sb.AppendLine()
                    End If
                End If
            Next

            Return sb.ToString
        End Function

#End Region

#Region " Friend Methods "

        Friend Sub Display(ByVal level As Levels)
            Dim frm As Forms.Logging = Me._parent.LoggingForm
        End Sub


#End Region

#Region " Nested Types "

        ''' <summary>
        ''' Provides categories of log entries. You can create any other natural grouping of log entries by adding your own constant to the class below. You can also ignore this class and add any category to the log entry.
        ''' </summary>
        <Serializable, System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.Logging.Categories")>
        Public Class Categories

#Region " Constants "

            ''' <summary>
            ''' These are suggested values only. Category accepts any string.
            ''' </summary>
            Public Const SYSTEM As String = "System"
            Public Const PLUGINS As String = "Plugins"

#End Region

        End Class

        ''' <summary>
        ''' A log entry, containing all of the common data to describe an action or error.
        ''' </summary>
        <Serializable, Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptOut),
             System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.Logging.Entry")>
        Public Class Entry

#Region " Private Fields "

            Private _Time As DateTime
            Private _Level As Levels = Levels.Information
            Private _Category As String
            Private _Text As String = ""

#End Region

#Region " Public Properties "

            <Category(""), Description(""), Browsable(True), System.Xml.Serialization.XmlAttribute>
            Public Property Time As DateTime
                Get
                    Return Me._Time
                End Get
                Set(ByVal Value As DateTime)
                    Me._Time = Value
                End Set
            End Property

            ''' <summary>
            ''' DefaultValue matches the field's Information initializer, so the two must be changed
            ''' together.
            ''' </summary>
            <Category(""), DefaultValue(GetType(Levels), "Information"), Description(""), Browsable(True), System.Xml.Serialization.XmlAttribute, DataMember(EmitDefaultValue:=False)>
            Public Property Level As Levels
                Get
                    Return Me._Level
                End Get
                Set(ByVal Value As Levels)
                    Me._Level = Value
                End Set
            End Property

            <Category(""), Description(""), Browsable(True), System.Xml.Serialization.XmlAttribute, DataMember(EmitDefaultValue:=False)>
            Public Property Category As String
                Get
                    Return Me._Category
                End Get
                Set(ByVal Value As String)
                    Me._Category = Value
                End Set
            End Property

            <Category(""), DefaultValue(""), Description(""), Browsable(True), System.Xml.Serialization.XmlAttribute, DataMember(EmitDefaultValue:=False)>
            Public Property Text As String
                Get
                    Return Me._Text
                End Get
                Set(ByVal Value As String)
                    Me._Text = Value
                End Set
            End Property

#End Region

#Region " Constructors "

            ''' <summary>
            '''Creates a new log entry, providing values for the basic properties.
            ''' </summary>
            ''' <param name="text"></param>
            ''' <param name="level"></param>
            ''' <param name="category"></param>
            Public Sub New(ByVal text As String, ByVal level As Levels, ByVal category As String)
                ' Time records when the entry was constructed, not when it was added to a log.
                Me._Time = DateTime.Now
                Me._Text = text
                Me._Level = level
                Me._Category = category
            End Sub

            ''' <summary>
            ''' Creates a new log entry, setting the Message parameter to Empty, the Level parameter to Information and the Time parameter to DateTime.Now.
            ''' </summary>
            Public Sub New()
                ' Text stays "", Level stays Information and Category stays Nothing. Serializers
                ' need this parameterless form.
                MyBase.New()
                Me._Time = DateTime.Now
            End Sub

#End Region

#Region " Overrides "

            ''' <summary>
            ''' Returns a string representation of the object's contents.
            ''' </summary>
            Public Overrides Function ToString() As String

                If Me.Text.IsNotEmpty Then
                    ' Category "System", level Warning and text "Disk full" give "[System]
                    ' Warning: Disk full". The bracketed part is dropped when Category is Nothing
                    ' or empty.
                    Return $"{If(Me.Category IsNot Nothing AndAlso Me.Category.Length > 0, $"[{Me.Category}] ", "")}{String.Format("{0}: {1}", Me.Level.ToString, Me._Text)}"
                Else
                    ' An entry without text shows as the type name.
                    Return MyBase.ToString()
                End If
            End Function

#End Region

        End Class

        ''' <summary>
        ''' Log entry threshold levels.
        ''' </summary>
        <Serializable, EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.Logging.Levels")>
        Public Enum Levels As Integer
            ''' <summary>
            ''' Debug threshold level.
            ''' </summary>
            Debug
            ''' <summary>
            ''' Verbose threshold level.
            ''' </summary>
            Verbose
            ''' <summary>
            ''' Information threshold level.
            ''' </summary>
            Information
            ''' <summary>
            ''' Warning threshold level.
            ''' </summary>
            Warning
            ''' <summary>
            ''' Fatal threshold level.
            ''' </summary>
            Fatal
        End Enum

#End Region

    End Class

End Namespace
