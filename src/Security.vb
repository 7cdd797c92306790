''' <summary>
''' Returns the identity carried by a principal.
''' </summary>
Public Class Security

    Public Shared Function getIdentity(ByVal User As IPrincipal) As IIdentity
        ' Throws when User is Nothing.
        Return User.Identity
    End Function

End Class
