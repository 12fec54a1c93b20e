' Stand-in for the MantisSharp client library (MantisSharp.dll, not served by any registry): only the members
' 001_VellaZaSuiteCore/src/AppFramework/ExceptionHandlers/Handlers/MantisBT.vb calls, speaking MantisBT's
' REST API over HTTP: GET {url}api/rest/projects/ and POST {url}api/rest/issues/, with the API token in the
' Authorization header. A server that cannot be reached, or answers with an error status, raises a
' System.Net.WebException.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq

Namespace MantisSharp

    Public Class MantisClient

#Region " Fields "
        Private ReadOnly _baseUrl As String
        Private ReadOnly _apiToken As String
#End Region

        ''' <param name="baseUrl">The tracker's address, such as http://127.0.0.1:8080/; a missing trailing / is added.</param>
        ''' <param name="apiToken">The MantisBT API token sent in the Authorization header.</param>
        Public Sub New(baseUrl As String, apiToken As String)
            If baseUrl Is Nothing Then Throw New ArgumentNullException(NameOf(baseUrl))
            _baseUrl = If(baseUrl.EndsWith("/"), baseUrl, baseUrl & "/")
            _apiToken = apiToken
        End Sub

#Region " Public Methods "
        ''' <summary>
        ''' The projects the token may see: GET api/rest/projects/.
        ''' </summary>
        Public Function GetProjects() As IEnumerable(Of Project)
            Dim answer As JObject = Send("GET", "api/rest/projects/", Nothing)
            Dim projects = TryCast(answer("projects"), JArray)
            If projects Is Nothing Then Return Nothing
            Return projects.Select(Function(p) New Project With {.Id = CInt(p("id")), .Name = CStr(p("name"))}).ToList()
        End Function

        ''' <summary>
        ''' Creates an issue in the project: POST api/rest/issues/. Returns the issue with the id the server gave it.
        ''' </summary>
        ''' <param name="categoryId">The id of the issue's category (MantisBT's "General" is 1).</param>
        Public Function CreateIssue(summary As String, description As String, project As Project, categoryId As Integer) As Issue
            If project Is Nothing Then Throw New ArgumentNullException(NameOf(project))
            Dim body As New JObject From {
                {"summary", summary},
                {"description", description},
                {"project", New JObject From {{"id", project.Id}}},
                {"category", New JObject From {{"id", categoryId}}}
            }
            Dim answer As JObject = Send("POST", "api/rest/issues/", body)
            Dim created = TryCast(answer("issue"), JObject)
            If created Is Nothing Then Return Nothing
            Return New Issue With {.Id = CInt(created("id"))}
        End Function
#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Sends one request and reads its JSON answer. HttpWebRequest raises WebException both when the
        ''' server cannot be reached and when it answers with an error status.
        ''' </summary>
        Private Function Send(method As String, path As String, body As JObject) As JObject
            Dim request = DirectCast(WebRequest.Create(_baseUrl & path), HttpWebRequest)
            request.Method = method
            request.Accept = "application/json"
            request.Headers(HttpRequestHeader.Authorization) = _apiToken
            If body IsNot Nothing Then
                Dim bytes = New Text.UTF8Encoding(False).GetBytes(body.ToString(Newtonsoft.Json.Formatting.None))
                request.ContentType = "application/json"
                request.ContentLength = bytes.Length
                Using stream = request.GetRequestStream()
                    stream.Write(bytes, 0, bytes.Length)
                End Using
            End If
            Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), Text.Encoding.UTF8)
                Return JObject.Parse(reader.ReadToEnd())
            End Using
        End Function
#End Region

    End Class

    Public Class Project
        Public Property Id As Integer
        Public Property Name As String
    End Class

    Public Class Issue
        Public Property Id As Integer
    End Class

End Namespace
