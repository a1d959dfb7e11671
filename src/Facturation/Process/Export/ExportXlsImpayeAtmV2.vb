Imports Lordaren.Facturation.Objets
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Facturation.Process.Export

    ''' <summary>
    ''' Writes the unpaid CVO of a debt-transfer slip for the ATM: one Excel file (.xlsx) per fee type
    ''' of the slip, named after the slip and the type, in the folder chosen.
    ''' </summary>
    Public Class ExportXlsImpayeAtmV2

        ''' <summary>
        ''' Created by CreateFiles when it does not exist yet.
        ''' </summary>
        Private ReadOnly _Dossier As IO.DirectoryInfo
        Private ReadOnly _Bord As BordereauTransDetteAtm

        Public Sub New(services As IServiceProvider, dossier As IO.DirectoryInfo, bord As BordereauTransDetteAtm)
            _Dossier = dossier
            _Bord = bord
        End Sub

        ''' <summary>The files written by the last CreateFiles.</summary>
        Public ReadOnly Property Fichiers As New List(Of String)

        ''' <summary>Writes the files; False (with a message) when the slip holds no fee or a file cannot be written.</summary>
        Public Function CreateFiles() As Boolean
            ' Emptied first so it lists only this call's files. After an IOException it still
            ' holds the files written before the error.
            Fichiers.Clear()
            ' Checked before the folder is created, so an empty slip writes nothing to disk.
            If _Bord.NombreCotisations = 0 Then
                GallaTor.UI.Core.UserMessage.MessageWarning("Aucun impayé", "Le bordereau {0} ne contient aucune cotisation.", _Bord.LibelleNumeroBordereauTransDetteAtmComplet)
                Return False
            End If
            Try
                If Not _Dossier.Exists Then _Dossier.Create()
                ' One file per distinct CodeTypeCotisation. With fees of types A, B, A, two files
                ' are written, and A's file gets two rows.
                For Each groupe In _Bord.Cotisations.GroupBy(Function(c) c.CodeTypeCotisation)
                    ' The name combines the slip's full label and the type code; a file of the
                    ' same name is overwritten at the FileStream below.
                    Dim chemin As String = IO.Path.Combine(_Dossier.FullName, "ImpayesATM " & _Bord.LibelleNumeroBordereauTransDetteAtmComplet & " type " & groupe.Key & ".xlsx")
                    Dim classeur As New XSSFWorkbook()
                    Dim feuille As ISheet = classeur.CreateSheet("Impayés")
                    Dim entete As String() = {"N° Fact.", "Cheptel", "Nom", "Commune", "Titre", "CVO HT", "CVO TVA", "CVO TTC"}
                    Dim ligne As IRow = feuille.CreateRow(0)
                    For i As Integer = 0 To entete.Length - 1
                        ligne.CreateCell(i).SetCellValue(entete(i))
                    Next
                    ' Starts at 1 because row 0 holds the heading.
                    Dim n As Integer = 1
                    For Each c As BilanCvoCotisation In groupe
                        ligne = feuille.CreateRow(n)
                        ligne.CreateCell(0).SetCellValue(c.LibelleNumeroOrdreComplet)
                        ligne.CreateCell(1).SetCellValue(c.NumeroTiersComplet)
                        ligne.CreateCell(2).SetCellValue(c.FactureDestinataire1)
                        ligne.CreateCell(3).SetCellValue(c.FactureCommune)
                        ligne.CreateCell(4).SetCellValue(If(c.HasTitre, "Oui", "Non"))
                        ligne.CreateCell(5).SetCellValue(CDbl(c.CvoHT))
                        ligne.CreateCell(6).SetCellValue(CDbl(c.CvoTVA))
                        ' The TTC amount is summed in Decimal before the conversion: 10.00 HT and
                        ' 2.00 TVA give 12.
                        ligne.CreateCell(7).SetCellValue(CDbl(c.CvoHT + c.CvoTVA))
                        n += 1
                    Next
                    Using fs As New IO.FileStream(chemin, IO.FileMode.Create, IO.FileAccess.Write)
                        classeur.Write(fs)
                    End Using
                    ' A path is added only once its stream has been closed.
                    Fichiers.Add(chemin)
                Next
                Return True
            Catch ex As IO.IOException
                GallaTor.UI.Core.UserMessage.MessageException(ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
