Imports GallaTor.Objets.References
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.UI
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta

    ''' <summary>
    ''' The ATM debt-transfer slips of an organisme and accounting year: the list, and the slip control
    ''' (CtlMajBordereauTransDetteAtm) that creates and edits them, asks for their composition and for the
    ''' farmers' letters.
    ''' </summary>
    Public NotInheritable Class GestBordereauxTransDetteAtm
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        ''' <summary>
        ''' Each item's model is an Organisme; GiveSelectedModel returns Nothing when none is
        ''' chosen.
        ''' </summary>
        Private ReadOnly cmbOrganisme As New LabeledComboBox With {.Name = "cmbOrganisme", .Titre = "Organisme", .Dock = DockStyle.Top, .Height = 28}
        Private ReadOnly ctlAnnee As New AnneeSelector With {.Name = "ctlAnnee", .Titre = "Exercice comptable", .Dock = DockStyle.Top, .Height = 28}
        ''' <summary>
        ''' Read-only full-row single selection, so the double-clicked row is
        ''' dBindBordereaux.Current.
        ''' </summary>
        Private ReadOnly dGrid_Bordereaux As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Name = "dGrid_Bordereaux", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        ''' <summary>
        ''' The grid stays bound to this BindingSource while its DataSource is replaced on each
        ''' reload; Current and Count are read through it.
        ''' </summary>
        Private ReadOnly dBindBordereaux As New BindingSource
        ''' <summary>
        ''' WithEvents lets the Handles clauses below receive the control's update and action
        ''' requests.
        ''' </summary>
        Private WithEvents ucMajBordereauTransDetteAtm As New CtlMajBordereauTransDetteAtm With {.Name = "ucMajBordereauTransDetteAtm", .Dock = DockStyle.Right}

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
            Text = "Bordereaux de transfert de dette A.T.M"
            Size = New Size(1100, 650)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(dGrid_Bordereaux)
            Controls.Add(ucMajBordereauTransDetteAtm)
            Controls.Add(ctlAnnee)
            Controls.Add(cmbOrganisme)
            ' Brought to the front, the grid docks last and fills the space left by the
            ' right-docked control and the two top-docked selectors.
            dGrid_Bordereaux.BringToFront()
            CreateColumn(dGrid_Bordereaux, "LibelleNumeroOrdre", "N°", 50, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Bordereaux, "DateCreation", "Créé le", 80, False, True, "d", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Bordereaux, "Description", "Description", 200, False, True, "", DataGridViewContentAlignment.MiddleLeft, True)
            ' NombreCotisations is counted here, where the remittance list counts NombreElements.
            CreateColumn(dGrid_Bordereaux, "NombreCotisations", "Nb cotis.", 70, False, True, "", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Bordereaux, "LibelleCvoTotalHT", "CVO HT", 80, False, True, "", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Bordereaux, "DateValidation", "Validé le", 80, False, True, "d", DataGridViewContentAlignment.MiddleCenter, True)
            dGrid_Bordereaux.DataSource = dBindBordereaux
            ' Years from 2009 onward are offered.
            ctlAnnee.FillAnnees(2009)
            ' Items are keyed by IdOrganisme, show LibelleCourt and carry the Organisme as their
            ' model.
            Dim organismes As New StringComboItemCollection
            For Each org As Organisme In OrganismeCollection.Load()
                organismes.Add(org.IdOrganisme, org.LibelleCourt, org)
            Next
            cmbOrganisme.Initialize(organismes)
            ' A change of organisme or year reloads everything; the constructor triggers the first
            ' load itself.
            AddHandler cmbOrganisme.ValueChanged, Sub() LoadBordereaux()
            AddHandler ctlAnnee.AnneeChanged, Sub() LoadBordereaux()
            AddHandler dGrid_Bordereaux.DoubleClick, Sub() ChargerBordereau()
            LoadBordereaux()
        End Sub

        ''' <summary>Loads the list of the organisme and year chosen, and hands both to the control.</summary>
        Private Sub LoadBordereaux()
            Dim org As Organisme = cmbOrganisme.GiveSelectedModel(Of Organisme)()
            ' The control is reset and then receives the year's Notation2Chiffres and the
            ' IdOrganisme. Either code is an empty string when its selection is missing.
            ucMajBordereauTransDetteAtm.Reset()
            ucMajBordereauTransDetteAtm.CodeAnnee = If(ctlAnnee.Annee Is Nothing, String.Empty, ctlAnnee.Annee.Notation2Chiffres)
            ucMajBordereauTransDetteAtm.CodeOrganisme = If(org Is Nothing, String.Empty, org.IdOrganisme)
            ' Back to the first row before the new source is bound.
            dBindBordereaux.Position = 0
            ' Without both an organisme and a year, the type itself is bound: no rows, the column
            ' properties still resolve, and Count is 0.
            If org Is Nothing OrElse ctlAnnee.Annee Is Nothing Then
                dBindBordereaux.DataSource = GetType(BordereauTransDetteAtm)
            Else
                dBindBordereaux.DataSource = BordereauTransDetteAtmCollection.Load(ctlAnnee.Annee, org)
            End If
            ' Count is that of the source just bound, so 0 in the empty case.
            StatusSetInfo(GallaTor.UI.Core.FormIcons.Information, "Nb bordereaux : {0}", dBindBordereaux.Count)
        End Sub

        Private Sub ChargerBordereau()
            ' Nothing when the grid has no current row, in which case the double-click is ignored.
            Dim bord As BordereauTransDetteAtm = TryCast(dBindBordereaux.Current, BordereauTransDetteAtm)
            If bord IsNot Nothing Then ucMajBordereauTransDetteAtm.LoadBord(bord)
        End Sub

        ''' <summary>
        ''' Refreshes the list after the control saves a slip. The control is not reset, and nothing
        ''' is reloaded if the organisme or year is missing.
        ''' </summary>
        Private Sub ucMajBordereauTransDetteAtm_BordereauTransDetteAtmUpdated(sender As Object, e As BordereauTransDetteAtmUpdatedEventArgs) Handles ucMajBordereauTransDetteAtm.BordereauTransDetteAtmUpdated
            Dim org As Organisme = cmbOrganisme.GiveSelectedModel(Of Organisme)()
            dBindBordereaux.Position = 0
            If org IsNot Nothing AndAlso ctlAnnee.Annee IsNot Nothing Then dBindBordereaux.DataSource = BordereauTransDetteAtmCollection.Load(ctlAnnee.Annee, org)
        End Sub

        Private Sub ucMajBordereauTransDetteAtm_BordereauTransDetteAtmActionRequested(sender As Object, e As BordereauTransDetteAtmEventArgs) Handles ucMajBordereauTransDetteAtm.BordereauTransDetteAtmActionRequested
            Select Case e.Action
                ' Composition opens the slip's detail dialog modally; Using disposes it on return.
                Case BordereauTransDetteAtmAction.CompositionBordereau
                    Using f As New DetailBodereauTransDetteAtm(Services)
                        f.Init(e.CurrentBordereau)
                        f.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterParent, Me)
                    End Using
                ' The farmers' letter is printed without a preview. StandardPrintController shows
                ' no page-progress dialog, and no printer name is set here, so the document's own
                ' printer settings apply.
                Case BordereauTransDetteAtmAction.ImprimerLettreCoproCVOAsynchrone
                    Dim doc As Drawing.Printing.PrintDocument = LettreTransfertDetteAtm.CreateDocument(e.CurrentBordereau)
                    doc.PrintController = New Drawing.Printing.StandardPrintController()
                    doc.Print()
            End Select
        End Sub

    End Class

End Namespace
