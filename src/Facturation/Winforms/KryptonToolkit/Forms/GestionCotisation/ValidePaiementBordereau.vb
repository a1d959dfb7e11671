' Lets an operator validate payments on contribution invoices for one organisation, year, species
' and contribution type, either by scanning a barcode or by double-clicking a grid row. The filter
' controls feed LoadTypeCotisation and LoadComboTypePaiement. Btn_ValiderMode_Click then locks the
' chosen payment mode in _ModeLocked and _ModePaiement and loads the invoices into dBindFactures
' through LoadFactures. Btn_ChangerMode_Click unlocks the mode and clears the invoices. MajAffiche
' reads those fields to enable or disable the controls, so it runs after each change to them.
' CheckCode parses a barcode, matches it to a loaded invoice by order number and amount, then
' records and saves the validation at once, while a separate name search moves the grid position
' up or down.
Imports Lordaren.Facturation.Objets
Imports GallaTor
Imports GallaTor.Extensions
Imports Krypton.Toolkit
Imports System.Windows.Forms
Imports GallaTor.UI.Specialized
Imports GallaTor.UI.Core
Imports GallaTor.Data
Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Public NotInheritable Class ValidePaiementBordereau

    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>
    ''' Invoices loaded for the selected contribution type. It is Nothing before LoadFactures runs
    ''' and after Btn_ChangerMode_Click, and the valid counter then shows N/A. CheckCode searches it
    ''' for the scanned invoice.
    ''' </summary>
    Private _ValidFactures As FactureValidationForBordereauCollection
    ''' <summary>
    ''' True once a payment mode has been confirmed. While it is set the filters are frozen, and the
    ''' barcode box and grid double-click become active.
    ''' </summary>
    Private _ModeLocked As Boolean
    ''' <summary>
    ''' Value of the confirmed payment mode, taken from the mode combo, and empty while unlocked.
    ''' Invoices validated with a different code are greyed and cannot be toggled.
    ''' </summary>
    Private _ModePaiement As String
    ''' <summary>
    ''' Set when a name search finds a match, so the next not-found message inserts "autre ". It is
    ''' cleared whenever the search text changes or is erased.
    ''' </summary>
    Private _RechercheSuccess As Boolean = False
    ''' <summary>
    ''' Re-entry guard for CheckCode. Enter/Tab and LostFocus can both call it, and a message box
    ''' taking the focus raises LostFocus while a scan is still being handled.
    ''' </summary>
    Private _IsProcessingCodeBarre As Boolean

#Region " Constructor "

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        InitializeComponent()
        _IsProcessingCodeBarre = False

    End Sub

#End Region


