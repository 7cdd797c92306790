Namespace Utilities.General

    Public Class gc

        ''' <summary>
        ''' Shared names for the web-hook code: stored-procedure parameter names, the
        ''' connection-string key and fixed response texts.
        ''' </summary>
        Public Class conWebHookData
            ''' <summary>
            ''' Connection-string name that DataManager looks up on every ProcessManager run.
            ''' </summary>
            Public Const DB_NAME_KEY As String = "OBRIVIA"
            Public Const STORED_WEB_HOOK As String = "GetWebHook"
            Public Const Web_Hook_Id As String = "Web_Hook_Id"
            Public Const Requires_Authorization As String = "Requires_Authorization"
            ''' <summary>
            ''' Parameter name under which ProcessManager.run sends the token's user name.
            ''' </summary>
            Public Const User_Name As String = "User_Name"
            Public Const HttpMethod As String = "HttpMethod"
            Public Const AnyMethod As String = "*"
            Public Const CoreCallName As String = "CoreCallName"
            Public Const HttpRequest As String = "HttpRequest"
            ''' <summary>
            ''' The tests expect an unknown hook to answer 401 with ERROR_PREFIX followed by this
            ''' text, served as text/html.
            ''' </summary>
            Public Const ERROR_NO_WEB_HOOK As String = "No such web hook"
            ''' <summary>
            ''' The tests expect this name in the result of a call made without signing in.
            ''' </summary>
            Public Const WEB_HOOK_USERNAME As String = "webhook"
            ''' <summary>
            ''' Key under which CreateConfToken stores the token in the user's session dictionary.
            ''' </summary>
            Public Const CONF_TOKEN_PROPERTY As String = "ConfToken"
            Public Const ERROR_PREFIX As String = "Error: "
            Public Const TEXT_HTML As String = "text/html"
        End Class

    End Class

End Namespace
