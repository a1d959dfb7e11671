Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>The type of value a parameter holds.</summary>
    Public Enum TypeValeurParam
        Entier
    End Enum

    ''' <summary>The program's miscellaneous parameters (table ParamDivers: a code and its value).</summary>
    Public NotInheritable Class RefParamDivers

        Private Sub New()
        End Sub

        ''' <summary>The whole number held by parameter <paramref name="code"/>; Nothing when it is missing or holds none.</summary>
        Public Shared Function GetNombreParam(code As String) As Integer?
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT Valeur FROM ParamDivers WHERE CodeParam = @Code", New SqlParameter("Code", code))
                Dim n As Integer
                If dt.Rows.Count = 1 AndAlso Integer.TryParse(Convert.ToString(dt.Rows(0)("Valeur")), n) Then Return n
                Return Nothing
            End Using
        End Function

    End Class

    ''' <summary>A parameter the program needs is not set.</summary>
    Public Class ParamDiversNotSetException
        Inherits Exception

        Public Sub New(code As String, type As TypeValeurParam)
            MyBase.New(String.Format("Le paramètre '{0}' (valeur de type {1}) n'est pas défini.", code, type))
            Me.Code = code
        End Sub

        Public ReadOnly Property Code As String
    End Class

End Namespace
