Imports System.Globalization
Imports System.IO
Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports Microsoft.Data.SqlClient
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Elevage.Objets.Statistiques

    ''' <summary>
    ''' The UBE figures of a herd computed by GEREMIE (a line of its Excel file), stored for a year in
    ''' table MIL_UBE.
    ''' </summary>
    Public Class ImportCalculUbe
        Inherits SelectableObject

        ''' <summary>
        ''' One worker shared by every instance, created on first use. A transaction begun on it
        ''' covers each DeleteCalculUbe and SaveToDatabase made while it is open.
        ''' </summary>
        Private Shared _UbeStorage As NewLordarenDataWorker

        ''' <summary>The worker that deletes and saves the figures; its transaction holds a whole import.</summary>
        Public Shared ReadOnly Property UbeStorage As IDatabaseTransaction
            Get
                ' Returns the same instance that Stockage uses, so a transaction begun by the
                ' caller is the one those statements run in.
                Return Stockage
            End Get
        End Property

        Private Shared ReadOnly Property Stockage As NewLordarenDataWorker
            Get
                If _UbeStorage Is Nothing Then _UbeStorage = NewLordarenDataWorker.NewInstance
                Return _UbeStorage
            End Get
        End Property

        Public Property Annee As Annee
        Public Property Departement As Departement
        ''' <summary>The herd's number without its country code ("07001001").</summary>
        Public Property NumeroCheptel As String
        Public Property CotisationBovine As Decimal
        Public Property CotisationOvine As Decimal
        Public Property CotisationCaprine As Decimal
        Public Property NombreJoursVache As Integer
        Public Property NombreJoursGenisse As Integer
        Public Property NombreJoursMale As Integer
        Public Property UbeVache As Decimal
        Public Property UbeAutresBovins As Decimal
        Public Property NombreOvinsLait As Integer
        Public Property NombreOvinsViande As Integer
        Public Property NombreOvinsEngraissement As Integer
        Public Property UbeOvinsReproducteurs As Decimal
        Public Property UbeOvinsEngraissement As Decimal
        Public Property NombreCaprinsLait As Integer
        Public Property NombreCaprinsViande As Integer
        Public Property NombreCaprinsEngraissement As Integer
        Public Property UbeCaprinsReproducteurs As Decimal
        Public Property UbeCaprinsEngraissement As Decimal

        Public ReadOnly Property NumeroCheptelComplet As String
            Get
                ' Adds the country code to the stored eight-digit number.
                Return "FR" & NumeroCheptel
            End Get
        End Property

        Public ReadOnly Property LibelleDepartement As String
            Get
                Return DepartementSelector.Libelle(Departement)
            End Get
        End Property

        ''' <summary>The figures read from the file, one column each, by the names of these properties.</summary>
        Friend Shared ReadOnly Colonnes As String() = {
            "NumeroCheptel", "Departement", "CotisationBovine", "CotisationOvine", "CotisationCaprine",
            "NombreJoursVache", "NombreJoursGenisse", "NombreJoursMale", "UbeVache", "UbeAutresBovins",
            "NombreOvinsLait", "NombreOvinsViande", "NombreOvinsEngraissement", "UbeOvinsReproducteurs", "UbeOvinsEngraissement",
            "NombreCaprinsLait", "NombreCaprinsViande", "NombreCaprinsEngraissement", "UbeCaprinsReproducteurs", "UbeCaprinsEngraissement"}

        ''' <summary>Deletes the figures stored for the year and the department; False when that fails.</summary>
        Public Function DeleteCalculUbe(annee As Annee, departement As Departement) As Boolean
            Try
                ' Removes every herd's figures for the year and department in one statement,
                ' through the shared worker, with the department sent as its integer value.
                Stockage.ExecuteNonQuery(CommandType.Text, "DELETE FROM MIL_UBE WHERE Annee = @Annee AND Departement = @Departement",
                    New SqlParameter("@Annee", annee.AnneeNumber), New SqlParameter("@Departement", CInt(departement)))
                Return True
            Catch ex As Exception When TypeOf ex Is MySqlConnector.MySqlException OrElse TypeOf ex Is InvalidOperationException
                Return False
            End Try
        End Function

        ''' <summary>Stores the figures for their year; False when that fails.</summary>
        Public Function SaveToDatabase() As Boolean
            ' Reads the values by reflection, by the names in Colonnes, so each name must be both
            ' a property of this class and a column of MIL_UBE; a Departement is sent as its
            ' integer value.
            Dim parametres As New List(Of SqlParameter) From {New SqlParameter("@Annee", Annee.AnneeNumber)}
            For Each nom As String In Colonnes
                Dim valeur As Object = GetType(ImportCalculUbe).GetProperty(nom).GetValue(Me)
                parametres.Add(New SqlParameter("@" & nom, If(TypeOf valeur Is Departement, CInt(valeur), valeur)))
            Next
            Try
                ' Builds the statement from Colonnes: "INSERT INTO MIL_UBE (Annee, NumeroCheptel,
                ' Departement, ...) VALUES (@Annee, @NumeroCheptel, @Departement, ...)", matching
                ' the parameter names built above.
                Stockage.ExecuteNonQuery(CommandType.Text,
                    "INSERT INTO MIL_UBE (Annee, " & String.Join(", ", Colonnes) & ") VALUES (@Annee, @" & String.Join(", @", Colonnes) & ")",
                    parametres.ToArray())
                Return True
            Catch ex As Exception When TypeOf ex Is MySqlConnector.MySqlException OrElse TypeOf ex Is InvalidOperationException
                Return False
            End Try
        End Function

    End Class

    Public Class ImportCalculUbeCollection
        Inherits SelectableCollection(Of ImportCalculUbe)

        Public Shared Function NewInstance() As ImportCalculUbeCollection
            Return New ImportCalculUbeCollection
        End Function

        ''' <summary>
        ''' Adds the items in enumeration order.
        ''' </summary>
        Public Shared Function NewInstance(items As IEnumerable(Of ImportCalculUbe)) As ImportCalculUbeCollection
            Dim result As New ImportCalculUbeCollection
            For Each item As ImportCalculUbe In items
                result.Add(item)
            Next
            Return result
        End Function

        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                Return SelectedItems.Count
            End Get
        End Property

        ''' <summary>
        ''' Reads the sheet <paramref name="feuille"/> of the GEREMIE Excel (.xls) file: a first line
        ''' naming the columns (see ImportCalculUbe), then a herd a line; a line without a herd number
        ''' is skipped. A file that can't be read, a missing sheet or column and a value that isn't a
        ''' number throw a TypeLoadException whose InnerException tells what is wrong.
        ''' </summary>
        Public Shared Function Load(fichier As String, feuille As String, handler As EventHandler(Of DataProcessingEventArgs)) As ImportCalculUbeCollection
            ' The handler, if any, receives Nothing as sender: a begin event, one event per herd
            ' read with the running count, then an end event, which is not raised when loading
            ' fails.
            Dim result As New ImportCalculUbeCollection
            handler?.Invoke(Nothing, New BeginLoadDataEventArgs(fichier))
            Try
                Dim sheet As ISheet
                ' The workbook is read whole when it is built, so the sheet stays usable after the
                ' stream is closed.
                Using flux As New FileStream(fichier, FileMode.Open, FileAccess.Read)
                    sheet = New HSSFWorkbook(flux).GetSheet(feuille)
                End Using
                If sheet Is Nothing Then Throw New InvalidDataException(String.Format("La feuille '{0}' est absente du fichier.", feuille))
                ' Takes the first row present as the header.
                Dim entete As IRow = sheet.GetRow(sheet.FirstRowNum)
                ' Matches column names ignoring case and surrounding spaces; when a name appears
                ' twice, the later column wins.
                Dim index As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
                ' A sheet without a header row gives an empty index, so the first expected column
                ' is reported missing.
                For Each cellule As ICell In If(entete?.Cells, New List(Of ICell))
                    index(cellule.ToString().Trim()) = cellule.ColumnIndex
                Next
                ' Names only the first missing column, in Colonnes order.
                Dim absente As String = ImportCalculUbe.Colonnes.FirstOrDefault(Function(c) Not index.ContainsKey(c))
                If absente IsNot Nothing Then Throw New InvalidDataException(String.Format("La colonne '{0}' est absente de la feuille.", absente))

                ' LastRowNum is inclusive, so the last row is read.
                For ligne As Integer = sheet.FirstRowNum + 1 To sheet.LastRowNum
                    Dim row As IRow = sheet.GetRow(ligne)
                    ' A missing row or an empty herd cell gives an empty text, and that line is
                    ' skipped.
                    Dim numero As String = Texte(row?.GetCell(index("NumeroCheptel")))
                    If String.IsNullOrEmpty(numero) Then Continue For
                    ' Left-pads an all-digit number shorter than 8 characters with zeros:
                    ' "7001001", as read from a numeric cell, becomes "07001001". Any other text
                    ' is kept as is.
                    Dim ube As New ImportCalculUbe With {.NumeroCheptel = If(numero.Length < 8 AndAlso numero.All(AddressOf Char.IsDigit), numero.PadLeft(8, "0"c), numero)}
                    ' Skip(1) leaves out NumeroCheptel, which is already set; every other column
                    ' must hold a number.
                    For Each nom As String In ImportCalculUbe.Colonnes.Skip(1)
                        Dim texteValeur As String = Texte(row.GetCell(index(nom)))
                        Dim valeur As Decimal
                        ' Tries the current culture first, then the invariant culture used for
                        ' numeric cells. An empty cell fails both and stops the load.
                        If Not Decimal.TryParse(texteValeur, NumberStyles.Number, CultureInfo.CurrentCulture, valeur) AndAlso
                           Not Decimal.TryParse(texteValeur, NumberStyles.Number, CultureInfo.InvariantCulture, valeur) Then
                            ' ligne is zero-based, so ligne + 1 is the line number as Excel shows
                            ' it.
                            Throw New InvalidDataException(String.Format("Ligne {0}, colonne '{1}' : la valeur '{2}' n'est pas un nombre.", ligne + 1, nom, texteValeur))
                        End If
                        Dim propriete = GetType(ImportCalculUbe).GetProperty(nom)
                        ' Decimal properties take the value as is; a Departement takes the enum
                        ' value of its integer; the other properties are Integer and take CInt,
                        ' which rounds half to even (2.5 gives 2).
                        propriete.SetValue(ube, If(propriete.PropertyType Is GetType(Decimal), CObj(valeur),
                                                   If(propriete.PropertyType Is GetType(Departement), CObj(CType(CInt(valeur), Departement)), CObj(CInt(valeur)))))
                    Next
                    result.Add(ube)
                    handler?.Invoke(Nothing, New DataLoadingEventArgs(fichier, result.Count))
                Next
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidDataException OrElse
                                       TypeOf ex Is NPOI.POIFS.FileSystem.NotOLE2FileException OrElse TypeOf ex Is NPOI.Util.RecordFormatException OrElse
                                       TypeOf ex Is ArgumentException
                ' Wraps only the listed exceptions; the herds read so far are dropped, and any
                ' other exception goes on unwrapped.
                Throw New TypeLoadException("Le fichier GEREMIE n'a pas pu être lu.", ex)
            End Try
            handler?.Invoke(Nothing, New EndLoadDataEventArgs(fichier, result.Count))
            Return result
        End Function

        ''' <summary>A cell's value as text (a number as written in invariant culture).</summary>
        Private Shared Function Texte(cellule As ICell) As String
            If cellule Is Nothing Then Return String.Empty
            ' Writes a numeric cell in invariant culture, so 12.5 gives "12.5" whatever the
            ' current culture.
            If cellule.CellType = CellType.Numeric Then Return cellule.NumericCellValue.ToString(CultureInfo.InvariantCulture)
            Return cellule.ToString().Trim()
        End Function

    End Class

End Namespace
