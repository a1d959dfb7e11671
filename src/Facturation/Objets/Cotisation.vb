' Holds one yearly fee row and counts what it bills. Every column value sits in one dictionary
' keyed by column name. A real change through a property marks the fee modified and, once the
' articles are loaded, recounts each article's quantity through QuantiteArticle. The Charger and
' Appliquer methods fill the figures from the herd's data. Nouvelle sets the type and herd, builds
' the articles, loads the figures, picks invoice or debit and recounts, in that order. Saving runs
' through the base entity's Insert, Update, SaveChildren and DeleteRow overrides, and ScinderCvo
' moves unpaid CVO onto a debt-transfer slip.
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Lordaren.Core.Entities
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Editions
Imports Lordaren.InterServices.Objets
Imports GallaTor.Data.SqlServer
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A holder's yearly fee (table Cotisation) for a type of cotisation: the figures each article is
    ''' counted from (cattle book, censuses, ear tags...), the articles billed, the billed party's
    ''' address and the invoice that bills it. The figures are kept by column name and saved as they are.
    ''' </summary>
    Public Class Cotisation
        Inherits UpdatableDataEntity

        ''' <summary>The columns of table Cotisation besides its key, each a property of the same name.</summary>
        Private Shared ReadOnly Colonnes As String() = {
            "IdTypeCotisation", "NumeroTiers", "TypeTiers", "CodeOrganisme", "Annee", "TypeFacture",
            "DateValeur", "CotisationValidee", "FactureAnnule", "DateAnnulation", "UtilisateurAnnulation",
            "MotifAnnulation", "FactureDestinataire1", "FactureDestinataire2", "FactureComplementAdresse",
            "FactureAdresseVoie", "FactureDistributionSpeciale", "FactureCodePostal", "FactureCommune",
            "FacturePays", "CategorieCL", "SectionCL", "AdherentInternet", "DateEditionLivreBovin",
            "NombreBovins", "NombrePagesLivreBovins", "NombreMouvementPapier", "NombreMouvementElectronique",
            "NombreMouvementIgnore", "NombreTotalN98", "UbeVache", "UbeAutreBovins", "AvecCvoBovins",
            "AnneeRecensementOC", "OvinsLaitReproducteurs", "OvinsViandeReproducteurs",
            "OvinsLaitNesAnneePassee", "OvinsViandeNesAnneePassee", "OvinsEngraissesAnneePassee",
            "CaprinsLaitReproducteurs", "CaprinsViandeReproducteurs", "CaprinsLaitNesAnneePassee",
            "CaprinsViandeNesAnneePassee", "CaprinsEngraissesAnneePassee", "AvecCvoOvins", "AvecCvoCaprins",
            "AvecForfaitCvoOC", "AvecNewForfaitCvoOC", "AvecPartFmseOC", "AvecPartGdsOC", "AvecPartAsdaVerte",
            "AvecPartAsdaJaune", "AvecPartAsdaVerteJaune", "EstAbonneEstElevageBovin",
            "EstAbonneEstElevageOvin", "EstAbonneSiteNeutreBovin", "EstAbonneSiteNeutreOvin", "EstAbonneFtp",
            "AvecAbonnementNotifElectronique", "NombreVeauxCPB", "AvecFactVeauxCPB",
            "AvecDocumentCirculationOC", "NombreDocumentCirculationOC", "NombreCaisseCoupDurVolaille",
            "AvecCaisseCoupDurVolaille", "NombreBouclesN98", "NombreBouclesN10Hdx", "NombreBouclesN10Fdx",
            "NombreBouclesR2Conv", "NombreBouclesR2Hdx", "NombreBouclesR2Fdx", "AvecFactBouclesNaissanceBovins",
            "AvecFactBouclesN98", "AvecFactBouclesN10", "AvecFactBouclesR2", "AvecFactBouclesR2Conv",
            "AvecFactBouclesR2Elec", "IdBordereauTransDetteAtm", "MontantCvoRetireHT", "AvecFactMouvements",
            "AvecRemiseNotifElectronique", "Departement", "CategorieEleveur"}

        ''' <summary>UBE of one animal: sheep or goat reproducer, fattened sheep or goat.</summary>
        Public Const UbeReproducteurOC As Decimal = 0.15D
        ''' <summary>
        ''' Both UBE constants seed the ValeurUbe properties below: a reproducer weighs three times
        ''' a fattened animal, so 20 fattened sheep give 1.0 UBE where 20 reproducers give 3.0.
        ''' </summary>
        Public Const UbeEngraisseOC As Decimal = 0.05D

        ''' <summary>The VAT rate the articles of a new fee are billed at.</summary>
        Public Const TauxTvaNormal As Decimal = 0.2D

        ''' <summary>
        ''' Column name to value, filled from Colonnes by LireValeurs; a missing key and a database
        ''' null both read as Nothing, which CType turns into 0, False, Date.MinValue or a null
        ''' string in the typed getters. Copy gives the copy its own dictionary.
        ''' </summary>
        Private _Valeurs As New Dictionary(Of String, Object)
        ''' <summary>
        ''' Loaded by ArticlesTous or built by Nouvelle; while it is Nothing, SetValeur skips the
        ''' recount, so figures set before the articles exist cost no article work. Lire and Copy
        ''' reset it.
        ''' </summary>
        Private _Articles As CotisationArticleCollection
        ''' <summary>
        ''' Poultry details, loaded by DetailVolailles; SaveChildren writes them only when one still
        ''' has CodeCotisation 0.
        ''' </summary>
        Private _DetailVolailles As DetailCotisationVolailleCollection
        ''' <summary>
        ''' Cached type, read by TypeCotisation or handed in by Nouvelle; Lire clears it so a
        ''' reloaded fee reads its type again.
        ''' </summary>
        Private _TypeCotisation As TypeCotisation
        ''' <summary>
        ''' Cached herd; the NumeroTiers setter clears it so Tiers loads the new holder's herd.
        ''' </summary>
        Private _Tiers As Cheptel
        ''' <summary>
        ''' Cached invoice; Update and RegenererFacture clear it after writing the invoice so the
        ''' next read sees the new total.
        ''' </summary>
        Private _Facture As Facture
        ''' <summary>
        ''' Created once with the Annee of its first read and kept after.
        ''' </summary>
        Private _ModeleBonCotisation As PublipostageBonCotisation

        ''' <summary>
        ''' The key, kept outside _Valeurs: setting it marks nothing modified, and Update writes it
        ''' only in its WHERE clause. Zero means the fee has no row yet, which Facture and
        ''' ChargerDetailVolailles test.
        ''' </summary>
        Public Property IdCotisation As Integer

        ''' <summary>The fee's number (its key, IdCotisation).</summary>
        Public ReadOnly Property IdComplementCotisation As Integer
            Get
                Return IdCotisation
            End Get
        End Property

        Private Function GetValeur(name As String) As Object
            Dim v As Object = Nothing
            ' TryGetValue leaves v at Nothing for a column never read or set, so a new fee's unset
            ' figures read as their type's default rather than failing.
            _Valeurs.TryGetValue(name, v)
            Return v
        End Function

        ''' <summary>
        ''' A value changed: when it really did (a blank taking the default it showed already is no
        ''' change), the articles loaded are counted again from the figures, so the totals follow.
        ''' </summary>
        Private Sub SetValeur(name As String, value As Object)
            ' The old value is read first: it decides whether anything changed and, through
            ' EstVide, whether the change matters to the articles.
            Dim avant As Object = GetValeur(name)
            ' Setting the value a field already holds raises no change, no modified mark and no
            ' notice.
            If Object.Equals(avant, value) Then Return
            _Valeurs(name) = value
            Modifie(name)
            ' Example: NombreBovins from Nothing to 12 recounts every article; from Nothing to 0
            ' is stored and marks the fee modified, but both sides are empty, so the articles are
            ' left as they were.
            If _Articles IsNot Nothing AndAlso Not (EstVide(avant) AndAlso EstVide(value)) Then RecompterArticles()
        End Sub

        Private Shared Function EstVide(v As Object) As Boolean
            ' Empty means Nothing, the empty string, or a value type equal to its default instance
            ' (0, False, Date.MinValue), the same values a getter shows for a missing entry.
            Return v Is Nothing OrElse Object.Equals(v, "") OrElse (v.GetType().IsValueType AndAlso v.Equals(Activator.CreateInstance(v.GetType())))
        End Function

        ''' <summary>The fee changed: it is marked modified and the bound controls are told.</summary>
        Private Sub Modifie(name As String)
            ' The change is always marked, while the PropertyChanged notice depends on
            ' RaisePropertyChangeEvents of the base entity.
            MarkModified()
            If RaisePropertyChangeEvents Then OnPropertyChanged(name)
        End Sub

        ''' <summary>The special mode (a passing holder): the address stays editable once validated. Not saved.</summary>
        Public Property ModeSpecial As Boolean

        ''' <summary>
        ''' Like every typed property below, it reads and writes _Valeurs under its own column name;
        ''' the getter's CType gives 0 for a null column, which TypeCotisation treats as no type.
        ''' </summary>
        Public Property IdTypeCotisation As Integer
            Get
                Return CType(GetValeur("IdTypeCotisation"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("IdTypeCotisation", value)
            End Set
        End Property

        ''' <summary>
        ''' The organisme selects the debit authorisations in DeterminerPrelevementAuto, the
        ''' debt-transfer slip in ScinderCvo and the Organisme property.
        ''' </summary>
        Public Property CodeOrganisme As String
            Get
                Return CType(GetValeur("CodeOrganisme"), String)
            End Get
            Set(value As String)
                SetValeur("CodeOrganisme", value)
            End Set
        End Property

        ''' <summary>
        ''' The year the fee is for; the movement, N98 and UBE loaders look at Annee - 1,
        ''' DateMinimumAboNotifBovin starts on the first day of that year, and Nouvelle copies the
        ''' type's campaign into it.
        ''' </summary>
        Public Property Annee As Integer
            Get
                Return CType(GetValeur("Annee"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("Annee", value)
            End Set
        End Property

        ''' <summary>
        ''' "F" for an invoice, "P" for a direct debit; DeterminerPrelevementAuto picks it, and
        ''' EstFacture and EstPrelevement compare it to these two letters.
        ''' </summary>
        Public Property TypeFacture As String
            Get
                Return CType(GetValeur("TypeFacture"), String)
            End Get
            Set(value As String)
                SetValeur("TypeFacture", value)
            End Set
        End Property

        ''' <summary>
        ''' The date the debit authorisations and the ASDA shares are looked up on; unset, it reads
        ''' as Date.MinValue, which Parametres writes as null.
        ''' </summary>
        Public Property DateValeur As Date
            Get
                Return CType(GetValeur("DateValeur"), Date)
            End Get
            Set(value As Date)
                SetValeur("DateValeur", value)
            End Set
        End Property

        Public Property CotisationValidee As Boolean
            Get
                Return CType(GetValeur("CotisationValidee"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("CotisationValidee", value)
            End Set
        End Property

        ''' <summary>
        ''' Checked first by LibelleStatutPaiement and MotifRefusScinderCvo, and copied to the
        ''' invoice's Annule column by Update and RegenererFacture.
        ''' </summary>
        Public Property FactureAnnule As Boolean
            Get
                Return CType(GetValeur("FactureAnnule"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("FactureAnnule", value)
            End Set
        End Property

        ''' <summary>The cancellation's date and reason, under the names the checking screens use.</summary>
        Public Property FactureDateAnnulation As Date
            Get
                ' Reads and writes DateAnnulation, so the change is marked and notified under the
                ' name "DateAnnulation", not under this alias.
                Return DateAnnulation
            End Get
            Set(value As Date)
                DateAnnulation = value
            End Set
        End Property

        Public Property FactureMotifAnnulation As String
            Get
                ' Same aliasing as FactureDateAnnulation: the notice carries "MotifAnnulation".
                Return MotifAnnulation
            End Get
            Set(value As String)
                MotifAnnulation = value
            End Set
        End Property

        Public Property DateAnnulation As Date
            Get
                Return CType(GetValeur("DateAnnulation"), Date)
            End Get
            Set(value As Date)
                SetValeur("DateAnnulation", value)
            End Set
        End Property

        Public Property UtilisateurAnnulation As String
            Get
                Return CType(GetValeur("UtilisateurAnnulation"), String)
            End Get
            Set(value As String)
                SetValeur("UtilisateurAnnulation", value)
            End Set
        End Property

        Public Property MotifAnnulation As String
            Get
                Return CType(GetValeur("MotifAnnulation"), String)
            End Get
            Set(value As String)
                SetValeur("MotifAnnulation", value)
            End Set
        End Property

        ''' <summary>
        ''' The address fields are copied from the herd's billing address by Nouvelle; this first
        ''' recipient falls back to the herd's name, and ScinderCvo writes it and the commune to the
        ''' CVO statement, blank when Nothing.
        ''' </summary>
        Public Property FactureDestinataire1 As String
            Get
                Return CType(GetValeur("FactureDestinataire1"), String)
            End Get
            Set(value As String)
                SetValeur("FactureDestinataire1", value)
            End Set
        End Property

        Public Property FactureDestinataire2 As String
            Get
                Return CType(GetValeur("FactureDestinataire2"), String)
            End Get
            Set(value As String)
                SetValeur("FactureDestinataire2", value)
            End Set
        End Property

        Public Property FactureComplementAdresse As String
            Get
                Return CType(GetValeur("FactureComplementAdresse"), String)
            End Get
            Set(value As String)
                SetValeur("FactureComplementAdresse", value)
            End Set
        End Property

        Public Property FactureAdresseVoie As String
            Get
                Return CType(GetValeur("FactureAdresseVoie"), String)
            End Get
            Set(value As String)
                SetValeur("FactureAdresseVoie", value)
            End Set
        End Property

        Public Property FactureDistributionSpeciale As String
            Get
                Return CType(GetValeur("FactureDistributionSpeciale"), String)
            End Get
            Set(value As String)
                SetValeur("FactureDistributionSpeciale", value)
            End Set
        End Property

        Public Property FactureCodePostal As String
            Get
                Return CType(GetValeur("FactureCodePostal"), String)
            End Get
            Set(value As String)
                SetValeur("FactureCodePostal", value)
            End Set
        End Property

        Public Property FactureCommune As String
            Get
                Return CType(GetValeur("FactureCommune"), String)
            End Get
            Set(value As String)
                SetValeur("FactureCommune", value)
            End Set
        End Property

        Public Property FacturePays As String
            Get
                Return CType(GetValeur("FacturePays"), String)
            End Get
            Set(value As String)
                SetValeur("FacturePays", value)
            End Set
        End Property

        Public Property CategorieCL As String
            Get
                Return CType(GetValeur("CategorieCL"), String)
            End Get
            Set(value As String)
                SetValeur("CategorieCL", value)
            End Set
        End Property

        Public Property SectionCL As String
            Get
                Return CType(GetValeur("SectionCL"), String)
            End Get
            Set(value As String)
                SetValeur("SectionCL", value)
            End Set
        End Property

        Public Property AdherentInternet As Boolean
            Get
                Return CType(GetValeur("AdherentInternet"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AdherentInternet", value)
            End Set
        End Property

        Public Property DateEditionLivreBovin As Date
            Get
                Return CType(GetValeur("DateEditionLivreBovin"), Date)
            End Get
            Set(value As Date)
                SetValeur("DateEditionLivreBovin", value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal count of bovines that many book and share articles are billed with no flag;
        ''' Nouvelle fills it from the herd's presences on the search day.
        ''' </summary>
        Public Property NombreBovins As Decimal
            Get
                Return CType(GetValeur("NombreBovins"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("NombreBovins", value)
            End Set
        End Property

        Public Property NombrePagesLivreBovins As Byte
            Get
                Return CType(GetValeur("NombrePagesLivreBovins"), Byte)
            End Get
            Set(value As Byte)
                SetValeur("NombrePagesLivreBovins", value)
            End Set
        End Property

        ''' <summary>The paper movements are billed.</summary>
        Public Property AvecFactMouvements As Boolean
            Get
                ' Gates article SMVT: with it off, QuantiteArticle gives 0 paper movements.
                ' Nouvelle takes it from the type.
                Return CType(GetValeur("AvecFactMouvements"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactMouvements", value)
            End Set
        End Property

        ''' <summary>The discount for electronic notification is granted.</summary>
        Public Property AvecRemiseNotifElectronique As Boolean
            Get
                ' Gates articles LBRE and SQRE, which are then billed NombreBovins; Nouvelle takes
                ' it from the type.
                Return CType(GetValeur("AvecRemiseNotifElectronique"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecRemiseNotifElectronique", value)
            End Set
        End Property

        ''' <summary>The share of the movements notified electronically (0 without movements).</summary>
        Public ReadOnly Property LibelleTauxMouvementElectronique As Decimal
            Get
                Dim total As Integer = NombreMouvementPapier + NombreMouvementElectronique
                ' Example: 30 paper and 10 electronic movements give 10 / 40 = 0.25; with no
                ' movement at all the zero test returns 0 instead of dividing by zero. CDec keeps
                ' the division in Decimal.
                Return If(total = 0, 0D, CDec(NombreMouvementElectronique) / total)
            End Get
        End Property

        Private _DateMinimumAboNotifBovin As Date?
        ''' <summary>
        ''' The flag is separate because Nothing is a valid answer: without it a holder with no
        ''' subscription would be queried on every read.
        ''' </summary>
        Private _DateMinimumAboNotifBovinLue As Boolean

        ''' <summary>
        ''' The earliest start of the holder's subscriptions to a bovine electronic notification service
        ''' (EEB, SNB, FTP) not ended before the year of the movements (the year before the campaign);
        ''' Nothing when there is none. Read on first use.
        ''' </summary>
        Public ReadOnly Property DateMinimumAboNotifBovin As Date?
            Get
                If Not _DateMinimumAboNotifBovinLue Then
                    ' Only subscriptions still running at the start of year Annee - 1 count: an
                    ' open end, or an end on or after that day. A subscription ended two years
                    ' before Annee is ignored.
                    Dim v As Object = Lire("SELECT MIN(DateDebut) FROM AboNotifElec WHERE NumeroTiers = @Tiers AND CodeService IN ('EEB', 'SNB', 'FTP') AND (DateFin IS NULL OR DateFin >= @Debut)",
                                           New SqlParameter("@Tiers", IdentifiantTiers), New SqlParameter("@Debut", New Date(Annee - 1, 1, 1))).Rows(0)(0)
                    ' MIN over no rows returns one row holding DBNull, which becomes Nothing here.
                    _DateMinimumAboNotifBovin = If(IsDBNull(v), CType(Nothing, Date?), CDate(v))
                    _DateMinimumAboNotifBovinLue = True
                End If
                Return _DateMinimumAboNotifBovin
            End Get
        End Property

        ''' <summary>
        ''' Filled with the other two movement counts by ChargerMouvements; only the paper count is
        ''' billed (SMVT), while the electronic one feeds LibelleTauxMouvementElectronique.
        ''' </summary>
        Public Property NombreMouvementPapier As Integer
            Get
                Return CType(GetValeur("NombreMouvementPapier"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("NombreMouvementPapier", value)
            End Set
        End Property

        Public Property NombreMouvementElectronique As Integer
            Get
                Return CType(GetValeur("NombreMouvementElectronique"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("NombreMouvementElectronique", value)
            End Set
        End Property

        Public Property NombreMouvementIgnore As Integer
            Get
                Return CType(GetValeur("NombreMouvementIgnore"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("NombreMouvementIgnore", value)
            End Set
        End Property

        ''' <summary>
        ''' The count ChargerStockN98 sets, billed as it stands by article REBO without a flag.
        ''' </summary>
        Public Property NombreTotalN98 As Integer
            Get
                Return CType(GetValeur("NombreTotalN98"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("NombreTotalN98", value)
            End Set
        End Property

        ''' <summary>
        ''' UbeVache plus UbeAutreBovins is UbeTotalBovins, billed by CVOB when AvecCvoBovins is on;
        ''' ChargerUbeBovins fills both.
        ''' </summary>
        Public Property UbeVache As Decimal
            Get
                Return CType(GetValeur("UbeVache"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("UbeVache", value)
            End Set
        End Property

        Public Property UbeAutreBovins As Decimal
            Get
                Return CType(GetValeur("UbeAutreBovins"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("UbeAutreBovins", value)
            End Set
        End Property

        ''' <summary>
        ''' Switches between the per-UBE bovine CVO (CVOB) and the bovine flat rate FIBF, which
        ''' QuantiteArticle bills exactly when this is off.
        ''' </summary>
        Public Property AvecCvoBovins As Boolean
            Get
                Return CType(GetValeur("AvecCvoBovins"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecCvoBovins", value)
            End Set
        End Property

        ''' <summary>
        ''' Nullable: CType of Nothing keeps Nothing here, and AppliquerRecensement clears it when
        ''' no census is found.
        ''' </summary>
        Public Property AnneeRecensementOC As Integer?
            Get
                Return CType(GetValeur("AnneeRecensementOC"), Integer?)
            End Get
            Set(value As Integer?)
                SetValeur("AnneeRecensementOC", value)
            End Set
        End Property

        ''' <summary>
        ''' The ten sheep and goat counts below are copied from a census by AppliquerRecensement;
        ''' reproducers and fattened animals make the UBE, while the counts of animals born last
        ''' year enter no UBE total in this class.
        ''' </summary>
        Public Property OvinsLaitReproducteurs As Decimal
            Get
                Return CType(GetValeur("OvinsLaitReproducteurs"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("OvinsLaitReproducteurs", value)
            End Set
        End Property

        Public Property OvinsViandeReproducteurs As Decimal
            Get
                Return CType(GetValeur("OvinsViandeReproducteurs"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("OvinsViandeReproducteurs", value)
            End Set
        End Property

        Public Property OvinsLaitNesAnneePassee As Decimal
            Get
                Return CType(GetValeur("OvinsLaitNesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("OvinsLaitNesAnneePassee", value)
            End Set
        End Property

        Public Property OvinsViandeNesAnneePassee As Decimal
            Get
                Return CType(GetValeur("OvinsViandeNesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("OvinsViandeNesAnneePassee", value)
            End Set
        End Property

        Public Property OvinsEngraissesAnneePassee As Decimal
            Get
                Return CType(GetValeur("OvinsEngraissesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("OvinsEngraissesAnneePassee", value)
            End Set
        End Property

        Public Property CaprinsLaitReproducteurs As Decimal
            Get
                Return CType(GetValeur("CaprinsLaitReproducteurs"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("CaprinsLaitReproducteurs", value)
            End Set
        End Property

        Public Property CaprinsViandeReproducteurs As Decimal
            Get
                Return CType(GetValeur("CaprinsViandeReproducteurs"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("CaprinsViandeReproducteurs", value)
            End Set
        End Property

        Public Property CaprinsLaitNesAnneePassee As Decimal
            Get
                Return CType(GetValeur("CaprinsLaitNesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("CaprinsLaitNesAnneePassee", value)
            End Set
        End Property

        Public Property CaprinsViandeNesAnneePassee As Decimal
            Get
                Return CType(GetValeur("CaprinsViandeNesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("CaprinsViandeNesAnneePassee", value)
            End Set
        End Property

        Public Property CaprinsEngraissesAnneePassee As Decimal
            Get
                Return CType(GetValeur("CaprinsEngraissesAnneePassee"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("CaprinsEngraissesAnneePassee", value)
            End Set
        End Property

        Public Property AvecCvoOvins As Boolean
            Get
                Return CType(GetValeur("AvecCvoOvins"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecCvoOvins", value)
            End Set
        End Property

        Public Property AvecCvoCaprins As Boolean
            Get
                Return CType(GetValeur("AvecCvoCaprins"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecCvoCaprins", value)
            End Set
        End Property

        ''' <summary>
        ''' Set by AppliquerCvoOvinsCaprins when the census gives no UBE; billed once by FIRT.
        ''' </summary>
        Public Property AvecForfaitCvoOC As Boolean
            Get
                Return CType(GetValeur("AvecForfaitCvoOC"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecForfaitCvoOC", value)
            End Set
        End Property

        ''' <summary>
        ''' Set by AppliquerCvoOvinsCaprins2015 when neither species is billed per UBE; billed once
        ''' by FIOF.
        ''' </summary>
        Public Property AvecNewForfaitCvoOC As Boolean
            Get
                Return CType(GetValeur("AvecNewForfaitCvoOC"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecNewForfaitCvoOC", value)
            End Set
        End Property

        ''' <summary>
        ''' Set together with AvecPartGdsOC by AppliquerRecensementOC; OCFM bills TotalReproducteurs
        ''' when it is on.
        ''' </summary>
        Public Property AvecPartFmseOC As Boolean
            Get
                Return CType(GetValeur("AvecPartFmseOC"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecPartFmseOC", value)
            End Set
        End Property

        Public Property AvecPartGdsOC As Boolean
            Get
                Return CType(GetValeur("AvecPartGdsOC"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecPartGdsOC", value)
            End Set
        End Property

        ''' <summary>
        ''' The three ASDA flags are set together by ChargerPartsAsda, with at most one of the two
        ''' yellow ones on; SQAV, SQAJ and SQAX bill NombreBovins when theirs is on.
        ''' </summary>
        Public Property AvecPartAsdaVerte As Boolean
            Get
                Return CType(GetValeur("AvecPartAsdaVerte"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecPartAsdaVerte", value)
            End Set
        End Property

        Public Property AvecPartAsdaJaune As Boolean
            Get
                Return CType(GetValeur("AvecPartAsdaJaune"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecPartAsdaJaune", value)
            End Set
        End Property

        Public Property AvecPartAsdaVerteJaune As Boolean
            Get
                Return CType(GetValeur("AvecPartAsdaVerteJaune"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecPartAsdaVerteJaune", value)
            End Set
        End Property

        ''' <summary>
        ''' The five subscription flags copy the loaded subscriptions in
        ''' ChargerAbonnementsNotifElec; of the subscription flags only
        ''' AvecAbonnementNotifElectronique is billed (FIEL).
        ''' </summary>
        Public Property EstAbonneEstElevageBovin As Boolean
            Get
                Return CType(GetValeur("EstAbonneEstElevageBovin"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("EstAbonneEstElevageBovin", value)
            End Set
        End Property

        Public Property EstAbonneEstElevageOvin As Boolean
            Get
                Return CType(GetValeur("EstAbonneEstElevageOvin"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("EstAbonneEstElevageOvin", value)
            End Set
        End Property

        Public Property EstAbonneSiteNeutreBovin As Boolean
            Get
                Return CType(GetValeur("EstAbonneSiteNeutreBovin"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("EstAbonneSiteNeutreBovin", value)
            End Set
        End Property

        Public Property EstAbonneSiteNeutreOvin As Boolean
            Get
                Return CType(GetValeur("EstAbonneSiteNeutreOvin"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("EstAbonneSiteNeutreOvin", value)
            End Set
        End Property

        Public Property EstAbonneFtp As Boolean
            Get
                Return CType(GetValeur("EstAbonneFtp"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("EstAbonneFtp", value)
            End Set
        End Property

        Public Property AvecAbonnementNotifElectronique As Boolean
            Get
                Return CType(GetValeur("AvecAbonnementNotifElectronique"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecAbonnementNotifElectronique", value)
            End Set
        End Property

        ''' <summary>
        ''' Short: ChargerVeauxCpb converts the calves' count with CShort.
        ''' </summary>
        Public Property NombreVeauxCPB As Short
            Get
                Return CType(GetValeur("NombreVeauxCPB"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreVeauxCPB", value)
            End Set
        End Property

        Public Property AvecFactVeauxCPB As Boolean
            Get
                Return CType(GetValeur("AvecFactVeauxCPB"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactVeauxCPB", value)
            End Set
        End Property

        Public Property AvecDocumentCirculationOC As Boolean
            Get
                Return CType(GetValeur("AvecDocumentCirculationOC"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecDocumentCirculationOC", value)
            End Set
        End Property

        ''' <summary>
        ''' ChargerDonnees does not load it; DOOC bills it when AvecDocumentCirculationOC is on.
        ''' </summary>
        Public Property NombreDocumentCirculationOC As Integer
            Get
                Return CType(GetValeur("NombreDocumentCirculationOC"), Integer)
            End Get
            Set(value As Integer)
                SetValeur("NombreDocumentCirculationOC", value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal because ChargerDetailVolailles divides the hardship-fund quantity by 1000: 2500
        ''' gives 2.5, billed by CDVO.
        ''' </summary>
        Public Property NombreCaisseCoupDurVolaille As Decimal
            Get
                Return CType(GetValeur("NombreCaisseCoupDurVolaille"), Decimal)
            End Get
            Set(value As Decimal)
                SetValeur("NombreCaisseCoupDurVolaille", value)
            End Set
        End Property

        Public Property AvecCaisseCoupDurVolaille As Boolean
            Get
                Return CType(GetValeur("AvecCaisseCoupDurVolaille"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecCaisseCoupDurVolaille", value)
            End Set
        End Property

        ''' <summary>
        ''' The six tag counts are filled by ChargerBoucles through NombreBoucles; the N10 and R2
        ''' totals further down add their parts.
        ''' </summary>
        Public Property NombreBouclesN98 As Short
            Get
                Return CType(GetValeur("NombreBouclesN98"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesN98", value)
            End Set
        End Property

        Public Property NombreBouclesN10Hdx As Short
            Get
                Return CType(GetValeur("NombreBouclesN10Hdx"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesN10Hdx", value)
            End Set
        End Property

        Public Property NombreBouclesN10Fdx As Short
            Get
                Return CType(GetValeur("NombreBouclesN10Fdx"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesN10Fdx", value)
            End Set
        End Property

        Public Property NombreBouclesR2Conv As Short
            Get
                Return CType(GetValeur("NombreBouclesR2Conv"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesR2Conv", value)
            End Set
        End Property

        Public Property NombreBouclesR2Hdx As Short
            Get
                Return CType(GetValeur("NombreBouclesR2Hdx"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesR2Hdx", value)
            End Set
        End Property

        Public Property NombreBouclesR2Fdx As Short
            Get
                Return CType(GetValeur("NombreBouclesR2Fdx"), Short)
            End Get
            Set(value As Short)
                SetValeur("NombreBouclesR2Fdx", value)
            End Set
        End Property

        ''' <summary>
        ''' Each tag flag is set by ChargerBoucles to whether its count is non-zero, and gates the
        ''' matching tag articles in QuantiteArticle.
        ''' </summary>
        Public Property AvecFactBouclesNaissanceBovins As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesNaissanceBovins"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesNaissanceBovins", value)
            End Set
        End Property

        Public Property AvecFactBouclesN98 As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesN98"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesN98", value)
            End Set
        End Property

        Public Property AvecFactBouclesN10 As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesN10"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesN10", value)
            End Set
        End Property

        Public Property AvecFactBouclesR2 As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesR2"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesR2", value)
            End Set
        End Property

        Public Property AvecFactBouclesR2Conv As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesR2Conv"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesR2Conv", value)
            End Set
        End Property

        Public Property AvecFactBouclesR2Elec As Boolean
            Get
                Return CType(GetValeur("AvecFactBouclesR2Elec"), Boolean)
            End Get
            Set(value As Boolean)
                SetValeur("AvecFactBouclesR2Elec", value)
            End Set
        End Property

        ''' <summary>
        ''' Set by ScinderCvo to the slip the debt went on; HasValue means the CVO was transferred.
        ''' </summary>
        Public Property IdBordereauTransDetteAtm As Integer?
            Get
                Return CType(GetValeur("IdBordereauTransDetteAtm"), Integer?)
            End Get
            Set(value As Integer?)
                SetValeur("IdBordereauTransDetteAtm", value)
            End Set
        End Property

        ''' <summary>
        ''' Set by ScinderCvo to the CVO before tax that was withdrawn; HasValue is what
        ''' HasCvoRetiree reads.
        ''' </summary>
        Public Property MontantCvoRetireHT As Decimal?
            Get
                Return CType(GetValeur("MontantCvoRetireHT"), Decimal?)
            End Get
            Set(value As Decimal?)
                SetValeur("MontantCvoRetireHT", value)
            End Set
        End Property

#Region " Holder, type, organisme, invoice "

        ''' <summary>The holder billed: its number and kind.</summary>
        Public Property NumeroTiers As NumeroTiers
            Get
                Dim numero As String = CStr(GetValeur("NumeroTiers"))
                ' The number is the key: no number gives Nothing even when TypeTiers holds a
                ' value, and a null TypeTiers reads as kind 0 through CInt.
                If String.IsNullOrEmpty(numero) Then Return Nothing
                Return New NumeroTiers(numero, CType(CInt(GetValeur("TypeTiers")), TypeTiersEnum))
            End Get
            Set(value As NumeroTiers)
                ' Nothing clears the number but keeps the old TypeTiers; _Tiers is dropped so
                ' Tiers loads the new herd, which is why Nouvelle assigns its herd only after this
                ' setter has run.
                SetValeur("NumeroTiers", value?.Numero)
                If value IsNot Nothing Then SetValeur("TypeTiers", CInt(value.TypeTiers))
                _Tiers = Nothing
            End Set
        End Property

        ''' <summary>The holder's number, as the lists show it.</summary>
        Public ReadOnly Property IdentifiantTiers As String
            Get
                ' The raw stored string, used as the holder parameter of the SQL in this class.
                Return CStr(GetValeur("NumeroTiers"))
            End Get
        End Property

        ''' <summary>The herd billed (loaded on first use), or Nothing when the EDE does not know it.</summary>
        Public ReadOnly Property Tiers As Cheptel
            Get
                ' Loaded by the number on first read; a Nothing result is not cached, so each
                ' later read tries again.
                If _Tiers Is Nothing Then _Tiers = Cheptel.Load(IdentifiantTiers)
                Return _Tiers
            End Get
        End Property

        Public ReadOnly Property TypeCotisation As TypeCotisation
            Get
                ' Zero means no type, and nothing is queried; a type not found leaves the cache
                ' empty, so the next read queries again.
                If _TypeCotisation Is Nothing AndAlso IdTypeCotisation <> 0 Then
                    Using w = NewLordarenDataWorker.NewInstance
                        ' The type's own SELECT text is extended with the key filter, and Charger
                        ' is handed the same worker that read the row.
                        Dim t As DataTable = w.GetDataTable(Nothing, CommandType.Text, TypeCotisation.SelectSql & "WHERE t.IdTypeCotisation = @Id",
                                                            New SqlParameter("@Id", IdTypeCotisation))
                        If t.Rows.Count > 0 Then
                            _TypeCotisation = New TypeCotisation
                            _TypeCotisation.Charger(t.Rows(0), w)
                        End If
                    End Using
                End If
                Return _TypeCotisation
            End Get
        End Property

        Public ReadOnly Property LibelleTypeCotisation As String
            Get
                ' Nothing when the type cannot be read, through the null-conditional operator.
                Return TypeCotisation?.Libelle
            End Get
        End Property

        Public ReadOnly Property Organisme As Organisme
            Get
                Return Organisme.GetOrganisme(CodeOrganisme)
            End Get
        End Property

        Public ReadOnly Property CodeEspece As String
            Get
                Return TypeCotisation?.CodeEspece
            End Get
        End Property

        Public ReadOnly Property Campagne As Integer
            Get
                ' Without a type the fee's own year stands in for the campaign; with one, the
                ' type's campaign wins even when Annee differs.
                Return If(TypeCotisation Is Nothing, Annee, CInt(TypeCotisation.Campagne))
            End Get
        End Property

        ''' <summary>The year on two digits ("05"), as the rules by organisme compare it.</summary>
        Public ReadOnly Property CodeAnnee As String
            Get
                ' Example: Annee 2013 gives 13 and then "13"; the format pads single digits, so
                ' 2007 gives "07".
                Return (Annee Mod 100).ToString("00")
            End Get
        End Property

        ''' <summary>The APCA follow-up period the cattle count is averaged on: the year before the campaign.</summary>
        Public ReadOnly Property PeriodeSuiviApca As String
            Get
                ' Example: campaign N gives the text of N - 1; it follows Campagne, so without a
                ' type it is Annee - 1.
                Return (Campagne - 1).ToString()
            End Get
        End Property

        ''' <summary>The invoice that bills the fee (loaded on first use), or Nothing before it is billed.</summary>
        Public ReadOnly Property Facture As Facture
            Get
                ' A fee without a number has no invoice to look up; a lookup that finds none is
                ' retried on the next read.
                If _Facture Is Nothing AndAlso IdCotisation <> 0 Then _Facture = Facture.LoadCotisation(IdCotisation)
                Return _Facture
            End Get
        End Property

        ''' <summary>The editions of the fee's invoice.</summary>
        Public ReadOnly Property Editions As List(Of EditHistoViewFact)
            Get
                ' A fresh empty list when unbilled, so callers can enumerate it without a null
                ' test.
                Return If(Facture Is Nothing, New List(Of EditHistoViewFact), Facture.Editions)
            End Get
        End Property

        Public ReadOnly Property HasEditionAvisPrelevement As Boolean
            Get
                ' True when any edition of the invoice uses the debit-notice model.
                Return Editions.Any(Function(e) e.Modele.Code = ModeleEdition.AvisPrelevement)
            End Get
        End Property

        ''' <summary>The mail-merge of the fee's documents (cheque anomaly letter, title detail).</summary>
        Public ReadOnly Property ModeleBonCotisation As Object
            Get
                ' Built with the Annee of its first read; a later change of Annee keeps that first
                ' instance.
                If _ModeleBonCotisation Is Nothing Then _ModeleBonCotisation = New PublipostageBonCotisation(Annee)
                Return _ModeleBonCotisation
            End Get
        End Property

#End Region

#Region " States "

        Public ReadOnly Property IsReadOnly As Boolean
            Get
                ' Only a deleted fee is read-only; a validated or cancelled one is not.
                Return DataState = DataState.Deleted
            End Get
        End Property

        ''' <summary>The fee may be changed; the program keeps no rights by organisme.</summary>
        Public ReadOnly Property IsAllowedModification As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property EstFacture As Boolean
            Get
                Return TypeFacture = "F"
            End Get
        End Property

        Public ReadOnly Property EstPrelevement As Boolean
            Get
                Return TypeFacture = "P"
            End Get
        End Property

        Public ReadOnly Property LibelleTypeFacture As String
            Get
                ' Anything but "P", including no type set, reads as an invoice.
                Return If(EstPrelevement, "Prélèvement", "Facture")
            End Get
        End Property

        Public ReadOnly Property FactureRestePayer As Decimal
            Get
                ' Before billing, the whole TTC of the articles is due; afterwards the invoice's
                ' remaining amount.
                Return If(Facture Is Nothing, TotalTtc, Facture.RestePayer)
            End Get
        End Property

        Public ReadOnly Property LibelleStatutPaiement As String
            Get
                ' Cancellation wins over payment; an exact zero reads as paid, and any other
                ' amount, a negative one included, is shown in the current culture's currency
                ' format.
                If FactureAnnule Then Return "Annulée"
                If FactureRestePayer = 0 Then Return "Payée"
                Return "Reste à payer : " & FactureRestePayer.ToString("C2")
            End Get
        End Property

#End Region

#Region " CVO "

        ''' <summary>The fee bills some CVO.</summary>
        Public ReadOnly Property HasCvo As Boolean
            Get
                ' Only CVO articles with a positive amount before tax count, so a CVO article
                ' counted at zero gives False.
                Return ArticlesCvo.Any(Function(a) a.ReelHT > 0)
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalTtc As Decimal
            Get
                ' Sums ReelTtc over the CVO articles as ArticlesCvo gives them, filtered on EstCvo
                ' alone.
                Return ArticlesCvo.Sum(Function(a) a.ReelTtc)
            End Get
        End Property

        Public ReadOnly Property FactureLibelleNumeroOrdre As String
            Get
                Return Facture?.LibelleNumeroOrdre
            End Get
        End Property

        Public ReadOnly Property HasCvoRetiree As Boolean
            Get
                Return MontantCvoRetireHT.HasValue
            End Get
        End Property

        Public ReadOnly Property HasDetteCvoTransfereAtm As Boolean
            Get
                Return IdBordereauTransDetteAtm.HasValue
            End Get
        End Property

        ''' <summary>The debt-transfer slip the CVO debt went on, or Nothing.</summary>
        Public ReadOnly Property BordereauTransDetteAtm As BordereauTransDetteAtm
            Get
                If Not HasDetteCvoTransfereAtm Then Return Nothing
                ' Each read builds a new slip object and counts the slip's sendings in the
                ' database; HasEnvois is True from the first sending on.
                Return New BordereauTransDetteAtm With {.IdBordereauTransDetteAtm = IdBordereauTransDetteAtm.Value, .HasEnvois = Lire(
                    "SELECT COUNT(*) FROM BordereauTransDetteAtmEnvoi WHERE IdBordereauTransDetteAtm = @Id", New SqlParameter("@Id", IdBordereauTransDetteAtm.Value)).Rows(0)(0) > 0}
            End Get
        End Property

        Public ReadOnly Property LibelleInfoCvoRetiree As String
            Get
                Return "La C.V.O de cette cotisation a été retirée."
            End Get
        End Property

        Public ReadOnly Property LibelleInfoMontantCvoRetiree As String
            Get
                ' GetValueOrDefault shows 0 when no CVO was withdrawn.
                Return "Montant C.V.O retiré : " & MontantCvoRetireHT.GetValueOrDefault.ToString("C2") & " HT"
            End Get
        End Property

        Public ReadOnly Property LibelleInfoTransfertDetteAtm As String
            Get
                Return "La dette C.V.O de cette cotisation a été transférée à l'A.T.M (bordereau n°" & IdBordereauTransDetteAtm.GetValueOrDefault & ")."
            End Get
        End Property

        ''' <summary>The CVO articles of the fee (bovine, sheep, goat, poultry).</summary>
        Private ReadOnly Property ArticlesCvo As IEnumerable(Of CotisationArticle)
            Get
                ' Filters on EstCvo only, whatever AFacturer says, so ScinderCvo finds the same
                ' articles before and after unticking them.
                Return ArticlesTous.Values.Where(Function(a) a.EstCvo)
            End Get
        End Property

        Public ReadOnly Property LibelleInfoMontantHorsCvo As String
            Get
                ' TTC total minus the CVO articles' TTC: with 150.00 TTC of which 40.00 is CVO, it
                ' shows 110.00.
                Return "Montant hors C.V.O : " & (TotalTtc - ArticlesCvo.Sum(Function(a) a.ReelTtc)).ToString("C2") & " TTC"
            End Get
        End Property

        ''' <summary>Why the CVO may not be transferred, or Nothing when it may.</summary>
        Public ReadOnly Property MotifRefusScinderCvo As String
            Get
                ' The checks run in this order and the first that holds is returned, so a
                ' cancelled fee reports its cancellation even when it is also paid or carries no
                ' CVO. A remaining amount of zero or less counts as paid.
                If FactureAnnule Then Return "La cotisation est annulée."
                If HasCvoRetiree OrElse HasDetteCvoTransfereAtm Then Return "La C.V.O a déjà été retirée ou transférée."
                If Not ArticlesCvo.Any(Function(a) a.ReelHT > 0) Then Return "La cotisation ne porte aucune C.V.O."
                If FactureRestePayer <= 0 Then Return "La cotisation est payée."
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property CanScinderCvo As Boolean
            Get
                ' Nothing from MotifRefusScinderCvo is the only way to be allowed.
                Return MotifRefusScinderCvo Is Nothing
            End Get
        End Property

        ''' <summary>
        ''' Transfers the unpaid CVO debt to the ATM: the fee is put on the open debt-transfer slip of its
        ''' organisme and campaign (a new one when there is none), its CVO articles are no longer billed
        ''' (their amount before tax kept as withdrawn) and it is saved.
        ''' </summary>
        Public Function ScinderCvo() As Boolean
            ' A refusal returns False before any database work.
            If Not CanScinderCvo Then Return False
            ' Taken once into an array so the same articles are summed, written and unticked
            ' below.
            Dim cvo As CotisationArticle() = ArticlesCvo.ToArray()
            Using w = NewLordarenDataWorker.NewInstance
                ' An open slip is one of the fee's organisme and campaign with no validation date;
                ' when several match, the first row returned is used.
                Dim t As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT IdBordereauTransDetteAtm FROM BordereauTransDetteAtm WHERE CodeOrganisme = @Org AND Campagne = @Campagne AND DateValidation IS NULL",
                    New SqlParameter("@Org", CodeOrganisme), New SqlParameter("@Campagne", Campagne))
                If t.Rows.Count = 0 Then
                    ' No open slip: one is created, numbered one past the organisme's highest
                    ' number over all campaigns (none yet gives 0 + 1 = 1, slips up to 3 give 4),
                    ' and its new key is read back into t.
                    t = w.GetDataTable(Nothing, CommandType.Text,
                        "INSERT INTO BordereauTransDetteAtm (CodeOrganisme, AnneeComptable, Campagne, NumeroOrdre, DateCreation) " &
                        "SELECT @Org, YEAR(CURDATE()), @Campagne, COALESCE(MAX(NumeroOrdre), 0) + 1, CURDATE() FROM BordereauTransDetteAtm WHERE CodeOrganisme = @Org; SELECT LAST_INSERT_ID()",
                        New SqlParameter("@Org", CodeOrganisme), New SqlParameter("@Campagne", Campagne))
                End If
                ' Both paths leave the slip's key in the first cell of t.
                Dim idBordereau As Integer = CInt(t.Rows(0)(0))
                ' One statement row per transfer: the UBE written is the sum of the CVO articles'
                ' quantities, the HT and TVA their real amounts; a missing recipient or commune is
                ' written blank.
                w.ExecuteNonQuery(CommandType.Text,
                    "INSERT INTO BilanCvoCotisation (IdTypeCotisation, CodeOrganisme, NumeroOrdre, NumeroTiers, Destinataire, Commune, HasTitre, CvoUbe, CvoHT, CvoTVA, IdBordereauTransDetteAtm) " &
                    "VALUES (@Type, @Org, @Numero, @Tiers, @Dest, @Commune, @Titre, @Ube, @HT, @TVA, @Bordereau)",
                    New SqlParameter("@Type", IdTypeCotisation), New SqlParameter("@Org", CodeOrganisme), New SqlParameter("@Numero", Facture.NumeroOrdre),
                    New SqlParameter("@Tiers", IdentifiantTiers), New SqlParameter("@Dest", If(FactureDestinataire1, "")), New SqlParameter("@Commune", If(FactureCommune, "")),
                    New SqlParameter("@Titre", Facture IsNot Nothing AndAlso Facture.HasTitre), New SqlParameter("@Ube", cvo.Sum(Function(a) a.Quantite)),
                    New SqlParameter("@HT", cvo.Sum(Function(a) a.ReelHT)), New SqlParameter("@TVA", cvo.Sum(Function(a) a.ReelTva)), New SqlParameter("@Bordereau", idBordereau))
                ' Goes through SetValeur like the withdrawn amount below, so both mark the fee
                ' modified before the save.
                IdBordereauTransDetteAtm = idBordereau
            End Using
            ' Summed before the articles are unticked, from the same array as the HT written to
            ' the statement.
            MontantCvoRetireHT = cvo.Sum(Function(a) a.ReelHT)
            For Each a As CotisationArticle In cvo
                ' The articles stay in the fee; unticking them is what stops their billing.
                a.AFacturer = False
            Next
            ' Saving runs Update, which recounts the articles and, when there is an invoice,
            ' rewrites its total; the save's result is the method's result.
            Return SaveToDatabase()
        End Function

        ''' <summary>The CVO the bovine UBE give (article CVOB).</summary>
        Public ReadOnly Property CvoBovin As Montant
            Get
                ' A fee without a CVOB article gives a zero amount rather than Nothing.
                Return If(ArticlesTous.ContainsKey("CVOB"), ArticlesTous("CVOB").Net, New Montant(0, 0))
            End Get
        End Property

        ''' <summary>The flat CVO of the fee's species (unit price of article FIBF, FIOF or FIRT).</summary>
        Public ReadOnly Property MontantCvoForfaitHT As Decimal
            Get
                ' The first code present wins in this order, so a fee with FIBF reports that price
                ' even if it also has FIOF; none of them gives 0.
                For Each code As String In {"FIBF", "FIOF", "FIRT"}
                    If ArticlesTous.ContainsKey(code) Then Return ArticlesTous(code).PrixUnitaire
                Next
                Return 0
            End Get
        End Property

        ''' <summary>The sheep and goat CVO the census would give, at the unit prices of articles CVOO and CVOC.</summary>
        Public ReadOnly Property SimulationCvoOvinCaprinHT As Decimal
            Get
                Dim prix = Function(code As String) If(ArticlesTous.ContainsKey(code), ArticlesTous(code).PrixUnitaire, 0D)
                ' Example: 100 sheep reproducers and 40 fattened sheep give 15 + 2 = 17 UBE, 20
                ' goat reproducers give 3; at 2.00 for CVOO and 1.50 for CVOC that is 34.00 + 4.50
                ' = 38.50. A missing article prices at 0, and Math.Round rounds halves to even.
                Return Math.Round(UbeTotalOvins * prix("CVOO") + UbeTotalCaprins * prix("CVOC"), 2)
            End Get
        End Property

        ''' <summary>
        ''' Per-instance read-only copies of the UBE constants, set at construction; the UBE totals
        ''' below multiply by them.
        ''' </summary>
        Public ReadOnly Property ValeurUbeOvinRepro As Decimal = UbeReproducteurOC
        Public ReadOnly Property ValeurUbeOvinEngrais As Decimal = UbeEngraisseOC
        Public ReadOnly Property ValeurUbeCaprinRepro As Decimal = UbeReproducteurOC
        Public ReadOnly Property ValeurUbeCaprinEngrais As Decimal = UbeEngraisseOC

        Public ReadOnly Property TotalOvinsReproducteurs As Decimal
            Get
                Return OvinsLaitReproducteurs + OvinsViandeReproducteurs
            End Get
        End Property

        Public ReadOnly Property TotalCaprinsReproducteurs As Decimal
            Get
                Return CaprinsLaitReproducteurs + CaprinsViandeReproducteurs
            End Get
        End Property

        ''' <summary>
        ''' All reproducers of both species; OCFM and OCGD bill it, and AppliquerRecensementOC turns
        ''' both shares on when it is positive.
        ''' </summary>
        Public ReadOnly Property TotalReproducteurs As Decimal
            Get
                Return TotalOvinsReproducteurs + TotalCaprinsReproducteurs
            End Get
        End Property

        Public ReadOnly Property UbeOvinsReproducteurs As Decimal
            Get
                ' Example: 60 dairy and 40 meat reproducers make 100, times 0.15 = 15 UBE.
                Return TotalOvinsReproducteurs * ValeurUbeOvinRepro
            End Get
        End Property

        Public ReadOnly Property UbeOvinsEngraissement As Decimal
            Get
                ' Only the animals fattened last year weigh in: 40 give 40 * 0.05 = 2 UBE.
                Return OvinsEngraissesAnneePassee * ValeurUbeOvinEngrais
            End Get
        End Property

        Public ReadOnly Property UbeCaprinsReproducteurs As Decimal
            Get
                Return TotalCaprinsReproducteurs * ValeurUbeCaprinRepro
            End Get
        End Property

        Public ReadOnly Property UbeCaprinsEngraissement As Decimal
            Get
                Return CaprinsEngraissesAnneePassee * ValeurUbeCaprinEngrais
            End Get
        End Property

        Public ReadOnly Property UbeTotalOvins As Decimal
            Get
                ' Reproducer and fattening UBE together: 15 + 2 = 17 with the numbers above.
                Return UbeOvinsReproducteurs + UbeOvinsEngraissement
            End Get
        End Property

        Public ReadOnly Property UbeTotalCaprins As Decimal
            Get
                Return UbeCaprinsReproducteurs + UbeCaprinsEngraissement
            End Get
        End Property

        Public ReadOnly Property UbeTotalBovins As Decimal
            Get
                ' Filled through ChargerUbeBovins; CVOB bills it when AvecCvoBovins is on.
                Return UbeVache + UbeAutreBovins
            End Get
        End Property

#End Region

#Region " Ear tags "

        Public ReadOnly Property NombreBouclesN10 As Short
            Get
                ' Both electronic birth-tag kinds: 5 HDX and 3 FDX give 8.
                Return NombreBouclesN10Hdx + NombreBouclesN10Fdx
            End Get
        End Property

        Public ReadOnly Property NombreBouclesNaissanceBovins As Short
            Get
                ' Conventional N98 plus both N10 kinds: 12 + 8 = 20, billed by BNAI.
                Return NombreBouclesN98 + NombreBouclesN10
            End Get
        End Property

        Public ReadOnly Property NombreBouclesR2Elec As Short
            Get
                Return NombreBouclesR2Hdx + NombreBouclesR2Fdx
            End Get
        End Property

        Public ReadOnly Property NombreBouclesR2 As Short
            Get
                ' Conventional plus electronic R2 tags, billed together by BREB.
                Return NombreBouclesR2Conv + NombreBouclesR2Elec
            End Get
        End Property

#End Region

#Region " Herd's figures (the reload buttons of MajCotisation, and a new fee) "

        ''' <summary>
        ''' Loads the herd's figures that the type's articles count, each as the reload button of the
        ''' article's section loads it. The herd's bovines are the ones the extraction counted; the
        ''' circulation documents (a period the user types) are not loaded.
        ''' </summary>
        Public Sub ChargerDonnees()
            ' One set of counting modes from the type's articles, so a loader shared by several
            ' codes runs once; the type must be readable, since its articles are read without a
            ' null test.
            Dim codes As New HashSet(Of String)(TypeCotisation.Articles.Select(Function(a) a.CodeModeDecompte))
            ' Movement counts are loaded for the paper-movement article and for the two
            ' electronic-discount articles alike.
            If codes.Overlaps({"SMVT", "LBRE", "SQRE"}) Then ChargerMouvements()
            If codes.Contains("REBO") Then ChargerStockN98()
            If codes.Contains("CVOB") Then ChargerUbeBovins()
            If codes.Overlaps({"SQAV", "SQAJ", "SQAX"}) Then ChargerPartsAsda()
            If codes.Contains("FIEL") Then ChargerAbonnementsNotifElec()
            If codes.Contains("VXCP") Then ChargerVeauxCpb()
            ' FIRT and FIOF read the census through LoadMaxAnnee with year Campagne - 1, while
            ' OCFM and OCGD below call it with the herd alone.
            If codes.Contains("FIRT") Then AppliquerCvoOvinsCaprins(RecensementOC.LoadMaxAnnee(Tiers, TypeCotisation.Campagne - 1))
            If codes.Contains("FIOF") Then AppliquerCvoOvinsCaprins2015(RecensementOC.LoadMaxAnnee(Tiers, TypeCotisation.Campagne - 1))
            If codes.Overlaps({"OCFM", "OCGD"}) Then AppliquerRecensementOC(RecensementOC.LoadMaxAnnee(Tiers))
            ' Loading the poultry details also recounts the articles through RegenererArticles.
            If codes.Overlaps({"CVOV", "CDVO"}) Then ChargerDetailVolailles()
            ' Every code is passed on; ChargerBoucles changes nothing for a code that is not a tag
            ' article.
            For Each code As String In codes
                ChargerBoucles(code)
            Next
        End Sub

        ''' <summary>The movements notified in the year before the campaign; Nothing (and no change) without its statistic.</summary>
        Public Function ChargerMouvements() As StatTypeNotif
            ' Uses Annee - 1 while the tag counts use Campagne - 1; both agree when Annee is the
            ' type's campaign, as Nouvelle sets it.
            Dim stat As StatTypeNotif = Tiers.StatsTypeNotification.GetStatistiqueAnnee(Annee - 1)
            ' A missing statistic keeps the counts already stored.
            If stat Is Nothing Then Return Nothing
            NombreMouvementPapier = stat.NombrePapier
            NombreMouvementElectronique = stat.NombreElectronique
            NombreMouvementIgnore = stat.NombreIgnore
            Return stat
        End Function

        ''' <summary>The N98 tags delivered in the year before the campaign and not used; Nothing (and no change) when they can't be loaded.</summary>
        Public Function ChargerStockN98() As BoucleNaissBovinCollection
            ' Tags delivered between the bounds PremierJour and DernierJour give for year Annee -
            ' 1; a loaded collection's count replaces NombreTotalN98.
            Dim lsnb As BoucleNaissBovinCollection = BoucleNaissBovinCollection.Load(Tiers, DateOnly.FromDateTime((Annee - 1).PremierJour), DateOnly.FromDateTime((Annee - 1).DernierJour))
            If lsnb IsNot Nothing Then NombreTotalN98 = lsnb.Count
            Return lsnb
        End Function

        ''' <summary>The bovine UBE of the year before the campaign; Nothing (and no change) without its calculation.</summary>
        Public Function ChargerUbeBovins() As CalculUbe
            Dim calcul As CalculUbe = CalculUbe.Load(Tiers, Annee - 1)
            ' No calculation keeps the stored UBE; otherwise both bovine UBE figures are replaced.
            If calcul Is Nothing Then Return Nothing
            UbeVache = calcul.UbeVache
            UbeAutreBovins = calcul.UbeAutresBovins
            Return calcul
        End Function

        ''' <summary>The ASDA shares the herd pays on the value date.</summary>
        Public Sub ChargerPartsAsda()
            ' Looked up on DateValeur, so the value date must be set first; Nouvelle sets it to
            ' today.
            Dim info = CheptelAsda.Load(New IdentifiantCheptel(NumeroTiers), DateValeur)

            'AsdaVerte par défaut
            AvecPartAsdaVerte = (info Is Nothing OrElse info.AsdaVerte)
            'mais par fonction de la RG si info existe
            AvecPartAsdaJaune = (info IsNot Nothing) AndAlso ((info.AsdaJaune) And (Not info.AsdaVerte))
            ' Outcomes: no record gives green only; green only gives green; yellow only gives
            ' yellow; both give green and green-yellow. AndAlso checks the record before its
            ' fields are read.
            AvecPartAsdaVerteJaune = (info IsNot Nothing) AndAlso ((info.AsdaVerte) And (info.AsdaJaune))
        End Sub

        ''' <summary>The herd's subscriptions to the electronic notification services.</summary>
        Public Sub ChargerAbonnementsNotifElec()
            Dim aboNotif = AboNotifElecCollection.Load(Tiers)
            ' No subscriptions loaded leaves all six flags as they were.
            If aboNotif Is Nothing Then Return
            EstAbonneEstElevageBovin = aboNotif.EstAbonneEstElevageBovin
            EstAbonneEstElevageOvin = aboNotif.EstAbonneEstElevageOvin

            EstAbonneSiteNeutreBovin = aboNotif.EstAbonneSiteNeutreBovin
            EstAbonneSiteNeutreOvin = aboNotif.EstAbonneSiteNeutreOvin

            EstAbonneFtp = aboNotif.EstAbonneFtp

            ' Species other than BO and OC leave the billed flag untouched.
            Select Case CodeEspece
                Case "BO"
                    ' Bovine fees bill the subscription for a bovine or an FTP subscriber.
                    AvecAbonnementNotifElectronique = (aboNotif.EstAbonneBovins) Or
                                                       (aboNotif.EstAbonneFtp)

                Case "OC"
                    ' Sheep and goat fees start from the sheep subscription alone before the
                    ' campaign rule below.
                    AvecAbonnementNotifElectronique = (aboNotif.EstAbonneOvins)
                    If (TypeCotisation.Campagne >= 2012 _
                        And AvecAbonnementNotifElectronique) Then
                        'Pour les campagne >= 2012 : pas de cumul de cotisation ovin et bovin, uniquement pour ceux "100% ovins"
                        If aboNotif.EstAbonneBovins Then AvecAbonnementNotifElectronique = False
                    End If
            End Select
        End Sub

        ''' <summary>The CPB calves born in the year before the campaign, billed when there are some.</summary>
        Public Sub ChargerVeauxCpb()
            ' Calves of the year before the campaign; no collection counts as zero.
            Dim col = BovinCollection.LoadVeauxCBP(New IdentifiantCheptel(NumeroTiers), Campagne - 1)
            'On compte les veaux  "CPB" du cheptel
            NombreVeauxCPB = If(col IsNot Nothing, CShort(col.Count), 0S)
            ' The article follows the count: any calf ticks it, none unticks it.
            AvecFactVeauxCPB = (NombreVeauxCPB > 0)
        End Sub

        ''' <summary>
        ''' The tags delivered to the herd in the year before the campaign, of type <paramref name="typeBoucle"/>
        ''' ("4" birth, "8" R2): conventional, or electronic of <paramref name="technologie"/> (HDX, FDX).
        ''' </summary>
        Private Function NombreBoucles(typeBoucle As String, Optional technologie As String = Nothing) As Short
            ' Bounds of year Campagne - 1 from the PremierJour and DernierJour extensions, as
            ' dates without a time.
            Dim dd As DateOnly = DateOnly.FromDateTime((Campagne - 1).PremierJour)
            Dim df As DateOnly = DateOnly.FromDateTime((Campagne - 1).DernierJour)
            Dim id As New IdentifiantCheptel(NumeroTiers)
            ' The same type is passed to the conventional and electronic loads. The electronic
            ' loads are split by "HDX" and "FDX".
            Dim lb As BoucleBovinCollection = If(technologie Is Nothing, BoucleBovinCollection.LoadConv(id, dd, df, typeBoucle), BoucleBovinCollection.LoadElec(id, dd, df, typeBoucle, technologie))
            ' No collection gives 0; CShort converts the count for the Short tag fields.
            Return If(lb IsNot Nothing, CShort(lb.Count), 0S)
        End Function

        ''' <summary>
        ''' The tags the tag article <paramref name="code"/> bills (any other code changes nothing); the
        ''' article is billed when there are some. Each article reloads only its own counts.
        ''' </summary>
        Public Sub ChargerBoucles(code As String)
            ' Example: "BN98" reloads only the conventional birth tags and its own flag; "BNAI"
            ' reloads all three birth counts and ticks when their sum is non-zero. Each assignment
            ' goes through SetValeur, so loaded articles are recounted after each one.
            Select Case code
                Case "BNAI"
                    NombreBouclesN98 = NombreBoucles("4")
                    NombreBouclesN10Hdx = NombreBoucles("4", "HDX")
                    NombreBouclesN10Fdx = NombreBoucles("4", "FDX")
                    AvecFactBouclesNaissanceBovins = NombreBouclesNaissanceBovins <> 0
                Case "BN98"
                    NombreBouclesN98 = NombreBoucles("4")
                    AvecFactBouclesN98 = NombreBouclesN98 <> 0
                ' The N10 total and its HDX and FDX parts share one reload and one flag.
                Case "BN10", "N10H", "N10F"
                    NombreBouclesN10Hdx = NombreBoucles("4", "HDX")
                    NombreBouclesN10Fdx = NombreBoucles("4", "FDX")
                    AvecFactBouclesN10 = NombreBouclesN10 <> 0
                Case "BREB"
                    NombreBouclesR2Conv = NombreBoucles("8")
                    NombreBouclesR2Hdx = NombreBoucles("8", "HDX")
                    NombreBouclesR2Fdx = NombreBoucles("8", "FDX")
                    AvecFactBouclesR2 = NombreBouclesR2 <> 0
                Case "BR2C"
                    NombreBouclesR2Conv = NombreBoucles("8")
                    AvecFactBouclesR2Conv = NombreBouclesR2Conv <> 0
                ' The electronic R2 total and its HDX and FDX parts likewise share one reload and
                ' one flag.
                Case "BR2E", "R2EH", "R2EF"
                    NombreBouclesR2Hdx = NombreBoucles("8", "HDX")
                    NombreBouclesR2Fdx = NombreBoucles("8", "FDX")
                    AvecFactBouclesR2Elec = NombreBouclesR2Elec <> 0
            End Select
        End Sub

        ''' <summary>
        ''' The sheep and goat CVO from a census (<paramref name="rec"/>), or the flat rate without one:
        ''' every count is zeroed and the census year cleared so no figure from an earlier census
        ''' survives next to the flat-rate flag.
        ''' </summary>
        Public Sub AppliquerCvoOvinsCaprins(rec As RecensementOC)
            ' The counts are replaced first, so the flags below read the new census.
            AppliquerRecensement(rec)
            AvecCvoOvins = UbeTotalOvins > 0
            AvecCvoCaprins = UbeTotalCaprins > 0
            ' Example: no census zeroes everything, so neither species is billed per UBE and the
            ' flat rate is on; a census with sheep only bills the sheep and turns the flat rate
            ' off.
            AvecForfaitCvoOC = (UbeTotalOvins + UbeTotalCaprins) = 0
        End Sub

        ''' <summary>The sheep and goat CVO from 2015: billed per UBE only above the flat rate (article FIOF).</summary>
        Public Sub AppliquerCvoOvinsCaprins2015(rec As RecensementOC)
            AppliquerRecensement(rec)
            ' Per-UBE billing needs the simulated sheep and goat CVO to exceed the flat price and
            ' the species to have UBE. Example: a simulation of 38.50 over a flat 30.00 bills each
            ' species that has UBE; 20.00 bills neither and turns the new flat rate on.
            AvecCvoOvins = (SimulationCvoOvinCaprinHT > MontantCvoForfaitHT) And ((UbeOvinsReproducteurs + UbeOvinsEngraissement) > 0)
            AvecCvoCaprins = (SimulationCvoOvinCaprinHT > MontantCvoForfaitHT) And ((UbeCaprinsReproducteurs + UbeCaprinsEngraissement) > 0)
            AvecNewForfaitCvoOC = Not (AvecCvoOvins Or AvecCvoCaprins)
        End Sub

        ''' <summary>The FMSE and GDS shares from a census: both on when it has at least one reproducer.</summary>
        Public Sub AppliquerRecensementOC(rec As RecensementOC)
            ' The FMSE and GDS shares read the counts this call has just written.
            AppliquerRecensement(rec)
            ' Evaluated after every count has been assigned, so both shares are turned on only
            ' when the copied census has at least one reproducer.
            AvecPartFmseOC = TotalReproducteurs > 0
            AvecPartGdsOC = TotalReproducteurs > 0
        End Sub

        ''' <summary>The census's year and counts, all cleared without a census.</summary>
        Private Sub AppliquerRecensement(rec As RecensementOC)
            ' With no census every count is zeroed and the year cleared, through the
            ' null-conditional operator and If.
            AnneeRecensementOC = rec?.AnneeBdni
            OvinsLaitReproducteurs = If(rec?.OvinsLaitReproducteurs, 0)
            OvinsViandeReproducteurs = If(rec?.OvinsViandeReproducteurs, 0)
            OvinsLaitNesAnneePassee = If(rec?.OvinsLaitAnneePassee, 0)
            OvinsViandeNesAnneePassee = If(rec?.OvinsViandeAnneePassee, 0)
            OvinsEngraissesAnneePassee = If(rec?.OvinsEngraissesAnneePassee, 0)
            CaprinsLaitReproducteurs = If(rec?.CaprinsLaitReproducteurs, 0)
            CaprinsViandeReproducteurs = If(rec?.CaprinsViandeReproducteurs, 0)
            CaprinsLaitNesAnneePassee = If(rec?.CaprinsLaitAnneePassee, 0)
            CaprinsViandeNesAnneePassee = If(rec?.CaprinsViandeAnneePassee, 0)
            CaprinsEngraissesAnneePassee = If(rec?.CaprinsEngraissesAnneePassee, 0)
        End Sub

        ''' <summary>
        ''' The poultry details of the campaign's placements in place of the fee's, and the hardship-fund
        ''' count they give; written at once for a fee that has its number, with a new fee otherwise.
        ''' </summary>
        Public Function ChargerDetailVolailles() As Boolean
            ' The campaign year gives the placement period through PremierJour and DernierJour.
            Dim periode = TypeCotisation.Campagne
            Dim cvoListeVolaillesCollection = CvoListeVolailleCollection.LoadCheptel(periode.PremierJour, periode.DernierJour, NumeroTiers)
            With DetailVolailles
                ' The stored details are deleted and the deletion saved first; if either fails, no
                ' detail is added, no count changes and False is returned.
                If .DeleteAll AndAlso .SaveToDatabase Then
                    'Ajout des nouveau détails
                    Dim detailCotisationVolailles = cvoListeVolaillesCollection.ToDetailCotisationVolailleCollection(TypeCotisation)
                    For Each det In detailCotisationVolailles
                        ' IdComplementCotisation is 0 for a fee without a row; SaveChildren later
                        ' gives such details the new number.
                        det.CodeCotisation = IdComplementCotisation
                        .Add(det)
                    Next

                    'Nombre de caisse coup dur volaille
                    If detailCotisationVolailles.QuantiteCaisseCoupDur = 0 Then
                        NombreCaisseCoupDurVolaille = 0
                        AvecCaisseCoupDurVolaille = False
                    Else
                        ' The quantity counts in thousands: 2500 gives 2.5 for article CDVO.
                        NombreCaisseCoupDurVolaille = (detailCotisationVolailles.QuantiteCaisseCoupDur / 1000)
                        AvecCaisseCoupDurVolaille = True
                    End If

                    ' A fee with a row saves the new details now; a new fee leaves them to
                    ' SaveChildren. A failed save returns False after the counts above were set.
                    If IdCotisation = 0 OrElse .SaveToDatabase Then
                        ' Recounts the articles so CDVO follows the new count, and marks the fee
                        ' modified.
                        RegenererArticles()
                        Return True
                    End If
                End If
            End With
            Return False
        End Function

#End Region

#Region " Articles and totals "

        ''' <summary>The fee's articles by counting mode (loaded on first use).</summary>
        Public ReadOnly Property ArticlesTous As CotisationArticleCollection
            Get
                If _Articles Is Nothing Then
                    ' Loaded with the fee as owner on first read; from then on every real figure
                    ' change recounts the articles through SetValeur.
                    _Articles = CotisationArticleCollection.Load(Me)
                End If
                Return _Articles
            End Get
        End Property

        ''' <summary>The poultry placements the fee counts (loaded on first use).</summary>
        Public ReadOnly Property DetailVolailles As DetailCotisationVolailleCollection
            Get
                ' Loaded by the fee's number; a fee without a row loads with number 0.
                If _DetailVolailles Is Nothing Then _DetailVolailles = DetailCotisationVolailleCollection.Load(IdCotisation)
                Return _DetailVolailles
            End Get
        End Property

        Public ReadOnly Property TotalHt As Decimal
            Get
                ' Sums over the whole collection, ticked or not, so an unticked article adds
                ' whatever its own ReelHT reports.
                Return ArticlesTous.Values.Sum(Function(a) a.ReelHT)
            End Get
        End Property

        Public ReadOnly Property TotalTva As Decimal
            Get
                Return ArticlesTous.Values.Sum(Function(a) a.ReelTva)
            End Get
        End Property

        Public ReadOnly Property TotalTtc As Decimal
            Get
                ' TTC is derived, not stored: HT 100.00 and TVA 20.00 give 120.00.
                Return TotalHt + TotalTva
            End Get
        End Property

        Public ReadOnly Property NombreArticles As Integer
            Get
                ' Counts the ticked articles only.
                Return ArticlesTous.Values.Where(Function(a) a.AFacturer).Count()
            End Get
        End Property

        ''' <summary>The number each article is billed for, from the fee's figures.</summary>
        Friend Function QuantiteArticle(code As String) As Decimal
            ' si gives the count when the flag is on and 0 otherwise, so an unticked figure bills
            ' nothing while the figure itself is kept.
            Dim si = Function(avec As Boolean, n As Decimal) If(avec, n, 0D)
            Select Case code
                ' The codes listed first are billed the bovine count with no flag.
                Case "LB", "LBHC", "LBCL", "LBAS", "LBGD", "LBFD", "LBCS", "LBC2", "SQ", "SQAS", "SQGD", "SQFD", "SQCS", "SQC2", "SQGA", "SQFM", "SQCD", "NBBO" : Return NombreBovins
                Case "LBRE", "SQRE" : Return si(AvecRemiseNotifElectronique, NombreBovins)
                Case "SQAV" : Return si(AvecPartAsdaVerte, NombreBovins)
                Case "SQAJ" : Return si(AvecPartAsdaJaune, NombreBovins)
                Case "SQAX" : Return si(AvecPartAsdaVerteJaune, NombreBovins)
                ' Example: 42 paper movements bill 42 with AvecFactMouvements on and 0 with it
                ' off.
                Case "SMVT" : Return si(AvecFactMouvements, NombreMouvementPapier)
                Case "REBO" : Return NombreTotalN98
                ' REMI keeps the article's current quantity, so recounting never changes it.
                Case "REMI" : Return ArticlesTous(code).Quantite
                ' FIXE takes the type's fixed quantity when the type and its matching article are
                ' found, else keeps the current one.
                Case "FIXE" : Return If(TypeCotisation?.Articles.FirstOrDefault(Function(a) a.CodeModeDecompte = code)?.QuantiteFixe, ArticlesTous(code).Quantite)
                Case "CVOB" : Return si(AvecCvoBovins, UbeTotalBovins)
                Case "CVOO" : Return si(AvecCvoOvins, UbeTotalOvins)
                Case "CIOR" : Return si(AvecCvoOvins, UbeOvinsReproducteurs)
                Case "CIOE" : Return si(AvecCvoOvins, UbeOvinsEngraissement)
                Case "CVOC" : Return si(AvecCvoCaprins, UbeTotalCaprins)
                Case "CICR" : Return si(AvecCvoCaprins, UbeCaprinsReproducteurs)
                Case "CICE" : Return si(AvecCvoCaprins, UbeCaprinsEngraissement)
                ' The flat rates bill one unit or none; FIBF is on exactly when the per-UBE bovine
                ' CVO is off.
                Case "FIRT" : Return si(AvecForfaitCvoOC, 1)
                Case "FIOF" : Return si(AvecNewForfaitCvoOC, 1)
                Case "FIBF" : Return si(Not AvecCvoBovins, 1)
                Case "FIEL" : Return si(AvecAbonnementNotifElectronique, 1)
                Case "VXCP" : Return si(AvecFactVeauxCPB, NombreVeauxCPB)
                Case "DOOC" : Return si(AvecDocumentCirculationOC, NombreDocumentCirculationOC)
                Case "CDVO" : Return si(AvecCaisseCoupDurVolaille, NombreCaisseCoupDurVolaille)
                Case "OCFM" : Return si(AvecPartFmseOC, TotalReproducteurs)
                Case "OCGD" : Return si(AvecPartGdsOC, TotalReproducteurs)
                Case "BNAI" : Return si(AvecFactBouclesNaissanceBovins, NombreBouclesNaissanceBovins)
                Case "BN98" : Return si(AvecFactBouclesN98, NombreBouclesN98)
                Case "BN10" : Return si(AvecFactBouclesN10, NombreBouclesN10)
                ' The HDX and FDX parts share the N10 flag, as the R2 electronic parts share the
                ' electronic R2 flag.
                Case "N10H" : Return si(AvecFactBouclesN10, NombreBouclesN10Hdx)
                Case "N10F" : Return si(AvecFactBouclesN10, NombreBouclesN10Fdx)
                Case "BREB" : Return si(AvecFactBouclesR2, NombreBouclesR2)
                Case "BR2C" : Return si(AvecFactBouclesR2Conv, NombreBouclesR2Conv)
                Case "BR2E" : Return si(AvecFactBouclesR2Elec, NombreBouclesR2Elec)
                Case "R2EH" : Return si(AvecFactBouclesR2Elec, NombreBouclesR2Hdx)
                Case "R2EF" : Return si(AvecFactBouclesR2Elec, NombreBouclesR2Fdx)
                ' Any other code bills one unit.
                Case Else : Return 1
            End Select
        End Function

        ''' <summary>An article was ticked or unticked for billing.</summary>
        Friend Sub ArticleModifie()
            ' Marks the fee modified under "Articles" without recounting, so the tick itself is
            ' the change.
            Modifie("Articles")
        End Sub

        ''' <summary>Counts each article again from the fee's figures.</summary>
        Public Sub RegenererArticles()
            ' Recounts, then marks the fee modified and notifies "Articles" even when no quantity
            ' changed.
            RecompterArticles()
            Modifie("Articles")
        End Sub

        ''' <summary>Counts each article again from the fee's figures; only an article whose number changes tells it.</summary>
        Private Sub RecompterArticles()
            For Each a As CotisationArticle In ArticlesTous.Values
                ' Each quantity comes from QuantiteArticle by the article's counting mode.
                a.Quantite = QuantiteArticle(a.CodeModeDecompte)
            Next
        End Sub

        ''' <summary>The totals follow the articles, counted again from the figures.</summary>
        Public Sub RecalculTotaux()
            ' The totals are computed on read, so recounting the articles is all it takes.
            RegenererArticles()
        End Sub

        ''' <summary>
        ''' Bills the fee by direct debit when the holder has an authorisation of the fee's organisme
        ''' active on the value date (table AutorisationPrelevement), by invoice otherwise; with
        ''' <paramref name="garderPrelevement"/> a fee already debited stays so.
        ''' </summary>
        Public Sub DeterminerPrelevementAuto(garderPrelevement As Boolean)
            ' With garderPrelevement a debited fee returns before any query; an invoiced one is
            ' still checked and may become a debit.
            If garderPrelevement AndAlso EstPrelevement Then Return
            ' An authorisation counts when it started on or before DateValeur and has no end or
            ' ends on or after it.
            Dim actives As Integer = CInt(Lire("SELECT COUNT(*) FROM AutorisationPrelevement WHERE NumeroTiers = @Tiers AND CodeOrganisme = @Org AND DateDebut <= @Date AND (DateFin IS NULL OR DateFin >= @Date)",
                                               New SqlParameter("@Tiers", IdentifiantTiers), New SqlParameter("@Org", CodeOrganisme), New SqlParameter("@Date", DateValeur)).Rows(0)(0))
            ' Example: one active authorisation gives "P"; none gives "F", even for a fee that was
            ' "P" when garderPrelevement is False.
            TypeFacture = If(actives > 0, "P", "F")
        End Sub

        ''' <summary>The fee's invoice takes the fee's total and the billed party again.</summary>
        Public Sub RegenererFacture()
            ' No invoice, nothing to update.
            If Facture Is Nothing Then Return
            Using w = NewLordarenDataWorker.NewInstance
                ' Writes the current TTC and cancellation straight to the invoice with its own
                ' worker, outside the fee's save; the same statement runs inside Update.
                w.ExecuteNonQuery(CommandType.Text, "UPDATE Facture SET MontantTotal = @Total, Annule = @Annule WHERE IdFacture = @Id",
                                  New SqlParameter("@Total", TotalTtc), New SqlParameter("@Annule", FactureAnnule), New SqlParameter("@Id", Facture.IdFacture))
            End Using
            ' Dropped so the next read loads the invoice with its new total.
            _Facture = Nothing
        End Sub

#End Region

#Region " Database "

        Private Shared Function Lire(sql As String, ParamArray parameters As SqlParameter()) As DataTable
            ' Opens a worker for one query and disposes of it once the table is returned.
            Using w = NewLordarenDataWorker.NewInstance
                Return w.GetDataTable(Nothing, CommandType.Text, sql, parameters)
            End Using
        End Function

        ''' <summary>
        ''' A new fee of <paramref name="type"/> for <paramref name="cheptel"/>: billed to the herd's billing
        ''' address (its name when it has none), with the type's articles at their prices, counted from the
        ''' bovines present in the herd on <paramref name="dateRecherche"/> and the herd's other figures as the reload buttons load them.
        ''' </summary>
        Public Shared Function Nouvelle(type As TypeCotisation, cheptel As Cheptel, dateRecherche As Date) As Cotisation
            ' The initializer runs before _Articles exists, so these settings recount nothing;
            ' NumeroTiers clears _Tiers, which is why the type and herd are assigned just after
            ' it.
            Dim c As New Cotisation With {.IdTypeCotisation = type.IdTypeCotisation, .NumeroTiers = cheptel.NumeroTiers, .CodeOrganisme = type.CodeOrganisme,
                                          .Annee = type.Campagne, .TypeFacture = "F", .DateValeur = Date.Today, .AvecFactMouvements = type.AvecFactMouvements,
                                          .AvecRemiseNotifElectronique = type.AvecRemiseNotifElectronique}
            c._TypeCotisation = type
            c._Tiers = cheptel
            Dim adr As IAdresse = cheptel.AdresseFacturation
            ' A herd with no billing address is billed under its name only, with the other address
            ' fields left unset.
            If adr Is Nothing Then
                c.FactureDestinataire1 = cheptel.Denomination
            Else
                c.FactureDestinataire1 = adr.Destinataire1
                c.FactureDestinataire2 = adr.Destinataire2
                c.FactureComplementAdresse = adr.ComplementAdresse
                c.FactureAdresseVoie = adr.AdresseVoie
                c.FactureDistributionSpeciale = adr.DistributionSpeciale
                c.FactureCodePostal = adr.CodePostal
                c.FactureCommune = adr.Commune
                c.FacturePays = adr.Pays
            End If
            ' Counted on dateRecherche, not on the value date.
            c.NombreBovins = NombreBovinsPresents(cheptel.NumeroCheptel, dateRecherche)
            ' The herd's department (from its number) and dairy category (HCP when it has none), as the extraction selects them.
            c.SetValeur("Departement", CInt(cheptel.NumeroCheptel.Substring(2, 2)))
            ' The category is read from the EDE database; the COALESCE makes a herd with no row
            ' come back as HCP rather than as no row.
            Using w = Lordaren.Data.NewEdeDataWorker.NewInstance
                c.SetValeur("CategorieEleveur", w.GetDataTable(Nothing, CommandType.Text, "SELECT COALESCE((SELECT Categorie FROM CategorieCheptel WHERE NumCheptel = @Num), 'HCP')",
                                                               New SqlParameter("@Num", cheptel.NumeroCheptel)).Rows(0)(0))
            End Using
            ' The articles are built here rather than loaded, since the new fee has no number;
            ' each is keyed by its counting mode and billed unless optional and not active by
            ' default.
            c._Articles = New CotisationArticleCollection
            For Each a As TypeCotisationArticle In type.Articles
                c._Articles.Add(a.ModeDecompte.ValRef, New CotisationArticle With {.Parent = c, .CodeModeDecompte = a.ModeDecompte.ValRef, .Libelle = a.ModeDecompte.LibRef,
                                                                                 .PrixUnitaire = a.TarifMontantHT, .TauxTva = TauxTvaNormal, .Facultatif = a.Facultatif,
                                                                                 .AFacturer = Not a.Facultatif OrElse a.FacultatifActiveDefaut})
            Next
            ' Order matters: figures load with the articles in place, the payment mode needs the
            ' organisme and value date set above, and the final recount leaves every quantity
            ' matching every figure.
            c.ChargerDonnees()
            c.DeterminerPrelevementAuto(False)
            c.RegenererArticles()
            Return c
        End Function

        ''' <summary>The bovines present in herd <paramref name="numCheptel"/> on <paramref name="jour"/> (EDE table Presence).</summary>
        Friend Shared Function NombreBovinsPresents(numCheptel As String, jour As Date) As Integer
            Using w = Lordaren.Data.NewEdeDataWorker.NewInstance
                ' A bovine counts when it entered on or before the day and has no exit or leaves
                ' after it, so one leaving on the day is not counted; DISTINCT counts an animal
                ' with several presences once.
                Return CInt(w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT COUNT(DISTINCT NumBovin) FROM Presence WHERE NumCheptel = @Num AND DateEntree <= @Date AND (DateSortie IS NULL OR DateSortie > @Date)",
                    New SqlParameter("@Num", numCheptel), New SqlParameter("@Date", jour)).Rows(0)(0))
            End Using
        End Function

        ''' <summary>A fee read from a row of table Cotisation.</summary>
        Friend Shared Function FromRow(r As DataRow) As Cotisation
            ' IdCotisation is a plain property, so setting it in the initializer marks nothing.
            Dim c As New Cotisation With {.IdCotisation = CInt(r("IdCotisation"))}
            c.Lire(r)
            Return c
        End Function

        ''' <summary>A fee of kind <typeparamref name="T"/> read from a row of table Cotisation.</summary>
        Friend Shared Function FromRow(Of T As {Cotisation, New})(r As DataRow) As T
            ' Same as FromRow, for a class deriving from Cotisation that has a parameterless
            ' constructor.
            Dim c As New T With {.IdCotisation = CInt(r("IdCotisation"))}
            c.Lire(r)
            Return c
        End Function

        Private Sub LireValeurs(r As DataRow)
            ' Cleared first so no value of an earlier row survives; every column in Colonnes must
            ' be in the row, as the DataRow indexer throws for an unknown column.
            _Valeurs.Clear()
            For Each col As String In Colonnes
                ' DBNull becomes Nothing so the getters give their type's default.
                _Valeurs(col) = If(IsDBNull(r(col)), Nothing, r(col))
            Next
        End Sub

        Private Sub Lire(r As DataRow)
            LireValeurs(r)
            ' The caches are dropped so the related objects load again for the values just read.
            _Articles = Nothing
            _DetailVolailles = Nothing
            _TypeCotisation = Nothing
            _Tiers = Nothing
            _Facture = Nothing
            ' AcceptChanges leaves the fee unmodified after a read.
            AcceptChanges()
        End Sub

        ''' <summary>The fee of number <paramref name="id"/>, or Nothing.</summary>
        Public Shared Function GetCotisation(id As Integer) As Cotisation
            Dim t As DataTable = Lire("SELECT * FROM Cotisation WHERE IdCotisation = @Id", New SqlParameter("@Id", id))
            ' No row gives Nothing.
            Return If(t.Rows.Count = 0, Nothing, FromRow(t.Rows(0)))
        End Function

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            Dim t As DataTable = worker.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM Cotisation WHERE IdCotisation = @Id", New SqlParameter("@Id", IdCotisation))
            ' A missing row leaves the fee's values as they were.
            If t.Rows.Count > 0 Then Lire(t.Rows(0))
        End Sub

        ''' <summary>A copy to work on: changes to it leave this one untouched until saved.</summary>
        Public Shadows Function Copy() As Cotisation
            Dim c As Cotisation = DirectCast(MyBase.Copy(), Cotisation)
            ' The copy gets its own dictionary so setting a figure on it leaves this fee's
            ' dictionary alone; the caches below reload on the copy's first use.
            c._Valeurs = New Dictionary(Of String, Object)(_Valeurs)
            c._Articles = Nothing
            c._DetailVolailles = Nothing
            c._Facture = Nothing
            Return c
        End Function

        Private Function Parametres() As SqlParameter()
            Return Colonnes.Select(Function(col)
                                       Dim v As Object = GetValeur(col)
                                       ' An unset date reads as Date.MinValue, so that value is
                                       ' written as null; Nothing becomes DBNull.
                                       If TypeOf v Is Date AndAlso CDate(v) = Date.MinValue Then v = Nothing
                                       Return New SqlParameter("@" & col, If(v, DBNull.Value))
                                   End Function).Concat({New SqlParameter("@IdCotisation", IdCotisation)}).ToArray()
        End Function

        ''' <summary>The figures a new fee has not been given take the table's defaults.</summary>
        Protected Overrides Sub Insert(worker As SqlDataWorker)
            ' Only columns holding a value are inserted, so the rest take the table's defaults; 0
            ' and False still count as values.
            Dim cols As String() = Colonnes.Where(Function(c) GetValeur(c) IsNot Nothing).ToArray()
            IdCotisation = CInt(worker.GetDataTable(Nothing, CommandType.Text,
                "INSERT INTO Cotisation (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", cols.Select(Function(c) "@" & c)) & "); SELECT LAST_INSERT_ID()",
                Parametres()).Rows(0)(0))
            ' The row is read back so the dictionary holds the defaults the database filled in.
            LireValeurs(worker.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM Cotisation WHERE IdCotisation = @Id", New SqlParameter("@Id", IdCotisation)).Rows(0))
        End Sub

        Protected Overrides Sub Update(worker As SqlDataWorker)
            ' Recounts first so the total written to the invoice below matches the current
            ' figures.
            RegenererArticles()
            ' Every column is written, in Colonnes order, each bound to the parameter of its own
            ' name.
            worker.ExecuteNonQuery(CommandType.Text, "UPDATE Cotisation SET " & String.Join(", ", Colonnes.Select(Function(c) c & " = @" & c)) & " WHERE IdCotisation = @IdCotisation", Parametres())
            ' Only an existing invoice is updated; it is then dropped from the cache to reload
            ' with its new total.
            If Facture IsNot Nothing Then
                worker.ExecuteNonQuery(CommandType.Text, "UPDATE Facture SET MontantTotal = @Total, Annule = @Annule WHERE IdFacture = @Id",
                                       New SqlParameter("@Total", TotalTtc), New SqlParameter("@Annule", FactureAnnule), New SqlParameter("@Id", Facture.IdFacture))
                _Facture = Nothing
            End If
        End Sub

        ''' <summary>The articles are written after the fee (a new fee has its number then).</summary>
        Protected Overrides Sub SaveChildren(worker As SqlDataWorker)
            ' Passed the fee as owner and the same worker as the fee's own statements.
            If _Articles IsNot Nothing Then _Articles.SaveToDatabase(Me, worker)
            ' The poultry details a new fee was given are written under its number.
            If _DetailVolailles IsNot Nothing AndAlso _DetailVolailles.Any(Function(d) d.CodeCotisation = 0) Then
                ' Every detail is given the fee's number, not only those at 0, before the
                ' collection is saved.
                For Each d As DetailCotisationVolaille In _DetailVolailles
                    d.CodeCotisation = IdCotisation
                Next
                _DetailVolailles.SaveToDatabase()
            End If
        End Sub

        ''' <summary>The fee's invoice, with its editions, goes with it.</summary>
        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            ' Editions go first, through the fee's invoices, then the rows naming the fee, with
            ' the fee's own row last.
            worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM EditionFacture WHERE IdFacture IN (SELECT IdFacture FROM Facture WHERE IdCotisation = @Id)", New SqlParameter("@Id", IdCotisation))
            For Each table As String In {"CotisationArticle", "DetailCotisationVolaille", "Facture", "Cotisation"}
                worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM " & table & " WHERE IdCotisation = @Id", New SqlParameter("@Id", IdCotisation))
            Next
        End Sub

#End Region

    End Class

    ''' <summary>An amount before tax, with its tax.</summary>
    Public Class Montant
        ''' <summary>
        ''' Both parts are fixed at construction.
        ''' </summary>
        Public Sub New(ht As Decimal, tva As Decimal)
            Me.HT = ht
            Me.Tva = tva
        End Sub
        Public ReadOnly Property HT As Decimal
        Public ReadOnly Property Tva As Decimal
        Public ReadOnly Property Ttc As Decimal
            Get
                ' Derived on each read: HT 10.00 and TVA 2.00 give 12.00.
                Return HT + Tva
            End Get
        End Property
    End Class

    ''' <summary>Tells a fee's lists what a form did to it.</summary>
    Public Class CotisationUpdatedEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' The fee and what was done to it, fixed at construction.
        ''' </summary>
        Public Sub New(cotisation As Cotisation, action As ActionRealiseSurObjet)
            CurrentCotisation = cotisation
            Me.Action = action
        End Sub
        Public ReadOnly Property CurrentCotisation As Cotisation
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

End Namespace
