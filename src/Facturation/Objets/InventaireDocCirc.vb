Imports GallaTor.Data
Imports Lordaren.Core.Data
Imports Lordaren.Core.Entities
Imports Lordaren.InterServices.Objets

Namespace Facturation.Objets

    ''' <summary>Where a line of the stock of sheets comes from.</summary>
    Public Enum SourceMvtDocCirc
        ''' <summary>A movement entered on the stock screen (table MvtDocCirc).</summary>
        MvtDocCirc
    End Enum

    ''' <summary>Whether a line adds sheets to the stock or takes them from it.</summary>
    Public Enum SensMvtDocCirc
        ''' <summary>
        ''' Load maps a row whose ModeRetrait is false to Positif and a true one to Negatif, and
        ''' LibelleNombreDocuments writes "+" for Positif and "-" for Negatif; Positif is the
        ''' default value of a new line.
        ''' </summary>
        Positif
        Negatif
    End Enum

    ''' <summary>A line of the stock of movement-document sheets, as listed.</summary>
    Public Class InventaireDocCirc

        ''' <summary>
        ''' Load sets this to MvtDocCirc on every line, the only value the enum has, which is why
        ''' LibelleSourceMvtDocCirc returns a fixed label.
        ''' </summary>
        Public Property SourceMvtDocCirc As SourceMvtDocCirc
        ''' <summary>
        ''' Holds the row's IdMvt, the same key that MvtDocCirc.Load looks a stored movement up by.
        ''' </summary>
        Public Property UniqueId As Integer
        Public Property LibelleTypeOperation As String
        Public Property DateOperation As Date
        ''' <summary>
        ''' The number of sheets without a sign; the direction is held apart in Sens.
        ''' </summary>
        Public Property NombreDocuments As Decimal
        Public Property Sens As SensMvtDocCirc
        ''' <summary>
        ''' Nothing when the row has no herd number, and FormattedNumeroTiers then gives Nothing
        ''' too.
        ''' </summary>
        Public Property NumeroTiers As NumeroTiers
        ''' <summary>
        ''' The name and the commune come from left joins on the herd tables, so a movement whose
        ''' number matches no herd is still listed.
        ''' </summary>
        Public Property DenominationTiers As String
        Public Property CommuneTiers As String
        Public Property Commentaire As String

        Public ReadOnly Property LibelleSourceMvtDocCirc As String
            Get
                Return "Mouvement de stock"
            End Get
        End Property

        Public ReadOnly Property LibelleDateOperation As String
            Get
                ' In a custom format the "/" becomes the current culture's date separator, and HH
                ' gives a 24-hour clock.
                Return DateOperation.ToString("dd/MM/yyyy HH:mm")
            End Get
        End Property

        ''' <summary>The number of sheets, signed by the direction ("-3", "+125").</summary>
        Public ReadOnly Property LibelleNombreDocuments As String
            Get
                ' N0 adds group separators and shows no decimals: Negatif with 1250 gives "-1,250"
                ' under an English culture, and a zero count still carries a sign.
                Return If(Sens = SensMvtDocCirc.Negatif, "-", "+") & NombreDocuments.ToString("N0")
            End Get
        End Property

        Public ReadOnly Property FormattedNumeroTiers As String
            Get
                ' The null-conditional operator gives Nothing instead of failing when the line has
                ' no herd.
                Return NumeroTiers?.Numero
            End Get
        End Property

    End Class

    ''' <summary>A bindable list of stock lines.</summary>
    Public Class InventaireDocCircCollection
        Inherits BindingList(Of InventaireDocCirc)

        Public Shared Function NewInstance() As InventaireDocCircCollection
            Return New InventaireDocCircCollection
        End Function

        ''' <summary>
        ''' Copies the items in enumeration order with one Add each; a Nothing argument fails at the
        ''' For Each.
        ''' </summary>
        Public Shared Function NewInstance(items As IEnumerable(Of InventaireDocCirc)) As InventaireDocCircCollection
            Dim c As New InventaireDocCircCollection
            For Each i As InventaireDocCirc In items
                c.Add(i)
            Next
            Return c
        End Function

        ''' <summary>Every movement of the stock, newest first, with its herd's name and commune.</summary>
        Public Shared Function Load(handler As EventHandler(Of DataProcessingEventArgs)) As InventaireDocCircCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' The left joins keep movements whose operation code is missing from the DOCOPE
                ' list or whose herd is unknown. Newest come first, and IdMvt breaks ties between
                ' movements with the same DateOperation.
                Dim dt As DataTable = worker.GetDataTable(handler, CommandType.Text,
                    "SELECT m.*, r.LibRef, c.Nom, i.Commune FROM MvtDocCirc m " &
                    "LEFT JOIN RefFacturationDivers r ON r.TypeRef = 'DOCOPE' AND r.ValRef = m.CodeTypeOperation " &
                    "LEFT JOIN ede.Cheptel c ON c.NumCheptel = m.NumeroTiers LEFT JOIN ede.InfoCheptel i ON i.NumCheptel = m.NumeroTiers " &
                    "ORDER BY m.DateOperation DESC, m.IdMvt DESC")
                Dim result As New InventaireDocCircCollection
                For Each r As DataRow In dt.Rows
                    ' A row without a herd number gets no NumeroTiers object, so that the number
                    ' stays Nothing.
                    Dim numero As String = ValeurColonne(Of String)(r, "NumeroTiers")
                    result.Add(New InventaireDocCirc With {
                        .SourceMvtDocCirc = SourceMvtDocCirc.MvtDocCirc, .UniqueId = CInt(r("IdMvt")),
                        .LibelleTypeOperation = ValeurColonne(Of String)(r, "LibRef"), .DateOperation = CDate(r("DateOperation")),
                        .NombreDocuments = CDec(r("NombreDocuments")),
                        .Sens = If(CBool(r("ModeRetrait")), SensMvtDocCirc.Negatif, SensMvtDocCirc.Positif),
                        .NumeroTiers = If(numero Is Nothing, Nothing, New NumeroTiers(numero, TypeTiersEnum.Cheptel)),
                        .DenominationTiers = ValeurColonne(Of String)(r, "Nom"), .CommuneTiers = ValeurColonne(Of String)(r, "Commune"),
                        .Commentaire = ValeurColonne(Of String)(r, "Commentaire")})
                Next
                Return result
            End Using
        End Function

        ''' <summary>The sheets left in stock: those received less those given out.</summary>
        Public Shared Function GiveStockRestant(handler As EventHandler(Of DataProcessingEventArgs)) As Decimal
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' COALESCE turns the sum of an empty table into 0 instead of a null that CDec
                ' could not convert. For example, 500 sheets received and 200 given out give 300;
                ' the result is negative when more were given out than received.
                Return CDec(worker.GetDataTable(handler, CommandType.Text,
                    "SELECT COALESCE(SUM(CASE WHEN ModeRetrait THEN -NombreDocuments ELSE NombreDocuments END), 0) AS Stock FROM MvtDocCirc").Rows(0)("Stock"))
            End Using
        End Function

    End Class

End Namespace
