Imports System.Text
Imports Lordaren.Elevage.Objets.OpCom
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls

Public Class OpComVersVseTests

    Private Const EnTete As String = "OPERATEUR;PAYS_BOVIN;NUMERO_BOVIN;DATE_MVT;PAYS_CENTRE;NUMERO_CENTRE;PAYS_CLIENT;NUMERO_CLIENT;NOM_CLIENT"

    ''' <summary>A folder tree base\année\semaine holding the given files (relative path, lines after the header).</summary>
    Private Shared Function Arbre(ParamArray fichiers As (Chemin As String, Lignes As String())()) As String
        Dim base As String = Path.Combine(Path.GetTempPath(), "opcom-" & Guid.NewGuid().ToString("N"))
        For Each f In fichiers
            Dim chemin As String = Path.Combine(base, f.Chemin)
            Directory.CreateDirectory(Path.GetDirectoryName(chemin))
            File.WriteAllLines(chemin, {EnTete}.Concat(f.Lignes))
        Next
        Return base
    End Function

    ''' <summary>Lets the screen run until <paramref name="condition"/> holds (async work posts back to the UI thread).</summary>
    Private Shared Sub Attendre(condition As Func(Of Boolean))
        Dim fin As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < fin
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>Clicks OK on the next dialog that opens.</summary>
    Private Shared Sub AccepterDialogue()
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       Dim ok = f.AcceptButton
                                       If ok IsNot Nothing Then ok.PerformClick() Else f.DialogResult = DialogResult.OK
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Rechercher(f As Form, dossier As String)
        Ctl(Of LabeledSelectFolderTextBox)(f, "ctlSelectFolder").NomRepertoire = dossier
        Ctl(Of LabeledTextBox)(f, "txtEntreeFilePattern").Text = "entrees.csv"
        Ctl(Of LabeledTextBox)(f, "txtSortieFilePattern").Text = "sorties.csv"
        Ctl(Of Button)(f, "btnRechFiles").PerformClick()
        Attendre(Function() Ctl(Of Button)(f, "btnRechFiles").Enabled)
    End Sub

    <Fact>
    Public Sub SearchLoadAndExtract_WritesTheVseFileAndArchivesTheFiles()
        Dim base As String = Arbre(("2026/50/entrees.csv", {"67123456;FR;6800100101;07/12/2026;FR;67001234;FR;68001001;GAEC A"}),
                                   ("2026/50/sorties.csv", {"67123456;FR;6800200201;13/12/2026;FR;68004321;FR;67003003;EARL DU MOULIN"}),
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
            Attendre(Function() msgs.Count > 0)
            Assert.Equal(2, Ctl(Of DataGridView)(f, "dGridMvt").Rows.Count)
            AccepterDialogue()
            Ctl(Of Button)(f, "btnLanceExtraction").PerformClick()
            Assert.Equal(0, grille.Rows.Count)
        End Using

        Dim vse As String = Directory.GetFiles(sortie).Single()
        Assert.Matches("VSE_OpCom_67123456_\d{14}\.txt$", vse)
        Assert.Equal({"FICHINF67123456    054ARS                                000000            03N67123456.E00000X            000002                                0",
                      "ENTRCRE                                      67123456    000001067IPG         FR6800100101  1020261207FFR67001234    FR68001001    GAEC A                                0",
                      "SORTCRE                                      67123456    000002068IPG         FR6800200201  1020261213SFR68004321    FR67003003    EARL DU MOULIN                         "},
                     File.ReadAllLines(vse))
        Assert.Equal({"Importation de mouvements OpCom|L'importation est termin�e. Elle a permis de r�cup�rer 2 mouvements contenus dans les fichiers CSV.",
                      "Fin d'extraction de fichier VSE|L'extraction du fichier VSE s'est termin�e avec succ�s." & Environment.NewLine & "Le fichier '" & sortie & "\" & Path.GetFileName(vse) & "' a �t� cr�� avec 2 mouvements.",
                      "Archiver les fichiers trait�s ?|L'extraction des VSE s'�tant bien d�roul�e, voulez-vous archiver les fichiers correspondants aux mouvements extraits ?"}, msgs)
        Assert.True(File.Exists(Path.Combine(base, "2026/50/Archives/entrees.csv")))
        Assert.True(File.Exists(Path.Combine(base, "2026/50/Archives/sorties.csv")))
    End Sub

End Class
