Imports GallaTor.Data.SqlServer
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A type of fee (table TypeCotisation): for an organisme, a campaign and a species, how its
    ''' breeders are selected and what is billed (its articles, its poultry hardship-fund details).
    ''' </summary>
    Public Class TypeCotisation
        Inherits Entity

        ' The columns of table TypeCotisation read and written as the property of the same name.
        Private Shared ReadOnly Colonnes As String() = {
            "CodeEspece",
            "CodeOrganismePrestation",
            "Libelle",
            "CodeSousTypeCotisation",
            "CodeModeSelection",
            "CodeDepartementSelection",
            "TitreArticleFacultatif",
            "CodePrestation",
            "MaximumNombreBovins",
            "MinimumNombreBovins",
            "FranchiseRemboursementN98",
            "TauxMinRemiseNotifElectronique",
            "AvecArticleFacultatif",
            "AvecFactVeauxCPB",
            "AvecFactBouclesR2Conv",
            "AvecFactBouclesR2",
            "AvecFactBouclesN98",
            "AvecFactBouclesNaisBovin",
            "AvecFactMouvements",
            "NombreBovinsArrondi",
            "AvecFactBouclesN10",
            "AvecFactBouclesR2Elec",
            "AvecCotisationCpb",
            "AvecForfaitNotificationElectronique",
            "AvecRemboursementN98",
            "AvecRemiseNotifElectronique",
            "AvecDocumentCirculationOC",
            "OnlyActifsDateJourTraitement",
            "AvecCaisseCoupDurVolaille",
            "UtiliserDateMiseFacturation",
            "ForcerDateValeur",
            "AvecDetailVolaille",
            "AvecForfaitElevageVolaille"
        }

        ''' <summary>
        ''' Zero for a new type until Insert sets it. Charger sets it from the row, and Fetch,
        ''' Update, DeleteRow and the child queries all key on it.
        ''' </summary>
        Private _IdTypeCotisation As Integer
        Private _Campagne As Annee
        Private _CodeOrganisme As String
        Private _Organisme As Organisme
        ''' <summary>
        ''' Date.MinValue means no date. Charger maps a NULL column to it, and Parametres maps it
        ''' back to NULL.
        ''' </summary>
        Private _DateRechercheActifOC As Date
        ''' <summary>
        ''' The default DateOnly means no date. It is read from NULL and written back as NULL in the
        ''' same way.
        ''' </summary>
        Private _DateValeurForcee As DateOnly
        ''' <summary>
        ''' Comes from the EstUtilise column of SelectSql and has no setter, so it changes only on a
        ''' reload.
        ''' </summary>
        Private _EstUtilise As Boolean
        Private _Articles As TypeCotisationArticleCollection
        Private _DetailsCoupDurVolaille As DetailCoupDurVolailleCollection
        ''' <summary>
        ''' True while Charger or ReloadNew refill the child lists, so that ChildListChanged does
        ''' not mark the type as modified for changes that come from the database.
        ''' </summary>
        Private _Chargement As Boolean
        Private _CodeEspece As String
        Private _CodeOrganismePrestation As String
        Private _Libelle As String
        Private _CodeSousTypeCotisation As String
        Private _CodeModeSelection As String
        Private _CodeDepartementSelection As String
        Private _TitreArticleFacultatif As String
        Private _CodePrestation As Integer
        Private _MaximumNombreBovins As Integer
        Private _MinimumNombreBovins As Integer
        Private _FranchiseRemboursementN98 As Decimal
        Private _TauxMinRemiseNotifElectronique As Decimal
        Private _AvecArticleFacultatif As Boolean
        Private _AvecFactVeauxCPB As Boolean
        Private _AvecFactBouclesR2Conv As Boolean
        Private _AvecFactBouclesR2 As Boolean
        Private _AvecFactBouclesN98 As Boolean
        Private _AvecFactBouclesNaisBovin As Boolean
        Private _AvecFactMouvements As Boolean
        Private _NombreBovinsArrondi As Boolean
        Private _AvecFactBouclesN10 As Boolean
        Private _AvecFactBouclesR2Elec As Boolean
        Private _AvecCotisationCpb As Boolean
        Private _AvecForfaitNotificationElectronique As Boolean
        Private _AvecRemboursementN98 As Boolean
        Private _AvecRemiseNotifElectronique As Boolean
        Private _AvecDocumentCirculationOC As Boolean
        Private _OnlyActifsDateJourTraitement As Boolean
        Private _AvecCaisseCoupDurVolaille As Boolean
        Private _UtiliserDateMiseFacturation As Boolean
        Private _ForcerDateValeur As Boolean
        Private _AvecDetailVolaille As Boolean
        Private _AvecForfaitElevageVolaille As Boolean

        ''' <summary>
        ''' AttachChildren starts the type with two empty child lists that are already wired to
        ''' ChildListChanged.
        ''' </summary>
        Public Sub New()
            Selected = False
            AttachChildren(New TypeCotisationArticleCollection, New DetailCoupDurVolailleCollection)
        End Sub

