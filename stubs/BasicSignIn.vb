' Stand-in for the sign-in service, which lies outside the site: signs the request in as the
' user named in its HTTP Basic credentials and checks no password.
Public Class BasicSignIn
    Inherits OwinMiddleware

    Public Sub New(ByVal [next] As OwinMiddleware)
        MyBase.New([next])
    End Sub

    Public Overrides Function Invoke(ByVal context As IOwinContext) As Task
        Dim header As String = context.Request.Headers("Authorization")
        If header IsNot Nothing AndAlso header.StartsWith("Basic ") Then
            Dim name As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6))).Split(":"c)(0)
            context.Request.User = New GenericPrincipal(New GenericIdentity(name, "Basic"), Nothing)
        End If
        Return [Next].Invoke(context)
    End Function

End Class
