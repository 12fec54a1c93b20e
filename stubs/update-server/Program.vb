' Stand-in for the update server that 001's UpdateChecker asks for the newest version of an application.
' Listens on 127.0.0.1 only and answers
'   GET /{applicationId}/latest   200 {"ApplicationId":"...","Version":"1.2.3.4","Changelog":"..."}, 404 for an unknown id
' from a JSON file re-read on every request, so a tester chooses the answer by editing it. The file holds
' one object whose ApplicationId must match.
' Usage: mono UpdateServer.exe --port N --file FILE
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program

    Private _file As String

    Function Main(args As String()) As Integer
        Dim port As Integer = 0
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--file" : _file = args(i + 1)
            End Select
        Next
        If port <= 0 OrElse _file Is Nothing Then
            Console.Error.WriteLine("usage: mono UpdateServer.exe --port N --file FILE")
            Return 2
        End If

        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"Update server listening on http://127.0.0.1:{port}/")
        Do
            Dim context = listener.GetContext()
            Try
                Handle(context)
            Catch ex As Exception
                Console.WriteLine($"error: {ex.Message}")
                Try
                    Answer(context, 500, New JObject From {{"message", ex.Message}})
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Sub Handle(context As HttpListenerContext)
        Dim request = context.Request
        Console.WriteLine($"{request.HttpMethod} {request.Url.PathAndQuery}")
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        If request.HttpMethod <> "GET" OrElse parts.Length <> 2 OrElse parts(1) <> "latest" Then
            Answer(context, 404, New JObject From {{"message", "Not found."}})
            Exit Sub
        End If

        Dim applicationId As String = Uri.UnescapeDataString(parts(0))
        Dim found As JObject = Find(JObject.Parse(File.ReadAllText(_file)), applicationId)
        If found Is Nothing Then
            Answer(context, 404, New JObject From {{"message", $"Unknown application {applicationId}."}})
        Else
            Answer(context, 200, New JObject From {
                {"ApplicationId", applicationId},
                {"Version", found("Version")},
                {"Changelog", found("Changelog")}
            })
        End If
    End Sub

    ''' <summary>
    ''' Application ids match ignoring case.
    ''' </summary>
    Private Function Find(data As JObject, applicationId As String) As JObject
        Return If(String.Equals(CStr(data("ApplicationId")), applicationId, StringComparison.OrdinalIgnoreCase), data, Nothing)
    End Function

    Private Sub Answer(context As HttpListenerContext, status As Integer, json As JObject)
        Dim bytes = New Text.UTF8Encoding(False).GetBytes(json.ToString(Formatting.None))
        With context.Response
            .StatusCode = status
            .ContentType = "application/json"
            .ContentLength64 = bytes.Length
            .OutputStream.Write(bytes, 0, bytes.Length)
            .Close()
        End With
    End Sub

End Module
