Imports System.Drawing.Printing
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>
    ''' The print dialog of an unpaid-invoice statement: the organismes whose invoices it shows, the
    ''' printer; preview or print.
    ''' </summary>
    Public MustInherit Class BasePrintEtatFactureImpaye
        Inherits BaseForm

        ''' <summary>
        ''' Fixed positions instead of docking: 12 + 420 + 14 = 446, the client width set in the
        ''' constructor.
        ''' </summary>
        Private ReadOnly cmbOrganismes As New LabeledComboBox With {.Name = "cmbOrganismes", .LabelText = "Organismes", .Location = New Point(12, 12), .Size = New Size(420, 24)}
        ''' <summary>
        ''' A plain ComboBox whose Text, not its selected item, becomes the printer name, so
        ''' whatever text it holds is used as is.
        ''' </summary>
        Private ReadOnly cmbImprimante As New ComboBox With {.Name = "cmbImprimante", .Location = New Point(12, 48), .Size = New Size(420, 24)}
        ''' <summary>
        ''' WithEvents so the Handles clauses below can wire the three buttons.
        ''' </summary>
        Private WithEvents btnApercu As New Button With {.Name = "btnApercu", .Text = "Aperçu", .Location = New Point(12, 84), .Size = New Size(100, 26)}
        Private WithEvents btnImprimer As New Button With {.Name = "btnImprimer", .Text = "Imprimer", .Location = New Point(222, 84), .Size = New Size(100, 26)}
        Private WithEvents btnFermer As New Button With {.Name = "btnFermer", .Text = "Fermer", .Location = New Point(332, 84), .Size = New Size(100, 26)}

        Protected Sub New(services As IServiceProvider)
            MyBase.New(services)
            ClientSize = New Size(446, 150)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowStatusStrip = True
            Controls.AddRange(New Control() {cmbOrganismes, cmbImprimante, btnApercu, btnImprimer, btnFermer})
            For Each imprimante As String In PrinterSettings.InstalledPrinters
                cmbImprimante.Items.Add(imprimante)
            Next
            ' Preselects the default printer by its name.
            cmbImprimante.Text = New PrinterSettings().PrinterName
        End Sub

        ''' <summary>The statement's title.</summary>
        Protected Property NomEtat As String
        ''' <summary>
        ''' Passed unchanged to each EtatFactureImpaye built by CreerEtat.
        ''' </summary>
        Protected Property Modele As ModeleListeFactureImpaye

        ''' <summary>Offers the groups of organismes of <paramref name="organismes"/> (each item's model an OrganismeCollection).</summary>
        Protected Sub InitOrganismes(organismes As StringComboItemCollection, nomEtat As String, modele As ModeleListeFactureImpaye)
            ' A subclass must call this before the dialog is used: CreerEtat reads NomEtat, Modele
            ' and the organismes combo.
            Me.NomEtat = nomEtat
            Me.Modele = modele
            Text = nomEtat
            cmbOrganismes.Initialize(organismes)
        End Sub

        ''' <summary>Fills <paramref name="etat"/> with the holders and their invoices.</summary>
        Protected MustOverride Sub Remplir(etat As EtatFactureImpaye)

        ''' <summary>The statement for the organismes chosen.</summary>
        Private Function CreerEtat() As EtatFactureImpaye
            ' With nothing selected, the statement gets an empty subtitle and no organismes,
            ' because TryCast then yields Nothing.
            Dim item As IComboItem = cmbOrganismes.SelectedItem
            Dim etat As New EtatFactureImpaye(NomEtat, If(item Is Nothing, String.Empty, item.Text),
                                              TryCast(cmbOrganismes.SelectedModel, OrganismeCollection), Modele)
            ' Hourglass while the subclass's Remplir adds holders and their invoices.
            CursorSetHourglass()
            Remplir(etat)
            CursorSetDefaut()
            Return etat
        End Function

        Private Sub btnApercu_Click(sender As Object, e As EventArgs) Handles btnApercu.Click
            ' The statement is itself the PrintDocument previewed. It and the preview dialog are
            ' both disposed when the preview closes.
            Using etat As EtatFactureImpaye = CreerEtat(), apercu As New PrintPreviewDialog With {.Document = etat}
                apercu.ShowDialog(Me)
            End Using
        End Sub

        Private Sub btnImprimer_Click(sender As Object, e As EventArgs) Handles btnImprimer.Click
            Using etat As EtatFactureImpaye = CreerEtat()
                ' NombreTiers is 0 when Remplir added no holder. The message is shown and the
                ' dialog stays open, with DialogResult unchanged.
                If etat.NombreTiers = 0 Then
                    UserMessage.MessageInformation("Rien à imprimer", "Aucune facture impayée pour ces organismes.")
                    Return
                End If
                StatusSetInfo(FormIcons.Imprime, "Impression sur {0} ...", cmbImprimante.Text)
                ' The combo's text is used as the printer name.
                etat.PrinterSettings.PrinterName = cmbImprimante.Text
                etat.PrintController = New StandardPrintController
                etat.Print()
            End Using
            ' Reached only after a print, so OK tells the caller something was printed.
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
            Close()
        End Sub

    End Class

End Namespace
