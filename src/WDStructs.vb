' Plain property-only classes hold a nested player listing: PlayerData pairs a Data holding the
' player list with a Meta holding the server time, and each Player groups its identity,
' connection, position, stats, kill counts and ban state, with no behaviour of their own.
Namespace RAT4
Public Class WDStructs
    Public Class PlayerData
        ''' <summary>
        ''' No constructor fills these properties, so data, meta and the players list stay Nothing
        ''' until something assigns them.
        ''' </summary>
        Public Property data As Data
        Public Property meta As Meta
    End Class

    Public Class Data
        Public Property players As List(Of Player)
    End Class

    Public Class Meta
        Public Property serverTime As Date
    End Class

    Public Class PlatformId
        Public Property combinedString As String
        Public Property platformId As String
        Public Property userId As String
    End Class

    ''' <summary>
    ''' Its members match PlatformId exactly, but it is a separate type, so values cannot be
    ''' assigned between the two without copying fields.
    ''' </summary>
    Public Class CrossplatformId
        Public Property combinedString As String
        Public Property platformId As String
        Public Property userId As String
    End Class

    Public Class Position
        Public Property x As Double
        Public Property y As Double
        Public Property z As Double
    End Class

    Public Class Kills
        Public Property zombies As Integer
        Public Property players As Integer
    End Class

    Public Class Banned
        Public Property banActive As Boolean
        ''' <summary>
        ''' reason and until are typed Object, so callers must test for Nothing and the runtime type
        ''' before using them.
        ''' </summary>
        Public Property reason As Object
        Public Property until As Object
    End Class

    Public Class Player
        Public Property entityId As Integer
        Public Property name As String
        Public Property platformId As PlatformId
        Public Property crossplatformId As CrossplatformId
        ''' <summary>
        ''' This property, lastOnline and level are Object rather than numeric, unlike ping or
        ''' score, so reading them needs a cast or type check.
        ''' </summary>
        Public Property totalPlayTimeSeconds As Object
        Public Property lastOnline As Object
        Public Property online As Boolean
        Public Property ip As String
        Public Property ping As Integer
        Public Property position As Position
        Public Property level As Object
        Public Property health As Integer
        Public Property stamina As Single
        Public Property score As Integer
        Public Property deaths As Integer
        Public Property kills As Kills
        Public Property banned As Banned

    End Class
End Class
End Namespace
