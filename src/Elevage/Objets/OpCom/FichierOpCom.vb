Imports System.IO
Imports System.IO.Abstractions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References

Namespace Elevage.Objets.OpCom

    ''' <summary>A trader's CSV file of entries or exits for one week.</summary>
    Public Class FichierOpCom
        Inherits SelectableObject

        ''' <summary>The folder, beside the file, that archived files are moved to.</summary>
        Private Const DossierArchives As String = "Archives"

        Private Shared ReadOnly _Images As New Dictionary(Of StatutFichierOpCom, Image) From {
            {StatutFichierOpCom.NonTraite, Pastille(Color.Transparent)},
            {StatutFichierOpCom.Traite, Pastille(Color.ForestGreen)},
            {StatutFichierOpCom.EnErreur, Pastille(Color.Red)}}

        Private _Statut As StatutFichierOpCom

        Public Sub New(fichier As IFileInfo, typeMouvement As TypeMouvementOpCom, semaine As Semaine)
            Me.Fichier = fichier
            Me.TypeMouvement = typeMouvement
            Me.Semaine = semaine
        End Sub

#Region " Propriétés "

        Public ReadOnly Property Fichier As IFileInfo
        Public ReadOnly Property TypeMouvement As TypeMouvementOpCom
        Public ReadOnly Property Semaine As Semaine

        Public Property Statut As StatutFichierOpCom
            Get
                Return _Statut
            End Get
            Set(value As StatutFichierOpCom)
                _Statut = value
                OnPropertyChanged(NameOf(Statut))
                OnPropertyChanged(NameOf(ImageStatut))
            End Set
        End Property

        Public ReadOnly Property ImageStatut As Image
            Get
                Return _Images(Statut)
            End Get
        End Property

        ''' <summary>The path cut to its last three parts (year, week, name).</summary>
        Public ReadOnly Property FichierEllipsis As String
            Get
                Dim parties As String() = Fichier.FullName.Split(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                If parties.Length <= 3 Then Return Fichier.FullName
                Return "..." & Path.DirectorySeparatorChar & String.Join(Path.DirectorySeparatorChar, parties.Skip(parties.Length - 3))
            End Get
        End Property

        Public ReadOnly Property LibelleSemaine As String
            Get
                Return String.Format("{0} - S{1:00}", Semaine.NumeroAnnee, Semaine.NumeroSemaine)
            End Get
        End Property

        Public ReadOnly Property LibelleTypeMouvement As String
            Get
                Return If(TypeMouvement = TypeMouvementOpCom.Entree, "Entrées", "Sorties")
            End Get
        End Property

#End Region

        ''' <summary>
        ''' The movements of the file, or Nothing when a line is wrong: not 9 fields, no dd/MM/yyyy date,
        ''' or a date outside the file's week, which runs for 7 days from its Monday shifted by
        ''' <paramref name="decalageSemaine"/> days. The first line, the header, is skipped.
        ''' </summary>
        Friend Async Function LireMouvementsAsync(decalageSemaine As Integer) As Task(Of List(Of MvtOpCom))
            Dim premierJour As Date = Semaine.Lundi.AddDays(decalageSemaine)
            Dim mouvements As New List(Of MvtOpCom)
            Dim lignes As String() = Await Task.Run(Function() Fichier.FileSystem.File.ReadAllLines(Fichier.FullName, Text.Encoding.Default))
            For Each ligne As String In lignes.Skip(1).Where(Function(l) l.Trim().Length > 0)
                Dim mvt As MvtOpCom = MvtOpCom.FromCsv(ligne, TypeMouvement)
                If mvt Is Nothing OrElse mvt.DateMouvement < premierJour OrElse mvt.DateMouvement >= premierJour.AddDays(7) Then Return Nothing
                mouvements.Add(mvt)
            Next
            Return mouvements
        End Function

        ''' <summary>
        ''' Moves the file into the <see cref="DossierArchives"/> folder beside it, its name followed by
        ''' the time when a file of that name is already archived. False when the file can't be moved.
        ''' </summary>
        Public Function Archiver() As Boolean
            Try
                Dim dossier As String = Path.Combine(Fichier.DirectoryName, DossierArchives)
                Fichier.FileSystem.Directory.CreateDirectory(dossier)
                Dim cible As String = Path.Combine(dossier, Fichier.Name)
                If Fichier.FileSystem.File.Exists(cible) Then
                    cible = Path.Combine(dossier, Path.GetFileNameWithoutExtension(Fichier.Name) & Date.Now.ToString("_yyyyMMddHHmmss") & Fichier.Extension)
                End If
                Fichier.MoveTo(cible)
                Return True
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function

        Private Shared Function Pastille(couleur As Color) As Image
            Dim image As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(image), pinceau As New SolidBrush(couleur)
                g.FillEllipse(pinceau, 3, 3, 10, 10)
            End Using
            Return image
        End Function

    End Class

End Namespace
