' Stand-in for the outside REST client library (TELTANORNetRestClients): synchronous JSON calls
' against the base URL that GlobalAPICalls.SetBaseUrl keeps. It is not the library itself.
Imports System.Net.Http
Imports System.Net.Http.Formatting

Namespace TELTANORNetRestClients.Globals
    Public NotInheritable Class GlobalAPICalls
        Private Sub New()
        End Sub

        Friend Shared Property BaseUrl As String = ""
        Friend Shared Property UserName As String = ""

        Public Shared Sub SetBaseUrl(url As String, userName As String)
            BaseUrl = url.TrimEnd("/"c)
            GlobalAPICalls.UserName = userName
        End Sub
    End Class
End Namespace

Namespace TELTANORNetRestClients
    ''' <summary>
    ''' Each call returns True with the records on success, or False with the server's message (or
    ''' the connection error) in message.
    ''' </summary>
    Public Class WebApiSyncCalls(Of T)
        Private Shared ReadOnly _Client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(30)}

        Private Shared Function Send(method As HttpMethod, url As String, body As Object, ByRef reply As HttpContent, ByRef message As String) As Boolean
            Try
                Dim request As New HttpRequestMessage(method, Globals.GlobalAPICalls.BaseUrl & url)
                request.Headers.Add("X-User", Globals.GlobalAPICalls.UserName)
                If body IsNot Nothing Then request.Content = New ObjectContent(body.GetType(), body, New JsonMediaTypeFormatter())
                Dim response As HttpResponseMessage = _Client.SendAsync(request).GetAwaiter().GetResult()
                reply = response.Content
                If response.IsSuccessStatusCode Then Return True
                message = response.Content.ReadAsStringAsync().GetAwaiter().GetResult().Trim(""""c)
                If message = "" Then message = CInt(response.StatusCode) & " " & response.ReasonPhrase
            Catch ex As Exception
                message = If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message)
            End Try
            Return False
        End Function

        Public Function GetListOfRecords(url As String, ByRef list As List(Of T), ByRef message As String) As Boolean
            Dim reply As HttpContent = Nothing
            If Not Send(HttpMethod.Get, url, Nothing, reply, message) Then Return False
            list = reply.ReadAsAsync(Of List(Of T))().GetAwaiter().GetResult()
            Return True
        End Function

        Public Function AddSingleRecord(Of TBody)(url As String, ByRef result As T, ByRef message As String, body As TBody) As Boolean
            Dim reply As HttpContent = Nothing
            If Not Send(HttpMethod.Post, url, body, reply, message) Then Return False
            result = reply.ReadAsAsync(Of T)().GetAwaiter().GetResult()
            Return True
        End Function

        Public Function UpDateSingleRecord(Of TBody)(url As String, ByRef result As T, ByRef message As String, body As TBody) As Boolean
            Dim reply As HttpContent = Nothing
            If Not Send(HttpMethod.Put, url, body, reply, message) Then Return False
            result = reply.ReadAsAsync(Of T)().GetAwaiter().GetResult()
            Return True
        End Function

        Public Function DeleteSingleRecord(url As String, ByRef message As String) As Boolean
            Return Send(HttpMethod.Delete, url, Nothing, Nothing, message)
        End Function
    End Class
End Namespace
