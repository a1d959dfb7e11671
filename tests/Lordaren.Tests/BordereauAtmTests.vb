Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions

Public Class BordereauAtmTests

    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>An organisme with two payment slips and one invoice to remit this year, and one slip of last year.</summary>
    Private Shared Sub Pieces()
        Sql("Lordaren", "DELETE FROM BilanCvoLigne; DELETE FROM BilanCvo; DELETE FROM BordereauAtm; DELETE FROM DemandeFacturation; DELETE FROM Organisme;
            INSERT INTO Organisme VALUES ('GDS68', 'GDS du Haut-Rhin');
            INSERT INTO DemandeFacturation VALUES (7, 'GDS68', " & Annee & ", 1, 'Cotisations', 'Cotisation');
            INSERT INTO BilanCvo (IdBilanCvo, TypePiece, CodeOrganisme, AnneeComptable, DatePiece, LibellePiece, Campagne, IdDemandeFacturation, NumeroTiers, NomTiers) VALUES
              (1, 'B', 'GDS68', " & Annee & ", '" & Annee & "-01-10', 'Bordereau 001', " & Annee & ", NULL, 'FR68001001', 'GAEC A'),
              (2, 'B', 'GDS68', " & Annee & ", '" & Annee & "-01-20', 'Bordereau 002', " & Annee & ", NULL, 'FR68002002', 'EARL B'),
              (3, 'F', 'GDS68', " & Annee & ", '" & Annee & "-01-15', 'Facture 00012', " & Annee & ", 7, 'FR68001001', 'GAEC A'),
              (4, 'B', 'GDS68', " & Annee - 1 & ", '" & Annee - 1 & "-03-01', 'Bordereau ancien', " & Annee - 1 & ", NULL, 'FR68001001', 'GAEC A');
            INSERT INTO BilanCvoLigne VALUES (1, 'Bovin', 3, 12.5, 45, 9), (1, 'Ovin', 1, 0.8, 6, 1.2), (2, 'Bovin', 2, 8, 30, 6), (3, 'Caprin', 1, 1.5, 10, 2), (4, 'Bovin', 1, 1, 1, 0);")
    End Sub

    Private Shared Function Ecran() As GestBordereauxAtm
        Dim f = Ouvrir(Of GestBordereauxAtm)("GestBordereauxAtm")
        Ctl(Of LabeledComboBox)(f, "cmbOrganisme").SelectedValue = "GDS68"
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New GallaTor.Objets.References.Annee(Annee)
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Creates a slip described as <paramref name="description"/> and composes it with what <paramref name="composer"/> does in DetailBodereauAtm.</summary>
    Private Shared Sub Creer(f As Form, description As String, composer As Action(Of DetailBodereauAtm))
        Cliquer(f, "Btn_New")
        Dim txt = Ctl(Of LabeledTextBox)(f, "txtDescription")
        txt.Text = description
        txt.DataBindings("Text").WriteValue()
        QuandOuvert(composer)
        Cliquer(f, "Btn_Creer")
    End Sub

    <Fact>
    Public Sub CreerComposerValiderImprimerSupprimer_FromTheMenu()
        Pieces()
        Dim msgs = Messages()
        Dim pdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim avant As String() = If(Directory.Exists(pdf), Directory.GetFiles(pdf), {})
        Using f = Ecran()
            Dim dispo As Integer = -1
            Creer(f, "Reversement janvier", Sub(d)
                                                dispo = Ctl(Of DataGridView)(d, "dGrid_ElementsDispo").Rows.Count
                                                Cliquer(d, "btnAjouterTout")
                                                Cliquer(d, "Btn_Enregistrer")
                                            End Sub)
            Assert.Equal(2, dispo)
            Dim id As Integer = CInt(Valeur("Lordaren", "SELECT IdBordereauAtm FROM BordereauAtm WHERE Description = 'Reversement janvier' AND NumeroOrdre = 1"))
            Assert.Equal(2L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm = " & id))
            Assert.Equal("2", Ctl(Of LabeledTextBox)(f, "txtNbBordereaux").Text)
            Assert.Equal(1, Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows.Count)

            Cliquer(f, "Btn_Valider")
            Assert.Equal(Date.Today, Valeur("Lordaren", "SELECT DateValidation FROM BordereauAtm WHERE IdBordereauAtm = " & id))
            Assert.False(Ctl(Of Button)(f, "Btn_Supprimer").Enabled)

            QuandOuvert(Of PrintEtatBordereauAtm)(Sub(p)
                                                      Ctl(Of LabeledComboBox)(p, "cmbImprimante").SelectedValue = "PDF"
                                                      Cliquer(p, "btnImprimer")
                                                      p.Close()
                                                  End Sub)
            Cliquer(f, "Btn_Imprimer")
            Dim fichier As String = Nothing
            For i As Integer = 1 To 100
                fichier = If(Directory.Exists(pdf), Directory.GetFiles(pdf).Except(avant).FirstOrDefault(), Nothing)
                If fichier IsNot Nothing AndAlso New FileInfo(fichier).Length > 0 Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Threading.Thread.Sleep(500)
            Dim texte As String = Process.Start(New ProcessStartInfo("pdftotext", """" & fichier & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
            Assert.Contains("GDS68-" & Annee & "-001", texte)
            Assert.Contains("Bordereau 002", texte)
            Assert.Contains("97,20", texte.Replace(".", ","))

            Cliquer(f, "Btn_OterValidation")
            Assert.Null(Valeur("Lordaren", "SELECT DateValidation FROM BordereauAtm WHERE IdBordereauAtm = " & id))
            Cliquer(f, "Btn_Supprimer")
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BordereauAtm"))
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm IS NOT NULL"))
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows.Count)
        End Using
        Assert.Empty(msgs)
    End Sub

End Class
