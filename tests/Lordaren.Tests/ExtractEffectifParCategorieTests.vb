Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Imports Lordaren.Elevage.Objets.Statistiques
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports NPOI.HSSF.UserModel

''' <summary>
''' UI tests of the ExtractEffectifParCategorie screen. Herds are seeded in Ede and listed one by
''' one or through the mass search. They are then counted by category at 2024-03-31 and checked in
''' the grid, the detail dialog and the exported XLS sheet.
''' </summary>
Public Class ExtractEffectifParCategorieTests

    ''' <summary>Herd 1 on 2024-03-31: a cow, a heifer of 9 months, a calf in pension; one animal gone, one not born.</summary>
    Private Shared Sub Cheptels()
        ' Stored counts from earlier runs are cleared, so any count shown without calculating
        ' comes from this run.
        Sql("Lordaren", "DELETE FROM EffectifBovin; DELETE FROM Effectif;")
        ' At 2024-03-31 herd FR07001001 holds cow 101 (born 2020, 24 months and over) and female
        ' 102 (born 2023-06-15, 9 months). It also holds male calf 103, born 2024-01-10 and
        ' entered in pension with cause P. Male 104 left on 2024-03-01, and 105 is born after the
        ' date. FR07002002 holds one cow. The membership of FR07003003 ends on 2023-12-31.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Filiation; DELETE FROM Adhesion; DELETE FROM Bovin; DELETE FROM Cheptel;
            INSERT INTO Cheptel VALUES ('FR07001001', 'GAEC A'), ('FR07002002', 'EARL B'), ('FR07003003', 'EARL C');
            INSERT INTO Adhesion (NumCheptel, DateDebut, DateFin, DateCloture) VALUES ('FR07001001', '2010-01-01', NULL, '2000-03-31'),
              ('FR07002002', '2010-01-01', NULL, '2000-12-31'), ('FR07003003', '2010-01-01', '2023-12-31', '2000-03-31');
            INSERT INTO Bovin (NumBovin, Sexe, Race, DateNaissance, NumMere) VALUES ('FR0700100101', 'F', '56', '2020-01-01', NULL),
              ('FR0700100102', 'F', '56', '2023-06-15', 'FR0700100101'), ('FR0700100103', 'M', '66', '2024-01-10', NULL),
              ('FR0700100104', 'M', '56', '2022-01-01', NULL), ('FR0700100105', 'M', '56', '2024-04-05', NULL), ('FR0700200201', 'F', '56', '2019-01-01', NULL);
            INSERT INTO Filiation VALUES ('FR0700100102', '38');
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
              ('FR07001001', 'FR0700100101', '2020-01-01', 'N', NULL, NULL), ('FR07001001', 'FR0700100102', '2023-06-15', 'N', NULL, NULL),
              ('FR07001001', 'FR0700100103', '2024-02-01', 'P', NULL, NULL), ('FR07001001', 'FR0700100104', '2022-01-01', 'N', '2024-03-01', 'B'),
              ('FR07001001', 'FR0700100105', '2024-04-05', 'N', NULL, NULL), ('FR07002002', 'FR0700200201', '2019-01-01', 'N', NULL, NULL);")
    End Sub

    Private Shared Sub Parametres(f As Form, mode As String)
        ' Every test counts at 2024-03-31. The mode is either PENSION (pensions included) or STD
        ' (pensions excluded).
        Ctl(Of LabeledComboBox)(f, "cmbModeExtraction").SelectedValue = mode
        Ctl(Of LabeledDateSelector)(f, "dtPick_DtEffectif").Value = New Date(2024, 3, 31)
    End Sub

    Private Shared Sub Ajouter(f As Form, numero As String)
        ' The number is typed without the FR prefix, and the grid shows it with the prefix, e.g.
        ' FR07002002.
        Ctl(Of TextBox)(f, "txtNumTiers").Text = numero
        Ctl(Of Button)(f, "Btn_Ajouter").PerformClick()
    End Sub

    Private Shared Function Lignes(f As Form) As String()
        ' Joins the herd number, the breeder name and the count label with spaces. Before any
        ' calculation the count is empty, so lines end in a space.
        Return Ctl(Of DataGridView)(f, "dGrid_Effectifs").Rows.Cast(Of DataGridViewRow).
            Select(Function(r) String.Join(" ", {"Col_NumCheptel", "Col_Cheptel_NomEleveur", "col_NombreBovinsLibelle"}.Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

    <Fact>
    Public Sub Calculer_CountsTheTickedHerdsByCategory_AndExportsThemToXls()
        Cheptels()
        ' The file is deleted first, so the workbook read below is the one this run wrote.
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "effectifs-test.xls")
        File.Delete(fichier)
        Dim msgs = Messages()
        Using f = Ouvrir(Of ExtractEffectifParCategorie)("ExtractEffectifParCategorie")
            Parametres(f, "PENSION")
            ' The mass search loads one herd, FR07001001; FR07002002 is then added by hand.
            Ctl(Of Button)(f, "Btn_RechercherMasse").PerformClick()
            Ajouter(f, "07002002")
            Assert.Equal({"FR07001001 GAEC A ", "FR07002002 EARL B "}, Lignes(f))
            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            ' The path is preset as the file answer used when the counts are computed and
            ' exported.
            RepondreFichier(fichier)
            Ctl(Of Button)(f, "Btn_CalcEffectifs").PerformClick()
            ' In PENSION mode herd 1 counts 3, the calf in pension included, and herd 2 counts its
            ' one cow.
            Assert.Equal({"FR07001001 GAEC A 3", "FR07002002 EARL B 1"}, Lignes(f))
        End Using
        ' The search message is the only one, so the calculation and the export raise none.
        Assert.Equal({"Fin de la recherche|La recherche a permis de charger 1 cheptels pour le calcul."}, msgs)

        Using s As New FileStream(fichier, FileMode.Open, FileAccess.Read)
            Dim feuille = New HSSFWorkbook(s).GetSheetAt(0)
            ' Reads row i as strings from cell 0 up to LastCellNum; a missing cell gives Nothing.
            Dim ligne = Function(i As Integer) Enumerable.Range(0, feuille.GetRow(i).LastCellNum).Select(Function(c) feuille.GetRow(i).GetCell(c)?.ToString()).ToArray()
            Assert.Equal({"Cheptel", "Nom de l'éleveur", "Mode de calcul", "Date de l'effectif", "Date d'extraction",
                          "Veaux de moins de 6 mois", "Femelles de 6 à 12 mois", "Génisses de 12 à 24 mois", "Vaches de 24 mois et plus",
                          "Mâles de 6 à 12 mois", "Mâles de 12 mois et plus", "Total"}, ligne(0))
            ' The date is written in the current culture's short form, so the expected value is
            ' built the same way.
            Assert.Equal({"FR07001001", "GAEC A", "Bovins du cheptel et en pension", New Date(2024, 3, 31).ToShortDateString()}, ligne(1).Take(4).ToArray())
            ' Skip(5) passes over the extraction date, which changes with each run. Herd 1 gives
            ' calf 1, female of 6 to 12 months 1, heifers 0, cow 1, males 0 and 0, total 3.
            Assert.Equal({"1", "1", "0", "1", "0", "0", "3"}, ligne(1).Skip(5).ToArray())
            Assert.Equal({"0", "0", "0", "1", "0", "0", "1"}, ligne(2).Skip(5).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Detail_ShowsEachCategoryWithItsAnimals_AndThePensionsAlone()
        Cheptels()
        ' The file is removed before the export, which the calculation also writes to this path.
        File.Delete(Path.Combine(Path.GetTempPath(), "effectifs-detail.xls"))
        Dim categories As String() = Nothing, bovins As String() = Nothing, totaux As New List(Of String)
        Using f = Ouvrir(Of ExtractEffectifParCategorie)("ExtractEffectifParCategorie")
            Parametres(f, "PENSION")
            Ajouter(f, "07001001")
            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            RepondreFichier(Path.Combine(Path.GetTempPath(), "effectifs-detail.xls"))
            Ctl(Of Button)(f, "Btn_CalcEffectifs").PerformClick()
            ' The herd is ticked again before its detail is requested.
            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            ' The callback is set before the click that opens DetailEffectifCategorie. It fills
            ' the captured variables, and these are asserted after the form closes.
            QuandOuvert(Of DetailEffectifCategorie)(
                        Sub(d)
                            Dim grille = Ctl(Of DataGridView)(d, "DataGridView1")
                            categories = grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "=" & r.Cells(1).Value)).ToArray()
                            ' Row 1 holds the females of 6 to 12 months. Its one animal, 102,
                            ' fills the second grid.
                            grille.CurrentCell = grille.Rows(1).Cells(0)
                            bovins = Ctl(Of DataGridView)(d, "DataGridView2").Rows.Cast(Of DataGridViewRow).
                                Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))).ToArray()
                            totaux.Add(Ctl(Of LabeledTextBox)(d, "Txt_NbBov").Text)
                            ' Filter value 2 brings the total from 3 down to 1, the calf in
                            ' pension alone.
                            Ctl(Of LabeledComboBox)(d, "cmbFiltre").SelectedValue = 2
                            totaux.Add(Ctl(Of LabeledTextBox)(d, "Txt_NbBov").Text)
                            d.Close()
                        End Sub)
            Ctl(Of Button)(f, "Btn_Detail").PerformClick()
        End Using
        Assert.Equal({"Veaux de moins de 6 mois=1", "Femelles de 6 à 12 mois=1", "Génisses de 12 à 24 mois=0", "Vaches de 24 mois et plus=1",
                      "Mâles de 6 à 12 mois=0", "Mâles de 12 mois et plus=0"}, categories)
        Assert.Single(bovins)
        ' FormattedValue shows the number in spaced groups. The tail holds seeded values of 102:
        ' its Filiation code 38, race 56 and entry cause N.
        Assert.StartsWith("FR 07 0010 0102 F ", bovins(0))
        Assert.EndsWith(" 38 56 56 N", bovins(0))
        Assert.Equal({"3", "1"}, totaux)
    End Sub

    <Fact>
    Public Sub Ajouter_WarnsOfMissingHerdDateOrDuplicate_GivesBackAStoredCount_AndRemovesTheTickedRows()
        Cheptels()
        Dim msgs = Messages()
        Using f = Ouvrir(Of ExtractEffectifParCategorie)("ExtractEffectifParCategorie")
            ' STD mode leaves the pension calf out of the counts.
            Parametres(f, "STD")
            ' An unknown herd number is reported with the missing-herd message. The second
            ' 07001001 is refused as a duplicate of the same herd, date and mode.
            Ajouter(f, "99999999")
            Ajouter(f, "07001001")
            Ajouter(f, "07001001")
            ' Date.MinValue counts as no date here, so the add that follows is refused with the
            ' date message.
            Ctl(Of LabeledDateSelector)(f, "dtPick_DtEffectif").Value = Date.MinValue
            Ajouter(f, "07002002")
            Ctl(Of Button)(f, "Btn_RechercherMasse").PerformClick()

            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Effectifs")
            ' Calculate is called directly on the first row's Effectif and stores its count. After
            ' the list is reset and the herd added again, the grid shows that stored count: 2, the
            ' cow and the female, with the pension calf excluded. FR07002002 was never calculated,
            ' so it shows none.
            DirectCast(grille.Rows(0).DataBoundItem, Effectif).Calculate()
            Ctl(Of Button)(f, "Btn_ResetListe").PerformClick()
            Parametres(f, "STD")
            Ajouter(f, "07001001")
            Ajouter(f, "07002002")
            Assert.Equal({"FR07001001 GAEC A 2", "FR07002002 EARL B "}, Lignes(f))

            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectNone()
            ' Only row 1 is ticked, through its Col_Selected cell, and the current cell is then
            ' moved back to row 0. This shows that removal follows the ticks, not the current row.
            grille.CurrentCell = grille.Rows(1).Cells("Col_Selected")
            grille.CurrentCell.Value = True
            grille.CurrentCell = grille.Rows(0).Cells("Col_NumCheptel")
            Ctl(Of Button)(f, "Btn_Supprimer").PerformClick()
            Assert.Equal({"FR07001001 GAEC A 2"}, Lignes(f))
        End Using
        ' The messages arrive in the order of the calls above, and the text of each follows the
        ' "|".
        Assert.Equal({"Cheptel non renseigné !|Le numéro de cheptel n'est pas renseigné.",
                      "Effectif déjà dans la liste !|L'effectif pour le cheptel 'FR07001001' à la date du " & New Date(2024, 3, 31).ToShortDateString() &
                      " par le mode 'Bovins du cheptel (hors pensions)' est déjà présent dans la liste.",
                      "Date d'effectif non renseignée !|La date de l'effectif n'est pas renseignée.",
                      "Date d'effectif non renseignée !|La date de l'effectif n'est pas renseignée.",
                      "Fin de la recherche|La recherche a permis de charger 1 cheptels pour le calcul."}, msgs)
    End Sub

End Class
