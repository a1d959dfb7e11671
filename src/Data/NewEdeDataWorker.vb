Imports Lordaren.Core.Data

Namespace Data

    ''' <summary>Data worker on the EDE database (herds, memberships and animal movements).</summary>
    Public NotInheritable Class NewEdeDataWorker
        Inherits NewLordarenDataWorker

        Private Sub New()
            MyBase.New("Ede")
        End Sub

        ''' <summary>A new worker on the "Ede" database.</summary>
        Public Shared Shadows ReadOnly Property NewInstance As NewLordarenDataWorker
            Get
                Return New NewEdeDataWorker()
            End Get
        End Property

    End Class

End Namespace
