Imports GallaTor.Data
Imports Lordaren.Facturation.Objets
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Facturation.Process.Export

    ''' <summary>Writes a list of fee invoices to an Excel file (.xlsx): a heading line, then one line per invoice.</summary>
    Public Class CotisationListeVersXls
        Implements IDataProcessingSource

        ''' <summary>
        ''' Serves both as the output path and as the label of every progress event.
        ''' </summary>
        Private ReadOnly _FileName As String
        Private ReadOnly _Factures As FactureCollection

        Public Sub New(fileName As String, factures As FactureCollection)
            _FileName = fileName
            _Factures = factures
        End Sub

        ''' <summary>
        ''' Raised once per invoice, just before its row is written.
        ''' </summary>
        Public Event DataProcessing As EventHandler(Of DataProcessingEventArgs) Implements IDataProcessingSource.DataProcessing

        ''' <summary>The workbook written: .xlsx here.</summary>
        Protected Overridable Function NouveauClasseur() As IWorkbook
            ' Overridden by subclasses to change the file format; CreateFile builds everything on
            ' the workbook returned here.
            Return New XSSFWorkbook()
        End Function

        ''' <summary>The lines written above the heading line (none here); gives the next line free.</summary>
        Protected Overridable Function EcrireTitre(feuille As ISheet) As Integer
            ' Returning 0 puts the heading on the sheet's first row.
            Return 0
        End Function

        Public Sub CreateFile()
            Dim classeur As IWorkbook = NouveauClasseur()
            Dim feuille As ISheet = classeur.CreateSheet("Cotisations")
            ' The row index returned by EcrireTitre is where the heading goes; each invoice then
            ' takes the next row.
            Dim n As Integer = EcrireTitre(feuille)
            Dim entete As String() = {"N° Fact.", "Année", "Organisme", "N° tiers", "Nom", "Commune", "Prestation", "Montant", "Payé", "Reste à payer", "Titre", "Date titre", "Annulée"}
            Dim ligne As IRow = feuille.CreateRow(n)
            For i As Integer = 0 To entete.Length - 1
                ligne.CreateCell(i).SetCellValue(entete(i))
            Next
            For Each f As Facture In _Factures
                n += 1
                ' Reports the sheet row index, not an invoice count. In this class the first
                ' invoice reports 1; with a title returning 2 it reports 3.
                RaiseEvent DataProcessing(Me, New DataLoadingEventArgs(_FileName, n))
                ligne = feuille.CreateRow(n)
                ligne.CreateCell(0).SetCellValue(f.LibelleNumeroOrdre)
                ligne.CreateCell(1).SetCellValue(f.Annee)
                ligne.CreateCell(2).SetCellValue(f.IdOrganisme)
                ligne.CreateCell(3).SetCellValue(f.NumeroTiers)
                ligne.CreateCell(4).SetCellValue(f.NomTiers)
                ligne.CreateCell(5).SetCellValue(f.CommuneTiers)
                ligne.CreateCell(6).SetCellValue(f.TypePrestation)
                ' Decimal amounts go through CDbl because numeric cells take a Double.
                ligne.CreateCell(7).SetCellValue(CDbl(f.MontantTotal))
                ligne.CreateCell(8).SetCellValue(CDbl(f.TotalPaye))
                ligne.CreateCell(9).SetCellValue(CDbl(f.RestePayer))
                ligne.CreateCell(10).SetCellValue(f.LibelleNumeroTitre)
                ligne.CreateCell(11).SetCellValue(f.LibelleDateTitre)
                ligne.CreateCell(12).SetCellValue(If(f.Annule, "Oui", "Non"))
            Next
            ' The whole workbook is built in memory before the file is opened. FileMode.Create
            ' replaces an existing file, and exceptions are not caught here.
            Using fs As New IO.FileStream(_FileName, IO.FileMode.Create, IO.FileAccess.Write)
                classeur.Write(fs)
            End Using
        End Sub

    End Class

End Namespace
