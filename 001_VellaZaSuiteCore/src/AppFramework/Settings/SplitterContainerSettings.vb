' Saves and restores SplitContainer settings as a list of Splitter entries, each keyed by the
' container's full path. Apply looks for an entry whose path matches, ignoring letter case, and
' applies it to the container; if none matches, it records a new Splitter built from the
' container. Update refreshes the matching entry from the container and so needs an earlier Apply
' for the same path. Both methods reject a container that is null, disposed or not yet on a form.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports VellaZa.Suite.Controls.ExtensionMethods

Namespace AppFramework.Settings
    Public Class SplitterContainerSettings

        Private _List As New List(Of Splitter)

        <Category("")>
        <Description("")>
        <Browsable(True)>
        Public Property List() As List(Of Splitter)
            Get
                Return _List
            End Get
            Set(value As List(Of Splitter))
                _List = value
            End Set
        End Property

        ''' <summary>
        ''' Serializers that follow the ShouldSerialize naming pattern leave List out when it is
        ''' null or holds no entries.
        ''' </summary>
        Public Function ShouldSerializeList() As Boolean
            Return (_List IsNot Nothing AndAlso _List.Count > 0)
        End Function

        Public Overloads Sub Apply(ByVal splitContainer As SplitContainer, ByVal options As Splitter.StoreFlags)

            If splitContainer Is Nothing OrElse splitContainer.IsDisposed = True Then
                Throw New ArgumentNullException(NameOf(splitContainer), String.Format("{0} is either null (Nothing in Visual Basic), or disposed.", NameOf(splitContainer)))
            End If

            ' This check runs before any lookup, so a container that is not on a form never
            ' matches or adds an entry.
            If splitContainer.ParentForm Is Nothing Then
                Throw New InvalidOperationException(String.Format("{0} needs to belong to a form before calling Apply().",
                                                                  NameOf(splitContainer)))
            End If

            ' Paths are compared in upper case, so paths that differ only in letter case share one
            ' entry; the first match applies and returns.
            For Each Splitter In _List
                If Splitter.Name.ToUpperInvariant = splitContainer.GetFullPath.ToUpperInvariant Then
                    Splitter.Apply(splitContainer, options)
                    Exit Sub
                End If
            Next

            _List.Add(New Splitter(splitContainer, options))

        End Sub

        ''' <summary>
        ''' Uses all store flags: location, size and state.
        ''' </summary>
        Public Overloads Sub Apply(ByVal splitContainer As SplitContainer)
            Apply(splitContainer, Splitter.StoreFlags.All)
        End Sub

        Public Sub Update(ByVal splitContainer As SplitContainer)

            If splitContainer Is Nothing OrElse splitContainer.IsDisposed = True Then
                Throw New ArgumentNullException(NameOf(splitContainer), String.Format("{0} is either null (Nothing in Visual Basic), or disposed.", NameOf(splitContainer)))
            End If

            If splitContainer.ParentForm Is Nothing Then
                Throw New InvalidOperationException(String.Format("{0} needs to belong to a form before calling Update().",
                                                                  NameOf(splitContainer)))
            End If

            For Each Splitter In _List
                If Splitter.Name.ToUpperInvariant = splitContainer.GetFullPath.ToUpperInvariant Then
                    Splitter.Update(splitContainer, True)
                    Exit Sub
                End If
            Next

            ' Execution reaches here only when no entry matched, meaning Apply was never called
            ' for this container's path.
            Throw New InvalidOperationException(String.Format("Apply() was not previously called on the {0} SplitContainer; it needs to be called before Update() can be used.",
                                                               splitContainer.Name))

        End Sub

    End Class

End Namespace
