Imports System.Drawing.Printing
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Editions

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>
    ''' A print dialog: the model to print (when there is a choice), the printer, then a preview or
    ''' the print itself. The report is drawn by <see cref="CreerEtat"/>.
    ''' </summary>
    Public MustInherit Class BasePrintEtat
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        ''' <summary>
        ''' Protected so subclasses can fill it with their models or hide it when there is only one.
        ''' CreerEtat in a subclass reads its SelectedModel.
        ''' </summary>
        Protected ReadOnly cmbModele As New LabeledComboBox With {.Name = "cmbModele", .Titre = "Modèle", .Dock = DockStyle.Top, .Height = 28}
        ''' <summary>
        ''' Each item's text and model are the printer name itself.
        ''' </summary>
        Protected ReadOnly cmbImprimante As New LabeledComboBox With {.Name = "cmbImprimante", .Titre = "Imprimante", .Dock = DockStyle.Top, .Height = 28}
        Private ReadOnly btnApercu As New Krypton.Toolkit.KryptonButton With {.Name = "btnApercu", .Text = "Aperçu", .Dock = DockStyle.Right}
        Private ReadOnly btnImprimer As New Krypton.Toolkit.KryptonButton With {.Name = "btnImprimer", .Text = "Imprimer", .Dock = DockStyle.Right}
        Private ReadOnly btnFermer As New Krypton.Toolkit.KryptonButton With {.Name = "btnFermer", .Text = "Fermer", .Dock = DockStyle.Right}

        Protected Sub New(services As IServiceProvider)
            MyBase.New(services)
            Size = New Size(480, 180)
            FormBorderStyle = FormBorderStyle.FixedDialog
            Dim boutons As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
            ' Right-docked controls dock from the last added, so Fermer sits rightmost, then
            ' Imprimer, with Aperçu to their left.
            boutons.Controls.AddRange(New Control() {btnApercu, btnImprimer, btnFermer})
            ' cmbModele, added last, docks first and sits at the very top, with the printer below
            ' it and the button panel at the bottom.
            Controls.AddRange(New Control() {boutons, cmbImprimante, cmbModele})
            Dim imprimantes As New StringComboItemCollection
            For Each nom As String In PrinterSettings.InstalledPrinters
                imprimantes.Add(nom, nom, nom)
            Next
            ' A new PrinterSettings carries the default printer's name, which preselects it.
            cmbImprimante.Initialize(imprimantes, New PrinterSettings().PrinterName)
            AddHandler btnApercu.Click, Sub() Apercu()
            AddHandler btnImprimer.Click, Sub() Imprimer()
            AddHandler btnFermer.Click, Sub() Close()
        End Sub

        ''' <summary>Draws the report in the model chosen.</summary>
        Protected MustOverride Function CreerEtat() As EtatListe

        Private Sub Apercu()
            ' Each preview builds the report afresh from the current choices; the dialog is
            ' disposed once closed.
            Using dlg As New PrintPreviewDialog With {.Document = CreerEtat().CreateDocument()}
                dlg.ShowDialog(Me)
            End Using
        End Sub

        Private Sub Imprimer()
            Dim doc As PrintDocument = CreerEtat().CreateDocument()
            doc.PrintController = New StandardPrintController()
            ' With no printer chosen, the document keeps the printer it was created with.
            ' SelectedModel holds the name as a string.
            If cmbImprimante.SelectedModel IsNot Nothing Then doc.PrinterSettings.PrinterName = CStr(cmbImprimante.SelectedModel)
            ' The hourglass covers only the print itself, since StandardPrintController shows no
            ' progress dialog.
            CursorSetHourglass()
            doc.Print()
            CursorSetDefaut()
        End Sub

    End Class

End Namespace
