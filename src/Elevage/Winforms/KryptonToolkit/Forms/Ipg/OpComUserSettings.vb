' Stores per-user settings in the Ipg section of an INI-backed configuration. Each property reads
' its key from the Ini object inherited from BaseUserSettings, falls back to a default when the
' key is absent, and writes the key back on assignment.
Imports GallaTor.Config

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class OpComUserSettings
    Inherits BaseUserSettings

    Public Sub New()
        ' Passes the literal "UserConfigFileName" to BaseUserSettings, which also provides the Ini
        ' object that every property below reads and writes.
        MyBase.New("UserConfigFileName")
    End Sub

    ''' <summary>
    ''' Although it is named as a file name, it defaults to the desktop folder path when the key is
    ''' missing.
    ''' </summary>
    Public Property LastPickedFileName As String
        Get
            Return Ini.GetString("Ipg", "LastPickedFileName", Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        End Get
        Set(value As String)
            Ini.SetString("Ipg", "LastPickedFileName", value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a path where to find <c>weighing</c> files.
    ''' </summary>
    ''' <value>Folder path.</value>
    Public Property SeekFilesFolder As String
        Get
            Return Ini.GetString("Ipg", "SeekFilesFolder", Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        End Get
        Set(value As String)
            Ini.SetString("Ipg", "SeekFilesFolder", value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a path to a <c>vse</c> (<em>véhicule ou service extérieur</em>) storage folder.
    ''' </summary>
    ''' <value>Folder path.</value>
    Public Property VseStorageFolder As String
        Get
            Return Ini.GetString("Ipg", "VseStorageFolder", Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        End Get
        Set(value As String)
            Ini.SetString("Ipg", "VseStorageFolder", value)
        End Set
    End Property

    ''' <summary>
    ''' Week offset stored as an integer in the same section, 0 when unset.
    ''' </summary>
    Public Property DecalageSemaine As Integer
        Get
            Return Ini.GetInteger("Ipg", "DecalageSemaine", 0)
        End Get
        Set(value As Integer)
            Ini.SetInteger("Ipg", "DecalageSemaine", value)
        End Set
    End Property

    ''' <summary>
    ''' The defaults here and in NomFichierSorties are bare file names, entrees.csv and sorties.csv,
    ''' with no folder part.
    ''' </summary>
    Public Property NomFichierEntrees As String
        Get
            Return Ini.GetString("Ipg", "NomFichierEntrees", "entrees.csv")
        End Get
        Set(value As String)
            Ini.SetString("Ipg", "NomFichierEntrees", value)
        End Set
    End Property

    Public Property NomFichierSorties As String
        Get
            Return Ini.GetString("Ipg", "NomFichierSorties", "sorties.csv")
        End Get
        Set(value As String)
            Ini.SetString("Ipg", "NomFichierSorties", value)
        End Set
    End Property

End Class
End Namespace
