Imports System.ComponentModel
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.ControleLaitier

''' <summary>
''' Each test reseeds controllers and activity and opens the screen by menu entry; in the agent
''' grid, column 0 is the selection box, 1 the name, month m sits at column m + 2 and the year's
''' total at 15.
''' </summary>
Public Class SuiviActiviteCLTests

    ''' <summary>MEYER (7 h a day, zone Nord) and ADAM (3.5 h a day, zone Sud); 2025 has 22 working days in January, 20 in February.</summary>
    Private Shared Sub Agents2025()
        ' The third controller's only activity lies in the year before the one searched, so only
        ' two agents are listed; the seeded holiday is why January counts 22 working days, and
        ' March, asserted below, counts 21.
        Sql("Lordaren", "DELETE FROM ActiviteCL; DELETE FROM ControleurLaitier; DELETE FROM JourFerie;
            INSERT INTO JourFerie VALUES ('2025-01-01', 'Jour de l''an');
            INSERT INTO ControleurLaitier VALUES (1, 'MEYER', 'Paul', 'Nord', 7), (2, 'ADAM', 'Zoé', 'Sud', 3.5), (3, 'BRAUN', 'Eric', 'Sud', 7);
            INSERT INTO ActiviteCL (IdControleur, DateActivite, Duree) VALUES
              (1, '2025-01-06', 100), (1, '2025-01-20', 50), (1, '2025-02-10', 140), (2, '2025-01-15', 80), (3, '2024-12-31', 7);")
    End Sub

    ''' <summary>
    ''' Raw cell values of one column, in the grid's row order.
    ''' </summary>
    Private Shared Function Valeurs(grid As DataGridView, colonne As Integer) As Object()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(colonne).Value).ToArray()
    End Function

    <Fact>
    Public Sub Rechercher_ShowsEachAgentsYearInTheFourModes()
        Agents2025()
        Dim msgs = Messages()
        Using f = Ouvrir(Of SuiviActiviteCL)("SuiviActiviteCL")
            Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2025)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim top = Ctl(Of DataGridView)(f, "dGrid_InfoTop")
            Dim agents = Ctl(Of DataGridView)(f, "dGrid_Agents")

            ' The top grid's first row holds the label, then one working-day count per month, so
            ' its column c stands over month c.
            Assert.Equal({"Nb. jours ouvrés", 22, 20, 21}, Enumerable.Range(0, 4).Select(Function(c) top.Rows(0).Cells(c).Value).ToArray())
            Assert.Equal({"ADAM Zoé", "MEYER Paul"}, Valeurs(agents, 1))
            ' Solde mensuel: hours worked less the working days times the daily hours.
            Assert.Equal({3D, -4D}, Valeurs(agents, 3))
            ' February: 0 − 20 × 3.5 = −70 and 140 − 20 × 7 = 0.
            Assert.Equal({-70D, 0D}, Valeurs(agents, 4))
            Ctl(Of RadioButton)(f, "rd_Duree").PerformClick()
            Assert.Equal({80D, 150D}, Valeurs(agents, 3))
            ' Column 15 totals the year: 80, and 100 + 50 + 140 = 290.
            Assert.Equal({80D, 290D}, Valeurs(agents, 15))
            Ctl(Of RadioButton)(f, "rd_Cumul").PerformClick()
            ' The cumulative mode carries January into February: 80, and 150 + 140 = 290.
            Assert.Equal({80D, 290D}, Valeurs(agents, 4))
            Ctl(Of RadioButton)(f, "rd_CumulSolde").PerformClick()
            ' Cumulative balance at February: 3 + (−70) = −67 and −4 + 0 = −4.
            Assert.Equal({-67D, -4D}, Valeurs(agents, 4))

            Dim btnPrint = Ctl(Of Button)(f, "btnPrint")
            ' Printing needs at least one ticked agent; selecting all ticks column 0 of every row.
            Assert.False(btnPrint.Enabled)
            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectAll()
            Assert.True(btnPrint.Enabled)
            Assert.Equal({True, True}, Valeurs(agents, 0))
            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectNone()
            Assert.False(btnPrint.Enabled)
        End Using
        ' Exactly one message is expected; its title is the part before the bar.
        Assert.Equal("Module en test !", msgs.Single().Split("|"c)(0))
    End Sub

    <Fact>
    Public Sub SortingATopHeader_SortsTheAgentsByTheColumnBelowIt()
        Agents2025()
        Messages()
        Using f = Ouvrir(Of SuiviActiviteCL)("SuiviActiviteCL")
            Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2025)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim top = Ctl(Of DataGridView)(f, "dGrid_InfoTop")
            Dim agents = Ctl(Of DataGridView)(f, "dGrid_Agents")
            ' February's balance: MEYER 0, ADAM -70 (January's would put ADAM first).
            top.Sort(top.Columns(2), ListSortDirection.Descending)
            Assert.Equal({"MEYER Paul", "ADAM Zoé"}, Valeurs(agents, 1))
            ' The first header stands over the name (the zones would put ADAM first).
            top.Sort(top.Columns(0), ListSortDirection.Ascending)
            top.Sort(top.Columns(0), ListSortDirection.Descending)
            Assert.Equal({"MEYER Paul", "ADAM Zoé"}, Valeurs(agents, 1))
        End Using
    End Sub

    <Fact>
    Public Sub CurrentMonth_IsCountedOnlyWhenNotExcluded()
        ' The activity is dated today so it always falls in the current month whatever day the
        ' test runs; that month sits at column month + 2.
        Dim aujourdhui As Date = Date.Today
        Sql("Lordaren", "DELETE FROM ActiviteCL; DELETE FROM ControleurLaitier;
            INSERT INTO ControleurLaitier VALUES (1, 'MEYER', 'Paul', 'Nord', 7);
            INSERT INTO ActiviteCL (IdControleur, DateActivite, Duree) VALUES (1, '" & aujourdhui.ToString("yyyy-MM-dd") & "', 10);")
        Messages()
        Using f = Ouvrir(Of SuiviActiviteCL)("SuiviActiviteCL")
            Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(aujourdhui.Year)
            Ctl(Of RadioButton)(f, "rd_Duree").PerformClick()
            Dim agents = Ctl(Of DataGridView)(f, "dGrid_Agents")
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' By default the current month is left out: its cell stays empty and the total is 0.
            Assert.Equal({Nothing, 0D}, {agents.Rows(0).Cells(aujourdhui.Month + 2).Value, agents.Rows(0).Cells(15).Value})
            Ctl(Of CheckBox)(f, "ck_ExlusionMoisCourant").Checked = False
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Assert.Equal({10D, 10D}, {agents.Rows(0).Cells(aujourdhui.Month + 2).Value, agents.Rows(0).Cells(15).Value})
        End Using
    End Sub

End Class
