Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

Public Class VerifCotisationBovinTests

    ''' <summary>A bovine type of EDE67 for 2026 billing movements; two fees, one with paper movements.</summary>
    Private Shared Sub Donnees()
        Messages()
        Sql("Lordaren", "DELETE FROM CotisationArticle; DELETE FROM EditionFacture; DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation;
            DELETE FROM TypeCotisationArticle; DELETE FROM TypeCotisation;
            INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('EDE67', 'CA67');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection, AvecFactMouvements) VALUES
              (1, 2026, 'EDE67', 'BO', 'Cotisation IPG bovins', 'LB', 'AL', 1);
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, FactureCommune, NombreBovins, NombreMouvementPapier, NombreMouvementElectronique) VALUES
              (1, 1, 'FR67011011', 3, 'EDE67', 2026, 'STRASBOURG', 12, 3, 1), (2, 1, 'FR67012012', 3, 'EDE67', 2026, 'COLMAR', 0, 0, 5);")
    End Sub

    Private Shared Function Ecran(Of T As Form)() As T
        Dim f = Ouvrir(Of T)(GetType(T).Name)
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2026)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = Organisme.GetOrganisme("EDE67")
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Lignes(f As Form, colonne As String) As String()
        Return Ctl(Of DataGridView)(f, "dGridCotisations").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(colonne).Value)).ToArray()
    End Function

    ''' <summary>Runs the context command of the grid whose text is <paramref name="texte"/>.</summary>
    Private Shared Sub Commande(f As Form, texte As String)
        Ctl(Of DataGridView)(f, "dGridCotisations").ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = texte).PerformClick()
    End Sub

    <Fact>
    Public Sub VerifMvt_PaperMovementsFilter_BillMovementsSaved()
        Donnees()
        Using f = Ecran(Of VerifCotisationMvtBovin)()
            Ctl(Of KryptonCheckBox)(f, "ckMvtPapier").Checked = True
            Ctl(Of KryptonRadioButton)(f, "rdMvtPapier_Yes").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal({"STRASBOURG"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            Commande(f, "Facturer les mouvements")
            Assert.Equal(True, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
        End Using
        Assert.True(CBool(Valeur("Lordaren", "SELECT AvecFactMouvements FROM Cotisation WHERE IdCotisation = 1")))
    End Sub

    <Fact>
    Public Sub VerifEff_EmptyHerds_CancelSaved()
        Donnees()
        Using f = Ecran(Of VerifCotisationEffBovin)()
            Ctl(Of KryptonRadioButton)(f, "rd_CheptVide").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal({"COLMAR"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            Commande(f, "Annuler cette cotisation")
            Assert.Equal(True, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
        End Using
        Assert.Equal("Plus de bovins.", Valeur("Lordaren", "SELECT MotifAnnulation FROM Cotisation WHERE IdCotisation = 2 AND FactureAnnule"))
    End Sub

End Class
