' Shows the slips (bordereaux) of one accounting year and one organisme in a grid and drives the
' editing control ucMajBordereau beside it. Changing the year or the organisme resets the editor,
' gives it the new codes and calls LoadBordereaux, which fills _Bordereaux newest first and binds
' it through dBindBordereaux. MajAffiche then shows or hides the accounting columns for that year,
' and CompteElements refreshes the totals. Changes saved in the editor come back through
' BordereauUpdated and are merged into _Bordereaux. _LockControlReset keeps the rebinding from
' clearing the editor.
Imports GallaTor.Extensions
Imports GallaTor.Objets.References
Imports GallaTor.TimeDateHelpers
Imports GallaTor.UI.Core
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Public NotInheritable Class GestBordereaux
  Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

  Sub New(services As IServiceProvider)
    MyBase.New(services)
    Me.InitializeComponent()
  End Sub

  Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load
    ' Left False so that any later change of selection in the grid resets the editor.
    Me._LockControlReset = False

    '--- Charge les exercices comptables dans le combo ------------------------
    Me.ctlAnnee.FillAnnees(2000, Date.Now.Year + 1)
    ' The year defaults to the current one, picked from a list running from 2000 to next year.
    Me.ctlAnnee.Annee = New Annee(Date.Now.Year)

    ' Paired with DisconnectBaseFormEvents in FormClosing, so the editor's events stop reaching
    ' the form once it closes.
    Me.ConnectBaseFormEvents(Me.ucMajBordereau)

    '--- Initialise les colonnes ----------------------------------------------
    Me.MajAffiche()

    Me.InitBordereaux()

    Me.ucMajBordereau.Reset()
  End Sub

  Private Sub GestBordereaux_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Me.DisconnectBaseFormEvents(Me.ucMajBordereau)
  End Sub

  Private Sub dGrid_Cotisations_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_Bordereaux.DoubleClick
    Dim vBordereau As Bordereau

    ' TryCast gives Nothing when no row is current, and then the double-click does nothing.
    vBordereau = TryCast(Me.dBindBordereaux.Current, Bordereau)

    If vBordereau IsNot Nothing Then
      Me.CursorSetHourglass()

      ' The editor receives the result of Copy, not the instance bound to the grid; its saved
      ' changes come back through BordereauUpdated.
      Me.ucMajBordereau.LoadBordereau(vBordereau.Copy)

      Me.CursorSetDefaut()
    End If
  End Sub

  Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
    Me.Close()
  End Sub

  Private Sub btnReloadOctagri_Click(sender As Object, e As EventArgs) Handles btnReloadOctagri.Click
  End Sub

  Private Sub InitBordereaux()
    ' With AutoGenerateColumns off, only the columns declared on the grid are shown, so the col…
    ' columns toggled in MajAffiche stay under control.
    Me.dGrid_Bordereaux.AutoGenerateColumns = False
    Me.dGrid_Bordereaux.DataSource = Me.dBindBordereaux
  End Sub

  Private Sub MajAffiche()
    Dim ShowComptaMuse As Boolean
    Dim ShowOctagri As Boolean

    If (Me.ctlOrganisme.Organisme IsNot Nothing) AndAlso (Me.ctlAnnee.Annee IsNot Nothing) Then
      Dim vOptionsComptabilite As OptionsComptabilite

      vOptionsComptabilite = Me.ctlOrganisme.Organisme.GetOptions(Me.ctlAnnee.Annee.PremierJour)

      ' For example, year 2015 with Muse accounting shows the three title columns but hides the
      ' Octagri button, which needs 2021 or later.
      ShowComptaMuse = (Me.ctlAnnee.Annee >= 2011) And vOptionsComptabilite.EstComptabiliteMuse
      ShowOctagri = (Me.ctlAnnee.Annee >= 2021) And vOptionsComptabilite.UsesOctagri
    Else
      ShowComptaMuse = False
      ShowOctagri = False
    End If

    Me.colIconeEnvoiFichierCompta.Visible = ShowComptaMuse
    Me.colNombreTitresRenseignes.Visible = ShowComptaMuse
    Me.colTitresCompletes.Visible = ShowComptaMuse
    Me.btnReloadOctagri.Visible = ShowOctagri

    Me.CompteElements()
  End Sub

  ''' <summary>
  ''' Bound list of slips, sorted by NumeroOrdre descending; it is Nothing until the first load, a
  ''' case OnCompteElements handles.
  ''' </summary>
  Private _Bordereaux As BordereauCollection

  Public Sub LoadBordereaux()
    ' Does nothing before the form has loaded or while either selector is empty.
    If Me.Loaded AndAlso (Me.ctlAnnee.Annee IsNot Nothing) AndAlso (Me.ctlOrganisme.Organisme IsNot Nothing) Then
      Dim vBordereaux As BordereauCollection

      Me.CursorSetHourglass()

      Me.ucMajBordereau.CodeAnneeComptable = Me.ctlAnnee.Annee.Notation2Chiffres
      Me.ucMajBordereau.CodeOrganisme = Me.ctlOrganisme.Organisme.IdOrganisme

      Me.ResetActions()

      ' The form's handler is passed so the base form can show query and load progress (see
      ' BeginExecQueryAction and BeginLoadDataAction).
      vBordereaux = BordereauCollection.Load(Me.ctlAnnee.Annee.ToOldAnnee, Me.ctlOrganisme.Organisme, False, AddressOf Me.HandleBaseFormEvents)

      ' A new empty collection is bound even when nothing comes back, so the grid is emptied
      ' rather than keeping the previous slips.
      Me._Bordereaux = BordereauCollection.NewInstance

      If vBordereaux IsNot Nothing Then
        ' NumeroOrdre 12, 11, 10 appear in that order, so the newest slip is at the top.
        Me._Bordereaux.Fill(True, False, vBordereaux.OrderByDescending(Function(b) b.NumeroOrdre), False)
      End If

      Me.dBindBordereaux.Position = 0
      Me.dBindBordereaux.DataSource = Me._Bordereaux

      Me.InitBordereaux()

      Me.MajAffiche()

      Me.CursorSetDefaut()
    End If

  End Sub

  Protected Overrides Sub OnCompteElements(e As EventArgs)
    MyBase.OnCompteElements(e)

    Me.txtNbBordereaux.Value = Me.dBindBordereaux.Count

    ' With nothing loaded yet, the totals show zero.
    If Me._Bordereaux Is Nothing Then
      Me.txtSommeTotale.Text = 0.0D.ToCurrencyString(2)
      Me.txtNbPaiements.Value = 0
    Else
      Me.txtSommeTotale.Text = Me._Bordereaux.SommeTotale.ToCurrencyString(2)
      Me.txtNbPaiements.Value = Me._Bordereaux.NombreTotalPaiements
    End If

    Me.StatusSetInfo(FormIcons.Information, "Nb bordereaux : {0}", Me.dBindBordereaux.Count)
  End Sub

  Protected Overrides Sub BeginExecQueryAction(e As GallaTor.Data.BeginExecQueryEventArgs)
    MyBase.BeginExecQueryAction(e)
    Me.StatusSetInfo(FormIcons.Loupe, "Recherche des bordereaux ...")
  End Sub

  Protected Overrides Sub BeginLoadDataAction(e As GallaTor.Data.BeginLoadDataEventArgs)
    MyBase.BeginLoadDataAction(e)
    Me.StatusSetInfo(FormIcons.Import, "Chargement des bordereaux ...")
  End Sub

  Private Sub ucMajBordereau_BordereauUpdated(sender As Object, e As BordereauUpdatedEventArgs) Handles ucMajBordereau.BordereauUpdated
    Try
      ' None means the editor changed nothing, so only the rebinding and the recount run.
      If e.Action <> GallaTor.Objets.Core.ActionRealiseSurObjet.None Then
        Me._Bordereaux.UpdateElement(e.CurrentBordereau, e.Action)
        ' The collection is rebuilt from ActiveItems and sorted again, so the grid keeps its
        ' newest-first order after the change.
        Me._Bordereaux = BordereauCollection.NewInstance(Me._Bordereaux.ActiveItems.OrderByDescending(Function(b) b.NumeroOrdre))
      End If

      ' Rebinding raises CurrentChanged; the lock stops that event from resetting the editor that
      ' has just saved.
      Me._LockControlReset = True
      Me.dBindBordereaux.DataSource = Me._Bordereaux
      Me.dBindBordereaux.ResetBindings(False)
      Me._LockControlReset = False

      Me.CompteElements()
    Catch ex As ArgumentNullException
      UserMessage.MessageException(ex)
    Catch ex As GallaTor.Objets.Core.UpdateEntityCollectionException(Of Bordereau)
      UserMessage.MessageException(ex)
    End Try
  End Sub

  Private Sub ucMajBordereau_BordereauActionRequested(sender As Object, e As BordereauEventArgs) Handles ucMajBordereau.BordereauActionRequested
    If e.CurrentBordereau IsNot Nothing Then
      Dim idxBordereau As Integer

      Me.CursorSetHourglass()

      Select Case e.Action
        Case ControleBordereauAction.EditerLot
          Using vForm As New Forms.Compta.DetailLot(Me.Services)
            vForm.Init(e.CurrentBordereau)
            vForm.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterParent, Me)
          End Using

        Case ControleBordereauAction.SaisieTitres
          Using vForm As New Forms.Compta.DetailTitres(e.CurrentBordereau, False)
            vForm.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterParent, Me)
          End Using
      End Select

      ' The edited slip is found again by ObjectId; at -1 it is not in the list and nothing is
      ' reloaded.
      idxBordereau = Me._Bordereaux.FindObjectIndexByGuid(e.CurrentBordereau.ObjectId)

      If idxBordereau <> -1 Then
        ' Reloads the listed slip after the dialog, whose changes may alter the totals recounted
        ' below.
        Me._Bordereaux(idxBordereau).Reload()
        Me.dBindBordereaux.ResetBindings(False)
        Me.CompteElements()
      End If

      Me.CursorSetDefaut()
    End If
  End Sub

  Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
    ' The editor is cleared before the new year's list replaces the old one.
    Me.ucMajBordereau.Reset()
    Me.ucMajBordereau.CodeAnneeComptable = Me.ctlAnnee.Annee.Notation2Chiffres

    Me.LoadBordereaux()
  End Sub

  Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
    Me.ucMajBordereau.Reset()
    Me.ucMajBordereau.CodeOrganisme = Me.ctlOrganisme.Organisme.IdOrganisme

    Me.LoadBordereaux()
  End Sub

  Private Sub dBind_Bordereaux_CurrentChanged(sender As Object, e As EventArgs) Handles dBindBordereaux.CurrentChanged
    ' Selecting another row drops whatever the editor holds, unless a rebinding is in progress.
    If Not Me._LockControlReset Then
      Me.ucMajBordereau.Reset()
    End If
  End Sub

  Private _LockControlReset As Boolean

End Class
End Namespace
