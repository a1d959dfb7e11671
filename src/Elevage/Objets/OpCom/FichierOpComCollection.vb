Imports System.IO
Imports System.IO.Abstractions
Imports GallaTor.Objets
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References

Namespace Elevage.Objets.OpCom

    ''' <summary>The traders' files to process.</summary>
    Public Class FichierOpComCollection
        Inherits SelectableCollection(Of FichierOpCom)

        ''' <summary>
        ''' Returns an empty collection that LoadAsync then fills.
        ''' </summary>
        Public Shared Function NewInstance() As FichierOpComCollection
            Return New FichierOpComCollection()
        End Function

        Public ReadOnly Property NombreFichiersTraites As Integer
            Get
                ' Counted afresh on every read by walking all the files, so it reflects statuses
                ' set since the last read.
                Return Items.Where(Function(f) f.Statut = StatutFichierOpCom.Traite).Count()
            End Get
        End Property

        Public ReadOnly Property NombreFichiersEnErreur As Integer
            Get
                Return Items.Where(Function(f) f.Statut = StatutFichierOpCom.EnErreur).Count()
            End Get
        End Property

        ''' <summary>
        ''' Setting each Statut raises change notifications for Statut and ImageStatut, so every
        ''' file's status dot returns to transparent before a new load.
        ''' </summary>
        Public Sub ResetAllStatut()
            For Each f As FichierOpCom In Items
                f.Statut = StatutFichierOpCom.NonTraite
            Next
        End Sub

        ''' <summary>
        ''' Searches <paramref name="dossier"/> and its subfolders for the files named by
        ''' <paramref name="patternEntree"/> (entries) and <paramref name="patternSortie"/> (exits), each
        ''' pattern a file name that may hold * and ?. In <see cref="FindFilesOpComMode.StructAnneeSemaine"/>
        ''' mode a file counts only in a folder named by a week number inside a folder named by a year,
        ''' which give the file its week.
        ''' </summary>
        Public Shared Function LoadAsync(dossier As IDirectoryInfo, patternEntree As String, patternSortie As String,
                                         mode As FindFilesOpComMode, progress As IProgress(Of ProgressInfo)) As Task(Of FichierOpComCollection)
            ' The folder walk and the sort run on a worker thread, so progress is reported from
            ' that thread.
            Return Task.Run(
                Function()
                    ' Entries and exits are searched each with their own pattern, so a file
                    ' matching both patterns appears twice, once per movement type. The order is
                    ' week (ISO notation), then Entree (1) before Sortie (2), then full path.
                    Dim trouves As List(Of FichierOpCom) = Chercher(dossier, patternEntree, TypeMouvementOpCom.Entree, mode).
                        Concat(Chercher(dossier, patternSortie, TypeMouvementOpCom.Sortie, mode)).
                        OrderBy(Function(f) f.Semaine.NotationISO).ThenBy(Function(f) f.TypeMouvement).ThenBy(Function(f) f.Fichier.FullName).ToList()
                    Dim result As FichierOpComCollection = NewInstance()
                    For Each f As FichierOpCom In trouves
                        result.Add(f)
                        ' Reported after the add, so the first file gives 1 of N and the last
                        ' gives N of N.
                        progress?.Report(New ProgressInfo(result.Count, trouves.Count, f.Fichier.Name))
                    Next
                    Return result
                End Function)
        End Function

        Private Shared Iterator Function Chercher(dossier As IDirectoryInfo, pattern As String, typeMouvement As TypeMouvementOpCom, mode As FindFilesOpComMode) As IEnumerable(Of FichierOpCom)
            ' Any other mode yields no files.
            If mode <> FindFilesOpComMode.StructAnneeSemaine Then Return
            For Each f As IFileInfo In dossier.EnumerateFiles(pattern, SearchOption.AllDirectories)
                Dim annee, numero As Integer
                ' For ...\Y\07\name.csv the folder "07" gives week 7 and its parent Y the year,
                ' which must parse as a number from 1900 to 9998; the week must lie between 1 and
                ' that year's week count. Files that FichierOpCom.Archiver moved into an Archives
                ' subfolder fail the first parse, so they are not found again.
                If Integer.TryParse(f.Directory.Name, numero) AndAlso f.Directory.Parent IsNot Nothing AndAlso
                   Integer.TryParse(f.Directory.Parent.Name, annee) AndAlso annee >= 1900 AndAlso annee <= 9998 AndAlso
                   numero >= 1 AndAlso numero <= Semaine.NombreSemaines(annee) Then
                    Yield New FichierOpCom(f, typeMouvement, New Semaine(annee, numero))
                End If
            Next
        End Function

    End Class

End Namespace
