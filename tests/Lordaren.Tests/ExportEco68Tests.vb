Imports System.Text
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports GallaTor.Winforms.KryptonToolkit.Controls

''' <summary>
''' Checks the export of herds and animals to a semicolon-separated file. Tests seed herds,
''' memberships, animals and their presence periods, set the file and start date on the screen, and
''' run the extract. The first test checks the file's leading bytes, its header, the merged lines
''' and the count message. The second checks the refusals when the file or the start date is
''' missing.
''' </summary>
Public Class ExportEco68Tests

    <Fact>
    Public Sub Extract_WritesOneMergedLinePerHerdAndAnimal()
        ' An exit planned a year ahead has not happened yet, so the expected line for that herd
        ' leaves exit date and cause empty.
        Dim sortieFuture As String = Date.Today.AddYears(1).ToString("yyyy-MM-dd")
        ' EARL B closes on 29 February: in a year without one, on the 28th.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Adhesion; DELETE FROM Bovin; DELETE FROM Cheptel;
            INSERT INTO Cheptel VALUES ('FR68001001', 'GAEC A'), ('FR68002002', 'EARL B'), ('FR68003003', 'EARL C');
            INSERT INTO Adhesion (NumCheptel, DateDebut, DateFin, DateCloture) VALUES
              ('FR68001001', '2010-01-01', NULL, '2000-01-01'), ('FR68002002', '2010-01-01', NULL, '2024-02-29'),
              ('FR68003003', '2010-01-01', '2012-12-31', '2000-01-01');
            INSERT INTO Bovin VALUES ('FR6800100101', 'F', '56', '2016-02-10', ' MARGUERITE ', 'FR6800100001', '2018-03-01'),
              ('FR6800100102', 'M', '56', '2017-05-03', NULL, NULL, NULL), ('FR6800200201', 'F', '66', '2018-09-15', NULL, NULL, NULL);
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
              ('FR68001001', 'FR6800100101', '2019-01-15', 'A', NULL, NULL),
              ('FR68001001', 'FR6800100101', '2016-02-10', 'N', '2018-06-01', 'V'),
              ('FR68001001', 'FR6800100102', '2017-05-03', 'N', '2020-04-02', 'B'),
              ('FR68002002', 'FR6800200201', '2018-10-01', 'A', '" & sortieFuture & "', 'M'),
              ('FR68003003', 'FR6800100102', '2011-01-01', 'A', NULL, NULL);")
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "TEGE-test.csv")
        ' Filled with 5000 characters, so a leftover tail would show if the file were not
        ' overwritten.
        File.WriteAllText(fichier, New String("x"c, 5000))
        Dim msgs = Messages()

        Using f = Ouvrir(Of ExportEco68)("ExportEco68")
            Ctl(Of LabeledOpenFileTextBox)(f, "txtFile").NomFichier = fichier
            Ctl(Of LabeledDateSelector)(f, "txtDtExtractFrom").Value = New Date(2015, 1, 1)
            Ctl(Of Button)(f, "btnExtract").PerformClick()
        End Using

        Dim bytes As Byte() = File.ReadAllBytes(fichier)
        ' The file must start with these three bytes, ahead of the header.
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, bytes.Take(3).ToArray())
        Dim lines As String() = File.ReadAllLines(fichier, Encoding.UTF8)
        Assert.Equal("CHEPTEL;BOVIN;SEXE;RACE;TDNAIS;TDENTREE;CAUSEE;TDSORTIE;CAUSES;NOM;NUMMERE;TDPREMVEL", lines(0))
        ' Herd C's membership ended in 2012, so its animal is left out. The first animal's two
        ' stays in herd A merge into one line with the earliest entry and no exit. Numbers lose
        ' their FR prefix, dates use dots, and the padded name is trimmed.
        Assert.Equal({"FR68001001;6800100101;F;56;2016.02.10;2016.02.10;N;;;MARGUERITE;6800100001;2018.03.01",
                      "FR68001001;6800100102;M;56;2017.05.03;2017.05.03;N;2020.04.02;B;;;",
                      "FR68002002;6800200201;F;66;2018.09.15;2018.10.01;A;;;;;"},
                     lines.Skip(1).OrderBy(Function(l) l).ToArray())
        ' The four presence rows of the two member herds become three lines once merged.
        Assert.Equal({"Opération terminée|Le fichier '" & fichier & "' a été créé avec succès à partir de 4 enregistrements. " &
                      "Il compte 3 enregistrements une fois déboublonné."}, msgs)
    End Sub

    <Fact>
    Public Sub Extract_WithoutFileOrStartDate_SaysSoAndWritesNothing()
        Dim msgs = Messages()
        Using f = Ouvrir(Of ExportEco68)("ExportEco68")
            Dim txtFile = Ctl(Of LabeledOpenFileTextBox)(f, "txtFile")
            txtFile.NomFichier = ""
            Ctl(Of Button)(f, "btnExtract").PerformClick()
            txtFile.NomFichier = Path.Combine(Path.GetTempPath(), "TEGE-none.csv")
            File.Delete(txtFile.NomFichier)
            ' With a file now set, a start date of Date.MinValue gives the second refusal, and no
            ' file is created.
            Ctl(Of LabeledDateSelector)(f, "txtDtExtractFrom").Value = Date.MinValue
            Ctl(Of Button)(f, "btnExtract").PerformClick()
            Assert.False(File.Exists(txtFile.NomFichier))
        End Using
        Assert.Equal({"Fichier de destination non défini !|L'emplacement du fichier de destination n'est pas défini.",
                      "Date de début d'extraction non définie !|La date de début d'extraction n'est pas définie."}, msgs)
    End Sub

End Class
