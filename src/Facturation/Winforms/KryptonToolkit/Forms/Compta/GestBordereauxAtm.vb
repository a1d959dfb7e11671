Imports GallaTor.Objets.References
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.UI
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta

    ''' <summary>
    ''' The ATM remittance slips of an organisme and accounting year: the list, and the slip control
    ''' (CtlMajBordereauAtm) that creates and edits them and asks for their composition.
    ''' </summary>
    Public NotInheritable Class GestBordereauxAtm
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        ''' <summary>
        ''' Each item's model is an Organisme, read back with GiveSelectedModel; it is Nothing when
        ''' none is chosen.
        ''' </summary>
        Private ReadOnly cmbOrganisme As New LabeledComboBox With {.Name = "cmbOrganisme", .Titre = "Organisme", .Dock = DockStyle.Top, .Height = 28}
        ''' <summary>
        ''' The accounting year; its Annee is Nothing when no year is chosen.
        ''' </summary>
        Private ReadOnly ctlAnnee As New AnneeSelector With {.Name = "ctlAnnee", .Titre = "Exercice comptable", .Dock = DockStyle.Top, .Height = 28}
        ''' <summary>
        ''' Read-only, with one full row selected at a time, so dBindBordereaux.Current is the
        ''' single slip double-clicked.
        ''' </summary>
        Private ReadOnly dGrid_Bordereaux As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Name = "dGrid_Bordereaux", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        ''' <summary>
        ''' Sits between the grid and the loaded collection. Current and Count are read through it,
        ''' and its DataSource is swapped on each reload without rebinding the grid.
        ''' </summary>
        Private ReadOnly dBindBordereaux As New BindingSource
        ''' <summary>
        ''' WithEvents lets the Handles clauses below receive the control's update and action
        ''' events.
        ''' </summary>
        Private WithEvents ucMajBordereauAtm As New CtlMajBordereauAtm With {.Name = "ucMajBordereauAtm", .Dock = DockStyle.Right}

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
            Text = "Bordereaux de reversement A.T.M"
            Size = New Size(1100, 650)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(dGrid_Bordereaux)
            Controls.Add(ucMajBordereauAtm)
            Controls.Add(ctlAnnee)
            Controls.Add(cmbOrganisme)
            ' Brought to the front, the grid docks last and fills what the right-docked control
            ' and the two top selectors leave. cmbOrganisme, added last, docks first and sits at
            ' the very top.
            dGrid_Bordereaux.BringToFront()
            ' Column names are properties of BordereauAtm; the two date columns use "d", the short
            ' date format.
            CreateColumn(dGrid_Bordereaux, "LibelleNumeroOrdre", "N°", 50, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Bordereaux, "DateCreation", "Créé le", 80, False, True, "d", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Bordereaux, "Description", "Description", 200, False, True, "", DataGridViewContentAlignment.MiddleLeft, True)
            CreateColumn(dGrid_Bordereaux, "NombreElements", "Nb pièces", 70, False, True, "", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Bordereaux, "LibelleCvoTotalHT", "CVO HT", 80, False, True, "", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Bordereaux, "DateValidation", "Validé le", 80, False, True, "d", DataGridViewContentAlignment.MiddleCenter, True)
            dGrid_Bordereaux.DataSource = dBindBordereaux
            ' Years are offered from 2009 onward.
            ctlAnnee.FillAnnees(2009)
            ' Each item is keyed by IdOrganisme, shows LibelleCourt and carries the Organisme
            ' itself as its model.
            Dim organismes As New StringComboItemCollection
            For Each org As Organisme In OrganismeCollection.Load()
                organismes.Add(org.IdOrganisme, org.LibelleCourt, org)
            Next
            cmbOrganisme.Initialize(organismes)
            ' A change of organisme or year reloads the list. The constructor also calls
            ' LoadBordereaux once for the initial selection.
            AddHandler cmbOrganisme.ValueChanged, Sub() LoadBordereaux()
            AddHandler ctlAnnee.AnneeChanged, Sub() LoadBordereaux()
            AddHandler dGrid_Bordereaux.DoubleClick, Sub() ChargerBordereau()
            LoadBordereaux()
        End Sub

        ''' <summary>Loads the list of the organisme and year chosen, and hands both to the control.</summary>
        Private Sub LoadBordereaux()
            Dim org As Organisme = cmbOrganisme.GiveSelectedModel(Of Organisme)()
            ' The control is reset and given the year and organisme codes before the list changes.
            ' Each code becomes an empty string when its selection is missing.
            ucMajBordereauAtm.Reset()
            ucMajBordereauAtm.CodeAnnee = If(ctlAnnee.Annee Is Nothing, String.Empty, ctlAnnee.Annee.Notation2Chiffres)
            ucMajBordereauAtm.CodeOrganisme = If(org Is Nothing, String.Empty, org.IdOrganisme)
            ' Returns to the first row before the source is swapped.
            dBindBordereaux.Position = 0
            ' With no organisme or no year, binding to the type BordereauAtm gives an empty list
            ' whose properties still match the columns. The grid shows no rows and Count is 0.
            If org Is Nothing OrElse ctlAnnee.Annee Is Nothing Then
                dBindBordereaux.DataSource = GetType(BordereauAtm)
            Else
                dBindBordereaux.DataSource = BordereauAtmCollection.Load(ctlAnnee.Annee, org)
            End If
            StatusSetInfo(GallaTor.UI.Core.FormIcons.Information, "Nb bordereaux : {0}", dBindBordereaux.Count)
        End Sub

        Private Sub ChargerBordereau()
            ' TryCast yields Nothing when there is no current row, so a double-click on an empty
            ' grid does nothing.
            Dim bord As BordereauAtm = TryCast(dBindBordereaux.Current, BordereauAtm)
            If bord IsNot Nothing Then ucMajBordereauAtm.LoadBord(bord)
        End Sub

        ''' <summary>
        ''' Reloads the list after the control reports a change, so new or edited slips appear.
        ''' Unlike LoadBordereaux, it leaves the control untouched and does nothing when the
        ''' organisme or year is missing.
        ''' </summary>
        Private Sub ucMajBordereauAtm_BordereauAtmUpdated(sender As Object, e As BordereauAtmUpdatedEventArgs) Handles ucMajBordereauAtm.BordereauAtmUpdated
            Dim org As Organisme = cmbOrganisme.GiveSelectedModel(Of Organisme)()
            dBindBordereaux.Position = 0
            If org IsNot Nothing AndAlso ctlAnnee.Annee IsNot Nothing Then dBindBordereaux.DataSource = BordereauAtmCollection.Load(ctlAnnee.Annee, org)
        End Sub

        Private Sub ucMajBordereauAtm_BordereauAtmActionRequested(sender As Object, e As BordereauAtmEventArgs) Handles ucMajBordereauAtm.BordereauAtmActionRequested
            Select Case e.Action
                ' Both composition actions open the same dialog, in a mode chosen by the action:
                ' CompositionBordereau gives ModeConstitutionBordAtm.Bordereau and
                ' CompositionTitres gives FactureTitre.
                Case BordereauAtmAction.CompositionBordereau, BordereauAtmAction.CompositionTitres
                    ' Using disposes the modal dialog once ShowDialog returns.
                    Using f As New DetailBodereauAtm(Services)
                        f.Init(e.CurrentBordereau, If(e.Action = BordereauAtmAction.CompositionBordereau, ModeConstitutionBordAtm.Bordereau, ModeConstitutionBordAtm.FactureTitre))
                        f.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterParent, Me)
                    End Using
                ' The slip's invoices are loaded and shown in DetailLot. Any action not listed
                ' here is ignored.
                Case BordereauAtmAction.BilanComptable
                    Using f As New DetailLot(Services)
                        f.Init(e.CurrentBordereau.LoadFactures(), True)
                        f.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterParent, Me)
                    End Using
            End Select
        End Sub

    End Class

End Namespace
