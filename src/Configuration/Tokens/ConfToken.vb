Namespace Configuration.Tokens

    ''' <summary>
    ''' Holds the user name that ProcessManager.run sends to the stored procedure under the
    ''' User_Name parameter name.
    ''' </summary>
    Public Class ConfToken
        Public ReadOnly UserName As String

        Public Sub New(ByVal UserName As String)
            Me.UserName = UserName
        End Sub
    End Class

End Namespace
