Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports NPOI.HSSF.UserModel

Public Class ImportationCalculUbeTests

    Private Shared ReadOnly Entete As String() = {
        "NumeroCheptel", "Departement", "CotisationBovine", "CotisationOvine", "CotisationCaprine",
        "NombreJoursVache", "NombreJoursGenisse", "NombreJoursMale", "UbeVache", "UbeAutresBovins",
        "NombreOvinsLait", "NombreOvinsViande", "NombreOvinsEngraissement", "UbeOvinsReproducteurs", "UbeOvinsEngraissement",
        "NombreCaprinsLait", "NombreCaprinsViande", "NombreCaprinsEngraissement", "UbeCaprinsReproducteurs", "UbeCaprinsEngraissement"}

    ''' <summary>A GEREMIE file: sheet UBE, the header then one line per herd (number, department, then 18 figures).</summary>
    Private Shared Function Fichier(nom As String, entete As String(), ParamArray lignes As Object()()) As String
        Dim chemin As String = Path.Combine(Path.GetTempPath(), nom)
        Dim classeur As New HSSFWorkbook
        Dim feuille = classeur.CreateSheet("UBE")
        For i As Integer = 0 To entete.Length - 1
            feuille.CreateRow(0).CreateCell(i)
        Next
        Dim titre = feuille.GetRow(0)
        For i As Integer = 0 To entete.Length - 1
            titre.CreateCell(i).SetCellValue(entete(i))
        Next
        For l As Integer = 0 To lignes.Length - 1
            Dim row = feuille.CreateRow(l + 1)
            For c As Integer = 0 To lignes(l).Length - 1
                If TypeOf lignes(l)(c) Is String Then row.CreateCell(c).SetCellValue(CStr(lignes(l)(c))) Else row.CreateCell(c).SetCellValue(CDbl(lignes(l)(c)))
            Next
        Next
        Using s As New FileStream(chemin, FileMode.Create)
            classeur.Write(s)
        End Using
        Return chemin
    End Function

    Private Shared Function Ligne(numero As String, departement As Integer) As Object()
        Return New Object() {numero, departement, 120.5, 30, 0, 365, 200, 100, 12.25, 3.5, 10, 5, 2, 1.5, 0.3, 0, 0, 0, 0, 0}
    End Function

    Private Shared Sub UbeExistants()
        Sql("Lordaren", "DELETE FROM MIL_UBE;
            INSERT INTO MIL_UBE VALUES (2024, 7, '07009009', 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1),
              (2024, 26, '26001001', 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1),
              (2023, 7, '07001001', 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1);")
    End Sub

    Private Shared Function Stockes() As String
        Dim l As New List(Of String)
        For Each a In {2023, 2024}
            For Each d In {7, 26}
                l.Add(a & "/" & d & ":" & CStr(Valeur("Lordaren", "SELECT GROUP_CONCAT(CONCAT(NumeroCheptel, '=', UbeVache) ORDER BY NumeroCheptel) FROM MIL_UBE WHERE Annee = " & a & " AND Departement = " & d)))
            Next
        Next
        Return String.Join(" ", l)
    End Function

    Private Shared Sub Charger(f As Form, chemin As String)
        Ctl(Of LabeledOpenFileTextBox)(f, "TxtFile_FichierUbeGeremie").NomFichier = chemin
        Ctl(Of TextBox)(f, "Txt_NomFeuille").Text = "UBE"
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2024)
        Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
    End Sub

    <Fact>
    Public Sub Integrer_ReplacesTheFiguresOfTheYearAndDepartment_WithTheTickedLinesOfTheFile()
        UbeExistants()
        Dim chemin = Fichier("ube-test.xls", Entete, Ligne("07002002", 7), Ligne("26005005", 26), Ligne("7001001", 7))
        Dim msgs = Messages()
        Using f = Ouvrir(Of ImportationCalculUbe)("ImportationCalculUbe")
            Charger(f, chemin)
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Cotisations")
            Assert.Equal({"FR07001001", "FR07002002"}, grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colCheptel").Value)).ToArray())
            Ctl(Of Button)(f, "Btn_Integration").PerformClick()
            Assert.Empty(grille.Rows.Cast(Of DataGridViewRow))
        End Using
        Assert.Equal("2023/7:07001001=1.00 2023/26: 2024/7:07001001=12.25,07002002=12.25 2024/26:26001001=1.00", Stockes())
        Assert.Equal({"Importer les données de GEREMIE ?|Vous êtes sur le point d'importer les données UBE de GEREMIE pour le département Ardèche pour 2024. " &
                      "Cette procédure écrasera les données importées précédemment pour ce département et cette année." & Environment.NewLine & "Voulez-vous vraiment continuer ?",
                      "IMPORTATION TERMINEE !|L'importation des donnée UBE de GEREMIE pour le département Ardèche en 2024 est terminée. Cette importation a généré 2 enregistrements."}, msgs)
    End Sub

    <Fact>
    Public Sub Integrer_ReadsANumberWrittenAsTextTheFrenchWay()
        UbeExistants()
        Dim texte = Ligne("07003003", 7)
        texte(2) = "1234,75"
        texte(8) = "12,5"
        Messages()
        Using f = Ouvrir(Of ImportationCalculUbe)("ImportationCalculUbe")
            Charger(f, Fichier("ube-texte.xls", Entete, texte))
            Ctl(Of Button)(f, "Btn_Integration").PerformClick()
        End Using
        Assert.Equal("1234.75 12.50 3.50", Valeur("Lordaren", "SELECT CONCAT_WS(' ', CotisationBovine, UbeVache, UbeAutresBovins) FROM MIL_UBE WHERE Annee = 2024 AND NumeroCheptel = '07003003'"))
    End Sub

    <Fact>
    Public Sub Integrer_WhenALineCannotBeSaved_KeepsTheFiguresStoredBefore()
        UbeExistants()
        Dim chemin = Fichier("ube-double.xls", Entete, Ligne("07001001", 7), Ligne("07001001", 7))
        Dim msgs = Messages()
        Using f = Ouvrir(Of ImportationCalculUbe)("ImportationCalculUbe")
            Charger(f, chemin)
            Ctl(Of Button)(f, "Btn_Integration").PerformClick()
            Assert.Equal(2, Ctl(Of DataGridView)(f, "dGrid_Cotisations").Rows.Count)
        End Using
        Assert.Equal("2023/7:07001001=1.00 2023/26: 2024/7:07009009=1.00 2024/26:26001001=1.00", Stockes())
        Assert.Equal("IMPORTATION EN ERREUR !|L'importation des données UBE de GEREMIE pour le département Ardèche en 2024 n'a pas pû se faire suite à une erreur.", msgs.Last())
    End Sub

    <Fact>
    Public Sub Rechercher_RefusesNoDepartmentAMissingOrUnreadableFileAndInvalidData()
        Dim illisible As String = Path.Combine(Path.GetTempPath(), "ube-illisible.xls")
        File.WriteAllText(illisible, "pas un classeur")
        Dim sansColonne = Fichier("ube-colonne.xls", Entete.Take(19).ToArray(), Ligne("07001001", 7).Take(19).ToArray())
        Dim invalide = Ligne("07001001", 7)
        invalide(8) = "douze"
        Dim valeurInvalide = Fichier("ube-valeur.xls", Entete, invalide)
        Dim msgs = Messages()
        Using f = Ouvrir(Of ImportationCalculUbe)("ImportationCalculUbe")
            Dim selecteur = Ctl(Of DepartementSelector)(f, "ctlDepartement")
            selecteur.SelectedValue = Departement.None
            Charger(f, valeurInvalide)
            selecteur.SelectedValue = Departement.Ardeche
            Charger(f, Path.Combine(Path.GetTempPath(), "ube-absent.xls"))
            Charger(f, illisible)
            Charger(f, sansColonne)
            Charger(f, valeurInvalide)
            Assert.Empty(Ctl(Of DataGridView)(f, "dGrid_Cotisations").Rows.Cast(Of DataGridViewRow))
            Assert.False(Ctl(Of Button)(f, "Btn_Integration").Enabled)
        End Using
        Dim format As String = "Format de fichier incorrect !|Certaines données du fichier Excel d'importation sont absentes ou non valides pour l'importation." &
                               Environment.NewLine & Environment.NewLine & "ERREUR INTERNE :" & Environment.NewLine
        Assert.Equal(5, msgs.Count)
        Assert.Equal({"Département non défini !|Le département correspondant aux cheptels du fichier doit être défini .",
                      "Erreur d'accès au fichier Excel !|Le chemin d'accès au fichier Excel n'est pas défini ou est non valide."}, msgs.Take(2))
        Assert.StartsWith(format, msgs(2))
        Assert.Equal(format & "La colonne 'UbeCaprinsEngraissement' est absente de la feuille.", msgs(3))
        Assert.Equal(format & "Ligne 2, colonne 'UbeVache' : la valeur 'douze' n'est pas un nombre.", msgs(4))
    End Sub

End Class
