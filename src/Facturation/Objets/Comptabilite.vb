Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' An accounting (a set of books kept for one or more organismes) and the log of the files that
    ''' the accounting software sent to the program (e.g. MUSE's "état des restes").
    ''' </summary>
    Public Class Comptabilite

        Public Property IdComptabilite As String
        Public Property Libelle As String
        ''' <summary>The books are kept in the accounting software (else by hand).</summary>
        Public Property EstComptautise As Boolean
        ''' <summary>The books are those of the Chambre d'agriculture d'Alsace.</summary>
        Public Property EstComptabiliteCAAlsace As Boolean
        ''' <summary>The books are those of the Chambre d'agriculture kept in Quarelia (no cash payment since 2013).</summary>
        Public Property EstComptabiliteCAQuarelia As Boolean

        ''' <summary>Every accounting, by label.</summary>
        Public Shared Function LoadAll() As List(Of Comptabilite)
            Using w = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT IdComptabilite, Libelle, EstComptautise, EstComptabiliteCAAlsace, EstComptabiliteCAQuarelia FROM Comptabilite ORDER BY Libelle")
                Return dt.Rows.Cast(Of DataRow).Select(Function(r) New Comptabilite With {
                    .IdComptabilite = ValeurColonne(Of String)(r, "IdComptabilite"),
                    .Libelle = ValeurColonne(Of String)(r, "Libelle"),
                    .EstComptautise = ValeurColonne(Of Boolean)(r, "EstComptautise"),
                    .EstComptabiliteCAAlsace = ValeurColonne(Of Boolean)(r, "EstComptabiliteCAAlsace"),
                    .EstComptabiliteCAQuarelia = ValeurColonne(Of Boolean)(r, "EstComptabiliteCAQuarelia")}).ToList()
            End Using
        End Function

        ''' <summary>When <paramref name="logiciel"/> last sent its file for this accounting; Date.MinValue when never.</summary>
        Public Function GetLastSyncDate(logiciel As String) As Date
            Dim r As DataRow = DerniereSync(logiciel)
            Return If(r Is Nothing, Date.MinValue, ValeurColonne(Of Date)(r, "DateSync"))
        End Function

        ''' <summary>Who integrated the last file of <paramref name="logiciel"/>; Nothing when never.</summary>
        Public Function GetLastSyncUser(logiciel As String) As String
            Dim r As DataRow = DerniereSync(logiciel)
            Return If(r Is Nothing, Nothing, ValeurColonne(Of String)(r, "Utilisateur"))
        End Function

        Private Function DerniereSync(logiciel As String) As DataRow
            Using w = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT DateSync, Utilisateur FROM ComptabiliteSync WHERE IdComptabilite = @Id AND Logiciel = @Logiciel " &
                    "ORDER BY DateSync DESC LIMIT 1",
                    New SqlParameter("@Id", IdComptabilite), New SqlParameter("@Logiciel", logiciel))
                Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
            End Using
        End Function

        Public Overrides Function ToString() As String
            Return Libelle
        End Function

    End Class

End Namespace
