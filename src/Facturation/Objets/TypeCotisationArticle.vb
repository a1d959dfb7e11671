Imports GallaTor.Data.SqlServer
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' An article a type of fee bills (table TypeCotisationArticle): a price, how its quantity is
    ''' counted (or a fixed quantity), and whether the breeder may opt out of it.
    ''' </summary>
    Public Class TypeCotisationArticle
        Inherits Entity

        ''' <summary>
        ''' Primary key of the article: written only by Charger and Insert, so it stays 0 on a new
        ''' article until Insert reads the generated key back.
        ''' </summary>
        Private _IdArticle As Integer
        ''' <summary>
        ''' Holds Nothing when the database column is NULL (see Charger); ModeDecompte copes with
        ''' that case.
        ''' </summary>
        Private _CodeModeDecompte As String
        ''' <summary>
        ''' Used by the LEFT JOIN in SelectSql to fetch the price amount, so changing it does not
        ''' change TarifMontantHT until the article is fetched again.
        ''' </summary>
        Private _CodeTarifArticle As Integer
        ''' <summary>
        ''' Comes only from the TarifMontantHT column computed by SelectSql; it is 0 when no
        ''' TarifArticle row matches CodeTarifArticle, for example when CodeTarifArticle is 0.
        ''' </summary>
        Private _TarifMontantHT As Decimal
        Private _QuantiteFixe As Decimal
        Private _Facultatif As Boolean
        Private _FacultatifActiveDefaut As Boolean

        Public Sub New()
            ' New articles start with Selected cleared.
            Selected = False
        End Sub

        ''' <summary>The type the article belongs to.</summary>
        <Browsable(False)>
        Public Property Parent As TypeCotisation

        ''' <summary>
        ''' No setter: the key is assigned only from the database.
        ''' </summary>
        Public ReadOnly Property IdArticle As Integer
            Get
                Return _IdArticle
            End Get
        End Property

        Public Property CodeModeDecompte As String
            Get
                Return _CodeModeDecompte
            End Get
            Set(value As String)
                SetValue(_CodeModeDecompte, value)
            End Set
        End Property

        ''' <summary>The price billed (IdTarifArticle), 0 for several prices.</summary>
        Public Property CodeTarifArticle As Integer
            Get
                Return _CodeTarifArticle
            End Get
            Set(value As Integer)
                SetValue(_CodeTarifArticle, value)
            End Set
        End Property

        ''' <summary>The amount of the price, as read with the article.</summary>
        ''' <summary>The counting mode as a billing reference (code and label, list COTDEC).</summary>
        <Browsable(False)>
        Public ReadOnly Property ModeDecompte As RefFacturationDivers
            Get
                ' The dictionary is obtained through NewInstance on each read of this property.
                Dim modes = DictionarySpecialized.CotisationModeDecompteDictionary.NewInstance()
                ' A Nothing code is looked up as "", so ContainsKey never gets Nothing. A code
                ' missing from the list yields a new COTDEC reference whose code and label are
                ' both the raw code (Nothing when the code is Nothing).
                Return If(modes.ContainsKey(If(CodeModeDecompte, "")), modes(CodeModeDecompte), New RefFacturationDivers("COTDEC", CodeModeDecompte, CodeModeDecompte))
            End Get
        End Property

        ''' <summary>
        ''' Read-only and never saved: Parametres does not send it, so it reflects only the last
        ''' read through SelectSql.
        ''' </summary>
        Public ReadOnly Property TarifMontantHT As Decimal
            Get
                Return _TarifMontantHT
            End Get
        End Property

        Public Property QuantiteFixe As Decimal
            Get
                Return _QuantiteFixe
            End Get
            Set(value As Decimal)
                SetValue(_QuantiteFixe, value)
            End Set
        End Property

        Public Property Facultatif As Boolean
            Get
                Return _Facultatif
            End Get
            Set(value As Boolean)
                SetValue(_Facultatif, value)
            End Set
        End Property

        ''' <summary>An optional article billed unless the breeder opts out.</summary>
        Public Property FacultatifActiveDefaut As Boolean
            Get
                Return _FacultatifActiveDefaut
            End Get
            Set(value As Boolean)
                SetValue(_FacultatifActiveDefaut, value)
            End Set
        End Property

        ''' <summary>
        ''' The trailing space lets callers append a WHERE clause directly, as Fetch does. The LEFT
        ''' JOIN keeps articles without a matching price, and COALESCE then gives 0.
        ''' </summary>
        Friend Const SelectSql As String =
            "SELECT a.*, COALESCE(ta.PrixHT, 0) AS TarifMontantHT FROM TypeCotisationArticle a LEFT JOIN TarifArticle ta ON ta.IdTarifArticle = a.CodeTarifArticle "

        ''' <summary>
        ''' Expects a row shaped by SelectSql, since it reads the computed TarifMontantHT column as
        ''' well as the table's own columns.
        ''' </summary>
        Friend Sub Charger(r As DataRow)
            _IdArticle = CInt(r("IdArticle"))
            ' Only CodeModeDecompte is checked for DBNull; a NULL in any other column makes its
            ' CInt, CDec or CBool conversion throw.
            _CodeModeDecompte = If(IsDBNull(r("CodeModeDecompte")), Nothing, CStr(r("CodeModeDecompte")))
            _CodeTarifArticle = CInt(r("CodeTarifArticle"))
            _TarifMontantHT = CDec(r("TarifMontantHT"))
            _QuantiteFixe = CDec(r("QuantiteFixe"))
            _Facultatif = CBool(r("Facultatif"))
            _FacultatifActiveDefaut = CBool(r("FacultatifActiveDefaut"))
            ' Fields are written directly, bypassing SetValue, and AcceptChanges comes only once
            ' all of them hold the row's values.
            AcceptChanges()
        End Sub

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            ' Reloads by _IdArticle. Rows(0) throws when no row matches, for example after the row
            ' has been deleted.
            Charger(worker.GetDataTable(Nothing, CommandType.Text, SelectSql & "WHERE a.IdArticle = @Id", New SqlParameter("@Id", _IdArticle)).Rows(0))
        End Sub

        ''' <summary>
        ''' Shared by Insert and Update, so the seven parameters are built the same way for both.
        ''' Parent must be set, or reading Parent.IdTypeCotisation throws NullReferenceException.
        ''' </summary>
        Private Function Parametres() As SqlParameter()
            Return {New SqlParameter("@IdArticle", _IdArticle), New SqlParameter("@IdTypeCotisation", Parent.IdTypeCotisation),
                    New SqlParameter("@CodeModeDecompte", _CodeModeDecompte), New SqlParameter("@CodeTarifArticle", _CodeTarifArticle),
                    New SqlParameter("@QuantiteFixe", _QuantiteFixe), New SqlParameter("@Facultatif", _Facultatif),
                    New SqlParameter("@FacultatifActiveDefaut", _FacultatifActiveDefaut)}
        End Function

        Protected Overrides Sub Insert(worker As SqlDataWorker)
            worker.ExecuteNonQuery(CommandType.Text,
                "INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, QuantiteFixe, Facultatif, FacultatifActiveDefaut) " &
                "VALUES (@IdTypeCotisation, @CodeModeDecompte, @CodeTarifArticle, @QuantiteFixe, @Facultatif, @FacultatifActiveDefaut)", Parametres())
            ' The generated key is read by a second query on the same worker and stored, so later
            ' Update and DeleteRow target the inserted row. TarifMontantHT is not refreshed here.
            _IdArticle = CInt(worker.GetDataTable(Nothing, CommandType.Text, "SELECT LAST_INSERT_ID()").Rows(0)(0))
        End Sub

        Protected Overrides Sub Update(worker As SqlDataWorker)
            ' IdTypeCotisation is not in the SET list, so an update never moves the article to
            ' another type.
            worker.ExecuteNonQuery(CommandType.Text,
                "UPDATE TypeCotisationArticle SET CodeModeDecompte = @CodeModeDecompte, CodeTarifArticle = @CodeTarifArticle, QuantiteFixe = @QuantiteFixe, " &
                "Facultatif = @Facultatif, FacultatifActiveDefaut = @FacultatifActiveDefaut WHERE IdArticle = @IdArticle", Parametres())
        End Sub

        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            ' Deletes by key alone; the fields keep their values in memory.
            worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM TypeCotisationArticle WHERE IdArticle = @Id", New SqlParameter("@Id", _IdArticle))
        End Sub

    End Class

    Public Class TypeCotisationArticleCollection
        Inherits EntityCollection(Of TypeCotisationArticle)

        ''' <summary>True when an optional article is billed by default.</summary>
        Public ReadOnly Property HasArticleFacultatifActiveDefaut As Boolean
            Get
                ' A default-on flag counts only on an optional article. An article with Facultatif
                ' False and FacultatifActiveDefaut True does not make this True, and an empty
                ' collection gives False.
                Return Items.Any(Function(a) a.Facultatif AndAlso a.FacultatifActiveDefaut)
            End Get
        End Property

    End Class

    ''' <summary>A kind of poultry covered by a type's poultry hardship fund (table TypeCotisationCoupDurVolaille).</summary>
    Public Class DetailCoupDurVolaille
        Inherits Entity

        ''' <summary>
        ''' Primary key: set by Charger or by Insert; 0 on a new detail until it is inserted.
        ''' </summary>
        Private _IdDetail As Integer
        Private _TypeVolaille As String

        Public Sub New()
            ' New details start with Selected cleared.
            Selected = False
        End Sub

        ''' <summary>
        ''' Insert reads Parent.IdTypeCotisation, so it must be set before the detail is saved.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent As TypeCotisation

        ''' <summary>The kind of poultry (a code of EspeceAtmVolailleDictionary).</summary>
        Public Property TypeVolaille As String
            Get
                Return _TypeVolaille
            End Get
            Set(value As String)
                SetValue(_TypeVolaille, value)
            End Set
        End Property

        ''' <summary>The kind's label (list ESPVOL), or its code when the list lacks it.</summary>
        <Browsable(False)>
        Public ReadOnly Property LibelleTypeVolaille As String
            Get
                Dim especes = DictionarySpecialized.EspeceAtmVolailleDictionary.NewInstance()
                ' A Nothing code is looked up as "" and, being absent, is returned as Nothing.
                Return If(especes.ContainsKey(If(_TypeVolaille, "")), especes(_TypeVolaille).LibRef, _TypeVolaille)
            End Get
        End Property

        Friend Sub Charger(r As DataRow)
            _IdDetail = CInt(r("IdDetail"))
            ' CStr throws on a NULL TypeVolaille, so the column is expected to be filled.
            _TypeVolaille = CStr(r("TypeVolaille"))
            AcceptChanges()
        End Sub

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            ' Rows(0) throws when no row has this IdDetail.
            Charger(worker.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM TypeCotisationCoupDurVolaille WHERE IdDetail = @Id",
                                        New SqlParameter("@Id", _IdDetail)).Rows(0))
        End Sub

        Protected Overrides Sub Insert(worker As SqlDataWorker)
            worker.ExecuteNonQuery(CommandType.Text, "INSERT INTO TypeCotisationCoupDurVolaille (IdTypeCotisation, TypeVolaille) VALUES (@IdType, @TypeVolaille)",
                                   New SqlParameter("@IdType", Parent.IdTypeCotisation), New SqlParameter("@TypeVolaille", _TypeVolaille))
            ' The key is read back on the same worker, so Update and DeleteRow then target the new
            ' row.
            _IdDetail = CInt(worker.GetDataTable(Nothing, CommandType.Text, "SELECT LAST_INSERT_ID()").Rows(0)(0))
        End Sub

        Protected Overrides Sub Update(worker As SqlDataWorker)
            ' Only TypeVolaille changes; the detail keeps its type of cotisation.
            worker.ExecuteNonQuery(CommandType.Text, "UPDATE TypeCotisationCoupDurVolaille SET TypeVolaille = @TypeVolaille WHERE IdDetail = @Id",
                                   New SqlParameter("@Id", _IdDetail), New SqlParameter("@TypeVolaille", _TypeVolaille))
        End Sub

        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM TypeCotisationCoupDurVolaille WHERE IdDetail = @Id", New SqlParameter("@Id", _IdDetail))
        End Sub

    End Class

    ''' <summary>
    ''' Adds no member of its own to EntityCollection.
    ''' </summary>
    Public Class DetailCoupDurVolailleCollection
        Inherits EntityCollection(Of DetailCoupDurVolaille)
    End Class

End Namespace
