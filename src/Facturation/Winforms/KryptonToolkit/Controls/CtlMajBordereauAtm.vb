Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.Interfaces
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms

Namespace Facturation.Winforms.KryptonToolkit.Controls
''' <summary>
''' Classe CtlMajBordereauAtm.
''' Contrôle de saisie des bordereaux ATM
''' </summary>
''' <inheritdoc cref="GallaTor.Winforms.KryptonToolkit.Controls.KryptonUserControl"/>
Public NotInheritable Class CtlMajBordereauAtm
  Inherits GallaTor.Winforms.KryptonToolkit.Controls.KryptonUserControl

#Region "Evènements"
  ''' <summary>
  ''' Evènement de mise à jour d'un bordereau ATM
  ''' </summary>
  Public Event BordereauAtmUpdated As EventHandler(Of Objets.BordereauAtmUpdatedEventArgs)

  Private Sub OnBordereauAtmUpdated(e As Objets.BordereauAtmUpdatedEventArgs)
    RaiseEvent BordereauAtmUpdated(Me, e)
  End Sub

  ''' <summary>
  ''' Evènement de demande d'action sur un bordereau ATM
  ''' </summary>
  Public Event BordereauAtmActionRequested As EventHandler(Of UI.BordereauAtmEventArgs)

  Private Sub OnBordereauAtmActionRequested(e As UI.BordereauAtmEventArgs)
    RaiseEvent BordereauAtmActionRequested(Me, e)
  End Sub

#End Region

#Region "Declatrations privées"
  Private _BordAtm As Objets.BordereauAtm
  Private _Annee As Annee
  Private _Organisme As InterServices.Objets.Organisme
  Private _Mode As ModeMajObjet
#End Region

#Region "Constructeur"

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' The control starts empty, showing only the New button.
    _Mode = ModeMajObjet.Reset
  End Sub
#End Region

#Region "Propriétés"
  ''' <summary>
  ''' Propriété code Année
  ''' </summary>
  ''' <value>Code année (String)</value>
  ''' <returns>Code année (String)</returns>
  Public Property CodeAnnee As String
    Get
      If _Annee IsNot Nothing Then
        Return _Annee.Notation2Chiffres
      End If
      Return String.Empty
    End Get
    Set(value As String)
      ' An empty code clears the year. Unlike CodeOrganisme, this setter does not refresh the
      ' buttons, and Btn_New_Click exits silently while no year is set.
      _Annee = If(String.IsNullOrEmpty(value), Nothing, New Annee(value))
    End Set
  End Property

  ''' <summary>
  ''' Propriété code organisme
  ''' </summary>
  ''' <value>Code de l'organisme (String)</value>
  ''' <returns>Code del'organisme(String)</returns>
  Public Property CodeOrganisme As String
    Get
      If _Organisme IsNot Nothing Then
        Return _Organisme.IdOrganisme
      End If
      Return String.Empty
    End Get
    Set(value As String)
      ' Changing the organisme refreshes the buttons straight away, so an empty code disables New.
      _Organisme = If(String.IsNullOrEmpty(value), Nothing, InterServices.Objets.Organisme.GetOrganisme(value))
      MajCtl()
    End Set
  End Property

#End Region

#Region "Méthodes"
  ''' <summary>
  ''' Reset du contrôle
  ''' </summary>
  Public Sub Reset()
    _BordAtm = Nothing
    ' Binding back to the type keeps the field bindings valid while no object is loaded.
    dBindBordereauATM.DataSource = GetType(Objets.BordereauAtm)
    _Mode = ModeMajObjet.Reset
    MajCtl()
  End Sub

  ''' <summary>
  ''' Chargement d'un bordereau ATM pour permettre sa modification
  ''' </summary>
  ''' <param name="bord">Bordereau_ATM à charger dans le contrôle</param>
  Public Sub LoadBord(bord As Objets.BordereauAtm)
    If bord Is Nothing Then Throw New ArgumentNullException(NameOf(bord))
    ' Without an organisme the call is silently ignored: the binding, the mode and the buttons all
    ' keep their previous state.
    If _Organisme Is Nothing Then Exit Sub
    ' The control binds and edits whatever bord.Copy returns, not the caller's instance, so edits
    ' reach the caller only through SaveToDatabase and the BordereauAtmUpdated event.
    _BordAtm = bord.Copy
    dBindBordereauATM.DataSource = _BordAtm
    _Mode = ModeMajObjet.Update
    MajCtl()
  End Sub

  ''' <summary>
  ''' Mise à jour du contrôle
  ''' </summary>
  Private Sub MajCtl()
    ' Either no slip or Reset mode shows only the New button, and it is enabled only once an
    ' organisme is set.
    If _BordAtm Is Nothing Or _Mode = ModeMajObjet.Reset Then
      Me.Btn_New.Enabled = _Organisme IsNot Nothing
      Me.Btn_Effacer.Visible = False
      Me.grpBoxCaracteristique.Visible = False
      Me.grpBoxComposition.Visible = False
      Me.Btn_Modifier.Visible = False
      Me.Btn_Supprimer.Visible = False
      Me.Btn_Imprimer.Visible = False
      Exit Sub
    End If
    If _Mode = ModeMajObjet.Create Then
      Me.Btn_New.Enabled = False
      Me.Btn_Effacer.Visible = True
      Me.grpBoxCaracteristique.Visible = True
      Me.grpBoxCaracteristique.Values.Description = String.Empty
      Me.Btn_Creer.Visible = True
      Me.txtDtValidation.Visible = False
      Me.Btn_Valider.Visible = False
      Me.Btn_OterValidation.Visible = False
      Me.grpBoxComposition.Visible = False
      Me.Btn_Modifier.Visible = False
      Me.Btn_Supprimer.Visible = False
      Me.Btn_Imprimer.Visible = False
      Exit Sub
    End If
    ' MODE : Update
    Me.Btn_New.Enabled = False
    Me.Btn_Effacer.Visible = True
    Me.grpBoxCaracteristique.Visible = True
    ' In Update mode the group caption shows the slip ID; Create mode clears it.
    Me.grpBoxCaracteristique.Values.Description = "ID: {0}".ToFormatInvariant(Me._BordAtm.IdBordereauAtm)
    Me.Btn_Creer.Visible = False
    Me.txtDtValidation.Visible = True
    Me.Btn_Valider.Visible = True
    ' Validation needs an unvalidated slip that holds at least one element.
    Me.Btn_Valider.Enabled = Not Me._BordAtm.HasValidation And Me._BordAtm.NombreElements > 0
    Me.Btn_OterValidation.Visible = True
    Me.Btn_OterValidation.Enabled = Me._BordAtm.HasValidation
    ' This overrides the Visible set above, so the validation date appears only on a validated
    ' slip.
    Me.txtDtValidation.Visible = Me._BordAtm.HasValidation
    Me.grpBoxComposition.Visible = True
    Me.Btn_Modifier.Visible = True
    Me.Btn_Supprimer.Visible = True
    ' A validated slip cannot be deleted until its validation is removed.
    Me.Btn_Supprimer.Enabled = Not Me._BordAtm.HasValidation
    Me.Btn_Imprimer.Visible = True
    ' Printing an empty slip is not offered.
    Me.Btn_Imprimer.Enabled = Me._BordAtm.NombreElements > 0
  End Sub

  Private Sub OpenCompositionBordereau()
    If _BordAtm Is Nothing Then Exit Sub
    ' Handlers run synchronously, so the composition editor opened by the host has finished before
    ' Reload runs, and the reload picks up its changes.
    OnBordereauAtmActionRequested(New UI.BordereauAtmEventArgs(Me._BordAtm, UI.BordereauAtmAction.CompositionBordereau))
    Me._BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    ' Rebinding through LoadBord puts the reloaded object back on the screen and refreshes the
    ' button states.
    LoadBord(Me._BordAtm)
  End Sub

  Private Sub OpenCompositionTitres()
    If _BordAtm Is Nothing Then Exit Sub
    ' Same sequence as the slip composition: host action, reload, notify, rebind.
    OnBordereauAtmActionRequested(New UI.BordereauAtmEventArgs(Me._BordAtm, UI.BordereauAtmAction.CompositionTitres))
    Me._BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    LoadBord(Me._BordAtm)
  End Sub
#End Region

#Region "Evènements boutons"
  ''' <summary>
  ''' Bouton d'ouverture de la saisie d'un nouveau bordereau ATM
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_New_Click(sender As Object, e As EventArgs) Handles Btn_New.Click
    If _Organisme Is Nothing Then Exit Sub
    If _Annee Is Nothing Then Exit Sub
    ParentCursorSetHourglass()
    Dim b As New Objets.BordereauAtm With {.AnneeComptable = _Annee, _
                                           .CodeOrganisme = _Organisme.IdOrganisme}
    ' The new slip exists only in memory until Btn_Creer saves it.
    _BordAtm = b
    dBindBordereauATM.DataSource = _BordAtm
    Me.btnCompositionBord.Focus()
    _Mode = ModeMajObjet.Create
    MajCtl()
    ParentCursorSetDefaut()
  End Sub

  ''' <summary>
  ''' Bouton de reset du contrôle
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Effacer_Click(sender As Object, e As EventArgs) Handles Btn_Effacer.Click
    ParentCursorSetHourglass()
    Reset()
    ParentCursorSetDefaut()
  End Sub

  ''' <summary>
  ''' Bouton d'impression d'un bordereau
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Imprimer_Click(sender As Object, e As EventArgs) Handles Btn_Imprimer.Click
    If _BordAtm Is Nothing Then Exit Sub
    Dim choixListe As New StringComboItemCollection
    ' Each key maps to the report model printed for that choice.
    choixListe.Add(New StringComboItem("1", "Liste de pièces comptables (Bordereaux et titres)", Editions.Etats.ModeleBordereauAtm.BordaxPiecesComptables))
    choixListe.Add(New StringComboItem("2", "Liste de cheptels", Editions.Etats.ModeleBordereauAtm.ListeCheptels))
    Using f As New Forms.Editions.PrintEtatBordereauAtm(Services)
      f.Init(_BordAtm, "Facturation - Impression d'un bordereau de reversement A.T.M", choixListe)
      f.ShowDialog(InitialFormPosition.CentreEcran, ParentForm)
    End Using
  End Sub

  ''' <summary>
  ''' Bouton de création d'un bordereau
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Creer_Click(sender As Object, e As EventArgs) Handles Btn_Creer.Click
    If _BordAtm Is Nothing Then Exit Sub
    ParentCursorSetHourglass()
    Dim msg As String = ("Enregristrement de la création du bordereau ATM " & _
                        "{0} en cours ...").ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet)
    ParentStatusSetInfo(FormIcons.Disquette, msg)
    ' If the save fails, the control stays in Create mode with the entered values, so the user can
    ' retry.
    If Not _BordAtm.SaveToDatabase() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      Exit Sub
    End If
    ' Order: reload the saved state, tell the host with a Create action, switch to Update mode
    ' through LoadBord, then open the composition editor.
    _BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Create))
    LoadBord(Me._BordAtm)
    ParentCursorSetDefaut()
    ParentResetAllStatusInfo()

    OpenCompositionBordereau()
  End Sub

  ''' <summary>
  ''' Bouton de modification d'un bordereau. Le numéro d'ordre n'est pas modifiable après création du bordereau.
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Modifier_Click(sender As Object, e As EventArgs) Handles Btn_Modifier.Click
    If _BordAtm Is Nothing Then Exit Sub
    ParentCursorSetHourglass()
    Dim msg As String = ("Enregristrement de la modification du bordereau ATM " & _
                        "{0} en cours ...").ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet)
    ParentStatusSetInfo(FormIcons.Disquette, msg)
    If Not _BordAtm.SaveToDatabase() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      Exit Sub
    End If
    _BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    ' After a modification the control is emptied rather than kept on the slip.
    Reset()
    ParentCursorSetDefaut()
    ParentResetAllStatusInfo()
  End Sub

  ''' <summary>
  ''' Bouton de suppression de la date de validation d'un bordereau / Remise à "non validé" d'un bordereau 
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_OterValidation_Click(sender As Object, e As EventArgs) Handles Btn_OterValidation.Click
    ParentCursorSetHourglass()
    Dim msg As String = ("Enregristrement de la suppression de la validation du bordereau ATM " & _
                        "{0} en cours ...").ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet)
    ParentStatusSetInfo(FormIcons.Disquette, msg)
    ' The validation is removed on the object first; the screen state is rebuilt by MajCtl only
    ' after the save and reload succeed.
    _BordAtm.OterValidationBordereauAtm()
    If Not _BordAtm.SaveToDatabase() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      Exit Sub
    End If
    _BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    MajCtl()
    ParentCursorSetDefaut()
    ParentResetAllStatusInfo()
  End Sub

  ''' <summary>
  ''' Bouton de validation d'un bordereau
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Valider_Click(sender As Object, e As EventArgs) Handles Btn_Valider.Click
    ParentCursorSetHourglass()
    Dim msg As String = ("Enregristrement de la validation du bordereauATM " & _
                        "{0} en cours ...").ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet)
    ParentStatusSetInfo(FormIcons.Disquette, msg)
    ' Same order as removing the validation: change the object, save, reload, notify, refresh.
    _BordAtm.ValiderBordereauAtm()
    If Not _BordAtm.SaveToDatabase() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      Exit Sub
    End If
    _BordAtm.Reload()
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    MajCtl()
    ParentCursorSetDefaut()
    ParentResetAllStatusInfo()
  End Sub

  ''' <summary>
  ''' Bouton de suppression d'un bordereau  
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Supprimer_Click(sender As Object, e As EventArgs) Handles Btn_Supprimer.Click
    If _BordAtm Is Nothing Then Exit Sub
    ParentCursorSetHourglass()
    Dim msg As String = ("Enregristrement de la suppression du bodereau ATM " & _
                        "{0} en cours ...").ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet)
    ParentStatusSetInfo(FormIcons.Disquette, msg)
    ' Deletion takes two steps, Delete followed by SaveToDatabase. If Delete fails, the slip stays
    ' loaded.
    If Not _BordAtm.Delete() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      Exit Sub
    End If
    If Not _BordAtm.SaveToDatabase() Then
      ParentCursorSetDefaut()
      ParentResetAllStatusInfo()
      ' If the save after Delete fails, the control is still emptied, but no Delete event is
      ' raised.
      Reset()
      Exit Sub
    End If
    ' There is no reload here; the event carries the object as it stood after Delete.
    OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Delete))
    Reset()
    ParentCursorSetDefaut()
    ParentResetAllStatusInfo()
  End Sub

  ''' <summary>
  ''' Bouton d'ouverture de la saisie de composition d'un bordereau
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub btnCompositionBord_Click(sender As Object, e As EventArgs) Handles btnCompositionBord.Click
    OpenCompositionBordereau()
  End Sub


  Private Sub btnCompositionTitres_Click(sender As Object, e As EventArgs) Handles btnCompositionTitres.Click
    OpenCompositionTitres()
  End Sub

  ''' <summary>
  ''' Bouton de génération du bilan comptable factures/bordereaux
  ''' </summary>
  ''' <param name="sender">Objet ayant raisé l'évènement (Object)</param>
  ''' <param name="e">Argument événement (EventArgs)</param>
  Private Sub Btn_Bilan_Click(sender As Object, e As EventArgs) Handles Btn_Bilan.Click
    ' With no slip loaded, the summary button just returns the control to its empty state.
    If _BordAtm Is Nothing Then
      Reset()
      Exit Sub
    End If
    ParentCursorSetHourglass()
    Const msg1 As String = "Chargement et ouverture du bilan du bordereau de reversement {0} " & _
                           "en cours ..."
    ParentStatusSetInfo(FormIcons.Ouvrir, msg1.ToFormatInvariant(_BordAtm.LibelleNumeroBordereauAtmComplet))
    OnBordereauAtmActionRequested(New UI.BordereauAtmEventArgs(Me._BordAtm, UI.BordereauAtmAction.BilanComptable))
    ' A BilanComptable handler may call the public Reset, which sets _BordAtm to Nothing, so it is
    ' checked again before notifying.
    If _BordAtm IsNot Nothing Then
      OnBordereauAtmUpdated(New Objets.BordereauAtmUpdatedEventArgs(Me._BordAtm, ActionRealiseSurObjet.Update))
    End If
    ParentResetAllStatusInfo()
    ParentCursorSetDefaut()
  End Sub


#End Region

End Class
End Namespace
