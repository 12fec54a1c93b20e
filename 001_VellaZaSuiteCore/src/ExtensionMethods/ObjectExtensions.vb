' Adds null tests for any object, plus JSON and XML persistence that hands off to the Serializer
' and Xml types. The load methods extend String, so the file path is the receiver, as in
' path.LoadAsJson(Of T)(). The save methods extend the object being written and return whatever
' the serializer returns.
Imports VellaZa.Suite.FileSystem.IO.File

Namespace ExtensionMethods
    Public Module ObjectExtensions

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsNothing(obj As Object) As Boolean
            Return obj Is Nothing
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Function IsNotNothing(obj As Object) As Boolean
            Return obj IsNot Nothing
        End Function

        ''' <param name="fileName">Represents the file path containing the data to deserialize.</param>
        ''' <returns>The deserialized data type or nothing in case of an error.</returns>
        <Runtime.CompilerServices.Extension()>
        Public Function LoadAsJson(Of T)(fileName As String, Optional options As VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions = Serializer.SerializerOptions.None) As T
            ' The generic form fixes the result type at compile time. The two overloads below take
            ' a runtime Type and return Object, which the caller must cast.
            Return Serializer.LoadJson(Of T)(fileName, options)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function LoadAsJson(fileName As String, T As System.Type, options As VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions) As Object
            Return Serializer.LoadJson(fileName, T, options)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function LoadAsJson(fileName As String, T As System.Type) As Object
            ' Same as the overload above, with SerializerOptions.None.
            Return Serializer.LoadJson(fileName, T, Serializer.SerializerOptions.None)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function SaveAsJson(obj As Object,
                                   fileName As String,
                                   Optional options As VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions = Serializer.SerializerOptions.None) As String
            Return Serializer.SaveJson(obj, fileName, options)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function SaveAsXml(obj As Object,
                                   fileName As String) As String
            ' No options are passed on the XML path.
            Return Xml.Save(obj, fileName)
        End Function

    End Module
End Namespace
