Imports GallaTor
Imports GallaTor.Objets
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports Lordaren.Apps.GestIpg
Imports Lordaren.Facturation.Process.Export
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.UI
Imports Lordaren.InterServices.Objets
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions
Imports Microsoft.Extensions.DependencyInjection

Namespace Facturation.Winforms.KryptonToolkit.Controls
''' <summary>
''' Panel for one transfer slip at a time. Set CodeOrganisme (and CodeAnnee for new slips) before
''' loading or creating one; it raises events so the host can refresh lists and carry out
''' composition and letter actions.
''' </summary>
Public NotInheritable Class CtlMajBordereauTransDetteAtm
    Inherits GallaTor.Winforms.KryptonToolkit.Controls.KryptonUserControl

    ''' <summary>
    ''' Working object behind dBindBordereauATM. Once a slip is loaded it is the object returned by
    ''' Copy, not the caller's instance, and it stays Nothing while the panel is idle.
    ''' </summary>
    Private _BordTransDetteAtm As BordereauTransDetteAtm
    Private _Annee As Annee
    Private _Organisme As Organisme
    ''' <summary>
    ''' Aucun hides everything, Creation shows only the characteristics, and any other value is
    ''' treated as editing an existing slip by MajCtl.
    ''' </summary>
    Private _Mode As ModeMajObjet

#Region " Evènements "
#Region " Bordereau saisi ou mis à jour "
    Public Event BordereauTransDetteAtmUpdated As EventHandler(Of BordereauTransDetteAtmUpdatedEventArgs)

    Private Sub OnBordereauTransDetteAtmUpdated(ByVal e As BordereauTransDetteAtmUpdatedEventArgs)
        RaiseEvent BordereauTransDetteAtmUpdated(Me, e)
    End Sub

#End Region
#Region " Lancement d'une action sur un bordereau "

    ''' <summary>
    ''' Raised synchronously, so every action that follows it in this control runs after the host's
    ''' handler has returned.
    ''' </summary>
    Public Event BordereauTransDetteAtmActionRequested As EventHandler(Of BordereauTransDetteAtmEventArgs)

    Private Sub OnBordereauTransDetteAtmActionRequested(ByVal e As BordereauTransDetteAtmEventArgs)
        RaiseEvent BordereauTransDetteAtmActionRequested(Me, e)
    End Sub

#End Region
#End Region

#Region " Constructeur "

#Region " New "

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _Mode = ModeMajObjet.Aucun

        'Renseignement des composants
        If IsDesignerHosted = False Then
            ' Only at run time, so the designer host never runs the year fill.
            ctlCampagne.FillAnnees(2009)
        End If

    End Sub

#End Region

#End Region

#Region " Paramètres "

#Region " Concernant l'année "
    Public Property CodeAnnee As String
        Get
            If _Annee IsNot Nothing Then
                Return _Annee.Notation2Chiffres
            End If

            ' Empty, not Nothing, when no year is set; Btn_New does nothing in that case.
            Return String.Empty
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then
                ' Unlike CodeOrganisme, this setter does not refresh the controls.
                _Annee = Nothing
            Else
                _Annee = New Annee(value)
            End If
        End Set
    End Property

#End Region
#Region " Concernant l'organisme "

#Region " Propriété; pour définir l'organisme via l'ID "

    Public Property CodeOrganisme As String
        Get
            If _Organisme IsNot Nothing Then
                Return _Organisme.IdOrganisme
            End If

            Return String.Empty
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then
                _Organisme = Nothing
            Else
                ' Refreshing here is what enables or disables Btn_New for the new organisme.
                _Organisme = Organisme.GetOrganisme(value)
            End If

            MajCtl()
        End Set
    End Property

#End Region

#End Region

#End Region

#Region " Routines "

    Public Sub Reset()
        _BordTransDetteAtm = Nothing
        ' Rebinding to the type keeps the bound controls' schema while no slip is shown.
        dBindBordereauATM.DataSource = GetType(BordereauTransDetteAtm)
        _Mode = ModeMajObjet.Aucun
        'Maj des composants.
        MajCtl()
    End Sub

    Public Sub LoadBord(ByVal bord As BordereauTransDetteAtm)
        If bord Is Nothing Then
            Throw New ArgumentNullException("bord")
        End If

        'Si pas d'organisme prédéfini, sortie
        If _Organisme Is Nothing Then
            ' Without an organisme the slip is silently ignored, so CodeOrganisme must be set
            ' before LoadBord.
            Exit Sub
        End If

        'Enregistrement du bordereau de travail
        _BordTransDetteAtm = bord.Copy
        ' The binding edits the copy; the object passed in stays untouched until a save and
        ' reload.
        dBindBordereauATM.DataSource = _BordTransDetteAtm
        _Mode = ModeMajObjet.Modification

        'Maj des composants.
        MajCtl()
    End Sub

    Private Sub MajCtl()
        ' The else branch reads _BordTransDetteAtm, so it must only be reached when the slip is
        ' set, which this first test guarantees.
        If _BordTransDetteAtm Is Nothing Or _Mode = ModeMajObjet.Aucun Then
            'Désactivation des composants
            Btn_New.Enabled = (_Organisme IsNot Nothing)
            Btn_Effacer.Visible = False

            grpBoxCaracteristique.Visible = False
            grpBoxComposition.Visible = False
            Btn_Modifier.Visible = False
            Btn_Supprimer.Visible = False
            Btn_Imprimer.Visible = False
            btnPrintLettreAbandonCvo.Visible = False
            btnExportListeATM.Visible = False
        ElseIf _Mode = ModeMajObjet.Creation Then
            Btn_New.Enabled = False
            Btn_Effacer.Visible = True

            grpBoxCaracteristique.Visible = True
            grpBoxCaracteristique.Values.Description = String.Empty
            Btn_Creer.Visible = True
            txtDtValidation.Visible = False
            Btn_Valider.Visible = False
            Btn_OterValidation.Visible = False

            grpBoxComposition.Visible = False
            Btn_Modifier.Visible = False

            Btn_Supprimer.Visible = False
            Btn_Imprimer.Visible = False
            btnPrintLettreAbandonCvo.Visible = False
            btnExportListeATM.Visible = False
        Else
            Btn_New.Enabled = False
            Btn_Effacer.Visible = True

            grpBoxCaracteristique.Visible = True
            grpBoxCaracteristique.Values.Description = "ID: {0}".ToFormatInvariant(_BordTransDetteAtm.IdBordereauTransDetteAtm)
            Btn_Creer.Visible = False
            txtDtValidation.Visible = True
            Btn_Valider.Visible = True
            ' Validation needs at least one contribution; a slip with NombreCotisations = 0 cannot
            ' be validated.
            Btn_Valider.Enabled = (_BordTransDetteAtm.HasValidation = False) And (_BordTransDetteAtm.NombreCotisations > 0)
            Btn_OterValidation.Visible = True
            ' Validation can only be removed while no dispatch has been recorded for the slip.
            Btn_OterValidation.Enabled = _BordTransDetteAtm.HasValidation = True And _BordTransDetteAtm.HasEnvois = False
            ' Overrides the visibility set above: the date shows only once the slip is validated.
            txtDtValidation.Visible = _BordTransDetteAtm.HasValidation

            grpBoxComposition.Visible = True
            Btn_Modifier.Visible = True

            Btn_Supprimer.Visible = True
            ' A validated slip cannot be deleted; remove its validation first.
            Btn_Supprimer.Enabled = (_BordTransDetteAtm.HasValidation = False)
            Btn_Imprimer.Visible = True
            Btn_Imprimer.Enabled = (_BordTransDetteAtm.NombreCotisations > 0)
            btnPrintLettreAbandonCvo.Visible = True
            ' The letter and the export are only offered on a validated slip.
            btnPrintLettreAbandonCvo.Enabled = _BordTransDetteAtm.HasValidation
            btnExportListeATM.Visible = True
            btnExportListeATM.Enabled = _BordTransDetteAtm.HasValidation
        End If
    End Sub

    Private Sub OpenCompositionBordereau()
        ' Reads as (Is Nothing) = False, that is, a slip is loaded.
        If _BordTransDetteAtm Is Nothing = False Then
            ' The host shows the composition while handling this event; only after it returns is
            ' the slip reloaded to pick up its new totals.
            OnBordereauTransDetteAtmActionRequested(New BordereauTransDetteAtmEventArgs(_BordTransDetteAtm, BordereauTransDetteAtmAction.CompositionBordereau))

            'Mise à jour de l'objet
            _BordTransDetteAtm.Reload()

            ' LoadBord then takes a fresh copy of the reloaded slip and puts the panel back in
            ' edit mode.
            OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.MiseAJour))

            'Renvoi du bordereau
            LoadBord(_BordTransDetteAtm)
        End If
    End Sub

    Private Sub Btn_New_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_New.Click
        'Si pas d'organisme renseigné ou pas d'année de renseigné, sortie
        If _Organisme Is Nothing OrElse _Annee Is Nothing Then
            Exit Sub
        End If

        'Init du curseur en attente
        ParentCursorSetHourglass()

        'Nouveau BTDA
        Dim btda As New BordereauTransDetteAtm With {.AnneeComptable = _Annee, .CodeOrganisme = _Organisme.IdOrganisme, .Campagne = _Annee}
        ' The campaign starts equal to the accounting year; ctlCampagne can change it, since its
        ' binding updates on each property change.
        _BordTransDetteAtm = btda
        dBindBordereauATM.DataSource = _BordTransDetteAtm
        btnCompositionCotis.Focus()
        _Mode = ModeMajObjet.Creation

        'Maj actualisation des composants.
        MajCtl()

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
    End Sub

    Private Sub Btn_Effacer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Effacer.Click
        ParentCursorSetHourglass()
        Reset()
        ParentCursorSetDefaut()
    End Sub

    ''' <summary>
    ''' This button is enabled only on a validated slip, so reaching it with no slip just clears the
    ''' panel.
    ''' </summary>
    Private Sub btnPrintLettreAbandonCvo_Click(sender As Object, e As EventArgs) Handles btnPrintLettreAbandonCvo.Click
        If _BordTransDetteAtm Is Nothing Then
            Reset()
            Exit Sub
        End If

        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Chargement et ouverture des factures (pour l'impression) du bordereau {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ' Status is set before the request because the handler may take a while.
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Ouvrir, msg)

        'Pour chaque ligne ouvrable, on va donc ouvrir le fichier correspondant.  
        OnBordereauTransDetteAtmActionRequested(New BordereauTransDetteAtmEventArgs(_BordTransDetteAtm, BordereauTransDetteAtmAction.ImprimerLettreCoproCVOAsynchrone))

        'Maj de l'affichage des action sur le ruban
        ParentResetAllStatusInfo()

        'Curseur par défaut
        ParentCursorSetDefaut()

        'Mise à jour de l'objet
        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.MiseAJour))

        'Init de l'interface
        Reset()
    End Sub

    ''' <summary>
    ''' Printing reads the current object as shown; it does not save pending edits.
    ''' </summary>
    Private Sub Btn_Imprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Imprimer.Click
        If _BordTransDetteAtm Is Nothing Then
            Exit Sub
        End If

        ' Using disposes the print form once the modal dialog closes.
        Using fen As New PrintEtatBordereauTransDetteAtm(Me.Services)
            fen.Init(_BordTransDetteAtm, "Facturation - Impression d'un bordereau de transfert de dette à l'A.T.M")
            fen.ShowDialog(InitialFormPosition.CenterParentForm, ParentForm)
        End Using
    End Sub

    Private Sub Btn_Creer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Creer.Click
        If _BordTransDetteAtm Is Nothing Then
            Exit Sub
        End If

        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Enregristrement de la création du bordereau de transfert de dette ATM {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ' Each save below follows the same order: save, then reload, then notify the host, so
        ' listeners always get the stored state; on failure nothing is reloaded or announced.
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Disquette, msg)

        'Save du bordereau
        If _BordTransDetteAtm.SaveToDatabase() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Sortie
            Exit Sub
        End If

        'Rechargement de l'objet
        _BordTransDetteAtm.Reload()

        ' LoadBord switches the mode to edit so the ID and the validation buttons appear before
        ' the composition opens.
        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.Creation))

        'Maj actualisation des composants; cela va mettre _mode à modif
        LoadBord(_BordTransDetteAtm)

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()

        ' A newly created slip goes straight to its composition, since it cannot be validated
        ' while it holds no contribution.
        OpenCompositionBordereau()
    End Sub

    Private Sub Btn_Modifier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Modifier.Click
        If _BordTransDetteAtm Is Nothing Then
            Exit Sub
        End If

        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Enregristrement de la modification du bordereau de transfert de dette ATM {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Disquette, msg)

        'Save du bordereau
        If _BordTransDetteAtm.SaveToDatabase() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Sortie
            Exit Sub
        End If

        'Rechargement de l'objet
        _BordTransDetteAtm.Reload()

        ' After a change is saved the panel is cleared, so the user has to reload the slip to keep
        ' working on it.
        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.MiseAJour))

        'Maj actualisation des composants
        Reset()

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()
    End Sub

    Private Sub Btn_OterValidation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_OterValidation.Click
        ' No null check: this button is visible only in edit mode, where a slip is always loaded.
        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Enregristrement de la suppression de la validation du bordereau de transfert de dette ATM {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Disquette, msg)

        'On supprime la validation
        _BordTransDetteAtm.OterValidationBordereauAtm()

        'Save du bordereau
        If _BordTransDetteAtm.SaveToDatabase() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Sortie
            Exit Sub
        End If

        'Rechargement de l'objet
        _BordTransDetteAtm.Reload()

        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.MiseAJour))

        'Maj actualisation des composants
        MajCtl()

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()
    End Sub

    Private Sub Btn_Valider_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Valider.Click
        ' Like removing validation, this relies on the button being shown only when a slip is
        ' loaded.
        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Enregristrement de la validation du bordereau de transfert de dette ATM {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Disquette, msg)

        'Validation du bordereau
        _BordTransDetteAtm.ValiderBordereauAtm()

        'Save du bordereau
        If _BordTransDetteAtm.SaveToDatabase() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Sortie
            Exit Sub
        End If

        'Rechargement de l'objet
        _BordTransDetteAtm.Reload()

        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.MiseAJour))

        'Maj actualisation des composants
        MajCtl()

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()
    End Sub

    Private Sub Btn_Supprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Supprimer.Click
        If _BordTransDetteAtm Is Nothing Then
            Exit Sub
        End If

        ParentCursorSetHourglass()

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        Dim msg As String = "Enregristrement de la suppression du bodereau de transfert de dette ATM {0} en cours ...".ToFormatInvariant(_BordTransDetteAtm.LibelleNumeroBordereauTransDetteAtmComplet)
        ParentStatusSetInfo(Global.GallaTor.UI.Core.FormIcons.Disquette, msg)

        'Suppression du bordereau
        If _BordTransDetteAtm.Delete() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Sortie
            Exit Sub
        End If

        If _BordTransDetteAtm.SaveToDatabase() = False Then
            'Réinit du curseur par défaut
            ParentCursorSetDefaut()
            ParentResetAllStatusInfo()

            'Maj actualisation des composants
            Reset()

            'Sortie
            Exit Sub
        End If

        ' The deletion is announced only after the save succeeds.
        OnBordereauTransDetteAtmUpdated(New BordereauTransDetteAtmUpdatedEventArgs(_BordTransDetteAtm, ActionRealiseSurObjet.Suppression))

        'Maj actualisation des composants
        Reset()

        'Réinit du curseur par défaut
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()
    End Sub

    Private Sub btnCompositionCotis_Click(sender As Object, e As EventArgs) Handles btnCompositionCotis.Click
        OpenCompositionBordereau()
    End Sub

    Private Sub btnExportListeATM_Click(sender As Object, e As EventArgs) Handles btnExportListeATM.Click
        dialFolder.Description = "Choisissez l'emplacement où les fichiers d'export des impayés ATM seront générés."
        ' Cancelling the folder choice leaves everything untouched.
        If dialFolder.ShowDialog(Me) <> DialogResult.OK Then
            Exit Sub
        End If
        Dim folderPath As String = dialFolder.SelectedPath

        If String.IsNullOrEmpty(folderPath) Then
            Exit Sub
        End If

        Dim folder As IO.DirectoryInfo = New IO.DirectoryInfo(folderPath)

        'Affichage de l'info indiquant que le bilan est en cours de calcul
        ParentCursorSetHourglass()
        ParentStatusSetInfo(FormIcons.Disquette, "Création des fichiers d'impayés pour l'ATM ...")
        Dim exp As ExportXlsImpayeAtmV2 = New ExportXlsImpayeAtmV2(Me.Services, folder, _BordTransDetteAtm)
        ' The user is asked about recording the dispatch only when the files were created.
        If exp.CreateFiles() Then
            Dim msg As String = "Voulez-vous enregistrer cet envoi à l'ATM ?"
            Dim reponse As UserMessageResponse = UserMessage.MessageQuestion(MessageQuestionType.OuiNon, "Enregistrer cet envoi ?", msg)

            If reponse = UserMessageResponse.Yes Then

                'get runtime gestion ipg
                Dim settings As GestIpgRuntimeSettings = Microsoft.Extensions.DependencyInjection.ServiceProviderServiceExtensions.GetRequiredService(Of GestIpgRuntimeSettings)(Me.Services)
                ' Stores the date without its time and the current application user's name.
                Dim dette As New BordereauTransDetteAtmEnvoi(_BordTransDetteAtm, DateTime.Now.Date, settings.User.Nom)
                dette.SaveToDatabase()
                ' Reloading makes HasEnvois reflect the new dispatch; ResetBindings refreshes the
                ' bound fields and MajCtl the button states.
                _BordTransDetteAtm.Reload()
                'Update the dataBinding if necessary
                dBindBordereauATM.ResetBindings(False)
                MajCtl()
            End If
        End If
        ParentCursorSetDefaut()
        ParentResetAllStatusInfo()
    End Sub
#End Region

End Class
End Namespace
