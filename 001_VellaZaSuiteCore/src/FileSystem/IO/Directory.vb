Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Global.VellaZa.Suite.FileSystem.IO

    ''' <summary>
    ''' Folder operations for the suite. Like File, nothing here throws for a missing or
    ''' unreadable folder; the result says so instead.
    ''' </summary>
    Partial Public NotInheritable Class Directory

        Private Sub New()
        End Sub

#Region " Listing "

        ''' <summary>
        ''' Lists the files whose name matches the options' regular expression (case ignored).
        ''' </summary>
        Public Shared Function GetFiles(path As String, options As SearchOptions) As FileItems
            Dim pattern As New Regex(options.RegexPattern, RegexOptions.IgnoreCase)
            Return List(path, "*", options.SearchOption, Function(file) pattern.IsMatch(System.IO.Path.GetFileName(file)))
        End Function

        ''' <summary>
        ''' Lists the files matching a wildcard pattern such as "*.log".
        ''' </summary>
        ''' <param name="minimumSize">Files smaller than this many bytes are left out.</param>
        ''' <param name="depth">How many folder levels are searched: 1 is the folder alone, 0 or
        ''' less every level.</param>
        ''' <param name="maximumCount">At most this many files are listed; -1 for all.</param>
        Public Shared Function GetFilesFast(path As String, pattern As String, minimumSize As Long, depth As Long, maximumCount As Long) As FileItems
            Dim found As FileItems = List(path, pattern, If(depth = 1, System.IO.SearchOption.TopDirectoryOnly, System.IO.SearchOption.AllDirectories),
                                          Function(file) (depth <= 1 OrElse Levels(path, file) <= depth) AndAlso (minimumSize <= 0 OrElse New System.IO.FileInfo(file).Length >= minimumSize))
            If maximumCount >= 0 AndAlso found.Items.Count > maximumCount Then found.Items.RemoveRange(CInt(maximumCount), found.Items.Count - CInt(maximumCount))
            Return found
        End Function

        ''' <summary>
        ''' Counts the files in the folder and all its sub-folders; 0 when it can't be read.
        ''' </summary>
        Public Shared Function GetFileCount(path As String) As Integer
            Return List(path, "*", System.IO.SearchOption.AllDirectories, Function(file) True).Items.Count
        End Function

#End Region

#Region " Checks "

        ''' <summary>
        ''' Returns whether the folder exists. The text is set only when the path itself is
        ''' unusable; a folder that is simply absent gives (False, Nothing).
        ''' </summary>
        Public Shared Function Exists(path As String) As (Boolean, String)
            Try
                Return (New System.IO.DirectoryInfo(path).Exists, Nothing)
            Catch ex As Exception
                Return (False, ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns whether the path is an existing folder. Unless quiet, an unusable path is
        ''' reported in a message box.
        ''' </summary>
        Public Shared Function IsDirectory(path As String, quiet As Boolean) As (Boolean, String)
            Dim result = Exists(path)
            If result.Item2 IsNot Nothing AndAlso Not quiet Then MessageBox.Show(result.Item2, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return result
        End Function

        ''' <summary>
        ''' Tries to write, then delete, a small file holding the text in the folder.
        ''' </summary>
        Public Shared Function IsWritable(path As String, text As String) As Boolean
            Try
                Dim probe As String = System.IO.Path.Combine(path, $"{Guid.NewGuid():N}.tmp")
                System.IO.File.WriteAllText(probe, text)
                System.IO.File.Delete(probe)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

#Region " Actions "

        ''' <summary>
        ''' Opens the folder in the desktop's file manager; with preSelect and a file path, the
        ''' file's folder.
        ''' </summary>
        Public Shared Function Explore(path As String, preSelect As Boolean, Optional ByRef errorMessage As String = Nothing) As Boolean
            If preSelect AndAlso System.IO.File.Exists(path) Then path = System.IO.Path.GetDirectoryName(path)
            errorMessage = Shell.Start(path)
            Return errorMessage Is Nothing
        End Function

        ''' <summary>
        ''' Creates the folder and any missing parents. Returns True when the folder exists
        ''' afterwards; alreadyExists tells whether it was there before.
        ''' </summary>
        Public Shared Function Create(path As String, Optional ByRef alreadyExists As Boolean = False, Optional ByRef errorMessage As String = Nothing) As Boolean
            Try
                alreadyExists = System.IO.Directory.Exists(path)
                If Not alreadyExists Then System.IO.Directory.CreateDirectory(path)
                Return True
            Catch ex As Exception
                errorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Deletes the folder with everything in it, or only its contents when keepFolderItself.
        ''' A folder that does not exist counts as deleted. The recycle bin is used only under
        ''' Windows.
        ''' </summary>
        Public Shared Function Delete(path As String, Optional deleteToRecycleBin As Boolean = False, Optional keepFolderItself As Boolean = False, Optional ByRef errorMessage As String = Nothing) As Boolean
            Try
                If Not System.IO.Directory.Exists(path) Then Return True
                If keepFolderItself Then
                    For Each entry As String In System.IO.Directory.GetFileSystemEntries(path)
                        File.DeleteEntry(entry, System.IO.Directory.Exists(entry), deleteToRecycleBin)
                    Next
                Else
                    File.DeleteEntry(path, True, deleteToRecycleBin)
                End If
                Return True
            Catch ex As Exception
                errorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Empties the folder and keeps it.
        ''' </summary>
        Public Shared Sub DeleteFiles(path As String)
            Delete(path, False, True)
        End Sub

        ''' <summary>
        ''' Copies the folder with all its contents, creating the destination and replacing files
        ''' already there.
        ''' </summary>
        Public Shared Function Copy(source As String, destination As String) As (Boolean, String)
            Try
                CopyFolder(source, destination)
                Return (True, Nothing)
            Catch ex As Exception
                Return (False, ex.Message)
            End Try
        End Function

#End Region

#Region " Private Methods "

        Private Shared Function List(path As String, pattern As String, searchOption As System.IO.SearchOption, include As Func(Of String, Boolean)) As FileItems
            Dim found As New FileItems()
            Try
                For Each file As String In System.IO.Directory.EnumerateFiles(path, pattern, searchOption)
                    If include(file) Then found.Items.Add(New FileItems.FileItem(file))
                Next
            Catch ex As System.IO.DirectoryNotFoundException
                found.SetError(FileItems.Errors.DirectoryNotFound)
            Catch ex As UnauthorizedAccessException
                found.SetError(FileItems.Errors.AccessDenied)
            Catch ex As Exception
                found.SetError(FileItems.Errors.Other)
            End Try
            Return found
        End Function

        ''' <summary>
        ''' 1 for a file in the folder itself, 2 for one in a sub-folder, and so on.
        ''' </summary>
        Private Shared Function Levels(root As String, file As String) As Integer
            Dim relative As String = file.Substring(root.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar).Length + 1)
            Return relative.Split(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar).Length
        End Function

        Private Shared Sub CopyFolder(source As String, destination As String)
            Dim files As String() = System.IO.Directory.GetFiles(source)
            System.IO.Directory.CreateDirectory(destination)
            For Each file As String In files
                System.IO.File.Copy(file, System.IO.Path.Combine(destination, System.IO.Path.GetFileName(file)), True)
            Next
            For Each folder As String In System.IO.Directory.GetDirectories(source)
                CopyFolder(folder, System.IO.Path.Combine(destination, System.IO.Path.GetFileName(folder)))
            Next
        End Sub

#End Region

    End Class

End Namespace
