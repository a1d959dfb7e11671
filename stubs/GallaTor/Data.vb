' Stand-in for the GallaTor framework's data layer (GallaTor.Data, the vendor's, not served by any
' registry): the events a data worker reports while it runs a query, and the data worker base with
' transactions. The original ran on SQL Server; this one runs the same calls on MariaDB through
' MySqlConnector, copying the SqlParameter objects it receives into MySqlParameter.
Imports Microsoft.Data.SqlClient
Imports MySqlConnector

Namespace GallaTor.Data

    ''' <summary>Base of the events a data worker reports to its caller.</summary>
    Public Class DataProcessingEventArgs
        Inherits EventArgs

        Public Sub New(commandText As String)
            Me.CommandText = commandText
        End Sub

        Public ReadOnly Property CommandText As String
    End Class

    ''' <summary>The query is about to run.</summary>
    Public Class BeginExecQueryEventArgs
        Inherits DataProcessingEventArgs

        Public Sub New(commandText As String)
            MyBase.New(commandText)
        End Sub
    End Class

    ''' <summary>The query has run; its rows are about to be read.</summary>
    Public Class EndExecQueryEventArgs
        Inherits DataProcessingEventArgs

        Public Sub New(commandText As String)
            MyBase.New(commandText)
        End Sub
    End Class

    ''' <summary>The rows are about to be loaded.</summary>
    Public Class BeginLoadDataEventArgs
        Inherits DataProcessingEventArgs

        Public Sub New(commandText As String)
            MyBase.New(commandText)
        End Sub
    End Class

    ''' <summary>One more row has been loaded.</summary>
    Public Class DataLoadingEventArgs
        Inherits DataProcessingEventArgs

        Public Sub New(commandText As String, index As Integer)
            MyBase.New(commandText)
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer
    End Class

    ''' <summary>The rows are loaded.</summary>
    Public Class EndLoadDataEventArgs
        Inherits DataProcessingEventArgs

        Public Sub New(commandText As String, count As Integer)
            MyBase.New(commandText)
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer
    End Class

    ''' <summary>A store that can run its work in one transaction.</summary>
    Public Interface IDatabaseTransaction
        ReadOnly Property IsTransactionRunning As Boolean
        Function BeginTransaction() As Guid
        Sub CommitTransaction(uid As Guid)
        Sub RollbackTransaction(uid As Guid)
    End Interface

    ''' <summary>Something that reports the steps of its data work (a form connects to it to show them).</summary>
    Public Interface IDataProcessingSource
        Event DataProcessing As EventHandler(Of DataProcessingEventArgs)
    End Interface

End Namespace

Namespace GallaTor.Data.SqlServer

    ''' <summary>
    ''' Runs commands on one connection, opened on first use and closed on Dispose. While a
    ''' transaction runs, every command joins it, and so do the commands of the other workers on the
    ''' same connection string (the transaction is ambient until it ends).
    ''' </summary>
    Public Class SqlDataWorker
        Implements IDisposable, IDatabaseTransaction

        Private ReadOnly _ConnectionString As String
        Private _Connection As MySqlConnection
        Private _Transaction As MySqlTransaction
        Private _TransactionUid As Guid
        Private Shared ReadOnly _Ambiant As New Dictionary(Of String, SqlDataWorker)

        Public Sub New(connectionString As String)
            _ConnectionString = connectionString
        End Sub

        ''' <summary>The other worker whose transaction runs on the same connection string, if any.</summary>
        Private ReadOnly Property Ambiant As SqlDataWorker
            Get
                Dim w As SqlDataWorker = Nothing
                If _Transaction Is Nothing AndAlso _Ambiant.TryGetValue(_ConnectionString, w) AndAlso w IsNot Me Then Return w
                Return Nothing
            End Get
        End Property

        Protected ReadOnly Property Connection As MySqlConnection
            Get
                If Ambiant IsNot Nothing Then Return Ambiant.Connection
                If _Connection Is Nothing Then
                    _Connection = New MySqlConnection(_ConnectionString)
                    _Connection.Open()
                End If
                Return _Connection
            End Get
        End Property

        ''' <summary>Runs a query and gives its rows, reporting each step to <paramref name="handler"/>.</summary>
        Public Function GetDataTable(handler As EventHandler(Of DataProcessingEventArgs), commandType As CommandType,
                                     commandText As String, ParamArray parameters As SqlParameter()) As DataTable
            Using cmd As MySqlCommand = CreateCommand(commandType, commandText, parameters)
                handler?.Invoke(Me, New BeginExecQueryEventArgs(commandText))
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    handler?.Invoke(Me, New EndExecQueryEventArgs(commandText))
                    handler?.Invoke(Me, New BeginLoadDataEventArgs(commandText))
                    Dim dt As New DataTable
                    dt.Load(reader)
                    handler?.Invoke(Me, New EndLoadDataEventArgs(commandText, dt.Rows.Count))
                    Return dt
                End Using
            End Using
        End Function

        ''' <summary>Runs a command that gives no rows and returns the count of rows it changed.</summary>
        Public Function ExecuteNonQuery(commandType As CommandType, commandText As String, ParamArray parameters As SqlParameter()) As Integer
            Using cmd As MySqlCommand = CreateCommand(commandType, commandText, parameters)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function CreateCommand(commandType As CommandType, commandText As String, parameters As SqlParameter()) As MySqlCommand
            Dim cmd As New MySqlCommand(commandText, Connection, If(_Transaction, Ambiant?._Transaction)) With {.CommandType = commandType}
            For Each p As SqlParameter In If(parameters, New SqlParameter() {})
                Dim name As String = p.ParameterName.TrimStart("@"c)
                cmd.Parameters.Add(New MySqlParameter("@" & name, If(p.Value, DBNull.Value)) With {.Direction = p.Direction})
            Next
            Return cmd
        End Function

        ''' <summary>Runs a command and gives the first column of its first row.</summary>
        Public Function ExecuteScalar(commandType As CommandType, commandText As String, ParamArray parameters As SqlParameter()) As Object
            Using cmd As MySqlCommand = CreateCommand(commandType, commandText, parameters)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public ReadOnly Property IsTransactionRunning As Boolean Implements IDatabaseTransaction.IsTransactionRunning
            Get
                Return _Transaction IsNot Nothing
            End Get
        End Property

        Public Function BeginTransaction() As Guid Implements IDatabaseTransaction.BeginTransaction
            _Transaction = Connection.BeginTransaction()
            _TransactionUid = Guid.NewGuid
            _Ambiant(_ConnectionString) = Me
            Return _TransactionUid
        End Function

        Public Sub CommitTransaction(uid As Guid) Implements IDatabaseTransaction.CommitTransaction
            If _Transaction Is Nothing OrElse uid <> _TransactionUid Then Return
            _Transaction.Commit()
            FinTransaction()
        End Sub

        Public Sub RollbackTransaction(uid As Guid) Implements IDatabaseTransaction.RollbackTransaction
            If _Transaction Is Nothing OrElse uid <> _TransactionUid Then Return
            _Transaction.Rollback()
            FinTransaction()
        End Sub

        Private Sub FinTransaction()
            _Transaction?.Dispose()
            _Transaction = Nothing
            Dim w As SqlDataWorker = Nothing
            If _Ambiant.TryGetValue(_ConnectionString, w) AndAlso w Is Me Then _Ambiant.Remove(_ConnectionString)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            FinTransaction()
            _Connection?.Dispose()
            _Connection = Nothing
        End Sub

    End Class

End Namespace
