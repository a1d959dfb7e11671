' Manages the stock of circulation documents: it loads every stock movement, shows the remaining
' stock as sheets, reams and cartons, and lists the movements in a grid that can be narrowed to
' one herd. A second binding, dBindMajMvt, holds the single movement being created or edited.
' MajAffiche adapts the edit panel to that movement's operation type. Saving or deleting a
' movement calls SaveMvt, which reloads the whole inventory through LoadInventaire on success.
' LoadInventaire also clears the edit panel and refreshes the counts shown in the status bar.
Imports Lordaren.Elevage.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.Facturation.Objets
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.InterServices.Objets

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class StockDocCirc
    Inherits BaseForm

    ''' <summary>
    ''' Read once in the constructor, which throws if either is missing, so later code reads .Value
    ''' without checking HasValue.
    ''' </summary>
    Private ReadOnly _NbDocParRamette, _NbRametteParCarton As Integer?
    ''' <summary>
    ''' Origine de tous les mouvements de documents de circulation
    ''' </summary>
    Private _MvtInventaire As InventaireDocCircCollection
    ''' <summary>
    ''' Version filtrÊe des mouvements de documents de circulation, filtrÊ par tiers
    ''' </summary>
    Private _MvtInventaireFiltre As InventaireDocCircCollection

    ''' <summary>
    ''' Operation types keyed by their code: "D" is the default for new movements, and the values
    ''' also fill the type combo.
    ''' </summary>
    Private ReadOnly _DicTypeOperation As TypeOperationDocCircDictionary = TypeOperationDocCircDictionary.NewInstance()

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        Me.InitializeComponent()

        ' Both collections start empty so the grid binding has a non-null source before the first
        ' load.
        Me._MvtInventaire = InventaireDocCircCollection.NewInstance
        Me._MvtInventaireFiltre = InventaireDocCircCollection.NewInstance
        Me.dBindInventaire.DataSource = Me._MvtInventaireFiltre
        ' Binding a type rather than an object leaves no current movement, so MajAffiche hides the
        ' edit panel.
        Me.ResetMajMvt()

        Me._NbDocParRamette = RefParamDivers.GetNombreParam("DOC_OC_NB_DOC_RAM")
        Me._NbRametteParCarton = RefParamDivers.GetNombreParam("DOC_OC_NB_RAM_CARTON")
        ' The form cannot be built without both counts, because the stock labels and the carton
        ' and ream conversions divide by them.
        If Not Me._NbDocParRamette.HasValue Then
            Throw New ParamDiversNotSetException("DOC_OC_NB_DOC_RAM", TypeValeurParam.Entier)
        End If
        If Not Me._NbRametteParCarton.HasValue Then
            Throw New ParamDiversNotSetException("DOC_OC_NB_RAM_CARTON", TypeValeurParam.Entier)
        End If

        ' With 500 sheets per ream and 5 reams per carton, for example, this reads "cartons (de 2
        ' 500 feuillets)".
        Me.lblSuffixeCartons.Text = "cartons (de {0:N0} feuillets)".ToFormat(Me._NbDocParRamette.Value * Me._NbRametteParCarton.Value)
        Me.lblSuffixeRamettes.Text = "ramettes (de {0:n0} feuillets)".ToFormat(Me._NbDocParRamette.Value)

        Me.LoadCombos()
    End Sub

#Region " Chargement de la page "

    Private Sub FormLoad(sender As Object, e As EventArgs) Handles Me.Load
        Me.LoadInventaire()
        Me.MajAffiche()
    End Sub

#End Region

