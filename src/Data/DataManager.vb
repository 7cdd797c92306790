Namespace Data

    ''' <summary>
    ''' Runs stored procedures against the database whose connection string is named by the key
    ''' given to the constructor.
    ''' </summary>
    Public Class DataManager
        Private ReadOnly _connectionString As String

        Public Sub New(ByVal DbNameKey As String, ByVal UseTransaction As Boolean, ByVal Transaction As MySqlTransaction)
            ' Throws if no connection string has this name, because the indexer then returns
            ' Nothing.
            _connectionString = ConfigurationManager.ConnectionStrings(DbNameKey).ConnectionString
        End Sub

        ''' <summary>
        ''' Opens a new connection for each call and turns every entry into a parameter named by its
        ''' key. The adapter opens and closes the connection itself and appends the rows of the
        ''' first result set to ReturnTable.
        ''' </summary>
        Public Sub ExecuteStoredResult(ByVal StoredProc As String, ByVal Params As BaseCollection, ByVal ReturnTable As DataTable)
            Using _connection As New MySqlConnection(_connectionString)
                Dim _command As New MySqlCommand(StoredProc, _connection) With {.CommandType = CommandType.StoredProcedure}
                For Each _param In Params
                    _command.Parameters.AddWithValue(_param.Key, _param.Value)
                Next
                Dim _adapter As New MySqlDataAdapter(_command)
                _adapter.Fill(ReturnTable)
            End Using
        End Sub
    End Class

End Namespace
