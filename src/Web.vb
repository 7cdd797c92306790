Namespace Web

    Public Class MySession
        ''' <summary>
        ''' Holds one dictionary per user name, created on first use and shared by all requests in
        ''' the process.
        ''' </summary>
        Private Shared ReadOnly _sessions As New ConcurrentDictionary(Of String, Dictionary(Of String, Object))

        Public Shared Function UserSession(ByVal UserName As String) As Dictionary(Of String, Object)
            ' Repeated calls for the same name return the same dictionary, although under
            ' contention the factory may run more than once.
            Return _sessions.GetOrAdd(UserName, Function(key) New Dictionary(Of String, Object))
        End Function
    End Class

    Public Class GlobalVars
        Public Shared Function CreateConfToken(ByVal UserName As String) As Configuration.Tokens.ConfToken
            Dim _token As New Configuration.Tokens.ConfToken(UserName)
            ' Replaces any earlier token for the same user, so the session holds only the latest
            ' one.
            MySession.UserSession(UserName)(Utilities.General.gc.conWebHookData.CONF_TOKEN_PROPERTY) = _token
            Return _token
        End Function
    End Class

    Public Class HttpContextManager
        Public Shared ReadOnly Property Current As HttpContext
            Get
                ' Is Nothing outside an ASP.NET request.
                Return HttpContext.Current
            End Get
        End Property
    End Class

End Namespace
