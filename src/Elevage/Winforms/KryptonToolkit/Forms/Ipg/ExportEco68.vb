' Exports cattle movement data to a semicolon-separated CSV file. For each herd returned by the
' adherents stored procedure, it extracts rows from the chosen start date up to that herd's latest
' closing date, then merges the rows per animal and writes them out. btnExtract_Click drives the
' whole path: it calls GetLastDateCloture once per herd, BuildRecord once per row and
' CreateNewCsvFile once at the end. Dates are held as yyyy.MM.dd strings, so plain string
' comparisons order them by time. The status bar and progress bar are reused for the processing
' phase and then the writing phase.
Imports System.IO
Imports System.Text
Imports GallaTor.Data
Imports GallaTor.Data.SqlServer
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.Elevage.Winforms.KryptonToolkit
Imports GallaTor.Extensions
Imports Microsoft.Data.SqlClient
Imports Testably.Abstractions

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class ExportEco68

    ''' <summary>
    ''' Holds one output line. ToCsv writes every field except DtCloture, which is only used to cap
    ''' the exit date during merging.
    ''' </summary>
    Private Class BovinRecord
        Public Cheptel As String
        Public Bovin As String
        Public Sexe As String
        Public Race As String
        Public TdNais As String
        Public TdEntree As String
        Public CauseE As String
        Public TdSortie As String
        Public CauseS As String
        Public Nom As String
        Public NumMere As String
        Public TdPremVel As String
        Public DtCloture As Date

        ''' <summary>
        ''' Joins the twelve exported fields with semicolons, in the same order as the header
        ''' written by CreateNewCsvFile, and writes the values exactly as they are.
        ''' </summary>
        Public Function ToCsv() As String

            Dim sb As New StringBuilder

            sb.Append(Cheptel)
            sb.Append(";"c)
            sb.Append(Bovin)
            sb.Append(";"c)
            sb.Append(Sexe)
            sb.Append(";"c)
            sb.Append(Race)
            sb.Append(";"c)
            sb.Append(TdNais)
            sb.Append(";"c)
            sb.Append(TdEntree)
            sb.Append(";"c)
            sb.Append(CauseE)
            sb.Append(";"c)
            sb.Append(TdSortie)
            sb.Append(";"c)
            sb.Append(CauseS)
            sb.Append(";"c)
            sb.Append(Nom)
            sb.Append(";"c)
            sb.Append(NumMere)
            sb.Append(";"c)
            sb.Append(TdPremVel)

            Return sb.ToString

        End Function

    End Class

    Public Sub New(ByVal services As IServiceProvider)
        MyBase.New(services)
        InitializeComponent()
    End Sub


