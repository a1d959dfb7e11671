' Implements a WinForms screen that shows, for a chosen year, each agent's monthly activity
' balance in one grid, with a one-row grid of working days per month above it. Loading is manual:
' the search button calls LoadBilans, which fills the fields _InfoTop and _BilansAgents and binds
' them to dBindInfoTop and dBindAgents. The two grids are kept aligned: horizontal scrolling of
' the agents grid is mirrored on the top grid, and sorting the top grid sorts the agents grid. The
' radio buttons only swap which bound property each month column reads. Changing the year or
' closing the form clears both collections through ResetData.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Core.Extensions
Imports GallaTor.Windows
Imports GallaTor.Winforms
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Apps.GestIpg
Imports Lordaren.Elevage.Objets
Imports Lordaren.Elevage.Objets.Controles
Imports Lordaren.Elevage.Objets.ControlePerfLait
Imports Krypton.Toolkit
Imports Microsoft.Extensions.DependencyInjection

Namespace Elevage.Winforms.KryptonToolkit.Forms.ControleLaitier
Public Class SuiviActiviteCL
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

#Region "Membres privés"
    ''' <summary>
    ''' Holds the agents' yearly balances currently bound to dBindAgents. It is Nothing before the
    ''' first search and again after each ResetData.
    ''' </summary>
    Private _BilansAgents As BilanAnnuelActiviteCLCollection
    ''' <summary>
    ''' Holds the single-row collection of working days per month shown in the top grid. It follows
    ''' the same Nothing lifecycle as _BilansAgents.
    ''' </summary>
    Private _InfoTop As InfoAnneeCLCollection
#End Region

#Region "Constructeur"
    Sub New(services As IServiceProvider)
        MyBase.New(services)

        ' This call is required by the designer.
        InitializeComponent()
        Me.ctlAnnee.FillAnnees(2012)
    End Sub
#End Region

