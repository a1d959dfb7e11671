Imports GallaTor.Data
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>The queries of the billing objects on the "Lordaren" database.</summary>
    Friend Module DonneesFacturation

        ''' <summary>
        ''' Nothing becomes DBNull.Value, so a missing value is sent to the database as NULL.
        ''' </summary>
        Friend Function Param(name As String, value As Object) As SqlParameter
            Return New SqlParameter With {.ParameterName = name, .Value = If(value, DBNull.Value)}
        End Function

        ''' <summary>
        ''' Date.MinValue is how this code marks "no date", and it is written as NULL. DateOuVide
        ''' does the reverse on reads, so a NULL comes back as Date.MinValue.
        ''' </summary>
        Friend Function DateOuNull(d As Date) As Object
            Return If(d = Date.MinValue, DBNull.Value, CObj(d))
        End Function

        Friend Function DateOuVide(v As Object) As Date
            Return If(IsDBNull(v), Date.MinValue, CDate(v))
        End Function

        ''' <summary>
        ''' Lire, Executer and Valeur each open their own data worker and dispose of it before they
        ''' return. Calls share no connection. The handler is passed to GetDataTable unchanged.
        ''' </summary>
        Friend Function Lire(sql As String, handler As EventHandler(Of DataProcessingEventArgs), ParamArray parameters As SqlParameter()) As DataTable
            Using w = NewLordarenDataWorker.NewInstance
                Return w.GetDataTable(handler, CommandType.Text, sql, parameters)
            End Using
        End Function

        Friend Function Executer(sql As String, ParamArray parameters As SqlParameter()) As Integer
            Using w = NewLordarenDataWorker.NewInstance
                Return w.ExecuteNonQuery(CommandType.Text, sql, parameters)
            End Using
        End Function

        Friend Function Valeur(sql As String, ParamArray parameters As SqlParameter()) As Object
            Using w = NewLordarenDataWorker.NewInstance
                Return w.ExecuteScalar(CommandType.Text, sql, parameters)
            End Using
        End Function

        ''' <summary>An amount as the grids show it (current culture, two decimals).</summary>
        Friend Function Libelle(value As Decimal) As String
            ' "N2" groups thousands and keeps two decimals in the current culture. For example,
            ' 1234.5 gives "1,234.50" under en-US.
            Return value.ToString("N2")
        End Function

    End Module

End Namespace
