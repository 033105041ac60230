' Content pairs Data, holding a command, its parameters and result, with Meta, holding the server
' time.
Namespace RAT4
Public Class postResult
    Public Class Data
        Property command As String
        Property parameters As String
        Property result As String
    End Class

    Public Class Meta
        Property serverTime As Date
    End Class

    Public Class Content
        Property data As Data
        Property meta As Meta
    End Class
End Class
End Namespace
