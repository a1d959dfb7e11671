Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta

    ''' <summary>The titles (number and day) of the invoices whose payments a payment slip holds, entered and saved; read-only when asked.</summary>
    Public NotInheritable Class DetailTitres
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        ''' <summary>
        ''' The slip whose titles are saved. The save button calls EnregistrerTitres on it, passing
        ''' the collection the grid is bound to.
        ''' </summary>
        Private ReadOnly _Bordereau As Bordereau
        ''' <summary>
        ''' The invoices are loaded once, in the constructor. The grid binds to this same
        ''' collection, so a cell edit lands in its item, and this collection is what gets counted
        ''' and saved.
        ''' </summary>
        Private ReadOnly _Factures As FactureCollection

        ''' <summary>
        ''' AutoGenerateColumns is off, so only the six columns built in the constructor appear.
        ''' Rows can be neither added nor deleted; at most the title cells can be edited.
        ''' </summary>
        Private ReadOnly dGrid_Titres As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Name = "dGrid_Titres", .Dock = DockStyle.Fill,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoGenerateColumns = False}
        Private ReadOnly btnEnregistrer As New Krypton.Toolkit.KryptonButton With {.Name = "btnEnregistrer", .Text = "Enregistrer", .Dock = DockStyle.Bottom}
        Private ReadOnly btnFermer As New Krypton.Toolkit.KryptonButton With {.Name = "btnFermer", .Text = "Fermer", .Dock = DockStyle.Bottom}

        ''' <summary>
        ''' When lectureSeule is True, every column is read-only and the save button is hidden.
        ''' </summary>
        Public Sub New(bordereau As Bordereau, lectureSeule As Boolean)
            MyBase.New(Nothing)
            _Bordereau = bordereau
            _Factures = bordereau.LoadFactures()
            Text = "Titres du bordereau n°{0} - {1} - {2}".ToFormat(bordereau.LibelleNumeroOrdre, bordereau.LibelleTypeCotisation, bordereau.LibelleTypeBordereau)
            Size = New Size(760, 420)
            Controls.Add(dGrid_Titres)
            Controls.Add(btnEnregistrer)
            Controls.Add(btnFermer)
            ' Brought to the front, the Fill grid docks last, so it takes the space the two
            ' bottom-docked buttons leave.
            dGrid_Titres.BringToFront()
            ' Each pair is a bound property name and its header text. The column is named "col"
            ' plus the property, which is how colMontantTotal is found below.
            For Each c As String() In {({"LibelleNumeroOrdre", "N° Fact."}), ({"NumeroTiers", "N° tiers"}), ({"NomTiers", "Destinataire"}), ({"MontantTotal", "Montant"}),
                                       ({"NumeroTitre", "N° titre"}), ({"DateTitre", "Date titre"})}
                ' Only columns whose property contains "Titre" (NumeroTitre, DateTitre) are
                ' editable, and none of them when lectureSeule is True. For example, NomTiers is
                ' always read-only, while NumeroTitre is editable unless the form is read-only.
                dGrid_Titres.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "col" & c(0), .DataPropertyName = c(0), .HeaderText = c(1),
                                         .ReadOnly = lectureSeule OrElse Not c(0).Contains("Titre"), .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
            Next
            ' "C2" formats the amount as currency with two decimals, in the current culture.
            dGrid_Titres.Columns("colMontantTotal").DefaultCellStyle.Format = "C2"
            dGrid_Titres.DataSource = _Factures
            btnEnregistrer.Visible = Not lectureSeule
            AddHandler dGrid_Titres.CellFormatting, AddressOf dGrid_Titres_CellFormatting
            AddHandler btnEnregistrer.Click, AddressOf btnEnregistrer_Click
            AddHandler btnFermer.Click, Sub() Close()
            ' Counts the invoices with a non-empty NumeroTitre against all of them. With five
            ' invoices, two lacking a number, it shows "Nb titres : 3 / 5".
            StatusSetInfo(FormIcons.Information, "Nb titres : {0} / {1}", _Factures.Cast(Of Facture).Count(Function(f) Not String.IsNullOrEmpty(f.NumeroTitre)), _Factures.Count)
        End Sub

        ''' <summary>An invoice without title shows an empty day.</summary>
        Private Sub dGrid_Titres_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            ' Date.MinValue stands for a missing date. Setting FormattingApplied stops the grid
            ' from formatting the value itself after it is replaced by an empty string.
            If TypeOf e.Value Is Date AndAlso CDate(e.Value) = Date.MinValue Then
                e.Value = String.Empty
                e.FormattingApplied = True
            End If
        End Sub

        Private Sub btnEnregistrer_Click(sender As Object, e As EventArgs)
            ' Commits the cell being edited into its bound invoice first. Without this, the last
            ' value typed would not yet be in _Factures when it is saved.
            dGrid_Titres.EndEdit()
            _Bordereau.EnregistrerTitres(_Factures)
            ' The same count as at opening, recomputed after saving, so it reflects the titles
            ' just entered.
            StatusSetInfo(FormIcons.Disquette, "Titres enregistrés : {0} / {1}", _Factures.Cast(Of Facture).Count(Function(f) Not String.IsNullOrEmpty(f.NumeroTitre)), _Factures.Count)
        End Sub

    End Class

End Namespace
