Imports Lordaren.Facturation.Objets
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Facturation.Process.Export

    ''' <summary>Writes the accounting list of a type of fee to an Excel file (.xls), under a line naming the type.</summary>
    Public Class CotisationListeComptaVersXls
        Inherits CotisationListeVersXls

        ''' <summary>
        ''' Used only for the title line; the invoices themselves go to the base class.
        ''' </summary>
        Private ReadOnly _TypeCotisation As TypeCotisation

        Public Sub New(fileName As String, typeCotisation As TypeCotisation, factures As FactureCollection)
            MyBase.New(fileName, factures)
            _TypeCotisation = typeCotisation
        End Sub

        Protected Overrides Function NouveauClasseur() As IWorkbook
            ' HSSFWorkbook writes the older binary .xls format, where the base class writes .xlsx;
            ' the file name passed in should carry a matching extension.
            Return New HSSFWorkbook()
        End Function

        Protected Overrides Function EcrireTitre(feuille As ISheet) As Integer
            ' The title goes in cell A1 of row 0.
            feuille.CreateRow(0).CreateCell(0).SetCellValue(_TypeCotisation.Libelle & " - Campagne " & _TypeCotisation.Campagne.Notation4Chiffres &
                                                            " - Organisme " & _TypeCotisation.CodeOrganisme & " - Zone : " & _TypeCotisation.LibelleDepartementSelection)
            ' Returning 2 makes CreateFile write the heading on row 2, leaving row 1 empty, so the
            ' first invoice lands on row 3.
            Return 2
        End Function

    End Class

End Namespace
