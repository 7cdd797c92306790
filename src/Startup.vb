''' <summary>
''' Adds BasicSignIn to the OWIN pipeline, which sets the request user from the name in an HTTP
''' Basic header.
''' </summary>
Public Class Startup

    Public Sub Configuration(ByVal app As IAppBuilder)
        app.Use(GetType(BasicSignIn))
    End Sub

End Class
