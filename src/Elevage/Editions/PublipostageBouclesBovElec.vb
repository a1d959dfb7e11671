Imports System.Drawing.Printing
Imports GallaTor.Data
Imports GallaTor.Objets.Editions
Imports Lordaren.Elevage.Objets.Statistiques

Namespace Elevage.Editions

    ''' <summary>
    ''' Prints, for each herd added, the list of the electronic ear tags it ordered over the period: a
    ''' heading with the herd, one line per tag, then the counts by kind. Each herd starts a page; a long
    ''' list goes on over further pages. The records are printed on the default printer as one job, then
    ''' forgotten.
    ''' </summary>
    Public Class PublipostageBouclesBovElec
        Implements IBasePublipostage(Of BilanBoucBovinElec)

        Private ReadOnly _Bilans As New List(Of BilanBoucBovinElec)

        Public Event DataProcessing As EventHandler(Of DataProcessingEventArgs) Implements IDataProcessingSource.DataProcessing
        Public Event RecordPrinted As EventHandler(Of EntityEventArgs(Of BilanBoucBovinElec)) Implements IBasePublipostage(Of BilanBoucBovinElec).RecordPrinted

        ''' <summary>Adds a herd to the next print.</summary>
        Public Sub Ajouter(bilan As BilanBoucBovinElec)
            _Bilans.Add(bilan)
        End Sub

        ''' <summary>Prints one list per herd added (shows them in a preview when <paramref name="apercu"/>).</summary>
        Public Sub Print(apercu As Boolean) Implements IBasePublipostage.Print
            If _Bilans.Count = 0 Then Return
            Dim listes = _Bilans.Select(Function(b) Tuple.Create(b, BoucleBovinElec.LoadBilan(b, AddressOf OnDataProcessing))).ToList()
            Dim liste As Integer = 0
            Dim ligne As Integer = 0
            Using doc As New PrintDocument With {.DocumentName = "Listes boucles electroniques"}
                AddHandler doc.BeginPrint, Sub(s, e)
                                               liste = 0
                                               ligne = 0
                                           End Sub
                AddHandler doc.PrintPage, Sub(s, e)
                                              ligne = ImprimerPage(e, listes(liste).Item1, listes(liste).Item2, ligne)
                                              If ligne < 0 Then
                                                  liste += 1
                                                  ligne = 0
                                              End If
                                              e.HasMorePages = liste < listes.Count
                                          End Sub
                If apercu Then
                    Using dlg As New PrintPreviewDialog With {.Document = doc}
                        dlg.ShowDialog()
                    End Using
                Else
                    doc.Print()
                    For Each bilan As BilanBoucBovinElec In listes.Select(Function(l) l.Item1)
                        RaiseEvent RecordPrinted(Me, New EntityEventArgs(Of BilanBoucBovinElec)(bilan))
                    Next
                End If
            End Using
            _Bilans.Clear()
        End Sub

        ''' <summary>Prints again the list of the herd <paramref name="edition"/> (a BilanBoucBovinElec).</summary>
        Public Sub Reedition(edition As Object) Implements IBasePublipostage.Reedition
            Ajouter(DirectCast(edition, BilanBoucBovinElec))
            Print(False)
        End Sub

        ''' <summary>The lists carry no reminder of their own: the herds added are printed as they are.</summary>
        Public Sub PrintRelance() Implements IBasePublipostage.PrintRelance
            Print(False)
        End Sub

        ''' <summary>Draws the herd's list from tag <paramref name="premiere"/> on; gives the next tag to draw, or -1 when the list is done.</summary>
        Private Shared Function ImprimerPage(e As PrintPageEventArgs, bilan As BilanBoucBovinElec, boucles As List(Of BoucleBovinElec), premiere As Integer) As Integer
            Dim g As Graphics = e.Graphics
            ' Drawn in points: the margins (in hundredths of an inch) are converted.
            g.PageUnit = GraphicsUnit.Point
            Dim m As Rectangle = e.MarginBounds
            Dim zone As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
            Using titre As New Font("Arial", 12, FontStyle.Bold), gras As New Font("Arial", 10, FontStyle.Bold), normal As New Font("Arial", 10)
                Dim h As Single = normal.GetHeight(g) * 1.2F
                Dim y As Single = zone.Top
                Dim ecrire = Sub(texte As String, police As Font, x As Single)
                                 g.DrawString(texte, police, Brushes.Black, x, y)
                             End Sub
                ecrire("Liste des boucles électroniques bovines commandées" & If(premiere > 0, " (suite)", ""), titre, zone.Left)
                y += titre.GetHeight(g) * 1.5F
                ecrire(String.Format("Période du {0:dd/MM/yyyy} au {1:dd/MM/yyyy}", bilan.Periode.DateDebut, bilan.Periode.DateFin), normal, zone.Left)
                y += h
                ecrire(String.Format("Cheptel : {0}   {1}   {2}", bilan.NumeroCheptel, bilan.DenominationTiers, bilan.CommuneTiers), gras, zone.Left)
                y += h * 2
                Dim colonnes As Single() = {zone.Left, zone.Left + 144, zone.Left + 216, zone.Left + 302}
                Dim entetes As String() = {"N° de boucle", "Type", "Technologie", "Commandée le"}
                For c As Integer = 0 To 3
                    ecrire(entetes(c), gras, colonnes(c))
                Next
                y += h
                g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                y += h * 0.2F
                Dim i As Integer = premiere
                While i < boucles.Count
                    If y + h * 3 > zone.Bottom Then Return i
                    Dim b As BoucleBovinElec = boucles(i)
                    Dim valeurs As String() = {b.NumeroBoucle, b.TypeBoucle, b.Technologie, b.DateCommande.ToString("dd/MM/yyyy")}
                    For c As Integer = 0 To 3
                        ecrire(valeurs(c), normal, colonnes(c))
                    Next
                    y += h
                    i += 1
                End While
                g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                y += h * 0.5F
                ecrire(String.Format("N10 : {0} HDX, {1} FDX, total {2}    R2 : {3} HDX, {4} FDX, total {5}",
                                     bilan.NombreN10Hdx, bilan.NombreN10Fdx, bilan.NombreTotalN10,
                                     bilan.NombreR2Hdx, bilan.NombreR2Fdx, bilan.NombreTotalR2), gras, zone.Left)
            End Using
            Return -1
        End Function

        Private Sub OnDataProcessing(sender As Object, e As DataProcessingEventArgs)
            RaiseEvent DataProcessing(sender, e)
        End Sub

    End Class

End Namespace
