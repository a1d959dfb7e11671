Namespace Core.Data

    ''' <summary>Reads the columns of a loaded row, a database null giving the type's default value.</summary>
    Public Module DataRowValues

        ''' <summary>The value of column <paramref name="column"/> of <paramref name="row"/>, or T's default when null.</summary>
        Public Function ValeurColonne(Of T)(row As DataRow, column As String) As T
            Dim v As Object = row(column)
            If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
            Return CType(v, T)
        End Function

    End Module

End Namespace
