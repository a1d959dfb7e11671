Imports System.Diagnostics
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Extractions

''' <summary>
''' Checks the screen that lists electronic ear-loop orders by herd over a period. Tests seed herds
''' and orders, set the period, search, and read the grid of per-herd counts. One test ticks rows
''' and prints, then finds the new PDF in the user's PDF folder and reads its text through an
''' external converter. Others check that a second search replaces the rows cleanly and that bad
''' periods are refused with messages.
''' </summary>
Public Class ExtrListBouclesBovElecTests

    ''' <summary>
    ''' Sets both ends of the order period.
    ''' </summary>
    Private Shared Sub Periode(f As Form, debut As Date, fin As Date)
        Ctl(Of LabeledDateSelector)(f, "dtPickDebut").Value = debut
        Ctl(Of LabeledDateSelector)(f, "dtPickFin").Value = fin
    End Sub

    ''' <summary>Ticks the check box of row <paramref name="ligne"/> as a click on it does.</summary>
    Private Shared Sub Cocher(grid As DataGridView, ligne As Integer)
        ' Makes the check-box cell current and puts it in edit mode, so its edited value can be
        ' set.
        grid.CurrentCell = grid.Rows(ligne).Cells(0)
        grid.BeginEdit(False)
        DirectCast(grid.CurrentCell, DataGridViewCheckBoxCell).EditingCellFormattedValue = True
        ' Raising the protected content-click handler lets the form react as it would to a mouse
        ' click on the box.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(grid, {New DataGridViewCellEventArgs(0, ligne)})
    End Sub

    <Fact>
    Public Sub Print_PrintsOneListPerTickedHerdAndUnticksIt()
        ' Herd 1 has three orders in 2025 and one on 31 December 2024, outside the period. Herd
        ' 2's order falls on the period's last day. Only herd 1 has a commune.
        Sql("Ede", "DELETE FROM CommandeBoucleElec; DELETE FROM InfoCheptel WHERE NumCheptel LIKE 'FR6709%'; DELETE FROM Cheptel WHERE NumCheptel LIKE 'FR6709%';
            INSERT INTO Cheptel (NumCheptel, Nom) VALUES ('FR67090001', 'GAEC UN'), ('FR67090002', 'EARL DEUX'), ('FR67090003', 'SCEA TROIS');
            INSERT INTO InfoCheptel (NumCheptel, CodeInsee, Commune, Departement) VALUES ('FR67090001', '67001', 'ACHENHEIM', 67);
            INSERT INTO CommandeBoucleElec (NumCheptel, DateCommande, NumeroBoucle, TypeBoucle, Technologie) VALUES
              ('FR67090001', '2025-02-01', 'FR6709000111', 'N10', 'HDX'), ('FR67090001', '2025-02-01', 'FR6709000112', 'N10', 'FDX'),
              ('FR67090001', '2025-03-01', 'FR6709000113', 'R2', 'FDX'), ('FR67090001', '2024-12-31', 'FR6709000199', 'N10', 'HDX'),
              ('FR67090002', '2025-06-30', 'FR6709000221', 'R2', 'HDX'), ('FR67090003', '2025-01-01', 'FR6709000331', 'N10', 'HDX');")
        Dim dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(dossier)
        ' Listed before printing, so new PDFs can be told from older ones.
        Dim avant As String() = Directory.GetFiles(dossier, "*.pdf")
        Dim msgs = Messages()

        Using f = Ouvrir(Of ExtrListBouclesBovElec)("ExtrListBouclesBovElec")
            Periode(f, New Date(2025, 1, 1), New Date(2025, 6, 30))
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim grid = Ctl(Of DataGridView)(f, "dGridMvt")
            Dim lignes = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Skip(1).Select(Function(c) c.Value))).ToArray()
            ' After number, name and commune come six counts: N10 HDX, FDX and total, then R2 HDX,
            ' FDX and total. For herd 1 these are 1, 1, 2 and 0, 1, 1. Herds without a commune
            ' show an empty cell, hence the double space.
            Assert.Equal({"FR67090001 GAEC UN ACHENHEIM 1 1 2 0 1 1", "FR67090002 EARL DEUX  0 0 0 1 0 1", "FR67090003 SCEA TROIS  1 0 1 0 0 0"}, lignes)

            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectNone()
            Dim btnPrint = Ctl(Of Button)(f, "btnPrint")
            ' With nothing ticked, Print is disabled.
            Assert.False(btnPrint.Enabled)
            Cocher(grid, 0)
            Cocher(grid, 2)
            Assert.True(btnPrint.Enabled)
            btnPrint.PerformClick()
            ' Printing unticks every row and disables Print again.
            Assert.Equal({False, False, False}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value).ToArray())
            Assert.False(btnPrint.Enabled)

            Ctl(Of Button)(f, "btnEffacer").PerformClick()
            ' Clearing empties the grid.
            Assert.Equal(0, grid.Rows.Count)
        End Using
        Assert.Empty(msgs)

        ' Other programs may print to the same folder: the list is the new PDF that names the first herd.
        Dim texte As String = Nothing
        ' Polls every half second, for up to 30 seconds, for the printed file.
        For i As Integer = 1 To 60
            Threading.Thread.Sleep(500)
            texte = Directory.GetFiles(dossier, "*.pdf").Except(avant).Select(AddressOf TextePdf).FirstOrDefault(Function(t) t.Contains("FR67090001"))
            If texte IsNot Nothing Then Exit For
        Next
        Assert.NotNull(texte)
        ' Pages are split on the form feed placed between them, and blank pages are dropped; the
        ' two remaining pages are one per ticked herd, in grid order.
        Dim pages As String() = texte.Split(ChrW(12)).Where(Function(p) p.Trim() <> "").ToArray()
        Assert.Equal(2, pages.Length)
        Assert.Contains("FR67090001", pages(0))
        Assert.Contains("ACHENHEIM", pages(0))
        Assert.Contains("Période du 01/01/2025 au 30/06/2025", pages(0))
        ' The column headings must sit on one line, separated by spaces.
        Assert.Matches("N° de boucle +Type +Technologie +Commandée le\n", pages(0))
        ' 112 comes before 111, so the loops are not listed by number, and the 2024 order is
        ' absent.
        Assert.Equal({"FR6709000112", "FR6709000111", "FR6709000113"}, Boucles(pages(0)))
        Assert.Contains("N10 : 1 HDX, 1 FDX, total 2", pages(0))
        Assert.Contains("R2 : 0 HDX, 1 FDX, total 1", pages(0))
        Assert.Contains("FR67090003", pages(1))
        Assert.Equal({"FR6709000331"}, Boucles(pages(1)))
    End Sub

    Private Shared Function TextePdf(pdf As String) As String
        ' -layout keeps the columns on their lines, and - sends the text to standard output, which
        ' is read as UTF-8.
        Return Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}).StandardOutput.ReadToEnd()
    End Function

    Private Shared Function Boucles(page As String) As String()
        ' Loop numbers are 12 characters long and herd numbers 10, so only loop numbers pass.
        Return page.Split({" "c, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(m) m.StartsWith("FR6709") AndAlso m.Length = 12).ToArray()
    End Function

    <Fact>
    Public Sub Rechercher_AfterALowerRowWasCurrent_ListsTheHerdsOfTheNewPeriod()
        Sql("Ede", "DELETE FROM CommandeBoucleElec; DELETE FROM Cheptel WHERE NumCheptel LIKE 'FR6708%';
            INSERT INTO Cheptel (NumCheptel, Nom) VALUES ('FR67080001', 'A'), ('FR67080002', 'B'), ('FR67080003', 'C'), ('FR67080004', 'D'), ('FR67080005', 'E'), ('FR67080006', 'F');
            INSERT INTO CommandeBoucleElec (NumCheptel, DateCommande, NumeroBoucle, TypeBoucle, Technologie) VALUES
              ('FR67080001', '2026-02-01', 'FR6708000111', 'N10', 'HDX'), ('FR67080002', '2026-02-01', 'FR6708000211', 'N10', 'HDX'),
              ('FR67080003', '2026-02-01', 'FR6708000311', 'N10', 'HDX'), ('FR67080004', '2026-02-01', 'FR6708000411', 'N10', 'HDX'),
              ('FR67080005', '2026-02-01', 'FR6708000511', 'N10', 'HDX'), ('FR67080006', '2025-02-01', 'FR6708000611', 'R2', 'FDX');")
        Dim msgs = Messages()
        Using f = Ouvrir(Of ExtrListBouclesBovElec)("ExtrListBouclesBovElec")
            Dim grid = Ctl(Of DataGridView)(f, "dGridMvt")
            Periode(f, New Date(2026, 1, 1), New Date(2026, 12, 31))
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' Row 3 is made current in the five-herd result.
            grid.CurrentCell = grid.Rows(3).Cells(1)
            Periode(f, New Date(2025, 1, 1), New Date(2025, 12, 31))
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' The 2025 period holds a single herd, fewer rows than the former current row's index,
            ' and the grid must list just that herd.
            Assert.Equal({"FR67080006"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(1).Value).ToArray())
        End Using
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub Rechercher_RefusesAMissingOrReversedPeriod()
        Dim msgs = Messages()
        Using f = Ouvrir(Of ExtrListBouclesBovElec)("ExtrListBouclesBovElec")
            ' Date.MinValue counts as an unset start, and on the next search as an unset end.
            Periode(f, Date.MinValue, New Date(2025, 6, 30))
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Periode(f, New Date(2025, 1, 1), Date.MinValue)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' An end equal to the start is refused as incoherent.
            Periode(f, New Date(2025, 1, 1), New Date(2025, 1, 1))
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGridMvt").Rows.Count)
        End Using
        ' Titles are compared up to their first U+FFFD, so accented characters don't matter; the
        ' grid stays empty after all three refusals.
        Assert.Equal({"Date de d", "Date de fin de p", "Incoh"}, msgs.Select(Function(m) m.Split(ChrW(&HFFFD))(0)).ToArray())
    End Sub

End Class
