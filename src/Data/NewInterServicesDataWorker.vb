Imports Lordaren.Core.Data

Namespace Data

    ''' <summary>
    ''' Data worker on the services shared between the program's modules (organismes, third parties).
    ''' They are kept in the "Lordaren" database.
    ''' </summary>
    Public NotInheritable Class NewInterServicesDataWorker
        Inherits NewLordarenDataWorker

        Private Sub New()
            MyBase.New("Lordaren")
        End Sub

        ''' <summary>A new worker on the inter-services data.</summary>
        Public Shared Shadows ReadOnly Property NewInstance As NewLordarenDataWorker
            Get
                Return New NewInterServicesDataWorker()
            End Get
        End Property

    End Class

End Namespace
