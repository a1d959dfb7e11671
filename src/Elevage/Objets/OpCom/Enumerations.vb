Namespace Elevage.Objets.OpCom

    ''' <summary>The direction of a trader's movements: the kind of file they come from.</summary>
    Public Enum TypeMouvementOpCom
        Entree = 1
        Sortie = 2
    End Enum

    ''' <summary>How the files of the traders are searched for in a folder.</summary>
    Public Enum FindFilesOpComMode
        ''' <summary>Files stored as <c>&lt;folder&gt;\&lt;year&gt;\&lt;week&gt;\&lt;name&gt;</c>.</summary>
        StructAnneeSemaine = 1
    End Enum

    ''' <summary>Where a file stands after its movements were loaded.</summary>
    Public Enum StatutFichierOpCom
        NonTraite = 0
        Traite = 1
        EnErreur = 2
    End Enum

End Namespace
