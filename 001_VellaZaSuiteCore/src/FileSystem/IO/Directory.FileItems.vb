Namespace Global.VellaZa.Suite.FileSystem.IO

    Partial Public NotInheritable Class Directory

        ''' <summary>
        ''' The settings for GetFiles: a regular expression matched against each file name and
        ''' whether sub-folders are searched.
        ''' </summary>
        Public Class SearchOptions

            Public Sub New(regexPattern As String, searchOption As System.IO.SearchOption)
                Me.RegexPattern = regexPattern
                Me.SearchOption = searchOption
            End Sub

            ''' <summary>
            ''' JSON files (.jso or .json) in the folder itself.
            ''' </summary>
            Public Shared ReadOnly Property JsonOptions As New SearchOptions("\.json?$", System.IO.SearchOption.TopDirectoryOnly)

            Friend ReadOnly Property RegexPattern As String

            Friend ReadOnly Property SearchOption As System.IO.SearchOption

        End Class

        ''' <summary>
        ''' The files a listing found. When the folder could not be read, Items is empty and
        ''' LastError says why.
        ''' </summary>
        Public Class FileItems

#Region " Enumerations "

            Public Enum Errors
                None
                DirectoryNotFound
                AccessDenied
                Other
            End Enum

            Public Enum SortModes
                DateModified
            End Enum

#End Region

#Region " Public Properties "

            Public ReadOnly Property Items As New List(Of FileItem)

            Public ReadOnly Property LastError As Errors

#End Region

#Region " Public Methods "

            ''' <summary>
            ''' Sorts Items by the files' last write time; descending puts the newest first.
            ''' </summary>
            Public Sub Sort(mode As SortModes, descending As Boolean)
                Dim sorted As List(Of FileItem) = Items.OrderBy(Function(item) System.IO.File.GetLastWriteTimeUtc(item.PathAndFilename)).ToList()
                If descending Then sorted.Reverse()
                Items.Clear()
                Items.AddRange(sorted)
            End Sub

            Friend Sub SetError(value As Errors)
                _LastError = value
            End Sub

#End Region

            ''' <summary>
            ''' One file of a listing.
            ''' </summary>
            Public Class FileItem

                Public Sub New(fileName As String)
                    PathAndFilename = fileName
                    Me.FileName = System.IO.Path.GetFileName(fileName)
                    Name = System.IO.Path.GetFileNameWithoutExtension(fileName)
                End Sub

                ''' <summary>
                ''' The full path, e.g. "C:\App\Logs\2024-01-31.log".
                ''' </summary>
                Public ReadOnly Property PathAndFilename As String

                ''' <summary>
                ''' The name with its extension, e.g. "2024-01-31.log".
                ''' </summary>
                Public ReadOnly Property FileName As String

                ''' <summary>
                ''' The name without its extension, e.g. "2024-01-31".
                ''' </summary>
                Public ReadOnly Property Name As String

            End Class

        End Class

    End Class

End Namespace
