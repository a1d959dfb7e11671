Imports Lordaren.Authentication.Entities

Namespace Apps.GestIpg

    ''' <summary>What the program knows of its session while it runs: the current user.</summary>
    Public Class GestIpgRuntimeSettings

        Public Sub New(user As User)
            Me.User = user
        End Sub

        Public ReadOnly Property User As User

    End Class

End Namespace
