Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>An order of a holder (ear tags, documents...), with its lines; an invoice may bill it.</summary>
    Public Class Commande

        Public Property IdCommande As Integer
        Public Property NumeroCommande As String
        Public Property DateCommande As Date
        Public Property Libelle As String
        Public Property Lignes As List(Of CommandeLigne)

        Public ReadOnly Property MontantTotal As Decimal
            Get
                Return Lignes.Sum(Function(l) l.Montant)
            End Get
        End Property

        ''' <summary>The order <paramref name="idCommande"/> with its lines, or Nothing when there is none.</summary>
        Public Shared Function GetCommande(idCommande As Integer) As Commande
            ' One worker serves both queries, the order's row and then its lines.
            Using w = NewLordarenDataWorker.NewInstance
                Dim p = New SqlParameter("@Id", idCommande)
                Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT IdCommande, NumeroCommande, DateCommande, Libelle FROM Commande WHERE IdCommande = @Id", p)
                ' An unknown id returns Nothing before the lines are queried.
                If dt.Rows.Count = 0 Then Return Nothing
                Dim r As DataRow = dt.Rows(0)
                ' Lines come back in IdLigne order, so the list keeps the order they were stored
                ' in.
                Dim lignes As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT Article, Quantite, PrixUnitaire FROM CommandeLigne WHERE IdCommande = @Id ORDER BY IdLigne",
                    New SqlParameter("@Id", idCommande))
                Return New Commande With {
                    .IdCommande = ValeurColonne(Of Integer)(r, "IdCommande"),
                    .NumeroCommande = ValeurColonne(Of String)(r, "NumeroCommande"),
                    .DateCommande = ValeurColonne(Of Date)(r, "DateCommande"),
                    .Libelle = ValeurColonne(Of String)(r, "Libelle"),
                    .Lignes = lignes.Rows.Cast(Of DataRow).Select(Function(l) New CommandeLigne With {
                        .Article = ValeurColonne(Of String)(l, "Article"),
                        .Quantite = ValeurColonne(Of Decimal)(l, "Quantite"),
                        .PrixUnitaire = ValeurColonne(Of Decimal)(l, "PrixUnitaire")}).ToList()}
            End Using
        End Function

        ''' <summary>A copy to work on, with its own lines.</summary>
        Public Function Copy() As Commande
            ' MemberwiseClone is shallow, so at this point the copy still shares this order's
            ' Lignes list.
            Dim c = DirectCast(MemberwiseClone(), Commande)
            ' Gives the copy its own list of cloned lines, so changing a quantity or price on the
            ' copy leaves this order and its MontantTotal unchanged.
            c.Lignes = Lignes.Select(Function(l) DirectCast(l.Clone(), CommandeLigne)).ToList()
            Return c
        End Function

    End Class

    ''' <summary>A line of an order.</summary>
    Public Class CommandeLigne
        Implements ICloneable

        Public Property Article As String
        Public Property Quantite As Decimal
        Public Property PrixUnitaire As Decimal

        Public ReadOnly Property Montant As Decimal
            Get
                ' Not rounded: 1.5 × 3.333 gives 4.9995.
                Return Quantite * PrixUnitaire
            End Get
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            ' A shallow copy is enough here because a line holds only a string and two decimals,
            ' and strings are immutable.
            Return MemberwiseClone()
        End Function
    End Class

End Namespace
