Imports System.Reflection
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

Public Class TypeCotisationTests

    ''' <summary>
    ''' Read from the clock once, when the class is first used. Types writes it into every seeded
    ''' type, and the creation test looks the new type up with it, so both sides use the same year.
    ''' It is joined into the SQL as a bare number.
    ''' </summary>
    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>The CRAEL with a bovine service and two prices; two bovine types of this year, the second in use, and an ovine one.</summary>
    Private Shared Sub Types()
        ' Rows that point at a type (Cotisation, the article links) are deleted before
        ' TypeCotisation, and tariffs before services. REPLACE lets the organisms already exist
        ' from an earlier run. Type 2 is marked in use by its Cotisation row. Type 1 gets one FIXE
        ' article on tariff 1, worth 25. Type 3 is ovine, so the default bovine filter hides it.
        Sql("Lordaren", "DELETE FROM Cotisation; DELETE FROM TypeCotisationCoupDurVolaille; DELETE FROM TypeCotisationArticle; DELETE FROM TypeCotisation;
            DELETE FROM TarifArticle; DELETE FROM Prestation;
            REPLACE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('CRAEL', 'Chambre d''agriculture'), ('GDS67', 'GDS du Bas-Rhin');
            INSERT INTO Prestation VALUES (1, 'CRAEL', 'COBO', 'Cotisation bovine', '2004-01-01', NULL), (2, 'GDS67', 'COBO', 'Cotisation GDS', '2004-01-01', NULL);
            INSERT INTO TarifArticle VALUES (1, 'CRAEL', 'Forfait', 25, '2004-01-01', NULL, 1), (2, 'CRAEL', 'Par bovin', 1.20, '2004-01-01', NULL, 1);
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, CodeOrganismePrestation, Libelle, CodeDepartementSelection, CodePrestation, CodeSousTypeCotisation, CodeModeSelection) VALUES
              (1, " & Annee & ", 'CRAEL', 'BO', 'CRAEL', 'Type A', '68', 1, 'COBO', 'LB'), (2, " & Annee & ", 'CRAEL', 'BO', 'CRAEL', 'Type B', 'AL', 1, 'IPG', 'SQ'),
              (3, " & Annee & ", 'CRAEL', 'OC', 'CRAEL', 'Type ovin', 'AL', 0, 'COOC', 'DTOC');
            INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, QuantiteFixe) VALUES (1, 'FIXE', 1, 1);
            INSERT INTO Cotisation (IdTypeCotisation) VALUES (2);")
    End Sub

    ''' <summary>
    ''' The tests read the list right after this returns, so they rely on these two setters
    ''' reloading the grid. With the defaults CRAEL/BO, only "Type A" and "Type B" appear.
    ''' </summary>
    Private Shared Function Ecran(Optional organisme As String = "CRAEL", Optional espece As String = "BO") As GestionTypeCotis
        Dim f = Ouvrir(Of GestionTypeCotis)("GestionTypeCotis")
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New Organisme With {.IdOrganisme = organisme}
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = espece
        Return f
    End Function

    Private Shared Function Libelles(f As Form) As String()
        ' Labels come back in grid order, and the assertions compare whole arrays, so the row
        ' order counts as well as the content.
        Return Ctl(Of DataGridView)(f, "dGrid_Cotisations").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Col_LibelleTypeCotisation").Value)).ToArray()
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        ' Lets the messages posted by the click be handled before the caller inspects the screen.
        Application.DoEvents()
    End Sub

    ''' <summary>Double-clicks row <paramref name="index"/> of the list, with <paramref name="fiche"/> run on the window it opens.</summary>
    Private Shared Sub OuvrirFiche(f As Form, index As Integer, fiche As Action(Of MajTypeCotisation))
        Dim grid = Ctl(Of DataGridView)(f, "dGrid_Cotisations")
        ' The current cell decides which type the double-click opens; index 0 is "Type A" and 1 is
        ' "Type B" with the default filters.
        grid.CurrentCell = grid.Rows(index).Cells("Col_LibelleTypeCotisation")
        ' The callback is registered before the double-click because the window is opened from
        ' within that call, and Verifier runs only after it returns.
        QuandOuvert(Sur(fiche))
        ' OnDoubleClick is protected on Control, so it is reached by reflection with the NonPublic
        ' and Instance flags. This raises the grid's DoubleClick without a real mouse event.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
        Verifier()
    End Sub

    ''' <summary>Clicks "new type", with <paramref name="fiche"/> run on the window it opens.</summary>
    Private Shared Sub Nouveau(f As Form, fiche As Action(Of MajTypeCotisation))
        ' Same order as in OuvrirFiche: register first, because the click opens the window.
        QuandOuvert(Sur(fiche))
        Cliquer(f, "btnNew")
        Verifier()
    End Sub

    Private Shared Sub Verifier()
        ' Erreur is taken and cleared before throwing, so a failure is reported once and does not
        ' leak into the next window or test. ToString keeps the inner stack trace in the message.
        Dim ex As Exception = Erreur
        Erreur = Nothing
        If ex IsNot Nothing Then Throw New Exception("Dans la fiche : " & ex.ToString())
    End Sub

    ''' <summary><paramref name="fiche"/>, and the window closed if it fails (the failure is told once the window is closed).</summary>
    Private Shared Function Sur(fiche As Action(Of MajTypeCotisation)) As Action(Of MajTypeCotisation)
        ' Exceptions are caught here instead of escaping into the window's event handling. Closing
        ' d lets the opening call return so that Verifier can rethrow.
        Return Sub(d)
                   Try
                       fiche(d)
                   Catch ex As Exception
                       Erreur = ex
                       d.Close()
                   End Try
               End Sub
    End Function

    ''' <summary>
    ''' Shared by every test of the class, and filled only by Sur. It holds the latest failure until
    ''' Verifier reads and clears it.
    ''' </summary>
    Private Shared Erreur As Exception

    Private Shared Sub Saisir(d As Form, nom As String, texte As String)
        Dim txt = Ctl(Of LabeledTextBox)(d, nom)
        ' Setting Text alone does not reach the bound object. WriteValue pushes it now, so saving
        ' and closing see the new label. The control must have a "Text" binding.
        txt.Text = texte
        txt.DataBindings("Text").WriteValue()
    End Sub

    <Fact>
    Public Sub GestionTypeCotis_ListsTheTypesAndDeletesTheTickedOnesNotInUse()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            ' "Type ovin" is missing because the screen starts on the bovine species.
            Assert.Equal({"Type A", "Type B"}, Libelles(f))
            Dim multi = Ctl(Of MultiSelect)(f, "MultiSel_Liste")
            multi.PerformSelectAll()
            ' The delete button follows the ticks: enabled with all ticked, disabled with none.
            Assert.True(Ctl(Of Button)(f, "btnSupprTypeCotis").Enabled)
            multi.PerformSelectNone()
            Assert.False(Ctl(Of Button)(f, "btnSupprTypeCotis").Enabled)
            multi.PerformSelectAll()
            ' Both types are ticked, but only type 1 goes: type 2 has a Cotisation row.
            Cliquer(f, "btnSupprTypeCotis")
            Assert.Equal({"Type B"}, Libelles(f))
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "OC"
            Assert.Equal({"Type ovin"}, Libelles(f))
        End Using
        ' In the database type 1 is gone, and the ovine type 3, never ticked, remains.
        Assert.Equal("2,3", Valeur("Lordaren", "SELECT GROUP_CONCAT(IdTypeCotisation ORDER BY IdTypeCotisation) FROM TypeCotisation"))
        ' Type 1's only article went with it.
        Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM TypeCotisationArticle"))
        ' Exactly one message was recorded during the run; its text is not checked here.
        Assert.Single(msgs)
    End Sub

    <Fact>
    Public Sub GestionTypeCotis_ATypeUsedSinceTheListWasLoaded_IsKeptAndTheErrorShown()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            ' The Cotisation row is added after the list was loaded, so the screen still treats
            ' type 1 as deletable.
            Sql("Lordaren", "INSERT INTO Cotisation (IdTypeCotisation) VALUES (1)")
            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectAll()
            Cliquer(f, "btnSupprTypeCotis")
            Assert.Equal({"Type A", "Type B"}, Libelles(f))
        End Using
        ' The second message begins with "Erreur|", in the same "title|text" form used elsewhere.
        Assert.Equal(2, msgs.Count)
        Assert.StartsWith("Erreur|", msgs(1))
        ' Type 1's FIXE article is still there.
        Assert.Equal(1L, Valeur("Lordaren", "SELECT COUNT(*) FROM TypeCotisationArticle"))
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_CreatesATypeWithAnArticle_ShownInTheList()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            ' enregistrable starts True, so Assert.False can pass only if the callback actually
            ' ran and read the button.
            Dim titre As String = Nothing, enregistrable As Boolean = True
            Nouveau(f, Sub(d)
                                                  titre = d.BanniereTitre
                                                  Saisir(d, "txtLibelle", "Type C")
                                                  Dim grid = Ctl(Of DataGridView)(d, "dgwArticles")
                                                  ' Moving to the grid's new row makes the bound list
                                                  ' gain a pending item; it is the last entry of the
                                                  ' BindingSource, filled just below.
                                                  grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("QuantiteFixe")
                                                  Dim articles = DirectCast(grid.DataSource, BindingSource)
                                                  Dim a = DirectCast(articles(articles.Count - 1), TypeCotisationArticle)
                                                  a.CodeModeDecompte = "NBBO"
                                                  a.CodeTarifArticle = 2
                                                  ' Commits the pending row so the save includes the
                                                  ' article.
                                                  grid.EndEdit()
                                                  Cliquer(d, "Btn_Enregistrer")
                                                  ' Read after saving: the button is disabled once
                                                  ' nothing is left to save.
                                                  enregistrable = Ctl(Of Button)(d, "Btn_Enregistrer").Enabled
                                                  Cliquer(d, "btnFermer")
                                              End Sub)
            ' The trailing space in the title is part of the expected text.
            Assert.Equal("Ajout d'un nouveau type de cotisation ", titre)
            Assert.False(enregistrable)
            Assert.Equal({"Type A", "Type B", "Type C"}, Libelles(f))
        End Using
        ' The test never set species, service, organism or year. They come from the list's filters
        ' (BO, CRAEL), service 1 and the current year.
        Dim id As Object = Valeur("Lordaren", "SELECT IdTypeCotisation FROM TypeCotisation WHERE Libelle = 'Type C' AND CodeEspece = 'BO' AND CodePrestation = 1 AND CodeOrganisme = 'CRAEL' AND Annee = " & Annee)
        Assert.NotNull(id)
        ' "NBBO-2" joins the decount mode and the tariff chosen on the new row.
        Assert.Equal("NBBO-2", Valeur("Lordaren", "SELECT CONCAT(CodeModeDecompte, '-', CodeTarifArticle) FROM TypeCotisationArticle WHERE IdTypeCotisation = " & id))
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_APoultryType_IsSavedAndItsWindowCloses()
        Types()
        ' A poultry service for CRAEL, used by the "VO" species screen below.
        Sql("Lordaren", "INSERT INTO Prestation VALUES (3, 'CRAEL', 'COVO', 'Cotisation volailles', '2004-01-01', NULL)")
        Messages()
        Using f = Ecran(espece:="VO")
            Nouveau(f, Sub(d)
                           Saisir(d, "txtLibelle", "Type volailles")
                           Cliquer(d, "Btn_Enregistrer")
                           Cliquer(d, "btnFermer")
                       End Sub)
            Assert.Equal({"Type volailles"}, Libelles(f))
        End Using
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_ModifiesAType_ThenCloseAsksAndSavesOrDrops()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim montant As Decimal
            OuvrirFiche(f, 0, Sub(d)
                             Dim grid = Ctl(Of DataGridView)(d, "dgwArticles")
                             ' 25 is tariff 1's amount, shown for type 1's FIXE article.
                             montant = CDec(grid.Rows(0).Cells("TarifMontantHT").Value)
                             DirectCast(DirectCast(grid.DataSource, BindingSource)(0), TypeCotisationArticle).QuantiteFixe = 3
                             Saisir(d, "txtLibelle", "Type A modifié")
                             ' The close keeps the edits: Yes, the answer restored at 197, saves
                             ' them.
                             Cliquer(d, "btnFermer")
                         End Sub)
            Assert.Equal(25D, montant)
            Assert.Equal({"Type A modifié", "Type B"}, Libelles(f))
            ' The quantity set on the bound article object reached the database.
            Assert.Equal(3D, CDec(Valeur("Lordaren", "SELECT QuantiteFixe FROM TypeCotisationArticle WHERE IdTypeCotisation = 1")))

            ' The Try/Finally puts back the Yes answer even if an assertion inside fails, so later
            ' tests get it.
            UserMessage.ReponseEnregistree = UserMessageResponse.Cancel
            Try
                OuvrirFiche(f, 0, Sub(d)
                                 Saisir(d, "txtLibelle", "Type A abandonné")
                                 ' Cancel keeps the window open with its edits.
                                 Cliquer(d, "btnFermer")
                                 Assert.True(d.Visible)
                                 Assert.Equal("Type A abandonné", Ctl(Of LabeledTextBox)(d, "txtLibelle").Text)
                                 ' No closes the window and drops the edit; 199 and 201 show "Type
                                 ' A modifié" kept.
                                 UserMessage.ReponseEnregistree = UserMessageResponse.No
                                 Cliquer(d, "btnFermer")
                             End Sub)
            Finally
                UserMessage.ReponseEnregistree = UserMessageResponse.Yes
            End Try
            Assert.Equal({"Type A modifié", "Type B"}, Libelles(f))
        End Using
        Assert.Equal("Type A modifié", Valeur("Lordaren", "SELECT Libelle FROM TypeCotisation WHERE IdTypeCotisation = 1"))
        ' Three messages in all; the first is the save question from the first close.
        Assert.Equal(3, msgs.Count)
        Assert.StartsWith("Valider les modifications ?|", msgs(0))
    End Sub

    ''' <summary>Picks the entry that starts with <paramref name="texte"/> in the list of a cell of the grid's row <paramref name="ligne"/>, as a user does.</summary>
    Private Shared Sub Choisir(grid As DataGridView, ligne As Integer, colonne As String, texte As String)
        grid.CurrentCell = grid.Rows(ligne).Cells(colonne)
        ' BeginEdit creates the combo box editing control. FindString matches a prefix and gives
        ' -1 if nothing matches, which clears the choice.
        grid.BeginEdit(True)
        Dim liste = DirectCast(grid.EditingControl, ComboBox)
        liste.SelectedIndex = liste.FindString(texte)
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_AnArticleChosenInTheGridsNewRow_IsSaved()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim libelles As String = Nothing
            OuvrirFiche(f, 0, Sub(d)
                                  Dim grid = Ctl(Of DataGridView)(d, "dgwArticles")
                                  ' Row 1 is the grid's new row, since type 1 has one article.
                                  Choisir(grid, 1, "CodeModeDecompte", "Nombre de bovins")
                                  Choisir(grid, 1, "CodeTarifArticle", "Par bovin")
                                  ' FormattedValue shows the label, not the code: row 0's FIXE
                                  ' displays "Quantité fixe".
                                  libelles = grid.Rows(0).Cells("CodeModeDecompte").FormattedValue & "/" & grid.Rows(1).Cells("CodeTarifArticle").FormattedValue
                                  Cliquer(d, "Btn_Enregistrer")
                                  Cliquer(d, "btnFermer")
                              End Sub)
            Assert.StartsWith("Quantité fixe/Par bovin", libelles)
        End Using
        ' Ordered by IdArticle: the existing FIXE-1 comes first, then the new NBBO-2.
        Assert.Equal("FIXE-1,NBBO-2", Valeur("Lordaren", "SELECT GROUP_CONCAT(CONCAT(CodeModeDecompte, '-', CodeTarifArticle) ORDER BY IdArticle) FROM TypeCotisationArticle WHERE IdTypeCotisation = 1"))
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_CancelReloadsTheType_AndATypeInUseCantBeChanged()
        Types()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim annulable As Boolean, texte As String = Nothing, enregistrable As Boolean = True
            OuvrirFiche(f, 0, Sub(d)
                                  Saisir(d, "txtLibelle", "Brouillon")
                                  annulable = Ctl(Of Button)(d, "Btn_Annuler").Enabled
                                  ' Cancel reloads type 1, so the label returns to "Type A" and
                                  ' saving is disabled again.
                                  Cliquer(d, "Btn_Annuler")
                                  texte = Ctl(Of LabeledTextBox)(d, "txtLibelle").Text
                                  enregistrable = Ctl(Of Button)(d, "Btn_Enregistrer").Enabled
                                  Cliquer(d, "btnFermer")
                              End Sub)
            Assert.True(annulable)
            Assert.Equal("Type A", texte)
            Assert.False(enregistrable)
            Dim avert As Boolean, modifiable As Boolean = True
            OuvrirFiche(f, 1, Sub(d)
                             ' Row 1 is type 2, in use, so the warning shows and the label is
                             ' locked.
                             avert = Ctl(Of Control)(d, "Pan_AvertModifInterdite").Visible
                             modifiable = Ctl(Of LabeledTextBox)(d, "txtLibelle").TextEnabled
                             Cliquer(d, "btnFermer")
                         End Sub)
            Assert.True(avert)
            Assert.False(modifiable)
        End Using
        Assert.Empty(msgs)
        ' "Brouillon" was never saved.
        Assert.Equal("Type A", Valeur("Lordaren", "SELECT Libelle FROM TypeCotisation WHERE IdTypeCotisation = 1"))
    End Sub

    <Fact>
    Public Sub MajTypeCotisation_ForTheGds67_TheDepartmentIs67AndLocked()
        Types()
        Dim msgs = Messages()
        Using f = Ecran("GDS67")
            Dim dept As Object = Nothing, libre As Boolean = True
            Nouveau(f, Sub(d)
                                                  ' For GDS67 the window presets department "67" and
                                                  ' disables the list.
                                                  dept = Ctl(Of LabeledComboBox)(d, "cmbDepartement").SelectedValue
                                                  libre = Ctl(Of LabeledComboBox)(d, "cmbDepartement").ListeEnabled
                                                  Saisir(d, "txtLibelle", "Type GDS")
                                                  Cliquer(d, "Btn_Enregistrer")
                                                  Cliquer(d, "btnFermer")
                                              End Sub)
            Assert.Equal("67", dept)
            Assert.False(libre)
        End Using
        ' The sub-type COBG was never entered by the test; the window sets it for this organism.
        Assert.Equal("67-COBG", Valeur("Lordaren", "SELECT CONCAT(CodeDepartementSelection, '-', CodeSousTypeCotisation) FROM TypeCotisation WHERE Libelle = 'Type GDS'"))
        Assert.Empty(msgs)
    End Sub

End Class