#Region " Gestion des êvênements sur les contrôles "

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub Btn_Effacer_Click(sender As Object, e As EventArgs) Handles Btn_Effacer.Click
        Me.ResetMajMvt()
    End Sub

    ''' <summary>
    ''' A new movement defaults to type "D" in withdrawal mode with 3 documents, dated now; it is
    ''' not saved until Ajouter is pressed.
    ''' </summary>
    Private Sub btnNewMvt_Click(sender As Object, e As EventArgs) Handles btnNewMvt.Click
        Dim new_obj As New MvtDocCirc()
        new_obj.TypeOperation = Me._DicTypeOperation.Item("D")
        new_obj.DateOperation = Date.Now
        new_obj.ModeRetrait = True
        new_obj.NombreDocuments = 3
        new_obj.Commentaire = String.Empty
        Me.dBindMajMvt.DataSource = new_obj
        Me.MajAffiche()
    End Sub

    ''' <summary>
    ''' Ajouter and Modifier both save the current movement; MajAffiche enables only the one that
    ''' matches its data state.
    ''' </summary>
    Private Sub Btn_Ajouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        If Me.dBindMajMvt.Current IsNot Nothing Then
            Me.SaveMvt()
        End If
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        If Me.dBindMajMvt.Current IsNot Nothing Then
            Me.SaveMvt()
        End If
    End Sub


    ''' <summary>
    ''' Delete only marks the movement; SaveMvt then writes the deletion and reloads the list if it
    ''' succeeds.
    ''' </summary>
    Private Sub Btn_Supprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Dim existingMvt As MvtDocCirc = Me.dBindMajMvt.Current
        If existingMvt IsNot Nothing Then
            existingMvt.Delete()
            Me.SaveMvt()
        End If
    End Sub

    Private Sub btnActualiser_Click(sender As Object, e As EventArgs) Handles btnActualiser.Click
        Me.LoadInventaire()
    End Sub

    Private Sub btnFilterExploitation_Click(sender As Object, e As EventArgs) Handles btnFilterExploitation.Click
        Me.LoadInventaire()
    End Sub

    ''' <summary>
    ''' Clearing the herd filter and reloading puts the full, unfiltered list back in the grid.
    ''' </summary>
    Private Sub btnFilterRaz_Click(sender As Object, e As EventArgs) Handles btnFilterRaz.Click
        Me.ctlTiersFilter.Reset()
        Me.LoadInventaire()
    End Sub

    Private Sub dGridInventaire_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dGridInventaire.CellMouseDoubleClick
        Dim current As InventaireDocCirc = Me.dBindInventaire.Current
        If current IsNot Nothing Then
            ' Only rows that come from a MvtDocCirc can be edited; the movement is reloaded by its
            ' id, and rows from other sources do nothing.
            Select Case current.SourceMvtDocCirc
                Case SourceMvtDocCirc.MvtDocCirc
                    Me.dBindMajMvt.DataSource = MvtDocCirc.Load(current.UniqueId)
                    Me.MajAffiche()
            End Select
        End If
    End Sub

#End Region

#Region " Grille des êléments "

    ''' <summary>
    ''' Gère le commit des changements directement dans la grille
    ''' </summary>
    Private Sub Grid_Eleveur_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridInventaire.CurrentCellDirtyStateChanged
        ' Check box edits are committed at once so that the element count and the current row
        ' reflect the new value without leaving the cell.
        If TypeOf CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then
            Me.dGridInventaire.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.CompteElements()
            Me.dBindInventaire.ResetCurrentItem()
        End If
    End Sub

    ''' <summary>
    ''' Met en forme les cellules de la grille
    ''' </summary>
    Private Sub dGridInventaire_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dGridInventaire.CellFormatting
        ' Negative indexes are header cells, which have no bound item. The column numbers depend
        ' on the grid's column order.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            Dim item As InventaireDocCirc = Me.dGridInventaire.Rows(e.RowIndex).DataBoundItem
            If item IsNot Nothing Then
                If e.ColumnIndex = 3 Then
                    ' Column 3 shows the direction: red for outgoing movements and green for any
                    ' other direction, with lighter shades when the row is selected.
                    If item.Sens = SensMvtDocCirc.Negatif Then
                        e.CellStyle.ForeColor = Color.FromArgb(255, 0, 0)
                        e.CellStyle.SelectionForeColor = Color.FromArgb(255, 150, 150)
                    Else
                        e.CellStyle.ForeColor = Color.FromArgb(0, 150, 0)
                        e.CellStyle.SelectionForeColor = Color.FromArgb(150, 255, 150)
                    End If
                End If
                If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Or e.ColumnIndex = 6 Then
                    ' Columns 4 to 6 are greyed out when the movement has no herd.
                    If item.NumeroTiers Is Nothing Then
                        e.CellStyle.BackColor = Color.FromArgb(170, 170, 170)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub ctlTiers_Validated(sender As Object, e As EventArgs) Handles ctlTiers.Validated
        Me.MajAffiche()
    End Sub

    Private Sub cmbTypeOperation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeOperation.ValueChanged
        'On force la mise á jour pour ne pas perdre
        'la propirét ModeRetrait modifiÚ par le
        'RÚfÚrentiel
        Me.dBindMajMvt.EndEdit()
        Me.MajAffiche()
    End Sub

#Region " Gestion des objets "

    ''' <summary>
    ''' The list is reloaded only when the save succeeds. Reloading also clears the edit panel,
    ''' while a failed save leaves the movement in the panel.
    ''' </summary>
    Private Sub SaveMvt()
        Dim existingMvt As MvtDocCirc = Me.dBindMajMvt.Current
        If existingMvt IsNot Nothing Then
            If existingMvt.SaveToDatabase() Then
                Me.LoadInventaire()
            End If
        End If
    End Sub

    Private Sub ResetMajMvt()
        Me.dBindMajMvt.DataSource = GetType(MvtDocCirc)
        Me.MajAffiche()
    End Sub

    ''' <summary>
    ''' Shows either the "new movement" button or the edit panel, and adapts the panel's fields to
    ''' the current operation type.
    ''' </summary>
    Private Sub MajAffiche()
        Dim currentMvt As MvtDocCirc = Me.dBindMajMvt.Current
        If currentMvt Is Nothing Then
            Me.panMajMvt.Visible = False
            Me.btnNewMvt.Visible = True
        Else
            Me.txtDtOperation.Visible = True
            Me.radAjouter.Visible = True
            Me.radRetirer.Visible = True
            Me.txtNbDocuments.Visible = True
            Me.txtCommentaire.Visible = True
            ' A and L allow adding, and L forces it; D, E and R restrict the direction as well.
            ' The herd panel is shown only for D and R, and A, E and L clear the herd number. A
            ' missing or unknown type hides most fields.
            Select Case currentMvt.TypeOperation?.ValRef
                Case Nothing
                    Me.txtDtOperation.Visible = False
                    Me.panTiers.Visible = False
                    Me.radAjouter.Visible = False
                    Me.radRetirer.Visible = True
                    Me.txtNbDocuments.Visible = False
                    Me.txtCommentaire.Visible = False
                Case "A"
                    Me.radAjouter.Enabled = True
                    Me.radRetirer.Enabled = True
                    Me.panTiers.Visible = False
                    Me.ctlTiers.NumeroTiers = Nothing
                Case "D"
                    Me.radAjouter.Enabled = False
                    Me.radRetirer.Enabled = True
                    Me.radRetirer.Checked = True
                    Me.panTiers.Visible = True
                Case "E"
                    Me.radAjouter.Enabled = False
                    Me.radRetirer.Enabled = True
                    Me.radRetirer.Checked = True
                    Me.panTiers.Visible = False
                    Me.ctlTiers.NumeroTiers = Nothing
                Case "L"
                    Me.radAjouter.Enabled = True
                    Me.radAjouter.Checked = True
                    Me.radRetirer.Enabled = False
                    Me.panTiers.Visible = False
                    Me.ctlTiers.NumeroTiers = Nothing
                Case "R"
                    Me.radAjouter.Enabled = True
                    Me.radAjouter.Checked = True
                    Me.radRetirer.Enabled = False
                    Me.panTiers.Visible = True
                Case Else
                    Me.txtDtOperation.Visible = False
                    Me.panTiers.Visible = False
                    Me.radAjouter.Visible = False
                    Me.radRetirer.Visible = True
                    Me.txtNbDocuments.Visible = False
                    Me.txtCommentaire.Visible = False
            End Select

            ' Only a movement that has not been saved can be added; a saved one can only be
            ' modified or deleted.
            Me.btnAjouter.Enabled = currentMvt.DataState = DataState.NewItem
            Me.btnModifier.Enabled = Not currentMvt.DataState = DataState.NewItem
            Me.btnSupprimer.Enabled = Not currentMvt.DataState = DataState.NewItem

            Me.txtNbDocuments.Refresh()

            ' An id of zero or less is treated as a movement that has not yet been stored.
            If currentMvt.UniqueId <= 0 Then
                Me.lblUniqueId.Text = "ID : N/A"
            Else
                Me.lblUniqueId.Text = "ID : {0}".ToFormatInvariant(currentMvt.UniqueId)
            End If
            ' Read again: the movement's change of herd doesn't refresh the other bound boxes.
            Me.txtNomCommuneTiers.DataBindings("Text").ReadValue()
            ' The commune name appears only when the herd number is valid, and it is shown in red
            ' on pink when the herd itself is not valid.
            Me.txtNomCommuneTiers.Visible = currentMvt.NumeroTiersIsValid
            If currentMvt.TiersIsValid Then
                Me.txtNomCommuneTiers.StateCommon.Content.Color1 = Color.Empty
                Me.txtNomCommuneTiers.StateCommon.Back.Color1 = Color.Empty
            Else
                Me.txtNomCommuneTiers.StateCommon.Content.Color1 = Color.Red
                Me.txtNomCommuneTiers.StateCommon.Back.Color1 = Color.MistyRose
            End If

            Me.panMajMvt.Visible = True
            Me.btnNewMvt.Visible = False

        End If
    End Sub

#End Region

#Region " Changement de page et filtrage de la liste "

    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' With a herd filter the status shows both the filtered and the total count, and the
        ' filter panel turns green as a visual cue.
        Dim TiersSelectionne As Tiers = Me.ctlTiersFilter.Tiers

        If TiersSelectionne IsNot Nothing Then
            Me.StatusSetInfo(FormIcons.Information, "Nb de mouvements de stock filtrés pour le cheptel {1} : {0}          (Mouvements totaux : {2})", Me._MvtInventaireFiltre.Count, TiersSelectionne.FormattedNumeroTiers, Me._MvtInventaire.Count)
            Me.panFilter.BackColor = Color.LightGreen
        Else
            Me.StatusSetInfo(FormIcons.Information, "Nb de mouvements de stock : {0}", Me._MvtInventaire.Count)
            Me.panFilter.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' The combo items are built from the values of the operation type dictionary, so the combo
    ''' offers the same types that MajAffiche handles.
    ''' </summary>
    Private Sub LoadCombos()
        Dim RefTypeOp As New RefDiversComboItemCollection
        For Each refFacturation As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(Me._DicTypeOperation.Values)
            RefTypeOp.Add(refFacturation)
        Next

        Me.cmbTypeOperation.Initialize(RefTypeOp)
    End Sub

    ''' <summary>
    ''' Recharge le stock de documents de circulation
    ''' </summary>
    Private Sub LoadInventaire()

        ' Any unsaved edit in the panel is discarded before reloading.
        Me.ResetMajMvt()

        Me.CursorSetHourglass()
        Me._MvtInventaire = InventaireDocCircCollection.Load(AddressOf Me.HandleBaseFormEvents)
        ' A null result from the load is replaced by an empty collection so the binding and the
        ' counts never see null.
        If Me._MvtInventaire Is Nothing Then
            Me._MvtInventaire = InventaireDocCircCollection.NewInstance()
        End If

        Dim stockRestant As Decimal = InventaireDocCircCollection.GiveStockRestant(AddressOf Me.HandleBaseFormEvents)
        Me.lblNbStockDocRestant.Text = stockRestant.ToNumberString(0)
        ' With 6,250 sheets left, 500 per ream and 5 reams per carton, this shows 12.5 reams and
        ' 2.5 cartons.
        Me.lblStockCartons.Text = (stockRestant / (Me._NbRametteParCarton.Value * Me._NbDocParRamette.Value)).ToNumberString(1)
        Me.lblStockRamettes.Text = (stockRestant / Me._NbDocParRamette.Value).ToNumberString(1)

        Dim TiersSelectionne As Tiers = Me.ctlTiersFilter.Tiers
        Me.dBindInventaire.Position = 0
        ' Without a filter the grid shows the full collection and the filtered one is emptied.
        ' With a herd selected, only that herd's movements are kept, newest first, and movements
        ' with no herd are left out.
        If TiersSelectionne Is Nothing Then
            Me.dBindInventaire.DataSource = Me._MvtInventaire
            Me._MvtInventaireFiltre = InventaireDocCircCollection.NewInstance
        Else
            Dim query = From inv As InventaireDocCirc In Me._MvtInventaire
                        Where inv.NumeroTiers IsNot Nothing AndAlso inv.NumeroTiers.Numero = TiersSelectionne.NumeroTiers.Numero
                        Order By inv.DateOperation Descending
            Me._MvtInventaireFiltre = InventaireDocCircCollection.NewInstance(query)
            Me.dBindInventaire.DataSource = Me._MvtInventaireFiltre
        End If

        ' Passing False refreshes the rows without re-reading the column layout.
        Me.dBindInventaire.ResetBindings(False)
        Me.CursorSetDefaut()
        Me.CompteElements()

    End Sub

    ''' <summary>
    ''' Status messages shown while the base form runs the query and while it loads the data.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        Me.StatusSetInfo(FormIcons.Loupe, "Recherche des éléments ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        Me.StatusSetInfo(FormIcons.Import, "Chargement des éléments ...")
    End Sub

#End Region

End Class
End Namespace