#Region "Evènements"

    ''' <summary>
    ''' Keyboard focus returns to the search button each time the form is activated.
    ''' </summary>
    Private Sub For_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.btnRechercher.Focus()
    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Tout réinitialiser
        ResetData()
        Me.CompteElements()
        ' Passes False because ResetData has just bound the empty type, so the columns only need
        ' their property names set.
        SetupModeAffichage(False)
        Dim settings = Services.GetRequiredService(Of GestIpgRuntimeSettings)()
        ' The test-phase warning appears on every load for users whose IsVelbeTro flag is False.
        If settings.User.IsVelbeTro = False Then
            UserMessage.MessageWarning("Module en test !",
                       "Ce module est actuellement en phase de test. Toutes les fonctionnalités ne sont pas forcément disponibles, les données peuvent être erronnées et un plantage n'est pas exclu.")
        End If
    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        ' Tout réinitialiser
        ResetData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Searching is the only path that loads data. Load, year change and close only clear it.
    ''' </summary>
    Private Sub btnRechercher_Click(sender As Object, e As EventArgs) Handles btnRechercher.Click
        Me.LoadBilans()
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If Me._BilansAgents IsNot Nothing Then
            Me.CursorSetHourglass()
            Me.StatusSetInfo(FormIcons.Imprime, "Impression en cours ...")
            Me.ResetAllStatusInfo()
            Me.CursorSetDefaut()
        End If
    End Sub
    Private Sub btnViewDetail_Click(sender As Object, e As EventArgs) Handles btnViewDetail.Click
        Me.VisuAgent()
    End Sub

    Private Sub dGrid_Agents_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_Agents.DoubleClick
        Me.VisuAgent()
    End Sub

    ''' <summary>
    ''' Checkbox edits would normally stay pending until the cell loses focus. Committing here
    ''' updates the selection count and the action buttons right after each click.
    ''' </summary>
    Private Sub dGrid_Agents_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
        Handles dGrid_Agents.CurrentCellDirtyStateChanged
        ' Fermeture de l'état d'édition d'une cellule à la souris
        Dim cellule As DataGridViewCheckBoxCell = TryCast((CType(sender, DataGridView)).CurrentCell, DataGridViewCheckBoxCell)
        If cellule IsNot Nothing Then
            Me.dGrid_Agents.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.CompteElements()
            ' Refreshes the bound row so the committed checkbox value is shown at once.
            dBindAgents.ResetCurrentItem()
        End If
    End Sub

    ''' <summary>
    ''' Only errors raised while displaying a cell are cancelled, which suppresses the default error
    ''' dialog for them. Errors from any other context keep the default handling.
    ''' </summary>
    Private Sub dGrid_Agents_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dGrid_Agents.DataError
        ' Sortie sans erreur de l'éditeur DataGrid lorsque on change d'élément courant POUR
        ' COMPATIBILITE de l'outil de sélection multiple avec l'outil Recherche 
        ' avant d'avoir quitté la cellule en cours d'édition
        If e.Context = DataGridViewDataErrorContexts.Display = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub dGrid_Agents_Scroll(sender As Object, e As ScrollEventArgs) Handles dGrid_Agents.Scroll
        ' Only the horizontal offset is copied, so the month columns of both grids stay aligned.
        ' Vertical scrolling is independent.
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            Me.dGrid_InfoTop.HorizontalScrollingOffset = e.NewValue
        End If
    End Sub

    Private Sub dGrid_InfoTop_Sorted(sender As Object, e As EventArgs) Handles dGrid_InfoTop.Sorted
        ' Maps a top-grid column to its agents-grid counterpart. Column 0 maps to agents column 1,
        ' and every other column i maps to i + 2. For example, sorting top column 3 sorts agents
        ' column 5.
        Dim index As Integer = Me.dGrid_InfoTop.SortedColumn.Index + If(Me.dGrid_InfoTop.SortedColumn.Index = 0, 1, 2)
        ' A SortOrder of None matches neither case, so the agents grid is then left unchanged.
        Select Case dGrid_InfoTop.SortOrder
            Case SortOrder.Ascending
                Me.dGrid_Agents.Sort(dGrid_Agents.Columns(index), ListSortDirection.Ascending)
            Case SortOrder.Descending
                Me.dGrid_Agents.Sort(dGrid_Agents.Columns(index), ListSortDirection.Descending)
        End Select
    End Sub

    Private Sub MultiSel_Liste_SelectAll(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectAll
        Me._BilansAgents.SelectAll()
        Me.CompteElements()
    End Sub

    Private Sub MultiSel_Liste_SelectNone(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectNone
        Me._BilansAgents.SelectNone()
        Me.CompteElements()
    End Sub

    ''' <summary>
    ''' Clears the results so the grids never show data from a year other than the selected one. The
    ''' user must search again.
    ''' </summary>
    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
        ResetData()
    End Sub

    ''' <summary>
    ''' A switch raises CheckedChanged on both the button being cleared and the one being checked.
    ''' The second call sees the final checked button.
    ''' </summary>
    Private Sub btnRadioChanged(sender As Object, e As EventArgs) Handles rd_Duree.CheckedChanged,
                                                                          rd_Cumul.CheckedChanged,
                                                                          rd_Solde.CheckedChanged,
                                                                          rd_CumulSolde.CheckedChanged
        SetupModeAffichage(True)
    End Sub

#End Region

#Region "Méthodes privées"
    Private Sub ResetData()
        ' Raz info top grid
        Me.dBindInfoTop.DataSource = GetType(InfoAnneeCL)
        Me._InfoTop = Nothing
        Me.dBindInfoTop.ResetBindings(False)

        ' Raz liste des bilans agents
        Me.dBindAgents.DataSource = GetType(BilanAnnuelActiviteCL)
        Me._BilansAgents = Nothing
        Me.dBindAgents.ResetBindings(False)
    End Sub

    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' Both branches display the same count: 0 when the binding source is empty, otherwise its
        ' item count.
        If Me.dBindAgents.Count = 0 Then
            Me.StatusSetInfo(FormIcons.Information, "Nb agents : {0}", 0)
        Else
            Me.StatusSetInfo(FormIcons.Information, "Nb agents : {0}", Me.dBindAgents.Count)
        End If
        MultiSel_Liste.LinkedElementsCount = Me.dBindAgents.Count

        ' Partie boutons de la barre d'action
        If Me._BilansAgents Is Nothing OrElse
           Me._BilansAgents.Count = 0 Then
            Me.btnPrint.Enabled = False
            Me.btnViewDetail.Enabled = False
        Else
            Me.btnPrint.Enabled = (Me._BilansAgents.NombreTotalSelectionne > 0)
            Me.btnViewDetail.Enabled = True
        End If
    End Sub

    Private Sub LoadBilans()
        ' If the year cannot be converted to Nothing-free form, no load happens and the current
        ' grids are left as they are.
        Dim annee = Me.ctlAnnee.Annee.ToOldAnnee()
        If annee IsNot Nothing Then
            ' The top grid shows a single row built from the working days of the chosen year.
            Dim jOuvres = InfoAnneeCLCollection.NewInstance
            jOuvres.Add(InfoAnneeCL.LoadJoursOuvres("Nb. jours ouvrés", annee))
            Me._InfoTop = jOuvres

            ' The checkbox value is passed to the load as the current-month exclusion flag. The
            ' base form's event handler is passed as the callback.
            Me._BilansAgents = BilanAnnuelActiviteCLCollection.Load(annee, ck_ExlusionMoisCourant.Checked,
                                                                    AddressOf Me.HandleBaseFormEvents)
            ' Pas d'agent sélectionné par défaut
            Me._BilansAgents.SelectNone()

            ' Rebinding jours ouvrés des agents
            If Me._BilansAgents Is Nothing Then
                Me.dBindAgents.DataSource = GetType(BilanAnnuelActiviteCL)
            Else
                Me.dBindAgents.DataSource = Me._BilansAgents
            End If
            ' Passes False because the item type is unchanged, so only the values need refreshing.
            Me.dBindAgents.ResetBindings(False)

            ' Rebinding jours ouvrés par mois
            Me.dBindInfoTop.DataSource = Me._InfoTop
            Me.dBindInfoTop.ResetBindings(False)
            ' Recounts so the status bar, the multi-selection tool and the button states reflect
            ' the new list.
            Me.CompteElements()
        End If

    End Sub

    ''' <summary>
    ''' Reads the agents-grid row under the current binding position as a BilanAnnuelActiviteCL.
    ''' </summary>
    Private Sub VisuAgent()
        Dim bilan = DirectCast(dBindAgents.Current, BilanAnnuelActiviteCL)
    End Sub


    Private Sub SetupModeAffichage(resetBinding As Boolean)
        ' Each later check overrides earlier ones. If no button is checked, the suffix stays empty
        ' and the columns bind to the bare month names.
        Dim modeAffichage As String = String.Empty
        If rd_Duree.Checked Then modeAffichage = "_Duree"
        If rd_Cumul.Checked Then modeAffichage = "_Cumul"
        If rd_Solde.Checked Then modeAffichage = "_Solde"
        If rd_CumulSolde.Checked Then modeAffichage = "_CumulSolde"

        ' The property names are built from the suffix. With rd_Cumul checked, for example, this
        ' column binds to "Janvier_Cumul" and the total column binds to "Annee_Cumul".
        Me.colJanvier.DataPropertyName = "Janvier" & modeAffichage
        Me.colFevrier.DataPropertyName = "Fevrier" & modeAffichage
        Me.colMars.DataPropertyName = "Mars" & modeAffichage
        Me.colAvril.DataPropertyName = "Avril" & modeAffichage
        Me.colMai.DataPropertyName = "Mai" & modeAffichage
        Me.colJuin.DataPropertyName = "Juin" & modeAffichage
        Me.colJuillet.DataPropertyName = "Juillet" & modeAffichage
        Me.colAout.DataPropertyName = "Aout" & modeAffichage
        Me.colSeptembre.DataPropertyName = "Septembre" & modeAffichage
        Me.colOctobre.DataPropertyName = "Octobre" & modeAffichage
        Me.colNovembre.DataPropertyName = "Novembre" & modeAffichage
        Me.colDecembre.DataPropertyName = "Decembre" & modeAffichage
        Me.colTotal.DataPropertyName = "Annee" & modeAffichage
        ' Passing True signals a metadata change, so the grid re-reads the newly named properties.
        If resetBinding Then Me.dBindAgents.ResetBindings(True)
    End Sub

    ''' <summary>
    ''' Shows a search status message when a query begins, after the base handling.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        Me.StatusSetInfo(FormIcons.Loupe, "Recherche des activités des agents ...")
    End Sub

    ''' <summary>
    ''' Replaces the search message with a loading message once the query ends.
    ''' </summary>
    Protected Overrides Sub EndExecQueryAction(e As EndExecQueryEventArgs)
        MyBase.EndExecQueryAction(e)
        Me.StatusSetInfo(FormIcons.Import, "Chargement des activités des agents ...")
    End Sub

#End Region

End Class
End Namespace
