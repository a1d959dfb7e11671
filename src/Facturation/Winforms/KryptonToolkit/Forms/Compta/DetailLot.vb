Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta

    ''' <summary>The accounting statement of a batch of invoices: each invoice, what it bills, what is paid and what is left, and the totals.</summary>
    Public NotInheritable Class DetailLot
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        ''' <summary>
        ''' Rows are selected whole. No row can be added by hand.
        ''' </summary>
        Private ReadOnly dGrid_Factures As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Name = "dGrid_Factures", .Dock = DockStyle.Fill,
            .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Private ReadOnly lblTotaux As New Label With {.Name = "lblTotaux", .Dock = DockStyle.Bottom, .Height = 22}
        Private ReadOnly btnFermer As New Krypton.Toolkit.KryptonButton With {.Name = "btnFermer", .Text = "Fermer", .Dock = DockStyle.Bottom}

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
            Text = "Bilan comptable des factures"
            Size = New Size(900, 500)
            Controls.Add(dGrid_Factures)
            Controls.Add(lblTotaux)
            Controls.Add(btnFermer)
            ' Brought to front so Fill docking takes only the space left by the totals label and
            ' the Fermer button.
            dGrid_Factures.BringToFront()
            ' Each column is named after the Facture property it shows. The amount columns use
            ' "N2", two decimals.
            CreateColumn(dGrid_Factures, "LibelleNumeroOrdre", "N° Fact.", 80, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Factures, "LibelleOrganismeNomCourt", "Organisme", 120, False, True, "", DataGridViewContentAlignment.MiddleLeft, True)
            CreateColumn(dGrid_Factures, "LibelleAnnee", "Année", 50, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Factures, "LibelleTypePrestation", "Prestation", 150, False, True, "", DataGridViewContentAlignment.MiddleLeft, True)
            CreateColumn(dGrid_Factures, "LibelleStatutCourt", "Statut", 70, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            CreateColumn(dGrid_Factures, "MontantTotal", "Montant", 80, False, True, "N2", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Factures, "TotalPaye", "Payé", 80, False, True, "N2", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Factures, "RestePayer", "Reste à payer", 80, False, True, "N2", DataGridViewContentAlignment.MiddleRight, True)
            CreateColumn(dGrid_Factures, "LibelleNumeroTitre", "Titre", 90, False, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            AddHandler btnFermer.Click, Sub() Close()
        End Sub

        ''' <summary>Shows <paramref name="factures"/>; read-only when <paramref name="lectureSeule"/>.</summary>
        Public Sub Init(factures As FactureCollection, lectureSeule As Boolean)
            dGrid_Factures.ReadOnly = lectureSeule
            dGrid_Factures.DataSource = factures
            ' Cancelled invoices stay in the grid and in the count but not in the sums. For
            ' example, invoices of 100, 50 and 20 with the 20 one cancelled show 3 invoices and a
            ' total of 150.00.
            Dim actives As List(Of Facture) = factures.Where(Function(f) Not f.Annule).ToList()
            lblTotaux.Text = "Nb factures : {0} - Total : {1:N2} - Payé : {2:N2} - Reste à payer : {3:N2}".ToFormat(
                factures.Count, actives.Sum(Function(f) f.MontantTotal), actives.Sum(Function(f) f.TotalPaye), actives.Sum(Function(f) f.RestePayer))
            ' The status bar repeats the count, cancelled invoices included.
            StatusSetInfo(FormIcons.Information, "Nb factures : {0}", factures.Count)
        End Sub

        ''' <summary>Shows, read-only, the invoices whose payments the slip <paramref name="bordereau"/> holds.</summary>
        Public Sub Init(bordereau As Bordereau)
            ' The title names the slip by number, type of fee and payment mode.
            Text = "Bordereau n°{0} - {1} - {2}".ToFormat(bordereau.LibelleNumeroOrdre, bordereau.LibelleTypeCotisation, bordereau.LibelleTypeBordereau)
            ' A slip's invoices are always shown read-only, whatever the caller wants.
            Init(bordereau.LoadFactures(), True)
        End Sub

    End Class

End Namespace
