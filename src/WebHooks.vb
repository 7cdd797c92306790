' Looks up a web hook's configuration through a stored procedure and checks the request's method
' header against the configured method. On a match, it runs the process manager named in that
' configuration, passing the hook id and the current request. The process manager is given a
' configuration token for either the signed-in user or a fixed web hook user. A missing
' configuration or a method mismatch writes an error and ends the response with status 401.
Option Compare Text
Imports System.Web
Imports OBRIVIA.Utilities.General
Imports OBRIVIA.Processing.ProcessManager
Imports OBRIVIA.Data.DataManager
Imports OBRIVIA.Objects
Imports System.Security.Principal
Imports Microsoft.Owin.Security
Imports Microsoft.Owin


Public Class WebHooks


    Public Shared Function ProcessWebHookConfig(ByVal WebHookId As String, ByVal RequiresAuthorization As Boolean) As ProcessHelper
        Dim _dataManager As New Data.DataManager(gc.conWebHookData.DB_NAME_KEY, False, Nothing)
        Dim _returnTable As New DataTable
        Dim _storedproc As String = gc.conWebHookData.STORED_WEB_HOOK
        Dim _params As New BaseCollection
        _params.Add(gc.conWebHookData.Web_Hook_Id, WebHookId)
        _params.Add(gc.conWebHookData.Requires_Authorization, RequiresAuthorization)
        _dataManager.ExecuteStoredResult(_storedproc, _params, _returnTable)
        If _returnTable.Rows.Count > 0 Then
            ' Only the first row is used; with Option Compare Text the AnyMethod test ignores
            ' case, and a missing header becomes "" so only AnyMethod can pass.
            If _returnTable.Rows(0)(gc.conWebHookData.HttpMethod).ToString() = gc.conWebHookData.AnyMethod OrElse If(HttpContext.Current.Request.Headers(gc.conWebHookData.HttpMethod), "").ToLower().Contains(_returnTable.Rows(0)(gc.conWebHookData.HttpMethod).ToString().ToLower()) Then
                Dim _theCore As New Processing.ProcessManager(_returnTable.Rows(0)(gc.conWebHookData.CoreCallName).ToString(), getConfToken(RequiresAuthorization))
                ' Upper bound 1 gives exactly two slots.
                Dim params As KeyValuePairs() = New KeyValuePairs(1) {}
                params(0) = New KeyValuePairs(gc.conWebHookData.Web_Hook_Id, WebHookId)
                params(1) = New KeyValuePairs(gc.conWebHookData.HttpRequest, HttpContext.Current.Request)
                Return _theCore.run(Nothing, params, True)
            Else
                EndRequestWithError(gc.conWebHookData.ERROR_NO_WEB_HOOK)
            End If
        Else
            EndRequestWithError(gc.conWebHookData.ERROR_NO_WEB_HOOK)
        End If
        ' Both error branches fall through to here, so callers get Nothing if ending the response
        ' does not stop execution.
        Return Nothing

    End Function

    Private Shared Function getConfToken(ByVal RequiresAuthorization As Boolean) As Configuration.Tokens.ConfToken
        Dim username As String = gc.conWebHookData.WEB_HOOK_USERNAME
        If RequiresAuthorization Then
            username = Security.getIdentity(Web.HttpContextManager.Current.GetOwinContext().Authentication.User).Name
        End If
        ' A token already held in the user's session is reused; otherwise a new one is created and
        ' is not stored here.
        If Web.MySession.UserSession(username).ContainsKey(gc.conWebHookData.CONF_TOKEN_PROPERTY) Then
            Return DirectCast(Web.MySession.UserSession(username)(gc.conWebHookData.CONF_TOKEN_PROPERTY), Configuration.Tokens.ConfToken)
        Else
            Return Web.GlobalVars.CreateConfToken(username)
        End If


    End Function

    Private Shared Sub EndRequestWithError(ByVal ErrorMessage As String)
        HttpContext.Current.Response.Write(gc.conWebHookData.ERROR_PREFIX + ErrorMessage)
        HttpContext.Current.Response.ContentType = gc.conWebHookData.TEXT_HTML
        ' The same 401 is sent for an unknown hook and for a wrong method.
        HttpContext.Current.Response.StatusCode = 401
        HttpContext.Current.Response.[End]()
    End Sub

End Class
