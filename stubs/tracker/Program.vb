' Stand-in for a MantisBT bug tracker server, for the crash reports 001's MantisBT handler sends through the
' MantisSharp stand-in (stubs/mantis-client). Listens on 127.0.0.1 only and answers:
'   GET  /api/rest/projects/   {"projects":[{"id":N,"name":"..."}]}
'   POST /api/rest/issues/     {"summary","description","project":{"id":N},...} -> 201 {"issue":{"id":N,...}}
'   GET  /view.php?id=N        the stored issue as plain text
' The two REST calls need the token in the Authorization header. Each issue received is kept in memory and
' appended as one line of JSON to the data file.
' Usage: mono Tracker.exe --port N --token TOKEN --data FILE (--project NAME)...
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program

#Region " Fields "
    Private ReadOnly _projects As New List(Of JObject)
    Private ReadOnly _issues As New List(Of JObject)
    Private _token As String
    Private _dataFile As String
#End Region

    Function Main(args As String()) As Integer
        Dim port As Integer = 0
        Dim names As New List(Of String)
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--token" : _token = args(i + 1)
                Case "--data" : _dataFile = args(i + 1)
                Case "--project" : names.Add(args(i + 1))
                Case Else : Return Usage($"unknown option {args(i)}")
            End Select
        Next
        If args.Length Mod 2 <> 0 OrElse port <= 0 OrElse _token Is Nothing OrElse _dataFile Is Nothing OrElse names.Count = 0 Then Return Usage("")

        For Each name In names
            _projects.Add(New JObject From {{"id", _projects.Count + 1}, {"name", name.Trim()}})
        Next
        ' Issues from an earlier run stay readable and keep their ids.
        If File.Exists(_dataFile) Then
            _issues.AddRange(File.ReadAllLines(_dataFile).Where(Function(l) l.Trim() <> "").Select(Function(l) JObject.Parse(l)))
        End If

        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"Tracker listening on http://127.0.0.1:{port}/")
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

    Private Function Usage(message As String) As Integer
        If message <> "" Then Console.Error.WriteLine(message)
        Console.Error.WriteLine("usage: mono Tracker.exe --port N --token TOKEN --data FILE (--project NAME)...")
        Return 2
    End Function

#Region " Requests "
    Private Sub Handle(context As HttpListenerContext)
        Dim request = context.Request
        Dim path As String = request.Url.AbsolutePath.TrimEnd("/"c)
        Console.WriteLine($"{request.HttpMethod} {request.Url.PathAndQuery}")

        ' view.php answers with the stored issue as plain text and asks for no token or login.
        ' MantisBT's own view.php is an HTML page of its web interface.
        If request.HttpMethod = "GET" AndAlso path = "/view.php" Then
            Dim issue = _issues.FirstOrDefault(Function(i) CStr(i("id")) = request.QueryString("id"))
            If issue Is Nothing Then
                AnswerText(context, 404, "No such issue.")
            Else
                AnswerText(context, 200, $"Issue {issue("id")} in {issue("project")("name")}{vbLf}Summary: {issue("summary")}{vbLf}{vbLf}{issue("description")}{vbLf}")
            End If
            Exit Sub
        End If

        If path <> "/api/rest/projects" AndAlso path <> "/api/rest/issues" Then
            Answer(context, 404, New JObject From {{"message", "Not found."}})
        ElseIf request.Headers("Authorization") <> _token Then
            Answer(context, 401, New JObject From {{"message", "API token not found."}})
        ElseIf path = "/api/rest/projects" AndAlso request.HttpMethod = "GET" Then
            ' Each project carries only an id and a name, numbered from 1 in the order of the
            ' --project options. MantisBT's own project list gives more fields for each project.
            Answer(context, 200, New JObject From {{"projects", New JArray(_projects)}})
        ElseIf path = "/api/rest/issues" AndAlso request.HttpMethod = "POST" Then
            CreateIssue(context)
        Else
            Answer(context, 405, New JObject From {{"message", "Method not allowed."}})
        End If
    End Sub

    Private Sub CreateIssue(context As HttpListenerContext)
        Dim body As JObject
        Try
            Using reader As New StreamReader(context.Request.InputStream, Text.Encoding.UTF8)
                body = JObject.Parse(reader.ReadToEnd())
            End Using
        Catch ex As JsonException
            Answer(context, 400, New JObject From {{"message", $"Invalid JSON: {ex.Message}"}})
            Exit Sub
        End Try

        Dim projectId As Integer? = body.SelectToken("project.id")?.Value(Of Integer?)
        Dim project = _projects.FirstOrDefault(Function(p) CInt(p("id")) = projectId.GetValueOrDefault())
        If CStr(body("summary")) = "" OrElse CStr(body("description")) = "" Then
            Answer(context, 400, New JObject From {{"message", "Summary and description are required."}})
            Exit Sub
        ElseIf project Is Nothing Then
            Answer(context, 400, New JObject From {{"message", "Project not found."}})
            Exit Sub
        End If

        Dim issue As New JObject From {
            {"id", If(_issues.Count = 0, 1, _issues.Max(Function(i) CInt(i("id"))) + 1)},
            {"summary", body("summary")},
            {"description", body("description")},
            {"project", project.DeepClone()},
            {"category", body("category")},
            {"created_at", Date.Now.ToString("o")}
        }
        _issues.Add(issue)
        File.AppendAllText(_dataFile, issue.ToString(Formatting.None) & vbLf)
        Console.WriteLine($"issue {issue("id")} stored: {issue("summary")}")
        Answer(context, 201, New JObject From {{"issue", issue}})
    End Sub
#End Region

#Region " Answers "
    Private Sub Answer(context As HttpListenerContext, status As Integer, json As JObject)
        Write(context, status, "application/json", json.ToString(Formatting.None))
    End Sub

    Private Sub AnswerText(context As HttpListenerContext, status As Integer, text As String)
        Write(context, status, "text/plain; charset=utf-8", text)
    End Sub

    Private Sub Write(context As HttpListenerContext, status As Integer, contentType As String, text As String)
        Dim bytes = New Text.UTF8Encoding(False).GetBytes(text)
        With context.Response
            .StatusCode = status
            .ContentType = contentType
            .ContentLength64 = bytes.Length
            .OutputStream.Write(bytes, 0, bytes.Length)
            .Close()
        End With
    End Sub
#End Region

End Module
