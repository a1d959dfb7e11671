Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Imports GallaTor.Winforms.KryptonToolkit.Controls

''' <summary>
''' Checks VisuStatsHorsDelai, which lists the entries or exits of a herd notified late within a
''' chosen period. Mouvements resets the Ede tables with dated movements and their notification
''' dates. Each test drives the herd box, period, movement type and search button, and Bovins reads
''' back the listed bovine numbers. The messages shown are collected and compared once the screen is
''' closed.
''' </summary>
Public Class VisuStatsHorsDelaiTests

    Private Shared Sub Mouvements()
        ' Wiping all five tables leaves these rows as the only data the searches can find.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Filiation; DELETE FROM Adhesion; DELETE FROM Bovin; DELETE FROM Cheptel;
            INSERT INTO Cheptel VALUES ('FR07001001', 'GAEC A'), ('FR07002002', 'EARL B');
            INSERT INTO Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES ('FR0700100101', 'F', '56', '2015-01-01'),
              ('FR0700100102', 'F', '56', '2015-01-01'), ('FR0700100103', 'M', '56', '2015-01-01'), ('FR0700100104', 'M', '56', '2015-01-01');
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateNotifEntree, DateSortie, CauseSortie, DateNotifSortie) VALUES
              ('FR07001001', 'FR0700100101', '2020-05-10', 'A', '2020-05-25', NULL, NULL, NULL),
              ('FR07001001', 'FR0700100102', '2020-06-01', 'N', '2020-06-03', '2020-09-01', 'M', '2020-09-11'),
              ('FR07001001', 'FR0700100103', '2019-05-10', 'A', '2019-06-10', '2020-10-01', 'B', '2020-10-20'),
              ('FR07001001', 'FR0700100104', '2020-07-01', 'P', '2020-07-09', '2021-04-02', 'M', '2021-04-30'),
              ('FR07002002', 'FR0700100101', '2020-05-01', 'A', '2020-05-30', '2020-05-09', 'V', '2020-05-30');")
    End Sub

    Private Shared Function Bovins(f As Form) As String()
        Return Ctl(Of DataGridView)(f, "dGridMvt").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("NumeroBovin").Value)).ToArray()
    End Function

    <Fact>
    Public Sub Rechercher_ListsTheLateEntriesOrExitsOfTheHerdInThePeriod_ThenClears()
        Mouvements()
        Dim msgs = Messages()
        Using f = Ouvrir(Of VisuStatsHorsDelai)("VisuStatsHorsDelai")
            Ctl(Of TextBox)(f, "txtNumTiers").Text = "07001001"
            Ctl(Of LabeledComboBox)(f, "cmbPeriode").SelectedValue = Tuple.Create(New DateOnly(2020, 4, 1), New DateOnly(2021, 3, 31))
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            ' FR0700100101 was notified 15 days after entering and FR0700100104 8 days after;
            ' FR0700100102, notified after 2 days, is not listed, and FR0700100103 entered in
            ' 2019, before the period.
            Assert.Equal({"FR0700100101", "FR0700100104"}, Bovins(f))
            Dim grid = Ctl(Of DataGridView)(f, "dGridMvt")
            Assert.Equal(15, grid.Rows(0).Cells("DelaiEntree").Value)

            Ctl(Of RadioButton)(f, "ckSorties").Checked = True
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            ' FR0700100102 was notified 10 days after leaving and FR0700100103 19 days after;
            ' FR0700100104 left on 2021-04-02, after the period ends.
            Assert.Equal({"FR0700100102", "FR0700100103"}, Bovins(f))
            ' The current cell is on the second row, which the next search removes.
            grid.CurrentCell = grid.Rows(1).Cells("NumeroBovin")
            Ctl(Of LabeledComboBox)(f, "cmbTypeMvtSorties").SelectedValue = "M"
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            ' Cause M drops FR0700100103, which left with cause B.
            Assert.Equal({"FR0700100102"}, Bovins(f))

            Ctl(Of Button)(f, "btnEffacerMvt").PerformClick()
            Assert.Empty(Bovins(f))
        End Using
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub Rechercher_WithoutHerdOrWithoutLateMovement_SaysSo()
        Mouvements()
        Dim msgs = Messages()
        Using f = Ouvrir(Of VisuStatsHorsDelai)("VisuStatsHorsDelai")
            ' Searching before any herd is entered produces the first expected message.
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            Ctl(Of TextBox)(f, "txtNumTiers").Text = "07002002"
            Ctl(Of LabeledComboBox)(f, "cmbPeriode").SelectedValue = Tuple.Create(New DateOnly(2020, 4, 1), New DateOnly(2021, 3, 31))
            Ctl(Of LabeledComboBox)(f, "cmbTypeMvtEntrees").SelectedValue = "N"
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            Assert.Empty(Bovins(f))
        End Using
        ' The only entry in herd FR07002002 has cause A, so filtering on N finds nothing; each
        ' message is its title and text joined by a bar.
        Assert.Equal({"Cheptel non indiqué !|Pour effectuer la recherche, il faut indiquer le cheptel !",
                      "Pas de mouvements trouvés !|Aucun mouvement  n'a été trouvé pour cette recherche."}, msgs)
    End Sub

End Class
