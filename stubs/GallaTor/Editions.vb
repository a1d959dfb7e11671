' Stand-in for the GallaTor framework's editions (GallaTor.Objets.Editions, the vendor's, not served by
' any registry): what a mail merge (publipostage) offers the screens that print with it: print,
' reprint a past edition, remind. The program's own publipostages lay out their pages.
Imports GallaTor.Data

Namespace GallaTor.Objets.Editions

    ''' <summary>Tells of one object: the one just printed, for instance.</summary>
    Public Class EntityEventArgs(Of T)
        Inherits EventArgs

        Public Sub New(current As T)
            Me.Current = current
        End Sub

        Public ReadOnly Property Current As T
    End Class

    ''' <summary>A mail merge: one document per record, printed as one job.</summary>
    Public Interface IBasePublipostage
        Inherits IDataProcessingSource

        ''' <summary>Prints the records added, or shows them in a preview when <paramref name="apercu"/>.</summary>
        Sub Print(apercu As Boolean)

        ''' <summary>Prints again the document of the past edition <paramref name="edition"/>.</summary>
        Sub Reedition(edition As Object)

        ''' <summary>Prints the reminders of the records added for a reminder.</summary>
        Sub PrintRelance()
    End Interface

    ''' <summary>A mail merge whose editions may be followed by a reminder.</summary>
    Public Interface IEditionRelance
        ''' <summary>Adds the record of the past edition <paramref name="edition"/> to the next reminder.</summary>
        Sub AjouterElementRelance(edition As Object)
    End Interface

    ''' <summary>A mail merge over records of type <typeparamref name="T"/>, telling of each record printed.</summary>
    Public Interface IBasePublipostage(Of T)
        Inherits IBasePublipostage

        Event RecordPrinted As EventHandler(Of EntityEventArgs(Of T))
    End Interface

End Namespace
