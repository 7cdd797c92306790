''' <summary>
''' Integration tests that post the JSON body {"a":1} to the local web-hook endpoint and check the
''' status, content type and tab-separated rows it returns. Send builds every request and can add
''' the HttpMethod header and Basic credentials, and each Fact compares the response with the result
''' expected for one hook id.
''' </summary>
Public Class WebHookTests
    Private Shared ReadOnly client As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}

    Private Shared Function Send(ByVal id As String, ByVal method As String, Optional ByVal user As String = Nothing) As HttpResponseMessage
        Dim request As New HttpRequestMessage(HttpMethod.Post, "webhook?id=" & id) With {.Content = New StringContent("{""a"":1}")}
        ' The header is left out when method is Nothing, and the tests expect such a call to be
        ' refused.
        If method IsNot Nothing Then request.Headers.Add("HttpMethod", method)
        ' The password is always "any"; BasicSignIn reads only the name before the colon.
        If user IsNot Nothing Then request.Headers.Authorization = New Headers.AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes(user & ":any")))
        Return client.Send(request)
    End Function

    <Fact>
    Public Sub UnsignedCallReturnsCoreCallResult()
        ' Without credentials, the third field holds webhook, the value of WEB_HOOK_USERNAME.
        Assert.Equal("echo" & vbTab & "{""a"":1}" & vbTab & "webhook" & vbLf, Send("echo", "POST").Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub UnknownHookAnswers401()
        Dim response = Send("nope", "POST")
        Assert.Equal(HttpStatusCode.Unauthorized, response.StatusCode)
        Assert.Equal("text/html", response.Content.Headers.ContentType.MediaType)
        Assert.Equal("Error: No such web hook", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub MethodHeaderMustContainStoredMethod()
        ' As the test name says, the header must contain the hook's stored method, and a call
        ' without the header gets 401.
        Assert.Equal(HttpStatusCode.OK, Send("any", "DELETE").StatusCode)
        Assert.Equal(HttpStatusCode.OK, Send("lower", "POST").StatusCode)
        Assert.Equal(HttpStatusCode.Unauthorized, Send("echo", "GET").StatusCode)
        Assert.Equal(HttpStatusCode.Unauthorized, Send("echo", Nothing).StatusCode)
    End Sub

    <Fact>
    Public Sub SignedInCallRunsAsTheUser()
        ' With Basic credentials for alice the third field becomes alice, and the same hook called
        ' without credentials gets 401.
        Assert.Equal("private" & vbTab & "{""a"":1}" & vbTab & "alice" & vbLf, Send("private", "POST", "alice").Content.ReadAsStringAsync().Result)
        Assert.Equal(HttpStatusCode.Unauthorized, Send("private", "POST").StatusCode)
    End Sub

End Class
