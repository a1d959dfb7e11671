' Lets the user search herds flagged with Octagri anomalies by department, species and whether a
' status is still missing, list them in a grid, and set a follow-up status on the selected herd.
' The grid is bound through dBindCheptels to the collection held in _Cheptels. Load binds an empty
' collection, and each search replaces it with the result of CheptelAnoOctagriCollection.Load.
' Whenever the current row changes, MajAffiche shows or hides the detail header, the status
' buttons and the species pictures for that row. ShowOctagri opens the row's Octagri link, either
' from its button or from a click in the Octagri code column.
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.Statistiques
Imports GallaTor.Common
Imports GallaTor.Common.Navigateur
Imports GallaTor.Data
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Core.UserMessage
Imports GallaTor.UI.Specialized
Imports Krypton.Toolkit

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class VerifCheptelsOctagri

#Region "Constructeurs"

    ''' <summary>
    ''' A single icon set instance is shared by all six icon columns, and the detail header starts
    ''' collapsed.
    ''' </summary>
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        InitializeComponent()

        'Associations des jeux d'icones
        Dim bitmapSet = New Lordaren.Winforms.KryptonToolkit.Controls.LordarenDatagridViewIconSet()
        colIconeStatut.DefineIconSet(bitmapSet)
        colEstBovins.DefineIconSet(bitmapSet)
        colEstOvins.DefineIconSet(bitmapSet)
        colEstCaprins.DefineIconSet(bitmapSet)
        colEstPorcins.DefineIconSet(bitmapSet)
        colEstVolailles.DefineIconSet(bitmapSet)

        'Masquer
        hdrGrDetail.Collapsed = True
        btnSpecDetailCheptel.Type = PaletteButtonSpecStyle.ArrowUp

    End Sub

#End Region

#Region "Evènements de la feuille"

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Définir les listes déroulantes
        Dim species = New StringComboItemCollection()
        With DictionarySpecialized.EspeceDictionary.NewInstance()
            ' Each key is a species code that RechercheMasse turns into search flags: the empty
            ' key selects every species, "Z" selects both sheep and goats, and "X" selects herds
            ' with no species.
            species.Add("", "[Toute espèce]", "")
            species.Add("B", "Bovins", "B")
            species.Add("Z", "Ovins/Caprins", "Z")
            species.Add("O", "Ovins", "O")
            species.Add("C", "Caprins", "C")
            species.Add("P", "Porcins", "P")
            species.Add("V", "Volailles", "V")
            species.Add("X", "[Aucune espèce]", "X")
        End With
        cmbEspece.Initialize(species)

        'Initialiser le contrôle de sélection du département
        ctlDepartement.InitializeFromZone(Departement.AllFrance)

        ' An empty collection is bound rather than Nothing, so the grid starts with no rows and
        ' Current is Nothing, which makes MajAffiche hide the bottom panel.
        _Cheptels = CheptelAnoOctagriCollection.NewInstance()
        dBindCheptels.DataSource = _Cheptels

        'Afficher le nombre d'éléments
        CompteElements()

        'Afficher le contenu de la ligne courante
        MajAffiche()


    End Sub
    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The bottom panel is hidden before the search runs, and it reappears only when MajAffiche
    ''' runs for a new current row.
    ''' </summary>
    Private Sub Btn_Rechercher_Click(sender As Object, e As EventArgs) Handles Btn_Rechercher.Click
        CursorSetHourglass()
        HideBottom()
        RechercheMasse()
        CursorSetDefaut()
    End Sub
    Private Sub btnGotoOctagri_Click(sender As Object, e As EventArgs) Handles btnGotoOctagri.Click
        ShowOctagri()
    End Sub

#Region "Traitement des commentaires "

    ''' <summary>
    ''' Every status button follows the same pattern: it acts on the binding source's current row,
    ''' passes True, and shows a critical message when the call returns False. Nothing happens when
    ''' no row is current.
    ''' </summary>
    Private Sub btnOterStatut_Click(sender As Object, e As EventArgs) Handles btnOterStatut.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.OterStatut(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkTraite_Click(sender As Object, e As EventArgs) Handles btnMarkTraite.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutTraite(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkContacter_Click(sender As Object, e As EventArgs) Handles btnMarkContacter.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutContacter(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkDossierEnvoye_Click(sender As Object, e As EventArgs) Handles btnMarkDossierEnvoye.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutDossierEnvoye(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkExpertise_Click(sender As Object, e As EventArgs) Handles btnMarkExpertise.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutExpertiser(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkVoirInterne_Click(sender As Object, e As EventArgs) Handles btnMarkVoirInterne.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutVoirInterne(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

    Private Sub btnMarkIgnorer_Click(sender As Object, e As EventArgs) Handles btnMarkIgnorer.Click
        Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)
        If selected IsNot Nothing Then
            If Not selected.MarkStatutIgnorer(True) Then
                MessageCritical("Mise à jour du statut en erreur", "Une erreur s'est produite lors de la mise à jour du statut de cette ligne.")
            End If
        End If
    End Sub

#End Region

#Region "Evènements du grid"

    ''' <summary>
    ''' For checkbox cells only, the edit is committed at once, so the bound value changes on the
    ''' click instead of when the cell loses focus. Then the count is refreshed and ResetCurrentItem
    ''' redraws the current row from its item.
    ''' </summary>
    Private Sub Grid_Eleveur_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGridCheptels.CurrentCellDirtyStateChanged
        If TypeOf (CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell) Is DataGridViewCheckBoxCell Then
            dGridCheptels.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CompteElements()
            dBindCheptels.ResetCurrentItem()
        End If

    End Sub
    Private Sub dGridCheptels_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dGridCheptels.CellContentClick
        ' A RowIndex of -1 is the header row, so header clicks are ignored. The column is looked
        ' up by name, so only clicks in the Octagri code column open the link.
        If e.RowIndex <> -1 AndAlso e.ColumnIndex = dGridCheptels.Columns("colCodeEntrepriseOctagri").Index Then
            ShowOctagri()
        End If
    End Sub

    Private Sub dBindCheptels_CurrentChanged(sender As Object, e As EventArgs) Handles dBindCheptels.CurrentChanged
        MajAffiche()
    End Sub

