Namespace Processing

    Public Class ProcessManager
        Private ReadOnly _coreCallName As String
        Private ReadOnly _confToken As Configuration.Tokens.ConfToken

        Public Sub New(ByVal CoreCallName As String, ByVal ConfToken As Configuration.Tokens.ConfToken)
            _coreCallName = CoreCallName
            _confToken = ConfToken
        End Sub

        ''' <summary>
        ''' Calls the core call's stored procedure with each pair, a request as its body text, and the token's user name.
        ''' </summary>
        Public Function run(ByVal Caller As Object, ByVal Params As KeyValuePairs(), ByVal ReturnResult As Boolean) As ProcessHelper
            Dim _params As New BaseCollection
            For Each _param As KeyValuePairs In Params
                ' A request value is replaced by its whole body read as text, so a posted body
                ' {"a":1} is sent as that string; any other value passes through unchanged.
                If TypeOf _param.Value Is HttpRequest Then
                    _params.Add(_param.Key, New IO.StreamReader(DirectCast(_param.Value, HttpRequest).InputStream).ReadToEnd())
                Else
                    _params.Add(_param.Key, _param.Value)
                End If
            Next
            ' Added after the caller's pairs, so a caller pair keyed User_Name makes Add throw;
            ' the user name always comes from the token.
            _params.Add(Utilities.General.gc.conWebHookData.User_Name, _confToken.UserName)
            Dim _helper As New ProcessHelper
            ' Each run builds its own DataManager, which looks up the connection string named by
            ' DB_NAME_KEY.
            Dim _dataManager As New Data.DataManager(Utilities.General.gc.conWebHookData.DB_NAME_KEY, False, Nothing)
            ' The stored procedure named by the constructor's CoreCallName receives the collected
            ' parameters and fills the helper's table, which run then returns.
            _dataManager.ExecuteStoredResult(_coreCallName, _params, _helper.Result)
            Return _helper
        End Function
    End Class

End Namespace