#Region " Properties "

        Public ReadOnly Property IdTypeCotisation As Integer
            Get
                Return _IdTypeCotisation
            End Get
        End Property

        ''' <summary>The campaign (year) the type is for.</summary>
        Public Property Campagne As Annee
            Get
                Return _Campagne
            End Get
            Set(value As Annee)
                SetValue(_Campagne, value)
            End Set
        End Property

        Public ReadOnly Property LibelleCampagne As String
            Get
                Return _Campagne?.Notation4Chiffres
            End Get
        End Property

        Public ReadOnly Property LibelleEspece As String
            Get
                ' A new dictionary is taken on each read. A code that is Nothing or absent from
                ' the dictionary is returned as it stands, so an unknown code shows as itself.
                Dim d As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance()
                Return If(CodeEspece IsNot Nothing AndAlso d.ContainsKey(CodeEspece), d(CodeEspece).LibRef, CodeEspece)
            End Get
        End Property

        ''' <summary>The name of the way the type selects its fees' figures ("Liste des bovins présents").</summary>
        Public ReadOnly Property LibelleModeSelection As String
            Get
                Dim d As CotisationModeSelectionDictionary = CotisationModeSelectionDictionary.NewInstance()
                Return If(CodeModeSelection IsNot Nothing AndAlso d.ContainsKey(CodeModeSelection), d(CodeModeSelection).LibRef, CodeModeSelection)
            End Get
        End Property

        ''' <summary>The name of the departments the type selects its breeders in ("Haut-Rhin").</summary>
        Public ReadOnly Property LibelleDepartementSelection As String
            Get
                Dim d As CotisationDeptSelectionDictionary = CotisationDeptSelectionDictionary.NewInstance()
                Return If(CodeDepartementSelection IsNot Nothing AndAlso d.ContainsKey(CodeDepartementSelection), d(CodeDepartementSelection).LibRef, CodeDepartementSelection)
            End Get
        End Property

        ''' <summary>
        ''' The department the type selects its breeders in, as a zone to choose a department from: a
        ''' department's number ("68"), or AllFrance for a code of several ("AL" Alsace, "TD" all).
        ''' </summary>
        Public ReadOnly Property DepartementSelectionEnum As Departement
            Get
                Dim numero As Integer
                ' Any text that parses as an integer is cast, even a number with no named member
                ' in the enum. A code that is Nothing, empty or not numeric falls to AllFrance.
                Return If(Integer.TryParse(CodeDepartementSelection, numero), CType(numero, Departement), Departement.AllFrance)
            End Get
        End Property

        ''' <summary>The code of the organisme the type belongs to.</summary>
        Public Property CodeOrganisme As String
            Get
                Return _CodeOrganisme
            End Get
            Set(value As String)
                ' A new code drops the cached organisme, so the Organisme getter looks it up
                ' again. Setting the same code keeps the cache.
                If value <> _CodeOrganisme Then _Organisme = Nothing
                SetValue(_CodeOrganisme, value)
            End Set
        End Property

        Public Property Organisme As Organisme
            Get
                ' Looked up once from the code and then kept until the code changes. With no code
                ' it stays Nothing.
                If _Organisme Is Nothing AndAlso _CodeOrganisme IsNot Nothing Then _Organisme = Global.Lordaren.InterServices.Objets.Organisme.GetOrganisme(_CodeOrganisme)
                Return _Organisme
            End Get
            Set(value As Organisme)
                ' The code is set first, which clears the cache when it differs. The given object
                ' is stored after that, so swapping the two lines would lose it.
                CodeOrganisme = value?.IdOrganisme
                _Organisme = value
            End Set
        End Property

        ''' <summary>The organisme whose services and prices the articles bill.</summary>
        Public ReadOnly Property OrganismePrestation As Organisme
            Get
                ' Looked up on every read, with no cache unlike Organisme.
                Return Global.Lordaren.InterServices.Objets.Organisme.GetOrganisme(CodeOrganismePrestation)
            End Get
        End Property

        ''' <summary>The day the active OC holders are searched on (Date.MinValue when none).</summary>
        Public Property DateRechercheActifOC As Date
            Get
                Return _DateRechercheActifOC
            End Get
            Set(value As Date)
                SetValue(_DateRechercheActifOC, value)
            End Set
        End Property

        ''' <summary>The value date of the fees when ForcerDateValeur is set.</summary>
        Public Property DateValeurForcee As DateOnly
            Get
                Return _DateValeurForcee
            End Get
            Set(value As DateOnly)
                SetValue(_DateValeurForcee, value)
            End Set
        End Property

        ''' <summary>True when fees of this type exist: the type can then be neither changed nor deleted.</summary>
        Public ReadOnly Property EstUtilise As Boolean
            Get
                Return _EstUtilise
            End Get
        End Property

        ' The program has no sign-in service: every user holds the rights on every organisme.
        Public ReadOnly Property IsAllowedAjout As Boolean = True
        Public ReadOnly Property IsAllowedModification As Boolean = True
        Public ReadOnly Property IsReadOnly As Boolean = False

        ''' <summary>
        ''' The list object is replaced only by AttachChildren, so a copy gets its own list and
        ''' never shares this one.
        ''' </summary>
        Public ReadOnly Property Articles As TypeCotisationArticleCollection
            Get
                Return _Articles
            End Get
        End Property

        Public ReadOnly Property DetailsCoupDurVolaille As DetailCoupDurVolailleCollection
            Get
                Return _DetailsCoupDurVolaille
            End Get
        End Property

        Public Property CodeEspece As String
            Get
                Return _CodeEspece
            End Get
            Set(value As String)
                SetValue(_CodeEspece, value)
            End Set
        End Property

        Public Property CodeOrganismePrestation As String
            Get
                Return _CodeOrganismePrestation
            End Get
            Set(value As String)
                SetValue(_CodeOrganismePrestation, value)
            End Set
        End Property

        Public Property Libelle As String
            Get
                Return _Libelle
            End Get
            Set(value As String)
                SetValue(_Libelle, value)
            End Set
        End Property

        Public Property CodeSousTypeCotisation As String
            Get
                Return _CodeSousTypeCotisation
            End Get
            Set(value As String)
                SetValue(_CodeSousTypeCotisation, value)
            End Set
        End Property

        Public Property CodeModeSelection As String
            Get
                Return _CodeModeSelection
            End Get
            Set(value As String)
                SetValue(_CodeModeSelection, value)
            End Set
        End Property

        Public Property CodeDepartementSelection As String
            Get
                Return _CodeDepartementSelection
            End Get
            Set(value As String)
                SetValue(_CodeDepartementSelection, value)
            End Set
        End Property

        Public Property TitreArticleFacultatif As String
            Get
                Return _TitreArticleFacultatif
            End Get
            Set(value As String)
                SetValue(_TitreArticleFacultatif, value)
            End Set
        End Property

        Public Property CodePrestation As Integer
            Get
                Return _CodePrestation
            End Get
            Set(value As Integer)
                SetValue(_CodePrestation, value)
            End Set
        End Property

        Public Property MaximumNombreBovins As Integer
            Get
                Return _MaximumNombreBovins
            End Get
            Set(value As Integer)
                SetValue(_MaximumNombreBovins, value)
            End Set
        End Property

        Public Property MinimumNombreBovins As Integer
            Get
                Return _MinimumNombreBovins
            End Get
            Set(value As Integer)
                SetValue(_MinimumNombreBovins, value)
            End Set
        End Property

        Public Property FranchiseRemboursementN98 As Decimal
            Get
                Return _FranchiseRemboursementN98
            End Get
            Set(value As Decimal)
                SetValue(_FranchiseRemboursementN98, value)
            End Set
        End Property

        Public Property TauxMinRemiseNotifElectronique As Decimal
            Get
                Return _TauxMinRemiseNotifElectronique
            End Get
            Set(value As Decimal)
                SetValue(_TauxMinRemiseNotifElectronique, value)
            End Set
        End Property

        Public Property AvecArticleFacultatif As Boolean
            Get
                Return _AvecArticleFacultatif
            End Get
            Set(value As Boolean)
                SetValue(_AvecArticleFacultatif, value)
            End Set
        End Property

        Public Property AvecFactVeauxCPB As Boolean
            Get
                Return _AvecFactVeauxCPB
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactVeauxCPB, value)
            End Set
        End Property

        Public Property AvecFactBouclesR2Conv As Boolean
            Get
                Return _AvecFactBouclesR2Conv
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesR2Conv, value)
            End Set
        End Property

        Public Property AvecFactBouclesR2 As Boolean
            Get
                Return _AvecFactBouclesR2
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesR2, value)
            End Set
        End Property

        Public Property AvecFactBouclesN98 As Boolean
            Get
                Return _AvecFactBouclesN98
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesN98, value)
            End Set
        End Property

        Public Property AvecFactBouclesNaisBovin As Boolean
            Get
                Return _AvecFactBouclesNaisBovin
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesNaisBovin, value)
            End Set
        End Property

        Public Property AvecFactMouvements As Boolean
            Get
                Return _AvecFactMouvements
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactMouvements, value)
            End Set
        End Property

        Public Property NombreBovinsArrondi As Boolean
            Get
                Return _NombreBovinsArrondi
            End Get
            Set(value As Boolean)
                SetValue(_NombreBovinsArrondi, value)
            End Set
        End Property

        Public Property AvecFactBouclesN10 As Boolean
            Get
                Return _AvecFactBouclesN10
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesN10, value)
            End Set
        End Property

        Public Property AvecFactBouclesR2Elec As Boolean
            Get
                Return _AvecFactBouclesR2Elec
            End Get
            Set(value As Boolean)
                SetValue(_AvecFactBouclesR2Elec, value)
            End Set
        End Property

        Public Property AvecCotisationCpb As Boolean
            Get
                Return _AvecCotisationCpb
            End Get
            Set(value As Boolean)
                SetValue(_AvecCotisationCpb, value)
            End Set
        End Property

        Public Property AvecForfaitNotificationElectronique As Boolean
            Get
                Return _AvecForfaitNotificationElectronique
            End Get
            Set(value As Boolean)
                SetValue(_AvecForfaitNotificationElectronique, value)
            End Set
        End Property

        Public Property AvecRemboursementN98 As Boolean
            Get
                Return _AvecRemboursementN98
            End Get
            Set(value As Boolean)
                SetValue(_AvecRemboursementN98, value)
            End Set
        End Property

        Public Property AvecRemiseNotifElectronique As Boolean
            Get
                Return _AvecRemiseNotifElectronique
            End Get
            Set(value As Boolean)
                SetValue(_AvecRemiseNotifElectronique, value)
            End Set
        End Property

        Public Property AvecDocumentCirculationOC As Boolean
            Get
                Return _AvecDocumentCirculationOC
            End Get
            Set(value As Boolean)
                SetValue(_AvecDocumentCirculationOC, value)
            End Set
        End Property

        Public Property OnlyActifsDateJourTraitement As Boolean
            Get
                Return _OnlyActifsDateJourTraitement
            End Get
            Set(value As Boolean)
                SetValue(_OnlyActifsDateJourTraitement, value)
            End Set
        End Property

        Public Property AvecCaisseCoupDurVolaille As Boolean
            Get
                Return _AvecCaisseCoupDurVolaille
            End Get
            Set(value As Boolean)
                SetValue(_AvecCaisseCoupDurVolaille, value)
            End Set
        End Property

        Public Property UtiliserDateMiseFacturation As Boolean
            Get
                Return _UtiliserDateMiseFacturation
            End Get
            Set(value As Boolean)
                SetValue(_UtiliserDateMiseFacturation, value)
            End Set
        End Property

        Public Property ForcerDateValeur As Boolean
            Get
                Return _ForcerDateValeur
            End Get
            Set(value As Boolean)
                SetValue(_ForcerDateValeur, value)
            End Set
        End Property

        Public Property AvecDetailVolaille As Boolean
            Get
                Return _AvecDetailVolaille
            End Get
            Set(value As Boolean)
                SetValue(_AvecDetailVolaille, value)
            End Set
        End Property

        Public Property AvecForfaitElevageVolaille As Boolean
            Get
                Return _AvecForfaitElevageVolaille
            End Get
            Set(value As Boolean)
                SetValue(_AvecForfaitElevageVolaille, value)
            End Set
        End Property

