' Stand-in for the HR workflow API, the REST server behind TELTANORNetRestClients. It is not the
' real API: it keeps the records in memory, per district, starting from seed.json, and serves the
' routes the program calls. Start: mono HrwfApi.exe [Port=5080] [Seed=path]
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module HrwfApiServer

    ''' <summary>The key fields of each kind of record, in the order the URL names them.</summary>
    Private ReadOnly KeyFields As New Dictionary(Of String, String()) From {
        {"hrwfusers", {"UserId"}}, {"hrwfgroups", {"GroupId"}}, {"hrwfqueues", {"QueueId"}}, {"hrwfnodes", {"NodeId"}},
        {"hrwfrules", {"RuleId"}}, {"hrwfroutes", {"RouteId"}}, {"hrwffunctions", {"FunctionId"}},
        {"hrwfassociations", {"FunctionId", "AssociationType", "AssociationId"}}}

    ''' <summary>Records by kind and district ("hrwfusers/1").</summary>
    Private ReadOnly Records As New Dictionary(Of String, List(Of JObject))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Global routes by district and function ("1/$GLOBAL").</summary>
    Private ReadOnly GlobalRoutes As New Dictionary(Of String, List(Of JObject))
    Private WorkflowUsers As JArray
    Private Variables As JArray

    Private Class ApiError
        Inherits Exception
        Public ReadOnly Status As HttpStatusCode
        Public Sub New(status As HttpStatusCode, message As String)
            MyBase.New(message)
            Me.Status = status
        End Sub
    End Class

    Public Sub Main(args As String())
        Dim settings As Dictionary(Of String, String) = args.Where(Function(a) a.Contains("=")).
            ToDictionary(Function(a) a.Substring(0, a.IndexOf("="c)), Function(a) a.Substring(a.IndexOf("="c) + 1), StringComparer.OrdinalIgnoreCase)
        Dim port As String = If(settings.ContainsKey("Port"), settings("Port"), "5080")
        LoadSeed(If(settings.ContainsKey("Seed"), settings("Seed"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json")))

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("HR workflow API stand-in listening on http://127.0.0.1:" & port)
        Do
            Serve(listener.GetContext())
        Loop
    End Sub

    Private Sub LoadSeed(file As String)
        Dim seed As JObject = JObject.Parse(IO.File.ReadAllText(file))
        Dim district As String = seed.Value(Of String)("District")
        For Each kind As String In KeyFields.Keys
            Records(kind & "/" & district) = seed(kind).Children(Of JObject).ToList()
            Records(kind & "/" & district).ForEach(Sub(r) Stamp(r, district, "SEED"))
        Next
        For Each fn As JProperty In CType(seed("hrwfglobalroutes"), JObject).Properties()
            GlobalRoutes(district & "/" & fn.Name) = fn.Value.Children(Of JObject).ToList()
        Next
        WorkflowUsers = CType(seed("validuserlistforworkflow"), JArray)
        Variables = CType(seed("hrrqvariables"), JArray)
    End Sub

    Private Sub Serve(context As HttpListenerContext)
        Dim status As HttpStatusCode = HttpStatusCode.OK
        Dim reply As JToken
        Try
            Dim parts As String() = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray()
            Dim body As JToken = Nothing
            If context.Request.HasEntityBody Then
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    body = JToken.Parse(reader.ReadToEnd())
                End Using
            End If
            reply = Route(context.Request.HttpMethod, parts, TryCast(body, JObject), If(context.Request.Headers("X-User"), ""), status)
        Catch ex As ApiError
            status = ex.Status
            reply = New JValue(ex.Message)
        Catch ex As Exception
            status = HttpStatusCode.BadRequest
            reply = New JValue(ex.Message)
        End Try
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply.ToString(Formatting.None))
        context.Response.StatusCode = CInt(status)
        context.Response.ContentType = "application/json; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function Route(method As String, parts As String(), body As JObject, user As String, ByRef status As HttpStatusCode) As JToken
        Dim resource As String = parts(0).ToLowerInvariant()
        If resource = "hrrqvariables" AndAlso method = "GET" Then Return Variables
        If resource = "hrwfusers" AndAlso parts.Length > 1 AndAlso parts(1).ToLowerInvariant() = "validuserlistforworkflow" AndAlso method = "GET" Then Return WorkflowUsers
        If resource = "hrwfglobalroutes" AndAlso parts.Length = 3 Then Return GlobalRoute(method, parts(1), parts(2), body, user)
        If Not KeyFields.ContainsKey(resource) OrElse parts.Length < 2 Then Throw New ApiError(HttpStatusCode.NotFound, "No such resource: /" & String.Join("/", parts))

        Dim fields As String() = KeyFields(resource)
        Dim district As String = parts(1)
        Dim urlKey As String() = parts.Skip(2).ToArray()
        Dim list As List(Of JObject) = Nothing
        If Not Records.TryGetValue(resource & "/" & district, list) Then
            list = New List(Of JObject)
            Records(resource & "/" & district) = list
        End If

        Select Case method
            Case "GET"
                If urlKey.Length = 0 Then Return New JArray(list.OrderBy(Function(r) KeyOf(r, fields), StringComparer.Ordinal))
                Return Find(list, fields, urlKey)
            Case "POST"
                If body Is Nothing Then Throw New ApiError(HttpStatusCode.BadRequest, "A record is required")
                For i As Integer = 0 To urlKey.Length - 1
                    body(fields(i)) = urlKey(i)
                Next
                For Each field As String In fields
                    If String.IsNullOrWhiteSpace(body.Value(Of String)(field)) Then Throw New ApiError(HttpStatusCode.BadRequest, field & " is required")
                Next
                Dim key As String() = fields.Select(Function(f) body.Value(Of String)(f)).ToArray()
                If Lookup(list, fields, key) IsNot Nothing Then Throw New ApiError(HttpStatusCode.Conflict, "A record for " & Describe(key) & " already exists")
                Stamp(body, district, user)
                list.Add(body)
                status = HttpStatusCode.Created
                Return body
            Case "PUT"
                Dim record As JObject = Find(list, fields, urlKey)
                If body Is Nothing Then Throw New ApiError(HttpStatusCode.BadRequest, "A record is required")
                For Each prop As JProperty In body.Properties()
                    If Not fields.Contains(prop.Name, StringComparer.OrdinalIgnoreCase) Then record(prop.Name) = prop.Value
                Next
                Stamp(record, district, user)
                Return record
            Case "DELETE"
                list.Remove(Find(list, fields, urlKey))
                Return New JValue("Deleted " & Describe(urlKey))
        End Select
        Throw New ApiError(HttpStatusCode.MethodNotAllowed, method & " is not served here")
    End Function

    ''' <summary>GET a function's global routes in sequence, or POST to replace them all.</summary>
    Private Function GlobalRoute(method As String, district As String, functionId As String, body As JObject, user As String) As JToken
        Dim key As String = district & "/" & functionId
        Dim routes As List(Of JObject) = Nothing
        If Not GlobalRoutes.TryGetValue(key, routes) Then routes = New List(Of JObject)
        If method = "GET" Then
            Return New JArray(routes.OrderBy(Function(r) r.Value(Of String)("GroupId")).ThenBy(Function(r) Val(r.Value(Of String)("SeqNo"))))
        ElseIf method = "POST" Then
            If body Is Nothing OrElse body("GlobalRoutes") Is Nothing Then Throw New ApiError(HttpStatusCode.BadRequest, "GlobalRoutes is required")
            routes = body("GlobalRoutes").Children(Of JObject).ToList()
            For Each r As JObject In routes
                r("FunctionId") = functionId
                Stamp(r, district, user)
            Next
            GlobalRoutes(key) = routes
            Return If(routes.FirstOrDefault(), New JObject)
        End If
        Throw New ApiError(HttpStatusCode.MethodNotAllowed, method & " is not served here")
    End Function

    Private Function KeyOf(record As JObject, fields As String()) As String
        Return String.Join("/", fields.Select(Function(f) If(record.Value(Of String)(f), "").Trim()))
    End Function

    Private Function Lookup(list As List(Of JObject), fields As String(), key As String()) As JObject
        Dim wanted As String = String.Join("/", key.Select(Function(k) k.Trim()))
        Return list.FirstOrDefault(Function(r) KeyOf(r, fields) = wanted)
    End Function

    Private Function Find(list As List(Of JObject), fields As String(), key As String()) As JObject
        If key.Length <> fields.Length Then Throw New ApiError(HttpStatusCode.BadRequest, String.Join(", ", fields) & " must be given")
        Dim record As JObject = Lookup(list, fields, key)
        If record Is Nothing Then Throw New ApiError(HttpStatusCode.NotFound, "No record for " & Describe(key))
        Return record
    End Function

    Private Function Describe(key As String()) As String
        Return String.Join("/", key.Select(Function(k) k.Trim()))
    End Function

    Private Sub Stamp(record As JObject, district As String, user As String)
        record("DiNo") = district
        record("AuditDate") = Date.Now.ToString("yyyy-MM-dd")
        record("AuditTime") = Date.Now.ToString("HH:mm:ss")
        record("AuditId") = user
    End Sub
End Module