#End Region

#End Region

#Region "Méthodes privées"

    ''' <summary>
    ''' TryCast yields Nothing when Current is not a CheptelAnoOctagri, so no link is opened in that
    ''' case or when the row has no link. The Using block disposes whatever OpenUrl returns as soon
    ''' as it is opened.
    ''' </summary>
    Private Sub ShowOctagri()
        Dim current As CheptelAnoOctagri = TryCast(dBindCheptels.Current, CheptelAnoOctagri)
        If current IsNot Nothing AndAlso current.LienHttpOctagri IsNot Nothing Then
            Using OpenUrl(current.LienHttpOctagri)
            End Using
        End If

    End Sub


    Private Sub HideBottom()
        hdrGrDetail.Visible = False
        panBoutonsStatut.Visible = False

    End Sub

    ''' <summary>
    ''' The detail header and the status buttons are visible only while a row is current. The
    ''' Octagri button is enabled only when the row carries a link, and each species picture follows
    ''' its matching flag on the row.
    ''' </summary>
    Private Sub MajAffiche()
        If dBindCheptels.Current Is Nothing Then
            HideBottom()
        Else
            hdrGrDetail.Visible = True
            panBoutonsStatut.Visible = True

            Dim selected = CType(dBindCheptels.Current, CheptelAnoOctagri)

            'Faire en sorte que le bouton de navigation vers OCTAGRI ne soit actif que lorsqu'il y a une page
            btnGotoOctagri.Enabled = selected.LienHttpOctagri IsNot Nothing


            'Indiquer quelles espèces sont concernées par les anomalies sur ce cheptel 
            picBovins.Visible = selected.EstBovins
            picOvins.Visible = selected.EstOvins
            picCaprins.Visible = selected.EstCaprins
            picPorcins.Visible = selected.EstPorcins
            picVolailles.Visible = selected.EstVolailles
        End If
    End Sub

#End Region

#Region "VARIABLES LOCALES"
    ''' <summary>
    ''' Holds the last loaded collection. It is replaced by each search and read by OnCompteElements
    ''' for the status count.
    ''' </summary>
    Private _Cheptels As CheptelAnoOctagriCollection

#End Region

#Region "Gestion standard de l'affichage des éléments"

    ''' <summary>
    ''' The base behaviour runs first, then the herd count is written to the status bar.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' When _Cheptels is Nothing, the count shown is 0.
        If _Cheptels Is Nothing OrElse _Cheptels.Count = 0 Then
            StatusSetInfo(FormIcons.Information, "Nb cheptels : {0}", 0)
        Else
            StatusSetInfo(FormIcons.Information, "Nb cheptels : {0}", _Cheptels.Count)
        End If
    End Sub

#End Region

#Region "Recherche et chargement de données"

#Region "Recherche en BD des données"

    Private Sub RechercheMasse()

        ' Setting DataSource to the item type detaches the grid from the old collection while the
        ' new one loads, yet keeps the columns defined for that type.
        dBindCheptels.DataSource = GetType(CheptelAnoOctagri)

        Dim leDepartement As Departement = ctlDepartement.Departement
        'Déterminer les espèces
        Dim laspece As String = cmbEspece.GiveSelectedModel(Of String)()
        ' Each flag is True for its own code or for the empty "all species" key. For example, "Z"
        ' sets ovi and caprin only, "O" sets only ovi, and "X" sets only aucune.
        Dim bov As Boolean = laspece = "B" Or laspece = ""
        Dim ovi As Boolean = laspece = "O" Or laspece = "Z" Or laspece = ""
        Dim caprin As Boolean = laspece = "C" Or laspece = "Z" Or laspece = ""
        Dim porc As Boolean = laspece = "P" Or laspece = ""
        Dim vola As Boolean = laspece = "V" Or laspece = ""
        Dim aucune As Boolean = laspece = "X" Or laspece = ""

        ResetActions()

        ' The checkbox restricts the search to herds without a status. HandleBaseFormEvents is
        ' passed as the callback the loader uses to report to the form.
        _Cheptels = CheptelAnoOctagriCollection.Load(leDepartement, _
                                                    ckOnlyWithoutStatut.Checked, bov, ovi, caprin, porc, vola, aucune, _
                                                    AddressOf HandleBaseFormEvents)

        ' An empty or missing result only raises a warning. The binding and count refresh below
        ' still run, so the grid is cleared and the count shows 0.
        If _Cheptels Is Nothing OrElse _Cheptels.Count = 0 Then
            MessageWarning("Fin d'extraction des cheptels en anomalie", "Aucun cheptel en anomalie n'a été chargé sur la base des critères choisis.")
        End If

        dBindCheptels.DataSource = _Cheptels

        'Afficher le nombre d'éléments
        StatusClearInfo()
        ProgressBarReset()
        CompteElements()

    End Sub

    ''' <summary>
    ''' These overrides set the status bar text for the query phase and the load phase, each after
    ''' the base behaviour has run.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des éléments ...")
    End Sub
    Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des éléments ...")

    End Sub

#End Region

#End Region


End Class
End Namespace
