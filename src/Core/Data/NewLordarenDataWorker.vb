Imports System.Configuration
Imports GallaTor.Data.SqlServer

Namespace Core.Data

    ''' <summary>
    ''' Data worker on the program's database. The connection is read from the connection string
    ''' of the same name in the program's configuration file.
    ''' </summary>
    Public Class NewLordarenDataWorker
        Inherits SqlDataWorker

        Protected Sub New(connectionName As String)
            MyBase.New(ConfigurationManager.ConnectionStrings(connectionName).ConnectionString)
        End Sub

        ''' <summary>A new worker on the "Lordaren" database.</summary>
        Public Shared ReadOnly Property NewInstance As NewLordarenDataWorker
            Get
                Return New NewLordarenDataWorker("Lordaren")
            End Get
        End Property

    End Class

End Namespace
