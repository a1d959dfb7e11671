Imports System.Drawing.Printing
Imports GallaTor.Data

Namespace Facturation.Editions

    ''' <summary>
    ''' A printed list sent to a printer chosen on the screen: <see cref="Apercu"/> shows its pages,
    ''' <see cref="Imprimer"/> prints them, in the number of copies asked for. The list is drawn
    ''' by <see cref="CreerEtat"/>.
    ''' </summary>
    Public MustInherit Class EtatListeImprimante
        Implements IDataProcessingSource, IDisposable

        Private ReadOnly _Imprimante As String
        Private ReadOnly _Copies As Integer
        Private _Document As PrintDocument

        Protected Sub New(imprimante As String, copies As Integer)
            _Imprimante = imprimante
            _Copies = Math.Max(1, copies)
        End Sub

        Public Event DataProcessing As EventHandler(Of DataProcessingEventArgs) Implements IDataProcessingSource.DataProcessing

        ''' <summary>The list to print.</summary>
        Protected MustOverride Function CreerEtat() As EtatListe

        Private Function Document() As PrintDocument
            If _Document Is Nothing Then
                _Document = CreerEtat().CreateDocument()
                If Not String.IsNullOrEmpty(_Imprimante) Then _Document.PrinterSettings.PrinterName = _Imprimante
                _Document.PrinterSettings.Copies = CShort(_Copies)
            End If
            Return _Document
        End Function

        Public Sub Apercu()
            Using dlg As New PrintPreviewDialog With {.Document = Document()}
                dlg.ShowDialog()
            End Using
        End Sub

        Public Sub Imprimer()
            Dim doc As PrintDocument = Document()
            doc.PrintController = New StandardPrintController()
            doc.Print()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Document?.Dispose()
            _Document = Nothing
        End Sub

    End Class

End Namespace
