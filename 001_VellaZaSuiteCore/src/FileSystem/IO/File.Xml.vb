Imports System.Xml.Serialization

Namespace Global.VellaZa.Suite.FileSystem.IO

    Partial Public NotInheritable Class File

        ''' <summary>
        ''' Reads and writes objects as XML files through XmlSerializer.
        ''' </summary>
        Public NotInheritable Class Xml

            Private Sub New()
            End Sub

            ''' <summary>
            ''' Returns Nothing when the file is missing or does not hold a T.
            ''' </summary>
            Public Shared Function Load(Of T)(fileName As String) As T
                Try
                    Using stream As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                        Return DirectCast(New XmlSerializer(GetType(T)).Deserialize(stream), T)
                    End Using
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Writes the object as its own type, so Save(Of Object) works too. Returns Nothing
            ''' when the file was written, else the error text.
            ''' </summary>
            Public Shared Function Save(Of T)(obj As T, fileName As String) As String
                Try
                    Dim serializer As New XmlSerializer(If(CObj(obj) Is Nothing, GetType(T), obj.GetType()))
                    Using stream As New System.IO.FileStream(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
                        serializer.Serialize(stream, obj)
                    End Using
                    Return Nothing
                Catch ex As Exception
                    Return ex.Message
                End Try
            End Function

        End Class

    End Class

End Namespace
