' Stand-in for the GallaTor framework's printer selector (GallaTor.Winforms.KryptonToolkit.Controls,
' the vendor's, not served by any registry): a caption and the list of the printers installed.
Imports System.Drawing.Printing

Namespace GallaTor.Winforms.KryptonToolkit.Controls

    ''' <summary>A caption and the printers installed on the machine, the default one chosen first.</summary>
    Public Class PrinterSelector
        Inherits LabeledComboBox

        Public Sub New()
            Titre = "Imprimante"
        End Sub

        ''' <summary>Lists the printers installed now and chooses the default one.</summary>
        Public Sub ReloadPrinters()
            Dim imprimantes As New GallaTor.UI.Specialized.StringComboItemCollection
            For Each nom As String In PrinterSettings.InstalledPrinters
                imprimantes.Add(nom, nom)
            Next
            Initialize(imprimantes, If(imprimantes.Count = 0, Nothing, New PrinterSettings().PrinterName))
            If SelectedItem Is Nothing Then SelectFirstItem()
        End Sub

        ''' <summary>The name of the printer chosen, or Nothing.</summary>
        Public ReadOnly Property SelectedPrinterName As String
            Get
                Return CStr(SelectedValue)
            End Get
        End Property

    End Class

End Namespace