#End Region

#Region " Children "

        ''' <summary>A new article of this type (not in its list yet).</summary>
        Public Function NewArticle() As TypeCotisationArticle
            ' Parent is set, but the caller must add the article to Articles for it to be saved.
            Return New TypeCotisationArticle With {.Parent = Me}
        End Function

        Public Function NewDetailCoupDurVolaille() As DetailCoupDurVolaille
            Return New DetailCoupDurVolaille With {.Parent = Me}
        End Function

        ''' <summary>
        ''' Called by the constructor and by Copy. Each call subscribes ChildListChanged to the new
        ''' lists, so that edits in either list reach this type.
        ''' </summary>
        Private Sub AttachChildren(articles As TypeCotisationArticleCollection, details As DetailCoupDurVolailleCollection)
            _Articles = articles
            _DetailsCoupDurVolaille = details
            AddHandler _Articles.ListChanged, AddressOf ChildListChanged
            AddHandler _DetailsCoupDurVolaille.ListChanged, AddressOf ChildListChanged
        End Sub

        ' A change in a child list is a change of the type.
        Private Sub ChildListChanged(sender As Object, e As ListChangedEventArgs)
            ' Reset events are ignored because they come from the refills and ResetBindings in
            ' Charger and ReloadNew. An add, a removal or an item change outside a load marks the
            ' type as modified.
            If Not _Chargement AndAlso e.ListChangedType <> ListChangedType.Reset Then MarkModified()
        End Sub

        Public Overrides Function Copy() As Entity
            ' The base copy is followed by a deep copy of both child lists. Each child copy points
            ' its Parent at the new type, and the copy is then wired to its own lists.
            Dim c As TypeCotisation = DirectCast(MyBase.Copy(), TypeCotisation)
            Dim articles As New TypeCotisationArticleCollection
            For Each a As TypeCotisationArticle In _Articles
                Dim ac As TypeCotisationArticle = DirectCast(a.Copy(), TypeCotisationArticle)
                ac.Parent = c
                articles.Add(ac)
            Next
            Dim details As New DetailCoupDurVolailleCollection
            For Each d As DetailCoupDurVolaille In _DetailsCoupDurVolaille
                Dim dc As DetailCoupDurVolaille = DirectCast(d.Copy(), DetailCoupDurVolaille)
                dc.Parent = c
                details.Add(dc)
            Next
            c.AttachChildren(articles, details)
            Return c
        End Function

        Public Overrides Sub AcceptChanges()
            ' The children accept their changes before the type itself.
            _Articles.AcceptChanges()
            _DetailsCoupDurVolaille.AcceptChanges()
            MyBase.AcceptChanges()
        End Sub

        Protected Overrides Sub ReloadNew()
            ' The lists are emptied with the load flag on, so emptying them does not count as a
            ' change.
            _Chargement = True
            _Articles.Reset()
            _DetailsCoupDurVolaille.Reset()
            _Chargement = False
        End Sub

#End Region

#Region " Database "

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        ''' <summary>
        ''' Every caller appends a WHERE clause on the alias t, which is why the text ends with a
        ''' space. EstUtilise comes out True as soon as one Cotisation row references the type.
        ''' </summary>
        Friend Const SelectSql As String =
            "SELECT t.*, EXISTS (SELECT 1 FROM Cotisation c WHERE c.IdTypeCotisation = t.IdTypeCotisation) AS EstUtilise FROM TypeCotisation t "

        ''' <summary>Reads the type's values from its row, and its articles and details.</summary>
        Friend Sub Charger(r As DataRow, worker As SqlDataWorker)
            ' The flag stays on for the whole load, so the child-list refills and the setter calls
            ' below do not count as user changes.
            _Chargement = True
            _IdTypeCotisation = CInt(r("IdTypeCotisation"))
            ' The Annee column holds the campaign, and these fields are written directly without
            ' SetValue.
            _Campagne = New Annee(CInt(r("Annee")))
            _CodeOrganisme = CStr(r("CodeOrganisme"))
            ' Cleared so that the Organisme getter resolves the new code.
            _Organisme = Nothing
            ' A NULL becomes Date.MinValue, which is the no-date value that Parametres turns back
            ' into NULL.
            _DateRechercheActifOC = If(IsDBNull(r("DateRechercheActifOC")), Date.MinValue, CDate(r("DateRechercheActifOC")))
            _DateValeurForcee = If(IsDBNull(r("DateValeurForcee")), Nothing, DateOnly.FromDateTime(CDate(r("DateValeurForcee"))))
            _EstUtilise = CBool(r("EstUtilise"))
            For Each c As String In Colonnes
                ' Each name in Colonnes must match both a column and a writable property. A DBNull
                ' is passed as Nothing, which the setter turns into the type's default (Nothing, 0
                ' or False). These calls go through SetValue, which is why AcceptChanges waits
                ' until everything is loaded.
                CallByName(Me, c, CallType.Let, If(IsDBNull(r(c)), Nothing, r(c)))
            Next
            ' The lists are refilled silently, then tell their grids once.
            _Articles.RaiseListChangedEvents = False
            _DetailsCoupDurVolaille.RaiseListChangedEvents = False
            ' Empties the list before the refill. With events off, the bound grids are not told
            ' item by item.
            _Articles.Reset()
            ' Uses the caller's worker, so the article and detail queries run before the caller
            ' disposes it.
            For Each a As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                    TypeCotisationArticle.SelectSql & "WHERE a.IdTypeCotisation = @Id ORDER BY a.IdArticle",
                    New SqlParameter("@Id", _IdTypeCotisation)).Rows
                ' Parent is set before Charger, so the article belongs to this type while it reads
                ' its row.
                Dim article As New TypeCotisationArticle With {.Parent = Me}
                article.Charger(a)
                _Articles.Add(article)
            Next
            _DetailsCoupDurVolaille.Reset()
            For Each d As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT * FROM TypeCotisationCoupDurVolaille WHERE IdTypeCotisation = @Id ORDER BY IdDetail",
                    New SqlParameter("@Id", _IdTypeCotisation)).Rows
                Dim detail As New DetailCoupDurVolaille With {.Parent = Me}
                detail.Charger(d)
                _DetailsCoupDurVolaille.Add(detail)
            Next
            ' Events come back on only after both refills. ResetBindings then sends each grid one
            ' Reset, which ChildListChanged ignores.
            _Articles.RaiseListChangedEvents = True
            _DetailsCoupDurVolaille.RaiseListChangedEvents = True
            _Articles.ResetBindings()
            _DetailsCoupDurVolaille.ResetBindings()
            ' Runs while the flag is still on, and it also accepts the two child lists.
            AcceptChanges()
            _Chargement = False
        End Sub

        ''' <summary>The type of fee <paramref name="idTypeCotisation"/>, Nothing when there is none.</summary>
        Public Shared Function GetTypeCotisation(idTypeCotisation As Integer) As TypeCotisation
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text, SelectSql & "WHERE t.IdTypeCotisation = @Id", New SqlParameter("@Id", idTypeCotisation))
                ' Nothing when no row matches. Fetch throws in the same case instead.
                If dt.Rows.Count = 0 Then Return Nothing
                Dim t As New TypeCotisation
                ' The worker is passed in so the child queries run before the Using block ends.
                t.Charger(dt.Rows(0), worker)
                Return t
            End Using
        End Function

        Public Shared Function TypeCotisationExists(idTypeCotisation As Integer) As Boolean
            ' Loads the whole type, children included, just to test whether it exists.
            Return GetTypeCotisation(idTypeCotisation) IsNot Nothing
        End Function

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text, SelectSql & "WHERE t.IdTypeCotisation = @Id",
                                                      New SqlParameter("@Id", _IdTypeCotisation))
            ' A type deleted from the database in the meantime cannot be reloaded, so this throws
            ' instead of leaving the old values in place.
            If dt.Rows.Count = 0 Then Throw New InvalidOperationException(String.Format("Le type de cotisation n°{0} n'existe plus.", _IdTypeCotisation))
            Charger(dt.Rows(0), worker)
        End Sub

        ''' <summary>
        ''' Shared by Insert and Update. Every parameter is named "@" plus its column, which both
        ''' SQL texts rely on.
        ''' </summary>
        Private Function Parametres() As SqlParameter()
            Dim p As New List(Of SqlParameter) From {
                New SqlParameter("@IdTypeCotisation", _IdTypeCotisation),
                New SqlParameter("@Annee", _Campagne?.AnneeNumber),
                New SqlParameter("@CodeOrganisme", _CodeOrganisme),
                New SqlParameter("@DateRechercheActifOC", If(_DateRechercheActifOC = Date.MinValue, CObj(DBNull.Value), _DateRechercheActifOC)),
                New SqlParameter("@DateValeurForcee", If(_DateValeurForcee = Nothing, CObj(DBNull.Value), New Date(_DateValeurForcee.Year, _DateValeurForcee.Month, _DateValeurForcee.Day)))}
            For Each c As String In Colonnes
                ' If returns DBNull only when the getter yields Nothing, which only a string
                ' property can do here. A value type arrives boxed and is written as it stands, so
                ' 0 and False stay 0 and False.
                p.Add(New SqlParameter("@" & c, If(CallByName(Me, c, CallType.Get), DBNull.Value)))
            Next
            Return p.ToArray()
        End Function

        Protected Overrides Sub Insert(worker As SqlDataWorker)
            ' With cols like "Annee, CodeOrganisme, …", the Replace after the leading "@" yields
            ' "@Annee, @CodeOrganisme, …". This works because no column name holds ", ".
            Dim cols As String = "Annee, CodeOrganisme, DateRechercheActifOC, DateValeurForcee, " & String.Join(", ", Colonnes)
            worker.ExecuteNonQuery(CommandType.Text, "INSERT INTO TypeCotisation (" & cols & ") VALUES (@" & cols.Replace(", ", ", @") & ")", Parametres())
            ' Reads the new id on the same worker right after the insert, so later Update, Fetch
            ' and DeleteRow calls target the new row.
            _IdTypeCotisation = CInt(worker.GetDataTable(Nothing, CommandType.Text, "SELECT LAST_INSERT_ID()").Rows(0)(0))
        End Sub

        Protected Overrides Sub Update(worker As SqlDataWorker)
            ' Builds "Annee = @Annee, CodeOrganisme = @CodeOrganisme, …" from the same list as
            ' Insert. IdTypeCotisation appears only in the WHERE clause.
            Dim sets As String = String.Join(", ", {"Annee", "CodeOrganisme", "DateRechercheActifOC", "DateValeurForcee"}.Concat(Colonnes).Select(Function(c) c & " = @" & c))
            worker.ExecuteNonQuery(CommandType.Text, "UPDATE TypeCotisation SET " & sets & " WHERE IdTypeCotisation = @IdTypeCotisation", Parametres())
        End Sub

        ''' <summary>Deletes the type with its articles and details (the database refuses a type in use).</summary>
        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM TypeCotisation WHERE IdTypeCotisation = @Id", New SqlParameter("@Id", _IdTypeCotisation))
        End Sub

        Protected Overrides Sub SaveChildren(worker As SqlDataWorker)
            ' Articles are saved before the details, on the caller's worker.
            _Articles.SaveToDatabase(worker)
            _DetailsCoupDurVolaille.SaveToDatabase(worker)
        End Sub