#Region " --------------------------- FORM EVENTS ------------------------------- "

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' By default the output goes to TEGE.csv on the desktop, and extraction starts at the
        ' PremierJanvier of the current Annee moved back five years.
        txtFile.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        txtFile.Filter = "Fichier CSV (*.csv)|*.csv"
        txtFile.NomFichier = Path.Combine(txtFile.InitialDirectory, "TEGE.csv")

        Dim annee As New Annee(Date.Now)
        txtDtExtractFrom.Value = annee.PremierJanvier.AddYears(-5)

    End Sub

    Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Rows from every herd are collected before any merging, so the progress bar can be sized from
    ''' the total row count.
    ''' </summary>
    Private Sub btnExtract_Click(sender As Object, e As EventArgs) Handles btnExtract.Click

        If txtFile.Fichier Is Nothing Then
            UserMessage.MessageCritical("Fichier de destination non défini !",
                                        "L'emplacement du fichier de destination n'est pas défini.")
            Return
        End If

        If txtDtExtractFrom.Value = Date.MinValue Then
            UserMessage.MessageCritical("Date de début d'extraction non définie !",
                                        "La date de début d'extraction n'est pas définie.")
            Return
        End If

        Dim dt As DataTable
        Dim dr As DataRow
        Dim sCheptel As String
        Dim dtCloture As Date

        Dim result As New List(Of DataRow)

        Using ewd As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
            Dim dtCheptel As DataTable = ewd.GetDataTable(AddressOf HandleBaseFormEvents,
                                                   CommandType.StoredProcedure,
                                                   "ede.sp_ECOSCP_Adherents",
                                                   New SqlParameter("DtRech", Date.Now))

            ' Each herd gets its own ToDate: its DateCloture is moved to the latest occurrence
            ' that is not after today, so data after the last closing is left out.
            For Each rowCheptel As DataRow In dtCheptel.Rows

                sCheptel = rowCheptel.Item("NumCheptel").ToString
                dtCloture = CDate(rowCheptel("DateCloture"))
                Dim dtCl As Date = GetLastDateCloture(dtCloture)

                dt = ewd.GetDataTable(AddressOf HandleBaseFormEvents,
                                      CommandType.StoredProcedure,
                                      "ede.sp_ECOSCP_ExtractPeriode",
                                      New SqlParameter("Cheptel", sCheptel),
                                      New SqlParameter("FromDate", txtDtExtractFrom.Value),
                                      New SqlParameter("ToDate", dtCl))

                For Each dr In dt.Rows
                    result.Add(dr)
                Next

            Next  ' rowCheptel
        End Using ' ewd

        Dim d As New Dictionary(Of String, BovinRecord)

        StatusSetInfo(FormIcons.Processing, "Traitement du résultat de la requête ...")
        ProgressBarInitialize(result.Count)

        Dim nDoublons As Integer = 0
        Dim nLus As Integer = 0
        For Each col In result
            Dim rec As BovinRecord = BuildRecord(col)

            ' UPDATE
            If rec.TdSortie > rec.DtCloture.ToString("yyyy.MM.dd") Then
                rec.TdSortie = String.Empty
                rec.CauseS = String.Empty
            End If

            ' Rows that share a herd and an animal number are merged under this key into a single
            ' output line.
            Dim key As String = $"{rec.Cheptel}-{rec.Bovin}"

            Dim oldRec As BovinRecord = Nothing
            If d.TryGetValue(key, oldRec) Then

                ' The merge keeps the earliest entry date together with its cause. An exit
                ' survives only if every merged row has one: a row with no exit clears a known
                ' exit, and between two exits the later one wins.
                If rec.TdEntree < oldRec.TdEntree Then
                    oldRec.TdEntree = rec.TdEntree
                    oldRec.CauseE = rec.CauseE
                End If

                If Not String.IsNullOrEmpty(oldRec.TdSortie) Then
                    If String.IsNullOrEmpty(rec.TdSortie) Then
                        oldRec.TdSortie = String.Empty
                        oldRec.CauseS = String.Empty
                    ElseIf rec.TdSortie > oldRec.TdSortie Then
                        oldRec.TdSortie = rec.TdSortie
                        oldRec.CauseS = rec.CauseS
                    End If
                End If

                ' Update dictionary.
                d(key) = oldRec

            Else
                ' Counts distinct herd-animal keys, which the final message reports as the record
                ' count after duplicates are removed.
                nDoublons += 1
                d.Add(key, rec)
            End If

            nLus += 1
            ProgressBarSetValue(nLus)

        Next

        ProgressBarReset()
        StatusClearInfo()

        ' Only the merged records reach the file, one line per key.
        CreateNewCsvFile(txtFile.Fichier, d.Values)

        UserMessage.MessageInformation("Opération terminée",
                                       $"Le fichier '{txtFile.Fichier.FullName}' a été créé avec succès à partir de {result.Count} enregistrements. " &
                                       $"Il compte {nDoublons} enregistrements une fois déboublonné.")

    End Sub

    ''' <summary>
    ''' Computes the last <c>closing date</c> of a given date.<br/>
    ''' If a given <paramref name="dtCloture"/> has already been reached for the current year, it gives
    ''' the same date of the current year.<br/>
    ''' Otherwise, it gives the equivalent date for the <c>last year</c>.
    ''' </summary>
    ''' <param name="dtCloture">Closing date.</param>
    ''' <returns>A date as described above.</returns>
    Private Function GetLastDateCloture(dtCloture As Date) As Date

        ' Example: a closing day of 30 June gives 30 June of the current year when run on 1 July,
        ' but 30 June of the previous year when run on 15 March. The day is clamped to the month's
        ' length, so 29 February becomes 28 February in a non-leap year.
        Dim dt As Date = Date.Now
        Dim dtC As New Date(dt.Year, dtCloture.Month, Math.Min(dtCloture.Day, Date.DaysInMonth(dt.Year, dtCloture.Month)))

        If dtC <= dt Then
            Return dtC
        Else
            Return New Date(dt.Year - 1, dtCloture.Month, Math.Min(dtCloture.Day, Date.DaysInMonth(dt.Year - 1, dtCloture.Month)))
        End If

    End Function

    ''' <summary>
    ''' Builds a new record according to data contained by a given <paramref name="row"/>.
    ''' </summary>
    ''' <param name="row">Source data.</param>
    ''' <returns>Record.</returns>
    Private Function BuildRecord(row As DataRow) As BovinRecord

        Dim rec As New BovinRecord With {
            .Cheptel = row.Item("CHEPTEL").ToString(),
            .Sexe = row.Item("SEXE").ToString(),
            .Race = row.Item("RACE").ToString(),
            .TdNais = CDate(row.Item("TDNAIS")).ToString("yyyy.MM.dd"),
            .TdEntree = CDate(row.Item("TDENTREE")).ToString("yyyy.MM.dd"),
            .CauseE = row.Item("CAUSEE").ToString()
        }

        ' Animal and mother numbers are trimmed and cut to their rightmost ten characters through
        ' Right, so a 12-character number loses its first two characters.
        Dim sBovin As String = row.Item("BOVIN").ToString.Trim()
        If sBovin.Length > 10 Then rec.Bovin = sBovin.Right(10) Else rec.Bovin = sBovin

        Dim sNumMere As String = row.Item("NUMMERE").ToString.Trim
        If sNumMere.Length > 10 Then rec.NumMere = sNumMere.Right(10) Else rec.NumMere = sNumMere

        ' A missing exit date, exit cause, name or first-calving date becomes an empty string, and
        ' the merge reads an empty exit as "no exit".
        If row.IsNull("TDSORTIE") = False Then
            rec.TdSortie = CDate(row.Item("TDSORTIE")).ToString("yyyy.MM.dd")
        Else
            rec.TdSortie = String.Empty
        End If

        If row.IsNull("CAUSES") = False Then
            rec.CauseS = row.Item("CAUSES").ToString()
        Else
            rec.CauseS = String.Empty
        End If

        If row.IsNull("NOM") = False Then rec.Nom = row.Item("NOM").ToString.Trim Else rec.Nom = String.Empty
        If row.IsNull("TDPREMVEL") = False Then rec.TdPremVel = CDate(row.Item("TDPREMVEL")).ToString("yyyy.MM.dd") Else rec.TdPremVel = String.Empty

        ' The closing date comes from the extracted row itself, not from the per-herd value
        ' computed by GetLastDateCloture.
        rec.DtCloture = CDate(row.Item("DtCloture"))

        Return rec

    End Function

    ''' <summary>
    ''' Creates a <c>CSV</c> file from a given collection of <paramref name="records"/>.
    ''' </summary>
    ''' <param name="csvFile">Output file path.</param>
    ''' <param name="records">Collection of source records.</param>
    Private Sub CreateNewCsvFile(csvFile As Abstractions.IFileInfo, records As IEnumerable(Of BovinRecord))

        ' The old file is deleted first because FileMode.OpenOrCreate does not truncate, so a
        ' shorter new export would otherwise leave trailing bytes from the previous one.
        If csvFile.Exists Then csvFile.Delete()

        Using fs As Stream = File.Open(csvFile.FullName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            ' Encoding.UTF8 makes the writer emit a byte order mark at the start of the file.
            Using sw As New StreamWriter(fs, Encoding.UTF8)

                sw.WriteLine("CHEPTEL;BOVIN;SEXE;RACE;TDNAIS;TDENTREE;CAUSEE;TDSORTIE;CAUSES;NOM;NUMMERE;TDPREMVEL")
                sw.Flush()

                StatusSetInfo(FormIcons.Processing, "Ecriture des enregistrements dans le fichier ...")
                ProgressBarInitialize(records.Count)
                Dim i As Integer = 0

                For Each row In records
                    sw.WriteLine(row.ToCsv)
                    ' Because i is tested before it is incremented, the writer flushes after the
                    ' 1st, 101st, 201st and later records.
                    If (i Mod 100) = 0 Then sw.Flush()

                    i += 1
                    ProgressBarSetValue(i)
                Next

                sw.Flush()
                ProgressBarReset()
                StatusClearInfo()

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' These overrides show a status text when the base form begins executing a query or loading
    ''' its data.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des éléments ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des éléments ...")
    End Sub

End Class
End Namespace
