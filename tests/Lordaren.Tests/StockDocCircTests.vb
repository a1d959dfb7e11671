Imports System.Reflection
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Controls

''' <summary>
''' Each test reseeds both databases through Donnees and opens the screen by its menu entry, so
''' every expected number starts from the same two herds and two movements: 875 received and 3
''' withdrawn, a stock of 872.
''' </summary>
Public Class StockDocCircTests

    ''' <summary>
    ''' The parametres text is spliced in as raw SQL values, so it must be one or more quoted pairs;
    ''' leaving a pair out, as the second test does, leaves that parameter undefined.
    ''' </summary>
    Private Shared Sub Donnees(Optional parametres As String = "('DOC_OC_NB_DOC_RAM', '125'), ('DOC_OC_NB_RAM_CARTON', '7')")
        ' Only the second herd gets a commune row, which is why its name box reads name plus
        ' commune while the first shows the name alone.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Adhesion; DELETE FROM Cheptel; DELETE FROM InfoCheptel;
            INSERT INTO Cheptel VALUES ('FR68001001', 'GAEC A'), ('FR68002002', 'EARL B');
            INSERT INTO InfoCheptel (NumCheptel, CodeInsee, Commune, Departement) VALUES ('FR68002002', '68066', 'COLMAR', 68);")
        Sql("Lordaren", "DELETE FROM ParamDivers; DELETE FROM MvtDocCirc;
            INSERT INTO ParamDivers VALUES " & parametres & ";
            INSERT INTO MvtDocCirc (IdMvt, CodeTypeOperation, DateOperation, ModeRetrait, NombreDocuments, NumeroTiers, Commentaire) VALUES
              (1, 'L', '2026-10-01 09:00', 0, 875, NULL, 'Carton'), (2, 'D', '2026-10-02 10:00', 1, 3, 'FR68001001', NULL);")
    End Sub

    ''' <summary>
    ''' Opens its own connection on the Lordaren connection string and returns ExecuteScalar's first
    ''' column of the first row, compared by the tests with a joined string or a Long count.
    ''' </summary>
    Private Shared Function Valeur(requete As String) As Object
        Using cn As New MySqlConnector.MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("Lordaren").ConnectionString)
            cn.Open()
            Return New MySqlConnector.MySqlCommand(requete, cn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' The row index is a grid position, not an IdMvt; the protected double-click handler is
    ''' reached by reflection, and its arguments name the same column 1 and row as the current cell.
    ''' </summary>
    Private Shared Sub Editer(f As Form, ligne As Integer)
        Dim grille = Ctl(Of DataGridView)(f, "dGridInventaire")
        grille.CurrentCell = grille.Rows(ligne).Cells(1)
        GetType(System.Windows.Forms.DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(grille, {New DataGridViewCellMouseEventArgs(1, ligne, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))})
    End Sub

    ''' <summary>Types <paramref name="numero"/> in the movement's herd box and leaves it.</summary>
    Private Shared Sub Taper(f As Form, numero As String)
        Dim saisie As Control = Ctl(Of TiersSelector)(f, "ctlTiers").Controls("txtNumTiers")
        saisie.Focus()
        saisie.Text = numero
        ' Moving focus away makes the herd box lose focus; the name box assertions after each call
        ' depend on it.
        Ctl(Of Control)(f, "txtNbDocuments").Focus()
    End Sub

    ''' <summary>The cells and headings of the grid that their column's width cuts.</summary>
    Private Shared Function Coupees(grille As DataGridView) As String()
        ' Lets pending layout run so column widths are final before they are measured.
        Application.DoEvents()
        ' For every visible column, measures each row's formatted text and the header with the
        ' grid's font and keeps those wider than the column; non-text values give Nothing and are
        ' skipped, so an empty array means nothing is cut.
        Return grille.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).SelectMany(Function(c) grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) TryCast(r.Cells(c.Index).FormattedValue, String)).Append(c.HeaderText).
            Where(Function(t) t IsNot Nothing AndAlso TextRenderer.MeasureText(t, grille.Font).Width > c.Width)).ToArray()
    End Function

    <Fact>
    Public Sub Movements_AreListedAddedEditedDeletedAndFiltered_WithTheStock()
        Donnees()
        Using f = Ouvrir(Of StockDocCirc)("StockDocCirc")
            Dim grille = Ctl(Of DataGridView)(f, "dGridInventaire")
            Assert.Equal(2, grille.Rows.Count)
            Assert.Empty(Coupees(grille))
            ' Spaces are stripped so a group separator cannot change the comparison.
            Assert.Equal("872", Ctl(Of Label)(f, "lblNbStockDocRestant").Text.Replace(" ", ""))
            ' A carton here is 125 sheets a ream times 7 reams, 875, so 872 / 875 ≈ 0.997 shows as
            ' 1.0 in the current culture; 872 / 125 = 6.976 shows as 7.0.
            Assert.Equal((872D / 875D).ToString("N1"), Ctl(Of Label)(f, "lblStockCartons").Text)
            Assert.Equal((872D / 125D).ToString("N1"), Ctl(Of Label)(f, "lblStockRamettes").Text)

            ' A new movement: sheets given to a herd.
            Ctl(Of Button)(f, "btnNewMvt").PerformClick()
            Assert.True(Ctl(Of Control)(f, "panTiers").Visible)
            ' The name box follows the herd typed, a second one too.
            Taper(f, "FR68001001")
            Assert.Equal("GAEC A", Ctl(Of Control)(f, "txtNomCommuneTiers").Text)
            Taper(f, "FR68002002")
            Assert.Equal("EARL B - COLMAR", Ctl(Of Control)(f, "txtNomCommuneTiers").Text)
            Ctl(Of DecimalTextBox)(f, "txtNbDocuments").Value = 10
            Ctl(Of Button)(f, "btnAjouter").PerformClick()
            Assert.Equal(3, grille.Rows.Count)
            ' The new row takes type D and mode 1 though only herd and count were set, and the
            ' second herd typed replaced the first.
            Assert.Equal("FR68002002|D|1|10", Valeur("SELECT CONCAT(NumeroTiers, '|', CodeTypeOperation, '|', ModeRetrait, '|', NombreDocuments) FROM MvtDocCirc WHERE IdMvt > 2"))
            ' A withdrawal lowers the stock: 872 − 10 = 862.
            Assert.Equal("862", Ctl(Of Label)(f, "lblNbStockDocRestant").Text.Replace(" ", ""))

            ' Edited: a delivery (received, no herd) of 20 sheets, once the type was cleared.
            Editer(f, 0)
            ' Row 0 is the movement just added, as the IdMvt > 2 query below confirms.
            Assert.True(Ctl(Of Control)(f, "panMajMvt").Visible)
            Ctl(Of LabeledComboBox)(f, "cmbTypeOperation").SelectedValue = Nothing
            Assert.False(Ctl(Of Control)(f, "txtNbDocuments").Visible)
            Ctl(Of LabeledComboBox)(f, "cmbTypeOperation").SelectedValue = "L"
            Assert.True(Ctl(Of Control)(f, "txtNbDocuments").Visible)
            Assert.False(Ctl(Of Control)(f, "panTiers").Visible)
            Ctl(Of DecimalTextBox)(f, "txtNbDocuments").Value = 20
            Ctl(Of Button)(f, "btnModifier").PerformClick()
            ' A delivery keeps no herd, so NumeroTiers is NULL and COALESCE makes the first field
            ' empty; the mode becomes 0.
            Assert.Equal("|L|0|20", Valeur("SELECT CONCAT(COALESCE(NumeroTiers, ''), '|', CodeTypeOperation, '|', ModeRetrait, '|', NombreDocuments) FROM MvtDocCirc WHERE IdMvt > 2"))
            ' The edited movement now adds 20 instead of removing 10: 875 + 20 − 3 = 892.
            Assert.Equal("892", Ctl(Of Label)(f, "lblNbStockDocRestant").Text.Replace(" ", ""))

            ' Filtered by herd, then unfiltered.
            grille.CurrentCell = grille.Rows(2).Cells(1)
            Ctl(Of TiersSelector)(f, "ctlTiersFilter").NumeroTiers = New NumeroTiers("FR68001001", Core.Entities.TypeTiersEnum.Cheptel)
            Ctl(Of Button)(f, "btnFilterExploitation").PerformClick()
            ' Only movement 2 belongs to this herd; movement 1 and the edited delivery have none.
            Assert.Equal(1, grille.Rows.Count)
            Assert.Empty(Coupees(grille))
            Ctl(Of Button)(f, "btnFilterRaz").PerformClick()
            Assert.Equal(3, grille.Rows.Count)

            ' Deleted.
            Editer(f, 0)
            ' The deletion reaches the table too: two rows remain in MvtDocCirc.
            Ctl(Of Button)(f, "btnSupprimer").PerformClick()
            Assert.Equal(2, grille.Rows.Count)
            Assert.Equal(2L, Valeur("SELECT COUNT(*) FROM MvtDocCirc"))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownHerd_IsRefused_AndMissingParameter_KeepsTheScreenClosed()
        Donnees()
        ' The list taken here is checked at the end to hold, in order, the refusal and the
        ' missing-parameter error, each as title and text joined by a bar.
        Dim msgs = Messages()
        Using f = Ouvrir(Of StockDocCirc)("StockDocCirc")
            Ctl(Of Button)(f, "btnNewMvt").PerformClick()
            ' The herd is set straight on the selector, with a number absent from Cheptel.
            Ctl(Of TiersSelector)(f, "ctlTiers").NumeroTiers = New NumeroTiers("FR99999999", Core.Entities.TypeTiersEnum.Cheptel)
            Ctl(Of Button)(f, "btnAjouter").PerformClick()
            ' The edit panel staying open and the count of 2 below show the movement was not
            ' saved.
            Assert.True(Ctl(Of Control)(f, "panMajMvt").Visible)
        End Using
        Assert.Equal(2L, Valeur("SELECT COUNT(*) FROM MvtDocCirc"))

        ' Reseeding with the ream parameter alone leaves the carton parameter undefined, so
        ' opening fails with the error message checked below.
        Donnees("('DOC_OC_NB_DOC_RAM', '125')")
        ' The menu entry shows why and opens no screen.
        Assert.Throws(Of InvalidOperationException)(Function() Ouvrir(Of StockDocCirc)("StockDocCirc"))
        Assert.Equal({"Mouvement non enregistré|Le cheptel FR99999999 est inconnu.",
                      "Erreur|Le paramètre 'DOC_OC_NB_RAM_CARTON' (valeur de type Entier) n'est pas défini."}, msgs)
    End Sub

End Class