#End Region

    End Class

    ''' <summary>The types of fee of a species, a campaign and an organisme.</summary>
    Public Class TypeCotisationCollection
        Inherits EntityCollection(Of TypeCotisation)

        ''' <summary>True when a ticked type is not in use, so that it can be deleted.</summary>
        Public ReadOnly Property SelectedItemsCanBeDeleted As Boolean
            Get
                ' True as soon as one ticked type is unused, even if other ticked types are in
                ' use. For example, two ticked types with one in use give True.
                Return SelectedItems.Any(Function(t) Not t.EstUtilise)
            End Get
        End Property

        ''' <summary>A list of <paramref name="types"/>.</summary>
        Public Shared Function NewInstance(types As IEnumerable(Of TypeCotisation)) As TypeCotisationCollection
            ' The given types are added in order as the same objects.
            Dim result As New TypeCotisationCollection
            For Each t As TypeCotisation In types
                result.Add(t)
            Next
            Return result
        End Function

        Public Shared Function Load(codeEspece As String, campagne As Annee, organisme As Organisme,
                                    Optional handler As EventHandler(Of GallaTor.Data.DataProcessingEventArgs) = Nothing) As TypeCotisationCollection
            Dim result As New TypeCotisationCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' Each row also runs the two child queries in Charger, so a list of n types costs
                ' 2n + 1 queries on one worker.
                For Each r As DataRow In worker.GetDataTable(handler, CommandType.Text,
                        TypeCotisation.SelectSql & "WHERE t.CodeEspece = @Espece AND t.Annee = @Annee AND t.CodeOrganisme = @Organisme ORDER BY t.Libelle",
                        New SqlParameter("@Espece", codeEspece), New SqlParameter("@Annee", campagne?.AnneeNumber),
                        New SqlParameter("@Organisme", organisme?.IdOrganisme)).Rows
                    Dim t As New TypeCotisation
                    t.Charger(r, worker)
                    result.Add(t)
                Next
            End Using
            Return result
        End Function

        ''' <summary>Every type of fee of <paramref name="organisme"/>, the latest campaign first.</summary>
        Public Shared Function Load(organisme As Organisme, handler As EventHandler(Of GallaTor.Data.DataProcessingEventArgs)) As TypeCotisationCollection
            Dim result As New TypeCotisationCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' organisme is not null-conditional here, so Nothing throws.
                For Each r As DataRow In worker.GetDataTable(handler, CommandType.Text, TypeCotisation.SelectSql & "WHERE t.CodeOrganisme = @Organisme ORDER BY t.Annee DESC, t.Libelle",
                                                             New SqlParameter("@Organisme", organisme.IdOrganisme)).Rows
                    Dim t As New TypeCotisation
                    t.Charger(r, worker)
                    result.Add(t)
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' The types of fee of <paramref name="organisme"/> (the ATM, for its CVO) of a species and a
        ''' campaign that <paramref name="organismePrestation"/> bills.
        ''' </summary>
        Public Shared Function Load(codeEspece As String, campagne As Annee, organisme As Organisme, organismePrestation As Organisme) As TypeCotisationCollection
            Dim result As New TypeCotisationCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' Same as the species and campaign load, with one more filter on the organisme
                ' that bills the articles.
                For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        TypeCotisation.SelectSql & "WHERE t.CodeEspece = @Espece AND t.Annee = @Annee AND t.CodeOrganisme = @Organisme AND t.CodeOrganismePrestation = @Prestataire ORDER BY t.Libelle",
                        New SqlParameter("@Espece", codeEspece), New SqlParameter("@Annee", campagne?.AnneeNumber),
                        New SqlParameter("@Organisme", organisme?.IdOrganisme), New SqlParameter("@Prestataire", organismePrestation?.IdOrganisme)).Rows
                    Dim t As New TypeCotisation
                    t.Charger(r, worker)
                    result.Add(t)
                Next
            End Using
            Return result
        End Function

    End Class

    Public Class TypeCotisationUpdatedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Carries the type that was acted on, together with the action that was done on it.
        ''' </summary>
        Public Sub New(typeCotisation As TypeCotisation, action As ActionRealiseSurObjet)
            CurrentTypeCotisation = typeCotisation
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentTypeCotisation As TypeCotisation
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

End Namespace
