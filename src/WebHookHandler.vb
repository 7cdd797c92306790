''' <summary>
''' Passes the id query value and the authentication flag to WebHooks.ProcessWebHookConfig and
''' writes the resulting table back as plain text.
''' </summary>
Public Class WebHookHandler
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim _helper As ProcessHelper = WebHooks.ProcessWebHookConfig(context.Request.QueryString("id"), context.Request.IsAuthenticated)
        context.Response.ContentType = "text/plain"
        For Each _row As DataRow In _helper.Result.Rows
            ' Each row is written as its values joined by tabs, followed by a line feed.
            context.Response.Write(String.Join(vbTab, _row.ItemArray) + vbLf)
        Next
    End Sub

End Class
