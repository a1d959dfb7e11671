Imports System.Drawing.Printing

Namespace Facturation.Editions

    ''' <summary>
    ''' A printed list: a title, a few heading lines, then a table drawn over as many pages as it
    ''' needs, with its total line at the end.
    ''' </summary>
    Public Class EtatListe

        Public Sub New(titre As String)
            Me.Titre = titre
        End Sub

        Public ReadOnly Property Titre As String
        Public ReadOnly Property Entetes As New List(Of String)
        Public ReadOnly Property Colonnes As New List(Of (Libelle As String, Largeur As Integer, ADroite As Boolean))
        Public ReadOnly Property Lignes As New List(Of String())
        Public Property Total As String()

        Public Sub AjouterColonne(libelle As String, largeur As Integer, Optional aDroite As Boolean = False)
            Colonnes.Add((libelle, largeur, aDroite))
        End Sub

        ''' <summary>A document that draws the list; each print or preview starts again at the first line.</summary>
        Public Function CreateDocument() As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = Titre}
            Dim suivante As Integer = 0
            Dim page As Integer = 0
            AddHandler doc.BeginPrint, Sub(s, e)
                                           suivante = 0
                                           page = 0
                                       End Sub
            AddHandler doc.PrintPage, Sub(s, e)
                                          page += 1
                                          suivante = DessinerPage(e, suivante, page)
                                          e.HasMorePages = suivante < Lignes.Count
                                      End Sub
            Return doc
        End Function

        Private Function DessinerPage(e As PrintPageEventArgs, premiere As Integer, page As Integer) As Integer
            Dim g As Graphics = e.Graphics
            ' Drawn in points: the margins (in hundredths of an inch) are converted.
            g.PageUnit = GraphicsUnit.Point
            Dim m As Rectangle = e.MarginBounds
            Dim zone As New Rectangle(CInt(m.X * 0.72), CInt(m.Y * 0.72), CInt(m.Width * 0.72), CInt(m.Height * 0.72))
            ' The fonts are sized in page units (points here): Mono prints a font sized in points 4/3 larger than it measures it.
            Using fTitre As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.World), fTexte As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World),
                  fGras As New Font("Arial", 7, FontStyle.Bold, GraphicsUnit.World)
                Dim y As Single = zone.Top
                g.DrawString(Titre, fTitre, Brushes.Black, zone.Left, y)
                y += fTitre.GetHeight(72) + 6
                For Each ligne As String In Entetes
                    g.DrawString(ligne, fTexte, Brushes.Black, zone.Left, y)
                    y += fTexte.GetHeight(72)
                Next
                y += 8
                Dim h As Single = fTexte.GetHeight(72) + 2
                DessinerLigne(g, Colonnes.Select(Function(c) c.Libelle).ToArray(), fGras, zone.Left, y, zone.Width)
                y += h
                g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                y += 2
                Dim i As Integer = premiere
                While i < Lignes.Count AndAlso y + 2 * h < zone.Bottom
                    DessinerLigne(g, Lignes(i), fTexte, zone.Left, y, zone.Width)
                    y += h
                    i += 1
                End While
                If i >= Lignes.Count AndAlso Total IsNot Nothing Then
                    g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                    DessinerLigne(g, Total, fGras, zone.Left, y + 2, zone.Width)
                End If
                g.DrawString("Page " & page, fTexte, Brushes.Black, zone.Right - 60, zone.Bottom)
                Return i
            End Using
        End Function

        ''' <summary>
        ''' Draws one row; the columns share the width of the page in proportion to their widths. Each cell is clipped to its
        ''' column's width only: Mono's DrawString lays the text's ink at the top of its rectangle and clips it there, accents cut.
        ''' </summary>
        Private Sub DessinerLigne(g As Graphics, valeurs As String(), police As Font, x As Single, y As Single, largeurPage As Single)
            Dim echelle As Single = largeurPage / Colonnes.Sum(Function(c) c.Largeur)
            For c As Integer = 0 To Math.Min(valeurs.Length, Colonnes.Count) - 1
                Dim col = Colonnes(c)
                Dim format As New StringFormat With {.Alignment = If(col.ADroite, StringAlignment.Far, StringAlignment.Near), .Trimming = StringTrimming.None, .FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip}
                Dim cellule As New RectangleF(x, y, col.Largeur * echelle - 4, 2 * police.GetHeight(72))
                Dim etat As Drawing2D.GraphicsState = g.Save()
                g.SetClip(New RectangleF(cellule.X, y - cellule.Height, cellule.Width, 3 * cellule.Height))
                g.DrawString(valeurs(c), police, Brushes.Black, cellule, format)
                g.Restore(etat)
                x += col.Largeur * echelle
            Next
        End Sub

    End Class

End Namespace