#Region " Form Events "

    ''' <summary>
    ''' Fills the year control with FillAnnees(2004) and builds the species combo from the species
    ''' dictionary values. It then calls MajAffiche so the controls start in the unlocked state.
    ''' </summary>
    Private Sub For_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ctlAnnee.FillAnnees(2004)

        ' cmbEspece
        Dim dEspece As DictionarySpecialized.CotisationEspeceDictionary
        Dim dbCmbEspece As RefDiversComboItemCollection

        ' On initialise les dictionnaire et les combos
        dEspece = DictionarySpecialized.CotisationEspeceDictionary.NewInstance

        ' Combo espece
        dbCmbEspece = New RefDiversComboItemCollection

        ' Each dictionary value is wrapped as a RefFacturationDivers object. LoadTypeCotisation
        ' reads the selected one back through SelectedModel to get its ValRef.
        For Each obj As FACTURATION.Objets.RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dEspece.Values)
            dbCmbEspece.Add(obj)
        Next

        cmbEspece.Initialize(dbCmbEspece)

        Me.MajAffiche()

    End Sub


    ''' <summary>
    ''' Toggles the current row only while the mode is locked. An unvalidated invoice
    ''' (PaiementDateValidation still Date.MinValue) is validated in _ModePaiement, and a validated
    ''' one is unvalidated. The invoice is then saved and reloaded, and the row and counter are
    ''' refreshed.
    ''' </summary>
    Private Sub dGrid_Cotisations_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dGrid_Cotisations.DoubleClick

        ' Validation des paiements

        Dim fact As Facturation.Objets.FactureValidationForBordereau

        If _ModeLocked Then ' On est en mode validation

            ' Recuperation de la facture à traiter
            fact = TryCast(dBindFactures.Current, FactureValidationForBordereau)

            ' A row is toggled only when it has no validation code or its code equals
            ' _ModePaiement. For example, a row validated with C while the locked mode is E is
            ' left untouched, the same rows CellFormatting draws in grey.
            If Not (fact Is Nothing) Then ' La facture a pu être interprétée

                ' Est-elle du bon type de validation ?
                If Not ((Not String.IsNullOrEmpty(fact.PaiementCodeTypeValidation) And fact.PaiementCodeTypeValidation <> _ModePaiement)) Then

                    ' Si elle n'est pas encore validée : on la valide
                    ' Sinon on l'annule

                    If fact.PaiementDateValidation = Date.MinValue Then

                        ' FACTURE VALIDATION
                        fact.EnregistreValidation(_ModePaiement)

                    Else

                        ' FACTURE DEVALIDATION
                        fact.OterValidation()

                    End If

                    ' Sauvegarde
                    fact.SaveToDatabase()
                    ' Reload after saving so the row reflects the stored state. ResetCurrentItem
                    ' then repaints just the current row, and CompteElements updates the valid
                    ' count.
                    fact.Reload()
                    dBindFactures.ResetCurrentItem()
                    Me.CompteElements()

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Greys rows whose invoice already carries a validation code different from the locked mode.
    ''' Negative indexes are skipped because header cells raise this event with index -1.
    ''' </summary>
    Private Sub dGrid_Cotisations_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dGrid_Cotisations.CellFormatting

        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

            ' on up la facture associée à la ligne

            Dim fact As FactureValidationForBordereau = DirectCast(dGrid_Cotisations.Rows(e.RowIndex).DataBoundItem, FactureValidationForBordereau)

            If Not fact Is Nothing Then
                ' While unlocked, _ModePaiement is empty, so every invoice with any validation
                ' code is greyed.
                If fact.PaiementCodeTypeValidation <> _ModePaiement And Not String.IsNullOrEmpty(fact.PaiementCodeTypeValidation) Then

                    ' Facture validée d'un code de validation diff du code des factures à valider ici

                    e.CellStyle.BackColor = Color.FromArgb(220, 220, 220)
                    e.CellStyle.SelectionBackColor = Color.FromArgb(170, 170, 170)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any key pressed in the grid clears the barcode box and sends focus back there, so the
    ''' following keystrokes are typed into the box.
    ''' </summary>
    Private Sub dGrid_Cotisations_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dGrid_Cotisations.KeyDown

        txtLectureCodeBarre.Text = String.Empty
        txtLectureCodeBarre.Focus()

    End Sub

    Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Locks the selected payment mode and loads the matching invoices. When the type's accounting
    ''' reports EstComptabiliteCAQuarelia, mode E is refused with a critical message before anything
    ''' is loaded.
    ''' </summary>
    Private Sub Btn_ValiderMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ValiderMode.Click

        _ModeLocked = True
        ' ToString is called directly on SelectedValue, so a payment mode must be selected.
        _ModePaiement = cmbModePaiement.SelectedValue.ToString
        Dim typeCotis As TypeCotisation = DirectCast(cmbTypeCotisation.SelectedModel, TypeCotisation)

        If Not typeCotis Is Nothing Then

            If typeCotis.OrganismePrestation.Comptabilite.EstComptabiliteCAQuarelia Then
                ' Depuis le 01/01/2013, la validation des cotisations en espèces n'est plus autorisée
                If _ModePaiement = "E" Then
                    UserMessage.MessageCritical("Validation d'esp�ces non autoris�e", "Depuis le 01/01/2013, le service comptable de la chambre d'agriculture n'accepte plus de paiement en esp�ces. Ces paiements doivent �tre remplac�s par des ch�ques avant transmission au service comptable.")
                    Return
                End If

            End If

            ' MajAffiche runs first to freeze the filters, then LoadFactures binds the invoices.
            ' With zero rows, the mode is unlocked again through Btn_ChangerMode_Click.
            MajAffiche()
            Me.LoadFactures()

            If dBindFactures.Count = 0 Then
                UserMessage.MessageInformation("Aucune facture trouv�e !", "La recherche s'est termin�e et aucune facture ne r�pondant aux crit�res n'a �t� trouv�e.")
                Btn_ChangerMode_Click(Me, New EventArgs)
            Else
                ' On vide le champ code barre et on donne focus
                txtLectureCodeBarre.Text = String.Empty
                txtLectureCodeBarre.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlocks the form. Binding dBindFactures to the item type leaves the grid with its columns
    ''' but no rows, and MajAffiche then re-enables the filters and disables the barcode box.
    ''' </summary>
    Private Sub Btn_ChangerMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ChangerMode.Click

        _ValidFactures = Nothing
        dBindFactures.DataSource = GetType(FactureValidationForBordereau)
        _ModeLocked = False
        _ModePaiement = String.Empty
        MajAffiche()

        ' On vide le champ code barre
        txtLectureCodeBarre.Text = String.Empty

    End Sub

    ''' <summary>
    ''' The species, year and organisation changes all rebuild the type list, because
    ''' LoadTypeCotisation depends on all three.
    ''' </summary>
    Private Sub cmbEspece_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbTypeCotisation_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTypeCotisation.ValueChanged
        MajAffiche()
    End Sub

    Private Sub ctlAnnee_AnneeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub ctlOrganisme_OrganismeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlOrganisme.OrganismeChanged

        LoadTypeCotisation()
        ' The payment modes are reloaded too, because the offered codes depend on the
        ' organisation.
        LoadComboTypePaiement()

    End Sub

#End Region


#Region " Loading "

    ''' <summary>
    ''' Fills the payment mode combo from reference table FATYPA with the codes in vals. An
    ''' organisation flagged EstGds gets the six codes without D, and any other gets all seven. With
    ''' no organisation the combo is emptied and nothing is loaded.
    ''' </summary>
    Private Sub LoadComboTypePaiement()

        ' Mode paiement combo
        Dim itemcollection As StringComboItemCollection
        Dim vals As String()

        If (ctlOrganisme.Organisme Is Nothing) Then
            cmbModePaiement.Clear()
            Exit Sub
        End If

        itemcollection = New StringComboItemCollection

        ' Si TVA, on a les types paiements sur l'organisme
        ' Pour les cootis, on a les m�mes types paiements que ceux d�finis dans ARSOE_FACTPAIEMENT
        If ctlOrganisme.Organisme.EstGds Then
            vals = New String() {"C", "E", "V", "M", "A", "L"}
        Else
            vals = New String() {"C", "E", "V", "M", "A", "L", "D"}
        End If

        ' Chargement de la liste des modes de paiement
        For Each cPaie As FACTURATION.Objets.RefFacturationDivers In RefFacturationDiversCollection.Load("FATYPA", vals)
            ' Each item is keyed by ValRef, keeps LibRef as its label and carries the reference
            ' object itself.
            itemcollection.Add(cPaie.ValRef, cPaie.LibRef, cPaie)
        Next

        cmbModePaiement.Initialize(itemcollection)

    End Sub


    ''' <summary>
    ''' Single refresh of control states from _ModeLocked and the selected type. Filters are
    ''' editable only when unlocked, Validate needs unlocked plus a type, and Change mode and the
    ''' barcode box need locked. It also refreshes the name search controls and the counter.
    ''' </summary>
    Private Sub MajAffiche()

        Dim typeCotis As TypeCotisation = DirectCast(cmbTypeCotisation.SelectedModel, TypeCotisation)

        ctlOrganisme.Enabled = Not (_ModeLocked)
        ctlAnnee.ListeEnabled = Not (_ModeLocked)
        cmbModePaiement.ListeEnabled = Not (_ModeLocked)
        cmbEspece.ListeEnabled = Not (_ModeLocked)
        Btn_ValiderMode.Enabled = Not (_ModeLocked) And typeCotis IsNot Nothing
        Btn_ChangerMode.Enabled = _ModeLocked
        txtLectureCodeBarre.TextEnabled = _ModeLocked

        ' MaxLength : si pas de type de cotisation, 1 car max, aucun code barre possible
        txtLectureCodeBarre.MaxLength = If(typeCotis Is Nothing, 1, 255)

        MajAfficheRechercheNom()
        ' Compteur
        Me.CompteElements()

    End Sub


    ''' <summary>
    ''' Rebuilds the contribution type list from the species ValRef, the year converted by
    ''' ToOldAnnee, and the organisation. When the year, organisation or species is missing, or the
    ''' list comes back empty, execution reaches the Clear at the end instead.
    ''' </summary>
    Private Sub LoadTypeCotisation()


        If Not ctlAnnee.Annee Is Nothing AndAlso Not ctlOrganisme.Organisme Is Nothing Then

            ' Recup libelle espece
            Dim cRefDivers As FACTURATION.Objets.RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)

            If Not cRefDivers Is Nothing Then

                Dim db As IntegerComboItemCollection = New IntegerComboItemCollection

                ' Chargement de la liste des categories de cotisation
                For Each item As TypeCotisation In TypeCotisationCollection.Load(cRefDivers.ValRef, GallaTor.Objets.References.AnneeExtensions.ToOldAnnee(ctlAnnee.Annee), ctlOrganisme.Organisme)
                    db.Add(item.IdTypeCotisation, item.Libelle, item)
                Next

                If Not db Is Nothing AndAlso db.Count <> 0 Then

                    cmbTypeCotisation.Initialize(db)
                    Me.CompteElements()
                    ' MajAffiche after Initialize re-evaluates Validate against the newly selected
                    ' type.
                    Me.MajAffiche()

                    ' Returning here keeps a successful load from being cleared by the fallback
                    ' below.
                    Exit Sub    '<=== !!!

                End If

            End If

        End If

        cmbTypeCotisation.Clear()
        Me.MajAffiche()

    End Sub

    ''' <summary>
    ''' Loads invoices for the selected type. It sets CurrentModeValidation to the locked mode,
    ''' which OnCompteElements reads back through CurrentModeNombreValide, and calls SelectNone
    ''' before binding. A Nothing result binds the empty item type instead.
    ''' </summary>
    Private Sub LoadFactures()

        ' Suivant le mode paiement, chargement de la liste des états de ce mode

        Dim typeCotis As TypeCotisation = DirectCast(cmbTypeCotisation.SelectedModel, TypeCotisation)

        If Not typeCotis Is Nothing Then
            _ValidFactures = FactureValidationForBordereauCollection.Load(typeCotis)
            If _ValidFactures Is Nothing Then
                dBindFactures.DataSource = GetType(FactureValidationForBordereau)
            Else
                _ValidFactures.CurrentModeValidation = _ModePaiement
                _ValidFactures.SelectNone()
                dBindFactures.DataSource = _ValidFactures
            End If
            Me.MajAffiche()
        End If
    End Sub

    ''' <summary>
    ''' The status line shows the bound row count. txtNbValides shows the loaded collection's
    ''' CurrentModeNombreValide, or N/A when no collection is loaded.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(ByVal e As EventArgs)

        MyBase.OnCompteElements(e)

        StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}", dBindFactures.Count)
        txtNbValides.Text = If(_ValidFactures Is Nothing, "N/A", _ValidFactures.CurrentModeNombreValide.ToNumberString)

    End Sub

    ''' <summary>
    ''' Status message for the query phase raised by the base form.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)

        MyBase.BeginExecQueryAction(e)

        StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations ...")

    End Sub

    ''' <summary>
    ''' Status message for the data loading phase raised by the base form.
    ''' </summary>
    Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)

        MyBase.BeginLoadDataAction(e)

        StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...")

    End Sub

#End Region

#Region " Saisie code barre "


    ''' <summary>
    ''' Leaving the barcode box ends a scan the same way Enter does.
    ''' </summary>
    Private Sub txtLectureCodeBarre_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtLectureCodeBarre.LostFocus
        CheckCode()
    End Sub

    Private Sub txtLectureCodeBarre_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtLectureCodeBarre.KeyDown
        ' The key is marked handled, and CheckCode treats the current text as a complete scan.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            e.Handled = True
            CheckCode()
        End If
    End Sub

    ''' <summary>
    ''' Processes one scan and ignores blank text or a scan already in progress. A type code of 53
    ''' is treated as 60 and must then equal the selected type. The invoice is looked up in
    ''' _ValidFactures by order number and its amount is checked. Success validates, saves and
    ''' returns early, while every failure falls through to one error message. Both paths clear and
    ''' refocus the box and release the guard.
    ''' </summary>
    Private Sub CheckCode()

        ' En fait, la gestion principale des selections est fait par le code barre via cette fonction
        ' d'abord Vérifie le code barre
        ' Ensuite, on regarde s'il est associé à une facture du bordereau

        ' Note : la zone de texte code barre doit être vidée après traitement.

        Dim dataCodeBarre As CodeBarreCotisationElements

        ' Code barre Numero facture et Type cotisation
        ' Code barre numero adherent + code versement pour cotisation booleenne

        ' exp code barre restulante pour cotisation : 
        ' - 354310000000023698001500 : facture 354310000000023, type cot 698, montant 00150.0

        ' NOTE : 
        ' - txtLectureCodeBarre_LostFocus : quitte le champ : donc fin de saisie
        ' - txtLectureCodeBarre_KeyDown : touche enter enfoncé : fin de saisie


        If Not String.IsNullOrEmpty(txtLectureCodeBarre.Text.Trim) AndAlso Not _IsProcessingCodeBarre Then
            ' The guard is set before any dialog or focus change, so a LostFocus raised meanwhile
            ' cannot start a second pass.
            _IsProcessingCodeBarre = True
            ' A fresh instance gives the missing-type branch somewhere to put its message without
            ' parsing.
            dataCodeBarre = New CodeBarreCotisationElements

            ' recup du type de cotisation courant
            Dim typeCotis As TypeCotisation = DirectCast(cmbTypeCotisation.SelectedModel, TypeCotisation)

            If typeCotis Is Nothing Then
                dataCodeBarre.ErrorMessage = "Le type de cotisation courant n'est pas correctement configur�."
            Else

                Me.CursorSetHourglass()

                ' Parsing can set an error itself, and HasError is checked before any lookup.
                dataCodeBarre = CodeBarreCotisationHelper.ParseSequenceCodeBarre(txtLectureCodeBarre.Text)

                ' Message d'erreur ?
                If Not dataCodeBarre.HasError Then

                    ' On peut rechercher la facture associée

                    ' d'abord, si le code barre a été saisie ou auto, il faut vérifier que l'on correpond à l'état
                    If dataCodeBarre.CodeTypeCotisation = 53 Then
                        ' A barcode type of 53 is compared as 60, so such a scan is accepted when
                        ' the selected type is 60.
                        dataCodeBarre.CodeTypeCotisation = 60
                    End If

                    ' For a known but different type, the message names that type's organisation
                    ' and label. An unknown code gets a generic message.
                    If dataCodeBarre.CodeTypeCotisation <> typeCotis.IdTypeCotisation Then
                        If TypeCotisation.TypeCotisationExists(dataCodeBarre.CodeTypeCotisation) Then
                            dataCodeBarre.ErrorMessage = "Le code barre saisi correspond � une autre cat�gorie de cotisation, � savoir : {0} <{1}>.".ToFormatInvariant(TypeCotisation.GetTypeCotisation(dataCodeBarre.CodeTypeCotisation).Organisme.LibelleCourt, TypeCotisation.GetTypeCotisation(dataCodeBarre.CodeTypeCotisation).Libelle)
                        Else
                            dataCodeBarre.ErrorMessage = "Le code barre saisi correspond � une cat�gorie de cotisation inconnue."
                        End If

                    Else

                        ' on regarde si la facture est presente dans notre collection selectedFacture
                        Dim listfacture As IEnumerable(Of FactureValidationForBordereau) = From f In _ValidFactures Where f.NumeroOrdre = dataCodeBarre.FactureNumeroOrdre Select f

                        ' Matching is on NumeroOrdre only. A number absent from the loaded list is
                        ' reported padded to five digits, so 23 appears as 00023.
                        If Not listfacture.Any Then
                            ' aucune facture n'est présente,

                            dataCodeBarre.ErrorMessage = "Le code barre saisi (cotisation n�{0:D5}) ne correspond � aucune cotisation en attente de validation. Cette cotisation est peut-�tre d�j� pay�e ou annul�e.".ToFormatInvariant(dataCodeBarre.FactureNumeroOrdre)

                        Else

                            ' If several invoices share the number, the first in collection order
                            ' is used.
                            Dim curFacture As FactureValidationForBordereau = listfacture(0)

                            ' v�rifie montants versions 1 et 2
                            If dataCodeBarre.CodeBarreVersion = CodeBarreCotisationVersion.Version2 Then
                                ' Version 2 accepts the invoice when Total.Ttc equals either
                                ' Montant1 or Montant3. Any other version compares Net.Ttc with
                                ' Montant1 alone. Both comparisons use exact equality, so a
                                ' one-cent difference fails.
                                If Not (curFacture.Total.Ttc = dataCodeBarre.Montant1 Or curFacture.Total.Ttc = dataCodeBarre.Montant3) Then
                                    dataCodeBarre.ErrorMessage = "Les montants stock�s dans code barre saisi ({0:C2} et {1:C2}) ne peuvent �tre rapproch�s du montant actuel ({3:C2}) de la cotisation n�{2:D5}.".ToFormat(dataCodeBarre.Montant1, dataCodeBarre.Montant2, dataCodeBarre.FactureNumeroOrdre, curFacture.Total.Ttc)
                                End If
                            Else
                                ' Version 1 : lecture code barre paiement
                                If curFacture.Net.Ttc <> dataCodeBarre.Montant1 Then
                                    dataCodeBarre.ErrorMessage = "Le montant stock� dans code barre saisi ({0:C2}) ne correspond pas au montant actuel ({2:C2}) de la cotisation n�{1:D5}.".ToFormat(dataCodeBarre.Montant1, dataCodeBarre.FactureNumeroOrdre, curFacture.Total.Ttc)
                                End If
                            End If

                            ' Si toujours pas d'erreur
                            If String.IsNullOrEmpty(dataCodeBarre.ErrorMessage) Then
                                ' An invoice already carrying any validation code is rejected here
                                ' rather than toggled. Removing a validation goes through the grid
                                ' double-click.
                                If Not String.IsNullOrEmpty(curFacture.PaiementCodeTypeValidation) Then
                                    dataCodeBarre.ErrorMessage = "La cotisation n�{0:D5} est d�j� valid�e en mode <{1}>.".ToFormat(dataCodeBarre.FactureNumeroOrdre, curFacture.LibelleModePaiement)

                                Else
                                    ' The validation is written to the database immediately for
                                    ' each scan, with no confirmation step.
                                    curFacture.EnregistreValidation(_ModePaiement)
                                    curFacture.SaveToDatabase()

                                    ' selectionne via la binding source la ligne de la facture saisie par code barre
                                    Dim i As Integer = _ValidFactures.FindObjectIndexByDatabasePrimaryKey(curFacture.IdFacture)
                                    ' The index comes from _ValidFactures, which is the list bound
                                    ' to dBindFactures, so it serves as the binding position. With
                                    ' -1 the position is left unchanged.
                                    If i <> -1 Then
                                        dBindFactures.Position = i
                                        dBindFactures.ResetCurrentItem()
                                    End If
                                    Me.CompteElements()
                                    Me.CursorSetDefaut()

                                    ' On vide le champ code barre et on donne focus
                                    txtLectureCodeBarre.Text = String.Empty
                                    If Not txtLectureCodeBarre.Focused Then
                                        txtLectureCodeBarre.Focus()
                                    End If
                                    _IsProcessingCodeBarre = False


                                    ' Success returns here, so the error block below runs only for
                                    ' failures.
                                    Exit Sub    '<=== !!!

                                End If

                            End If

                        End If
                    End If

                End If

            End If

            ' DoEvents lets pending paint and input messages run before the modal error box opens.
            Application.DoEvents()

            UserMessage.MessageCritical("Lecture Code Barre non valide !", dataCodeBarre.ErrorMessage)
            Me.CompteElements()
            Me.CursorSetDefaut()

            ' Si erreur, echec de la recherche code barre
            ' On vide le champ code barre et on donne focus
            txtLectureCodeBarre.Text = String.Empty
            If Not txtLectureCodeBarre.Focused Then
                txtLectureCodeBarre.Focus()
            End If
            _IsProcessingCodeBarre = False

        End If
    End Sub

#End Region

#Region " Recherche sur nom "

    ''' <summary>
    ''' The value is added to the row index on each search step: +1 moves down and -1 moves up.
    ''' </summary>
    Private Enum DirectionRecherche
        Down = 1
        Up = -1
    End Enum

    ''' <summary>
    ''' The search box works only when locked with rows loaded. The arrow and erase buttons also
    ''' need non-empty search text.
    ''' </summary>
    Private Sub MajAfficheRechercheNom()
        txtRechercheNom.TextEnabled = (_ModeLocked And dBindFactures.Count > 0)
        Dim b As Boolean = ((Not String.IsNullOrEmpty(txtRechercheNom.Text)) And _ModeLocked And dBindFactures.Count > 0)
        btnRechNomErase.Enabled = b
        btnRechNomDown.Enabled = b
        btnRechNomUp.Enabled = b
    End Sub

    ''' <summary>
    ''' Walks rows from the current one in the given direction and checks whether the upper-cased
    ''' text of cell index 5 contains the upper-cased search text. Passing either end shows a
    ''' not-found message and moves to the last or first row. For example, from row 3 going down,
    ''' rows 4, 5 and so on are tested until one contains the text, and the position moves there.
    ''' </summary>
    Private Sub RechercheNom(ByVal sens As DirectionRecherche)
        Dim Texte As String = txtRechercheNom.Text.ToUpper

        Dim i As Integer = dGrid_Cotisations.CurrentRow.Index
        Dim dupliques As String

        ' After an earlier match, the not-found message says "autre " to show that no further
        ' match exists.
        If _RechercheSuccess Then dupliques = "autre " Else dupliques = String.Empty

        Do
            i = i + sens
            ' Both bounds are checked on every step, so the search stops at the list ends and does
            ' not wrap around.
            If i > dGrid_Cotisations.Rows.Count - 1 Or i < 0 Then
                If sens = DirectionRecherche.Down Then
                    UserMessage.MessageInformation("Aucune correspondance trouv�e.", ("Fin de liste atteinte !" & vbLf & vbLf & "Aucune {1}cotisation avec un nom contenant '{0}' n'a �t� trouv�e.").ToFormatInvariant(Texte, dupliques))
                    dBindFactures.Position = dBindFactures.Count - 1
                Else
                    UserMessage.MessageInformation("Aucune correspondance trouv�e.", ("D�but de liste atteint !" & vbLf & vbLf & "Aucune {1}cotisation avec un nom contenant '{0}' n'a �t� trouv�e").ToFormatInvariant(Texte, dupliques))
                    dBindFactures.Position = 0
                End If
                Exit Sub
            End If
        Loop Until dGrid_Cotisations.Rows(i).Cells(5).Value.ToString.ToUpper.Contains(Texte)
        dBindFactures.Position = i
        ' The flag is kept so that a later miss in either direction reads as "no other" match.
        _RechercheSuccess = True
    End Sub


    Private Sub btnRechNomDown_Click(sender As Object, e As EventArgs) Handles btnRechNomDown.Click
        RechercheNom(DirectionRecherche.Down)
    End Sub

    Private Sub btnRechNomUp_Click(sender As Object, e As EventArgs) Handles btnRechNomUp.Click
        RechercheNom(DirectionRecherche.Up)
    End Sub

    ''' <summary>
    ''' Any edit resets the flag, so a miss on new text is not worded as a further match.
    ''' </summary>
    Private Sub txtRechercheNom_TextChanged(sender As Object, e As EventArgs) Handles txtRechercheNom.TextChanged
        MajAfficheRechercheNom()
        _RechercheSuccess = False
    End Sub

    ''' <summary>
    ''' Clears the search, refocuses the box and disables the arrow and erase buttons through
    ''' MajAfficheRechercheNom.
    ''' </summary>
    Private Sub btnRechNomErase_Click(sender As Object, e As EventArgs) Handles btnRechNomErase.Click
        txtRechercheNom.Text = String.Empty
        txtRechercheNom.Focus()
        _RechercheSuccess = False
        MajAfficheRechercheNom()
    End Sub


#End Region

End Class
End Namespace
