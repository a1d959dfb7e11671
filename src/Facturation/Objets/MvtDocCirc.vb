Imports GallaTor.Objets.Core
Imports GallaTor.UI.Core
Imports Lordaren.Core.Data
Imports Lordaren.Core.Entities
Imports Lordaren.Data
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A movement of the stock of movement-document sheets (table MvtDocCirc): sheets given out
    ''' (ModeRetrait) or received, of a kind of operation, to or from a herd for some kinds.
    ''' </summary>
    Public Class MvtDocCirc
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Shared by every instance and filled on the first CodeTypeOperation set, then never
        ''' reloaded, so reference codes added afterwards are not found while the process runs.
        ''' </summary>
        Private Shared _Types As TypeOperationDocCircDictionary

        Private _TypeOperation As RefFacturationDivers
        Private _DateOperation As Date
        Private _ModeRetrait As Boolean
        Private _NombreDocuments As Decimal
        Private _Commentaire As String
        Private _NumeroTiers As NumeroTiers
        Private _NomCommuneTiers As String
        ''' <summary>
        ''' Set only by ChercherTiers, each time NumeroTiers changes.
        ''' </summary>
        Private _TiersTrouve As Boolean

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Stays 0 for a new movement until SaveToDatabase reads back the generated id.
        ''' </summary>
        Public ReadOnly Property UniqueId As Integer
        ''' <summary>
        ''' Starts as NewItem; Load sets Read, Delete sets Deleted, and a successful save of a
        ''' movement that is not deleted sets Read.
        ''' </summary>
        Public ReadOnly Property DataState As DataState = DataState.NewItem

        ''' <summary>The kind of operation; CodeTypeOperation is its code.</summary>
        Public Property TypeOperation As RefFacturationDivers
            Get
                Return _TypeOperation
            End Get
            Set(value As RefFacturationDivers)
                ' The guard compares references, so a different object with the same code is still
                ' stored and still raises PropertyChanged.
                If value Is _TypeOperation Then Return
                _TypeOperation = value
                Changed(NameOf(TypeOperation))
            End Set
        End Property

        ''' <summary>The code of TypeOperation; setting it takes the operation of that code.</summary>
        Public Property CodeTypeOperation As String
            Get
                ' Nothing when no operation is chosen.
                Return _TypeOperation?.ValRef
            End Get
            Set(value As String)
                ' The VB string "=" treats Nothing and "" as equal, so setting "" while no
                ' operation is chosen returns at once.
                If value = CodeTypeOperation Then Return
                If _Types Is Nothing Then _Types = TypeOperationDocCircDictionary.NewInstance()
                ' An unknown code or Nothing clears TypeOperation without any error, and
                ' SaveToDatabase then refuses the movement. A stored code that is missing from the
                ' list also loads as no operation.
                TypeOperation = If(value IsNot Nothing AndAlso _Types.ContainsKey(value), _Types(value), Nothing)
            End Set
        End Property

        Public Property DateOperation As Date
            Get
                Return _DateOperation
            End Get
            Set(value As Date)
                If value = _DateOperation Then Return
                _DateOperation = value
                Changed(NameOf(DateOperation))
            End Set
        End Property

        ''' <summary>The sheets leave the stock; ModeAjout is the other way.</summary>
        Public Property ModeRetrait As Boolean
            Get
                Return _ModeRetrait
            End Get
            Set(value As Boolean)
                If value = _ModeRetrait Then Return
                _ModeRetrait = value
                Changed(NameOf(ModeRetrait))
            End Set
        End Property

        ''' <summary>
        ''' Stores nothing of its own: the setter goes through ModeRetrait, so PropertyChanged names
        ''' ModeRetrait and never ModeAjout.
        ''' </summary>
        Public Property ModeAjout As Boolean
            Get
                Return Not ModeRetrait
            End Get
            Set(value As Boolean)
                ModeRetrait = Not value
            End Set
        End Property

        Public Property NombreDocuments As Decimal
            Get
                Return _NombreDocuments
            End Get
            Set(value As Decimal)
                ' Zero and negative counts are accepted here; SaveToDatabase refuses any count
                ' that is 0 or less.
                If value = _NombreDocuments Then Return
                _NombreDocuments = value
                Changed(NameOf(NombreDocuments))
            End Set
        End Property

        Public Property Commentaire As String
            Get
                Return _Commentaire
            End Get
            Set(value As String)
                ' Nothing and "" count as equal, so switching between them raises no event.
                If value = _Commentaire Then Return
                _Commentaire = value
                Changed(NameOf(Commentaire))
            End Set
        End Property

        ''' <summary>The herd the sheets go to or come from; setting it looks the herd up.</summary>
        Public Property NumeroTiers As NumeroTiers
            Get
                Return _NumeroTiers
            End Get
            Set(value As NumeroTiers)
                ' Numbers are compared as text, so two Nothing values count as equal. A new object
                ' with the same number is ignored, and the old object is kept.
                If value?.Numero = _NumeroTiers?.Numero Then Return
                _NumeroTiers = value
                ' The lookup runs before the event, so listeners already see NomCommuneTiers and
                ' TiersIsValid updated; each change of number costs one database query.
                ChercherTiers()
                Changed(NameOf(NumeroTiers))
            End Set
        End Property

        ''' <summary>A herd number is given.</summary>
        Public ReadOnly Property NumeroTiersIsValid As Boolean
            Get
                ' A number made only of spaces counts as no number.
                Return Not String.IsNullOrWhiteSpace(_NumeroTiers?.Numero)
            End Get
        End Property

        ''' <summary>No herd number is given, or it is a known herd's.</summary>
        Public ReadOnly Property TiersIsValid As Boolean
            Get
                ' With no number this is True; with a number it is True only if the lookup found
                ' exactly one herd.
                Return Not NumeroTiersIsValid OrElse _TiersTrouve
            End Get
        End Property

        ''' <summary>The herd's name and commune, or why they can't be shown.</summary>
        Public ReadOnly Property NomCommuneTiers As String
            Get
                Return _NomCommuneTiers
            End Get
        End Property

        Private Sub ChercherTiers()
            ' Reset first, so a cleared number leaves the herd not found and an empty label.
            _TiersTrouve = False
            _NomCommuneTiers = String.Empty
            If Not NumeroTiersIsValid Then Return
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT c.Nom, i.Commune FROM Cheptel c LEFT JOIN InfoCheptel i ON i.NumCheptel = c.NumCheptel WHERE c.NumCheptel = @Num",
                    New SqlParameter("Num", _NumeroTiers.Numero.Trim()))
                ' Only exactly one row counts as found; zero rows, or several, give "Cheptel
                ' inconnu".
                _TiersTrouve = dt.Rows.Count = 1
                ' TrimEnd removes the dangling separator when the commune is missing: "NAME - "
                ' becomes "NAME". It also strips any spaces or dashes that end the name itself.
                _NomCommuneTiers = If(_TiersTrouve, (CStr(dt.Rows(0)("Nom")) & " - " & ValeurColonne(Of String)(dt.Rows(0), "Commune")).TrimEnd(" "c, "-"c),
                                      "Cheptel inconnu")
            End Using
        End Sub

        Private Sub Changed(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        ''' <summary>Marks the movement to be deleted by the next save.</summary>
        Public Sub Delete()
            ' Nothing is written here; the row is deleted only when SaveToDatabase is called.
            _DataState = DataState.Deleted
        End Sub

        ''' <summary>The stored movement <paramref name="uniqueId"/>, or Nothing.</summary>
        Public Shared Function Load(uniqueId As Integer) As MvtDocCirc
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT * FROM MvtDocCirc WHERE IdMvt = @Id", New SqlParameter("Id", uniqueId))
                If dt.Rows.Count = 0 Then Return Nothing
                Dim r As DataRow = dt.Rows(0)
                Dim numero As String = ValeurColonne(Of String)(r, "NumeroTiers")
                ' The initializer can set the read-only UniqueId and DataState only through their
                ' backing fields. The other setters run as usual, so CodeTypeOperation goes
                ' through the dictionary and NumeroTiers triggers the herd lookup.
                Return New MvtDocCirc With {
                    ._UniqueId = CInt(r("IdMvt")), ._DataState = DataState.Read,
                    .CodeTypeOperation = CStr(r("CodeTypeOperation")), .DateOperation = CDate(r("DateOperation")),
                    .ModeRetrait = CBool(r("ModeRetrait")), .NombreDocuments = CDec(r("NombreDocuments")),
                    .Commentaire = ValeurColonne(Of String)(r, "Commentaire"),
                    .NumeroTiers = If(numero Is Nothing, Nothing, New NumeroTiers(numero, TypeTiersEnum.Cheptel))}
            End Using
        End Function

        ''' <summary>
        ''' Writes the movement (new, changed or deleted). A movement without a kind, with no sheet or for
        ''' an unknown herd is refused with a warning; False then, or on a database error (shown).
        ''' </summary>
        Public Function SaveToDatabase() As Boolean
            ' A deleted movement skips the checks, so even an invalid movement can be removed.
            If _DataState <> DataState.Deleted Then
                ' The checks run in order and only the first failure is reported: no operation
                ' together with 0 sheets shows only the message about the operation.
                Dim erreur As String = If(_TypeOperation Is Nothing, "Le type d'opération n'est pas choisi.",
                                       If(_NombreDocuments <= 0, "Le nombre de feuillets doit être positif.",
                                       If(Not TiersIsValid, "Le cheptel " & _NumeroTiers.Numero & " est inconnu.", Nothing)))
                If erreur IsNot Nothing Then
                    UserMessage.MessageWarning("Mouvement non enregistré", erreur)
                    Return False
                End If
            End If
            Try
                Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                    ' One parameter array serves all three statements, and a number that is blank
                    ' or only spaces is passed as Nothing.
                    Dim valeurs As SqlParameter() = {
                        New SqlParameter("Id", _UniqueId), New SqlParameter("Code", CodeTypeOperation),
                        New SqlParameter("DateOp", _DateOperation), New SqlParameter("Retrait", _ModeRetrait),
                        New SqlParameter("Nb", _NombreDocuments), New SqlParameter("Num", If(NumeroTiersIsValid, _NumeroTiers.Numero.Trim(), Nothing)),
                        New SqlParameter("Commentaire", _Commentaire)}
                    Select Case _DataState
                        Case DataState.NewItem
                            ' The generated id becomes UniqueId, and the state then turns to Read,
                            ' so the next save of the same object takes the UPDATE branch.
                            _UniqueId = CInt(worker.GetDataTable(Nothing, CommandType.Text,
                                "INSERT INTO MvtDocCirc (CodeTypeOperation, DateOperation, ModeRetrait, NombreDocuments, NumeroTiers, Commentaire) " &
                                "VALUES (@Code, @DateOp, @Retrait, @Nb, @Num, @Commentaire); SELECT LAST_INSERT_ID() AS Id", valeurs).Rows(0)("Id"))
                        Case DataState.Deleted
                            worker.GetDataTable(Nothing, CommandType.Text, "DELETE FROM MvtDocCirc WHERE IdMvt = @Id", valeurs)
                        Case Else
                            worker.GetDataTable(Nothing, CommandType.Text,
                                "UPDATE MvtDocCirc SET CodeTypeOperation = @Code, DateOperation = @DateOp, ModeRetrait = @Retrait, " &
                                "NombreDocuments = @Nb, NumeroTiers = @Num, Commentaire = @Commentaire WHERE IdMvt = @Id", valeurs)
                    End Select
                End Using
            Catch ex As MySqlConnector.MySqlException
                ' The state is left unchanged, so the same save can be tried again.
                UserMessage.MessageException(ex)
                Return False
            End Try
            ' A deleted movement stays Deleted, so a later save runs the DELETE once more.
            If _DataState <> DataState.Deleted Then _DataState = DataState.Read
            Return True
        End Function

    End Class

End Namespace
