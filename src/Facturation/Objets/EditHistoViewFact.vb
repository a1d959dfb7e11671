Imports GallaTor.Objets.Editions
Imports Lordaren.Core.Data
Imports Lordaren.Facturation.Editions
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>The documents an invoice is printed on, each with what may follow it.</summary>
    Public Class ModeleEdition

        ''' <summary>
        ''' These codes are the values stored in EditionFacture.CodeModele. GetModele maps each one
        ''' back to its shared model.
        ''' </summary>
        Public Const BonCotisation As String = "BONC"
        Public Const Relance As String = "RELA"
        Public Const LettreAnomalieCheque As String = "ANCH"
        Public Const DetailTitre As String = "DTIT"
        Public Const AvisPrelevement As String = "AVPR"

        ''' <summary>
        ''' The constructor is private, so the five entries of Modeles are the only models.
        ''' GetModele always returns one of those instances.
        ''' </summary>
        Private Sub New(code As String, libelle As String, hasReedition As Boolean, canEditRelance As Boolean)
            Me.Code = code
            Me.Libelle = libelle
            Me.HasReedition = hasReedition
            Me.CanEditRelance = canEditRelance
        End Sub

        Public ReadOnly Property Code As String
        Public ReadOnly Property Libelle As String
        Public ReadOnly Property HasReedition As Boolean
        Public ReadOnly Property CanEditRelance As Boolean

        ''' <summary>The mail-merge class that prints the model.</summary>
        Public ReadOnly Property ClassType As ModeleEdition
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A mail-merge of the model for the fees of <paramref name="annee"/>.</summary>
        Public Function CreateInstance(annee As Integer) As IBasePublipostage
            ' Each call builds a new mail-merge for this model and the given year.
            Return New PublipostageCotisation(Me, annee)
        End Function

        ''' <summary>
        ''' Only BonCotisation and Relance allow a reminder after them, which is what IsAllowedAjout
        ''' reads. Every model allows a reprint.
        ''' </summary>
        Private Shared ReadOnly Modeles As ModeleEdition() = {
            New ModeleEdition(BonCotisation, "Bon de cotisation", True, True),
            New ModeleEdition(Relance, "Relance", True, True),
            New ModeleEdition(LettreAnomalieCheque, "Lettre d'anomalie chèque", True, False),
            New ModeleEdition(DetailTitre, "Détail du titre", True, False),
            New ModeleEdition(AvisPrelevement, "Avis de prélèvement", True, False)}

        Public Shared Function GetModele(code As String) As ModeleEdition
            ' First throws when no model matches. A CodeModele outside these five therefore makes
            ' Modele, LibelleTypeEdition and IsAllowedAjout throw.
            Return Modeles.First(Function(m) m.Code = code)
        End Function

    End Class

    ''' <summary>An edition of an invoice's document (table EditionFacture): which, when, its rank in the invoice's history.</summary>
    Public Class EditHistoViewFact

        ''' <summary>
        ''' Delete only sets this flag. The row stays in the table until SaveToDatabase runs.
        ''' </summary>
        Private _Supprimee As Boolean

        Public Property IdEdition As Integer
        Public Property Facture As Facture
        Public Property CodeModele As String
        Public Property Rang As Integer
        Public Property DateHeureEdition As Date
        Public Property Libelle As String
        Public Property CodeReponse As String

        Public ReadOnly Property Modele As ModeleEdition
            Get
                Return ModeleEdition.GetModele(CodeModele)
            End Get
        End Property

        Public ReadOnly Property LibelleTypeEdition As String
            Get
                Return Modele.Libelle
            End Get
        End Property

        Public ReadOnly Property LibelleRelance As String
            Get
                ' The number counts the invoice's reminders whose rank is at most this one. With
                ' ranks 1 BONC, 2 RELA, 3 ANCH and 4 RELA, the edition at rank 4 shows "Relance
                ' n°2". Reading Facture.Editions may load the editions from the database.
                Return If(CodeModele = ModeleEdition.Relance, "Relance n°" & Facture.Editions.Where(Function(e) e.CodeModele = ModeleEdition.Relance AndAlso e.Rang <= Rang).Count(), String.Empty)
            End Get
        End Property

        Public ReadOnly Property Annee As Integer
            Get
                Return Facture.Annee
            End Get
        End Property

        ''' <summary>The history record of the edition (itself).</summary>
        Public ReadOnly Property EditHisto As EditHistoViewFact
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The last follow-up of the edition: its own printing.</summary>
        Public ReadOnly Property DernierSuivi As EditHistoViewFact
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property IsDefinedSuivi As Boolean
            Get
                ' IdEdition stays 0 for an edition that was not read from the table, so this is
                ' False for an unsaved edition.
                Return IdEdition <> 0
            End Get
        End Property

        Public ReadOnly Property IsAllowedAjout As Boolean
            Get
                Return Modele.CanEditRelance
            End Get
        End Property

        Public ReadOnly Property EstDernierRang As Boolean
            Get
                ' This is True only for the highest rank among the invoice's editions. With ranks
                ' 1 to 4, only rank 4 qualifies.
                Return Rang = Facture.Editions.Max(Function(e) e.Rang)
            End Get
        End Property

        ''' <summary>Every edition may be deleted but the fee's own bill.</summary>
        Public ReadOnly Property IsAllowedSuppression As Boolean
            Get
                Return CodeModele <> ModeleEdition.BonCotisation
            End Get
        End Property

        Public Sub Delete()
            _Supprimee = True
        End Sub

        ''' <summary>
        ''' A deleted edition is removed by its IdEdition, and a new one (IdEdition 0) is inserted.
        ''' A loaded edition that was not deleted writes nothing, so changes to its properties are
        ''' not saved. The result is always True. After an insert the object still has IdEdition 0;
        ''' the new id and rank appear only once the invoice's editions are read again.
        ''' </summary>
        Public Function SaveToDatabase() As Boolean
            Using w = NewLordarenDataWorker.NewInstance
                If _Supprimee Then
                    w.ExecuteNonQuery(CommandType.Text, "DELETE FROM EditionFacture WHERE IdEdition = @Id", New SqlParameter("@Id", IdEdition))
                ElseIf IdEdition = 0 Then
                    ' The rank is computed inside the statement as MAX(Rang) + 1 over the
                    ' invoice's rows. COALESCE makes the first edition rank 1, and with ranks 1 to
                    ' 3 the next is 4. An aggregate with no GROUP BY returns one row even on no
                    ' match, so a row is always inserted. The Rang property and CodeReponse are
                    ' not written.
                    w.ExecuteNonQuery(CommandType.Text, "INSERT INTO EditionFacture (IdFacture, CodeModele, Rang, DateHeureEdition, Libelle) " &
                                      "SELECT @Facture, @Modele, COALESCE(MAX(Rang), 0) + 1, @Date, @Libelle FROM EditionFacture WHERE IdFacture = @Facture",
                                      New SqlParameter("@Facture", Facture.IdFacture), New SqlParameter("@Modele", CodeModele),
                                      New SqlParameter("@Date", DateHeureEdition), New SqlParameter("@Libelle", Libelle))
                End If
            End Using
            Return True
        End Function

        Friend Shared Function Load(fact As Facture) As List(Of EditHistoViewFact)
            Using w = NewLordarenDataWorker.NewInstance
                ' Rows come back ordered by Rang, so the list is in rank order, which Facture's
                ' LastOrDefault relies on to find the latest edition of a model. A NULL Libelle or
                ' CodeReponse becomes Nothing.
                Return w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM EditionFacture WHERE IdFacture = @Id ORDER BY Rang", New SqlParameter("@Id", fact.IdFacture)).Rows.
                    Cast(Of DataRow).Select(Function(r) New EditHistoViewFact With {.Facture = fact, .IdEdition = CInt(r("IdEdition")), .CodeModele = CStr(r("CodeModele")),
                        .Rang = CInt(r("Rang")), .DateHeureEdition = CDate(r("DateHeureEdition")), .Libelle = If(IsDBNull(r("Libelle")), Nothing, CStr(r("Libelle"))), .CodeReponse = If(IsDBNull(r("CodeReponse")), Nothing, CStr(r("CodeReponse")))}).ToList()
            End Using
        End Function

    End Class

End Namespace
