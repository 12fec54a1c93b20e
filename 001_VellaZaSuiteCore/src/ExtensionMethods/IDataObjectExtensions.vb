' Inspects drag-and-drop data. One check reports whether any text-like format is present, and two
' more split a file drop into folders and files. GetFolders and GetFiles return Nothing when the
' FileDrop format is absent, when reading it throws, when the array is empty or when no entry
' passes the filter. Callers must therefore test for Nothing rather than for an empty list.
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty

Namespace ExtensionMethods
    Public Module IDataObjectExtensions

        ''' <summary>
        ''' Determine if any of the textual formats are present in the drop.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension()>
        Public Function IsDataDropTextual(value As System.Windows.Forms.IDataObject) As Boolean
            ' Stops at the first format it finds. A drop that carries only FileDrop returns False.
            If value.GetDataPresent(System.Windows.Forms.DataFormats.CommaSeparatedValue) _
                OrElse value.GetDataPresent(System.Windows.Forms.DataFormats.Html) _
                OrElse value.GetDataPresent(System.Windows.Forms.DataFormats.OemText) _
                OrElse value.GetDataPresent(System.Windows.Forms.DataFormats.Rtf) _
                OrElse value.GetDataPresent(System.Windows.Forms.DataFormats.Text) _
                OrElse value.GetDataPresent(System.Windows.Forms.DataFormats.UnicodeText) Then Return True

            Return False
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function GetFolders(value As System.Windows.Forms.IDataObject) As Generic.List(Of String)
            If Not value.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
                Return Nothing
            Else
                Dim files As String()

                Try
                    ' GetData returns Object, which is converted implicitly to a String array of
                    ' dropped paths.
                    files = value.GetData(System.Windows.Forms.DataFormats.FileDrop)
                Catch ex As Exception
                    ' A failed read is treated the same as a drop with no data.
                    Return Nothing
                End Try

                If Not files.IsEmpty Then
                    Dim folders As Generic.List(Of String) = New Generic.List(Of String)
                    For Each item As String In files
                        ' Entries that IsDirectory rejects, such as plain files, are left out.
                        If item.IsDirectory(True) Then
                            folders.Add(item)
                        End If
                    Next

                    ' An empty result becomes Nothing, matching the other exits that have no data.
                    Return If(folders.Count > 0, folders, Nothing)
                Else
                    Return Nothing
                End If
            End If
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function GetFiles(value As System.Windows.Forms.IDataObject) As Generic.List(Of String)
            If Not value.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
                Return Nothing
            Else
                Dim files As String()

                Try
                    files = value.GetData(System.Windows.Forms.DataFormats.FileDrop)
                Catch ex As Exception
                    Return Nothing
                End Try

                If Not files.IsEmpty Then
                    Dim result As Generic.List(Of String) = New Generic.List(Of String)
                    For Each item As String In files
                        ' Keeps only the entries that IsFile accepts, so dropped folders are left
                        ' out. A drop of two files and one folder yields a list of two.
                        If item.IsFile(True) Then
                            result.Add(item)
                        End If
                    Next

                    Return If(result.Count > 0, result, Nothing)
                Else
                    Return Nothing
                End If
            End If
        End Function

    End Module
End Namespace
