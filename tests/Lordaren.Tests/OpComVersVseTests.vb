Imports System.Text
Imports Lordaren.Elevage.Objets.OpCom
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls

Public Class OpComVersVseTests

    ''' <summary>
    ''' Written as the first line of every generated CSV; the data rows in these tests follow its
    ''' nine semicolon-separated columns, and a row with only eight fields is used to put a file in
    ''' error.
    ''' </summary>
    Private Const EnTete As String = "OPERATEUR;PAYS_BOVIN;NUMERO_BOVIN;DATE_MVT;PAYS_CENTRE;NUMERO_CENTRE;PAYS_CLIENT;NUMERO_CLIENT;NOM_CLIENT"

    ''' <summary>A folder tree base\année\semaine holding the given files (relative path, lines after the header).</summary>
    Private Shared Function Arbre(ParamArray fichiers As (Chemin As String, Lignes As String())()) As String
        ' A GUID in format N gives each call its own folder under the temp path, so a search of
        ' base never sees files from another test or run.
        Dim base As String = Path.Combine(Path.GetTempPath(), "opcom-" & Guid.NewGuid().ToString("N"))
        For Each f In fichiers
            Dim chemin As String = Path.Combine(base, f.Chemin)
            ' Creates every missing folder on the path, base included; a file at the root, such as
            ' entrees.csv in the empty-search test, only needs base itself.
            Directory.CreateDirectory(Path.GetDirectoryName(chemin))
            File.WriteAllLines(chemin, {EnTete}.Concat(f.Lignes), Encoding.Default)
        Next
        Return base
    End Function

    ''' <summary>Lets the screen run until <paramref name="condition"/> holds (async work posts back to the UI thread).</summary>
    Private Shared Sub Attendre(condition As Func(Of Boolean))
        ' Twenty seconds is the ceiling; past it the final assert fails instead of the test
        ' hanging.
        Dim fin As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < fin
            ' Pumping the message queue lets work posted back to the UI thread run while the test
            ' thread waits; the short sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>Clicks OK on the next dialog that opens.</summary>
    Private Shared Sub AccepterDialogue()
        ' A Windows Forms timer ticks on the UI thread, which keeps pumping while a modal dialog
        ' is shown; it must be started before the click that opens the dialog, because that click
        ' does not return until the dialog closes.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       Dim ok = f.AcceptButton
                                       ' Without an accept button, setting DialogResult to OK
                                       ' closes the modal form with that result.
                                       If ok IsNot Nothing Then ok.PerformClick() Else f.DialogResult = DialogResult.OK
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Rechercher(f As Form, dossier As String)
        Ctl(Of LabeledSelectFolderTextBox)(f, "ctlSelectFolder").NomRepertoire = dossier
        ' The patterns are exact names, so only files called entrees.csv or sorties.csv are found.
        Ctl(Of LabeledTextBox)(f, "txtEntreeFilePattern").Text = "entrees.csv"
        Ctl(Of LabeledTextBox)(f, "txtSortieFilePattern").Text = "sorties.csv"
        Ctl(Of Button)(f, "btnRechFiles").PerformClick()
        ' The search runs asynchronously; the button becoming enabled again is taken as its end.
        Attendre(Function() Ctl(Of Button)(f, "btnRechFiles").Enabled)
    End Sub

    <Fact>
    Public Sub SearchLoadAndExtract_WritesTheVseFileAndArchivesTheFiles()
        ' Two files sit in week folder 2026/50 and one in 2026/x; the grid lists only the first
        ' two, so a folder whose name is not a week number is not read as a week.
        Dim base As String = Arbre(("2026/50/entrees.csv", {"67123456;FR;6800100101;07/12/2026;FR;67001234;FR;68001001;GAEC A"}),
                                   ("2026/50/sorties.csv", {"67123456;FR;6800200201;13/12/2026;FR;68004321;FR;67003003;HOF MÜLLER"}),
                                   ("2026/x/entrees.csv", {"67123456;FR;6800100109;07/12/2026;FR;67001234;FR;68001001;GAEC A"}))
        Dim sortie As String = Path.Combine(base, "vse")
        Directory.CreateDirectory(sortie)
        Dim settings As New OpComUserSettings With {.VseStorageFolder = sortie, .DecalageSemaine = 0}
        Dim msgs = Messages()

        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Rechercher(f, base)
            Dim grille = Ctl(Of DataGridView)(f, "dGridFichiers")
            Assert.Equal({"2026 - S50|Entrées", "2026 - S50|Sorties"},
                         grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("LibelleSemaine").Value & "|" & r.Cells("DataGridViewTextBoxColumn1").Value))
            Ctl(Of Button)(f, "btnLoadMvts").PerformClick()
            ' Waits for the first message, the import report, before reading the movement grid:
            ' one movement from each file gives two rows.
            Attendre(Function() msgs.Count > 0)
            Assert.Equal(2, Ctl(Of DataGridView)(f, "dGridMvt").Rows.Count)
            ' Armed before the click because the extraction opens a dialog that blocks
            ' PerformClick until it is answered.
            AccepterDialogue()
            Ctl(Of Button)(f, "btnLanceExtraction").PerformClick()
            Assert.Equal(0, grille.Rows.Count)
        End Using

        Dim vse As String = Directory.GetFiles(sortie).Single()
        ' The name holds the operator number from the OPERATEUR column, followed by fourteen
        ' digits.
        Assert.Matches("VSE_OpCom_67123456_\d{14}\.txt$", vse)
        ' One FICHINF line, then the entry and the exit in that order, each carrying the operator,
        ' animal, centre and client of its CSV row, with the date rewritten from 07/12/2026 to
        ' 20261207 and from 13/12/2026 to 20261213.
        Assert.Equal({"FICHINF67123456    054ARS                                000000            03N67123456.E00000X            000002                                0",
                      "ENTRCRE                                      67123456    000001067IPG         FR6800100101  1020261207FFR67001234    FR68001001    GAEC A                                0",
                      "SORTCRE                                      67123456    000002068IPG         FR6800200201  1020261213SFR68004321    FR67003003    HOF MÜLLER                             "},
                     File.ReadAllLines(vse, Encoding.Default))
        ' The byte count equals the characters plus one line break per line, so each character,
        ' the Ü of HOF MÜLLER included, takes one byte, and the last line also ends with a line
        ' break.
        Assert.Equal(File.ReadAllLines(vse, Encoding.Default).Sum(Function(l) l.Length + Environment.NewLine.Length), File.ReadAllBytes(vse).Length)
        Assert.Equal({"Importation de mouvements OpCom|L'importation est termin�e. Elle a permis de r�cup�rer 2 mouvements contenus dans les fichiers CSV.",
                      "Fin d'extraction de fichier VSE|L'extraction du fichier VSE s'est termin�e avec succ�s." & Environment.NewLine & "Le fichier '" & sortie & "\" & Path.GetFileName(vse) & "' a �t� cr�� avec 2 mouvements.",
                      "Archiver les fichiers trait�s ?|L'extraction des VSE s'�tant bien d�roul�e, voulez-vous archiver les fichiers correspondants aux mouvements extraits ?"}, msgs)
        Assert.True(File.Exists(Path.Combine(base, "2026/50/Archives/entrees.csv")))
        Assert.True(File.Exists(Path.Combine(base, "2026/50/Archives/sorties.csv")))
    End Sub

    <Fact>
    Public Sub AddFile_ListsItForTheChosenTypeAndWeek_TicksAndRemoves()
        ' A header-only file whose name matches neither search pattern, so it is added by hand
        ' instead.
        Dim base As String = Arbre(("achats.csv", {}))
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Ctl(Of LabeledOpenFileTextBox)(f, "ctlOpenFile").NomFichier = Path.Combine(base, "achats.csv")
            Ctl(Of LabeledComboBox)(f, "cmbTypeMouvement").SelectedValue = TypeMouvementOpCom.Sortie
            Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2026)
            Ctl(Of LabeledComboBox)(f, "cmbSemaine").SelectedValue = "2026-W50"
            Ctl(Of Button)(f, "btnAddFile").PerformClick()

            Dim grille = Ctl(Of DataGridView)(f, "dGridFichiers")
            Dim fichier = DirectCast(grille.Rows(0).DataBoundItem, FichierOpCom)
            ' The week label and movement type come from the combo boxes, not from the file's name
            ' or folder.
            Assert.Equal({Path.Combine(base, "achats.csv"), "2026 - S50", "Sorties"}, {fichier.Fichier.FullName, fichier.LibelleSemaine, fichier.LibelleTypeMouvement})
            Assert.Equal("", Ctl(Of LabeledOpenFileTextBox)(f, "ctlOpenFile").NomFichier)
            Dim charger = Ctl(Of Button)(f, "btnLoadMvts")
            ' Loading is enabled only while at least one file is ticked: unticking all disables it
            ' and ticking all enables it again.
            Assert.True(charger.Enabled)
            Ctl(Of MultiSelect)(f, "multiSelFiles").PerformSelectNone()
            Assert.False(charger.Enabled)
            Ctl(Of MultiSelect)(f, "multiSelFiles").PerformSelectAll()
            Assert.True(charger.Enabled)

            ' "Voir fichier" hands the file to the desktop's handler; then the file is taken off.
            Dim ouverts As New List(Of String)
            GallaTor.Common.Navigateur.Enregistrement = ouverts
            For Each colonne In {"colBtnViewFile", "colRetirer"}
                grille.CurrentCell = grille.Rows(0).Cells(colonne)
                ' OnCellClick is protected, so it is invoked through reflection to raise CellClick
                ' for the button cell as a mouse click would; view comes before remove because
                ' removal takes row 0 away.
                GetType(System.Windows.Forms.DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(grille, {New DataGridViewCellEventArgs(grille.Columns(colonne).Index, 0)})
            Next
            Assert.Equal({Path.Combine(base, "achats.csv")}, ouverts)
            Assert.Equal(0, grille.Rows.Count)
            Assert.False(charger.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Search_FindingNothing_SaysSo()
        ' autre.csv sits in a week folder but matches no pattern; entrees.csv matches but lies
        ' outside any year and week folders, so neither is listed.
        Dim base As String = Arbre(("2026/50/autre.csv", {}), ("entrees.csv", {}))
        Dim msgs = Messages()
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Rechercher(f, base)
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGridFichiers").Rows.Count)
        End Using
        Assert.Equal({"Aucun fichier charg�|La recherche s'est termin�e sans trouver de fichiers correspondants aux crit�res recherch�s dans le dossier '" & base & "' et ses sous-dossiers."}, msgs)
    End Sub

    <Fact>
    Public Sub Load_TakesTheShiftedWeek_AndMarksAFileWithAWrongLineInError()
        ' Week 50 of 2026 runs from 7 to 13 December; with the shift of -2 set below, the entries
        ' of 5 and 11 December load while the exit dated 12 December puts its file in error. The
        ' week 51 row lacks NOM_CLIENT, which puts that file in error too.
        Dim base As String = Arbre(("2026/50/entrees.csv", {"67123456;FR;6800100101;05/12/2026;FR;67001234;FR;68001001;GAEC A",
                                                            "67123456;FR;6800100102;11/12/2026;FR;67001234;FR;68001001;GAEC A"}),
                                   ("2026/50/sorties.csv", {"67123456;FR;6800200201;12/12/2026;FR;68004321;FR;67003003;EARL C"}),
                                   ("2026/51/entrees.csv", {"67123456;FR;6800100103;14/12/2026;FR;67001234;FR;68001001"}))
        Dim msgs = Messages()
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Rechercher(f, base)
            Ctl(Of LabeledDecimalTextBox)(f, "txtDecalageSemaine").Value = -2
            Ctl(Of Button)(f, "btnLoadMvts").PerformClick()
            Attendre(Function() msgs.Count > 0)
            Dim statuts = Ctl(Of DataGridView)(f, "dGridFichiers").Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, FichierOpCom).Statut)
            Assert.Equal(New StatutFichierOpCom() {StatutFichierOpCom.Traite, StatutFichierOpCom.EnErreur, StatutFichierOpCom.EnErreur}, statuts.ToArray())
            Assert.Equal({New Date(2026, 12, 5), New Date(2026, 12, 11)},
                         Ctl(Of DataGridView)(f, "dGridMvt").Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, MvtOpCom).DateMouvement))

            Ctl(Of MultiSelect)(f, "multiSelFiles").PerformSelectNone()
            ' Only the week 51 file, the one with the short row, stays ticked.
            DirectCast(Ctl(Of DataGridView)(f, "dGridFichiers").Rows(2).DataBoundItem, FichierOpCom).Selected = True
            Ctl(Of Button)(f, "btnClearMvt").PerformClick()
            ' Cleared so the wait below stops on the new message and not on the first import's.
            msgs.Clear()
            Ctl(Of Button)(f, "btnLoadMvts").PerformClick()
            Attendre(Function() msgs.Count > 0)
        End Using
        Assert.Equal({"Aucun mouvement charg�|Aucun mouvement n'a pu �tre charg� � partir de la liste de fichiers s�lectionn�e."}, msgs)
    End Sub

    <Fact>
    Public Sub Load_FileGoneSinceTheSearch_ReportsTheErrorAndTicksEveryFileAgain()
        Dim base As String = Arbre(("2026/50/entrees.csv", {"67123456;FR;6800100101;07/12/2026;FR;67001234;FR;68001001;GAEC A"}),
                                   ("2026/50/sorties.csv", {"67123456;FR;6800200201;08/12/2026;FR;68004321;FR;67003003;EARL C"}),
                                   ("2026/51/entrees.csv", {"67123456;FR;6800100103;14/12/2026;FR;67001234;FR;68001001;GAEC A"}))
        Dim msgs = Messages()
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Ctl(Of LabeledDecimalTextBox)(f, "txtDecalageSemaine").Value = 0
            Rechercher(f, base)
            Dim fichiers = Ctl(Of DataGridView)(f, "dGridFichiers").Rows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, FichierOpCom)).ToList()
            ' The third file is unticked here, yet after the failed load it is found ticked again.
            fichiers(2).Selected = False
            ' Deleted after the search listed it, so loading meets a file that no longer exists.
            File.Delete(Path.Combine(base, "2026/50/sorties.csv"))
            Ctl(Of Button)(f, "btnLoadMvts").PerformClick()
            Attendre(Function() msgs.Count > 1)
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGridMvt").Rows.Count)
            ' After the failure no movement is kept, every file is ticked and back to NonTraite,
            ' and loading can be started again.
            Assert.All(fichiers, Sub(x) Assert.True(x.Selected AndAlso x.Statut = StatutFichierOpCom.NonTraite))
            Assert.True(Ctl(Of Button)(f, "btnLoadMvts").Enabled)
        End Using
        Assert.StartsWith("Erreur|", msgs(0))
        Assert.Equal("Importation de mouvements OpCom|L'importation n'a pas pu �tre r�alis�e suite � une erreur.", msgs(1))
    End Sub

    <Fact>
    Public Sub Settings_AreKeptBetweenTwoOpenings()
        ' Called with no files, Arbre returns a path that does not exist yet, hence the explicit
        ' creation.
        Dim dossier As String = Arbre()
        Directory.CreateDirectory(dossier)
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Ctl(Of LabeledSelectFolderTextBox)(f, "ctlSelectFolder").NomRepertoire = dossier
            Ctl(Of LabeledTextBox)(f, "txtEntreeFilePattern").Text = "E*.csv"
            Ctl(Of LabeledTextBox)(f, "txtSortieFilePattern").Text = "S*.csv"
            Ctl(Of LabeledDecimalTextBox)(f, "txtDecalageSemaine").Value = -2
            ' Closed before disposal; the second opening must show the same folder, patterns and
            ' shift, the shift -2 printing as "-2".
            f.Close()
        End Using
        Using f = Ouvrir(Of OpComVersVse)("OpComVersVse")
            Assert.Equal({dossier, "E*.csv", "S*.csv", "-2"},
                         {Ctl(Of LabeledSelectFolderTextBox)(f, "ctlSelectFolder").NomRepertoire, Ctl(Of LabeledTextBox)(f, "txtEntreeFilePattern").Text,
                          Ctl(Of LabeledTextBox)(f, "txtSortieFilePattern").Text, Ctl(Of LabeledDecimalTextBox)(f, "txtDecalageSemaine").Value.ToString()})
        End Using
    End Sub

    <Fact>
    Public Sub Archiver_KeepsAnEarlierArchive_AndSaysWhenTheFileIsGone()
        Dim base As String = Arbre(("2026/50/entrees.csv", {}), ("2026/50/Archives/entrees.csv", {"ancien"}))
        Dim fs As New System.IO.Abstractions.FileSystem()
        Dim fichier As New FichierOpCom(fs.FileInfo.New(Path.Combine(base, "2026/50/entrees.csv")), TypeMouvementOpCom.Entree, New Semaine(2026, 50))
        Assert.True(fichier.Archiver())
        ' Archiving succeeds and leaves two files: the earlier archive keeps its name and its
        ' content, and the new one is stored beside it.
        Assert.Equal(2, Directory.GetFiles(Path.Combine(base, "2026/50/Archives")).Length)
        Assert.Contains("ancien", File.ReadAllText(Path.Combine(base, "2026/50/Archives/entrees.csv")))
        Dim parti As New FichierOpCom(fs.FileInfo.New(Path.Combine(base, "2026/50/sorties.csv")), TypeMouvementOpCom.Sortie, New Semaine(2026, 50))
        ' A file that was never created cannot be archived, and Archiver reports this with False.
        Assert.False(parti.Archiver())
    End Sub

    <Fact>
    Public Sub Vse_RefusesAZoneTheMessageHasNot_AndANumberTooLong_AndCutsText()
        Dim ligne As New Lordaren.Elevage.Objets.Arsoe.Vse("SORT", "CRE", Lordaren.Elevage.Objets.Arsoe.CdcBdni.Souche)
        ' A zone outside the layout of this SORT message throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() ligne.WriteZone("C13", "x"))
        ' The seven-digit 1234567 is longer than zone E9 accepts.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() ligne.WriteZone("E9", 1234567))
        ligne.WriteZone("C1", "FRA")
        Assert.StartsWith("SORTCRE", ligne.ToString())
        ' Text is cut to the zone instead: "FRA" becomes "FR", padded with spaces to the 14
        ' characters starting at index 78.
        Assert.Equal("FR" & New String(" "c, 12), ligne.ToString().Substring(78, 14))
        ' The constructor rejects the pair MODI and CRE.
        Assert.Throws(Of ArgumentException)(Function() New Lordaren.Elevage.Objets.Arsoe.Vse("MODI", "CRE", Lordaren.Elevage.Objets.Arsoe.CdcBdni.Souche))
    End Sub

End Class
