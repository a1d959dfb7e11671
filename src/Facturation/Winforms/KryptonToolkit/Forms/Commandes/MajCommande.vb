Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers

Namespace Facturation.Winforms.KryptonToolkit.Forms.Commandes

    ''' <summary>An order: its fields and its lines; nothing can be changed when LectureSeule.</summary>
    Public NotInheritable Class MajCommande
        Inherits BaseForm
        Implements IMajCommandeForm

        ''' <summary>
        ''' The fields panel is docked top and the grid fills the rest. Each field is a
        ''' LabeledTextBox added by Champ.
        ''' </summary>
        Private ReadOnly _Champs As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 90, .Padding = New Padding(6)}
        Private ReadOnly dGridLignes As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Name = "dGridLignes", .Dock = DockStyle.Fill, .AllowUserToAddRows = False}
        Private WithEvents btnFermer As New Button With {.Name = "btnFermer", .Text = "Fermer", .Dock = DockStyle.Bottom}
        Private _LectureSeule As Boolean

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
            Size = New Size(640, 400)
            Controls.Add(dGridLignes)
            Controls.Add(_Champs)
            Controls.Add(btnFermer)
            ' Docking is laid out in reverse z-order, so the grid brought to front fills only the
            ' space left by the top panel and the bottom button.
            dGridLignes.BringToFront()
        End Sub

        ''' <summary>Shows <paramref name="cde"/>.</summary>
        Public Sub Init(cde As Commande) Implements IMajCommandeForm.Init
            Text = "Commande " & cde.NumeroCommande
            Champ("txtNumeroCommande", "N° commande", cde.NumeroCommande)
            Champ("txtDateCommande", "Date", cde.DateCommande.ToShortDateString())
            Champ("txtLibelle", "Libellé", cde.Libelle)
            ' The total is shown in currency with 2 decimals, as text.
            Champ("txtMontantTotal", "Total", cde.MontantTotal.ToString("C2"))
            ' The lines are bound directly, so edits in the grid go to cde.Lignes unless the grid
            ' is read-only.
            dGridLignes.DataSource = cde.Lignes
        End Sub

        Private Sub Champ(name As String, titre As String, valeur As String)
            ' ReadOnly is copied from _LectureSeule when the field is made. LectureSeule set
            ' before Init therefore applies too, and the setter updates fields made earlier.
            _Champs.Controls.Add(New LabeledTextBox With {.Name = name, .LabelText = titre, .Text = valeur, .Width = 290, .Height = 24, .ReadOnly = _LectureSeule})
        End Sub

        ''' <summary>When set, no field nor line can be changed.</summary>
        Public Property LectureSeule As Boolean Implements IMajCommandeForm.LectureSeule
            Get
                Return _LectureSeule
            End Get
            Set(value As Boolean)
                _LectureSeule = value
                ' OfType limits the loop to the LabeledTextBox fields, skipping any other control
                ' in the panel.
                For Each c As LabeledTextBox In _Champs.Controls.OfType(Of LabeledTextBox)
                    c.ReadOnly = value
                Next
                ' The grid follows the same flag, so no line can be edited either.
                dGridLignes.ReadOnly = value
            End Set
        End Property

        Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
            Close()
        End Sub

    End Class

End Namespace
