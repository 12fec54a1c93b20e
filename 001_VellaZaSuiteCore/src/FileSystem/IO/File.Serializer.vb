Imports System.Drawing
Imports System.Drawing.Imaging
Imports Newtonsoft.Json

Namespace Global.VellaZa.Suite.FileSystem.IO

    Partial Public NotInheritable Class File

        ''' <summary>
        ''' Reads and writes objects as JSON files through Json.NET. The settings, statistics,
        ''' plugin, theme and language files all go through here, so whatever is saved loads back
        ''' the same:
        ''' - objects held under a base type (a theme's control entries) carry their type name;
        ''' - collections made by a constructor are filled, so read-only ones load too;
        ''' - Color, Font, Point and Size are written through their type converters as text;
        ''' - a Version is written as text such as "1.2.3" (as an object it would not load back);
        ''' - images are written as PNG data.
        ''' </summary>
        Public NotInheritable Class Serializer

            Private Sub New()
            End Sub

#Region " Enumerations "

            Public Enum SerializerOptions
                None
                ''' <summary>
                ''' Writes the JSON with line breaks and indenting.
                ''' </summary>
                Indented
            End Enum

#End Region

#Region " Public Methods "

            ''' <summary>
            ''' Returns Nothing when the file is missing or does not hold a T.
            ''' </summary>
            Public Shared Function LoadJson(Of T)(fileName As String, options As SerializerOptions) As T
                Dim value As Object = LoadJson(fileName, GetType(T), options)
                If value Is Nothing Then Return Nothing
                Return DirectCast(value, T)
            End Function

            ''' <summary>
            ''' Returns Nothing when the file is missing or does not hold the type.
            ''' </summary>
            Public Shared Function LoadJson(fileName As String, type As Type, options As SerializerOptions) As Object
                Try
                    Return JsonConvert.DeserializeObject(System.IO.File.ReadAllText(fileName), type, CreateSettings(options))
                Catch ex As Exception
                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Returns Nothing when the file was written, else the error text.
            ''' </summary>
            Public Shared Function SaveJson(Of T)(obj As T, fileName As String, options As SerializerOptions) As String
                Try
                    System.IO.File.WriteAllText(fileName, JsonConvert.SerializeObject(obj, CreateSettings(options)))
                    Return Nothing
                Catch ex As Exception
                    Return ex.Message
                End Try
            End Function

#End Region

#Region " Private Methods "

            Private Shared Function CreateSettings(options As SerializerOptions) As JsonSerializerSettings
                Return New JsonSerializerSettings With {
                    .Formatting = If(options = SerializerOptions.Indented, Formatting.Indented, Formatting.None),
                    .TypeNameHandling = TypeNameHandling.Auto,
                    .Converters = New List(Of JsonConverter) From {New Newtonsoft.Json.Converters.VersionConverter(), New ImageJsonConverter()}
                }
            End Function

            ''' <summary>
            ''' Json.NET would write an image as its type name, which can't be read back.
            ''' </summary>
            Private NotInheritable Class ImageJsonConverter
                Inherits JsonConverter

                Public Overrides Function CanConvert(objectType As Type) As Boolean
                    Return GetType(Image).IsAssignableFrom(objectType)
                End Function

                Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
                    Using stream As New System.IO.MemoryStream()
                        DirectCast(value, Image).Save(stream, ImageFormat.Png)
                        writer.WriteValue(stream.ToArray())
                    End Using
                End Sub

                Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
                    If reader.TokenType = JsonToken.Null Then Return Nothing
                    ' The stream must stay open for the image's lifetime.
                    Return Image.FromStream(New System.IO.MemoryStream(Convert.FromBase64String(CStr(reader.Value))))
                End Function
            End Class

#End Region

        End Class

    End Class

End Namespace
