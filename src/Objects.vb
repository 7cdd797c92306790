Namespace Objects

    ''' <summary>
    ''' String-keyed parameter set whose keys become stored-procedure parameter names, so adding the
    ''' same key twice throws.
    ''' </summary>
    Public Class BaseCollection
        Inherits Dictionary(Of String, Object)
    End Class

    Public Class KeyValuePairs
        Public ReadOnly Key As String
        Public ReadOnly Value As Object

        Public Sub New(ByVal Key As String, ByVal Value As Object)
            Me.Key = Key
            Me.Value = Value
        End Sub
    End Class

    Public Class ProcessHelper
        ''' <summary>
        ''' Filled in place by DataManager.ExecuteStoredResult: the field cannot be reassigned, but
        ''' the table's rows can change.
        ''' </summary>
        Public ReadOnly Result As New DataTable
    End Class

End Namespace
