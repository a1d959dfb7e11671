Imports System.IO
Imports Lordaren.Elevage.Objets.Statistiques
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Elevage.Process.Export

    ''' <summary>
    ''' Writes the ticked counts to an Excel (.xls) file: one line per count (herd, breeder, mode,
    ''' dates) with the number of animals in each category and their total.
    ''' </summary>
    Public Class EffectifCategorieVersXls

        Private ReadOnly _FileName As String

        Public Sub New(fileName As String)
            _FileName = fileName
        End Sub

        Public Sub ExportXls(effectifs As EffectifCollection)
            ' Only the counts ticked in the collection are exported, in the collection's order. An
            ' empty selection still writes a workbook that holds only the heading row.
            Dim lignes As List(Of Effectif) = effectifs.Where(Function(e) e.Selected).ToList()
            ' The category headings come from the first selected count only, but each row writes
            ' its own DecompteTout by position from column 5. The counts must therefore list the
            ' same categories in the same order. With nothing selected this is Nothing, which is
            ' why the next heading step falls back to an empty list.
            Dim categories As List(Of String) = lignes.FirstOrDefault()?.DecompteTout.Select(Function(c) c.CategorieNomLong).ToList()

            Dim classeur As New HSSFWorkbook
            Dim feuille As ISheet = classeur.CreateSheet("Effectifs")
            Dim entete As IRow = feuille.CreateRow(0)
            Dim titres As New List(Of String) From {"Cheptel", "Nom de l'éleveur", "Mode de calcul", "Date de l'effectif", "Date d'extraction"}
            titres.AddRange(If(categories, New List(Of String)))
            titres.Add("Total")
            For i As Integer = 0 To titres.Count - 1
                entete.CreateCell(i).SetCellValue(titres(i))
            Next

            For l As Integer = 0 To lignes.Count - 1
                Dim e As Effectif = lignes(l)
                Dim ligne As IRow = feuille.CreateRow(l + 1)
                ligne.CreateCell(0).SetCellValue(e.NumeroCheptel)
                ligne.CreateCell(1).SetCellValue(e.CheptelNomEleveur)
                ligne.CreateCell(2).SetCellValue(e.ModeExtractionLibelle)
                ligne.CreateCell(3).SetCellValue(e.DateEffectif.ToShortDateString())
                ligne.CreateCell(4).SetCellValue(e.LibelleDateExtraction)
                ' A count whose DateExtraction is the default Date gets only its five descriptive
                ' cells, and its category and total cells stay empty.
                If e.DateExtraction <> Nothing Then
                    Dim colonne As Integer = 5
                    For Each categorie As EffectifDetailCategorie In e.DecompteTout
                        ligne.CreateCell(colonne).SetCellValue(categorie.NombreBovins)
                        colonne += 1
                    Next
                    ' The total lands right after the last category. With 3 categories, they fill
                    ' columns 5 to 7 and the total goes to column 8, under the "Total" heading at
                    ' 5 + 3.
                    ligne.CreateCell(colonne).SetCellValue(e.NombreBovins)
                End If
            Next

            ' The workbook is built entirely in memory and written once at the end.
            ' FileMode.Create replaces any file already at the path.
            Using fichier As New FileStream(_FileName, FileMode.Create, FileAccess.Write)
                classeur.Write(fichier)
            End Using
        End Sub

    End Class

End Namespace
