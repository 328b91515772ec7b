' Wraps a single MySQL or SQLite connection, chosen by the constructor used, and runs SQL over it
' synchronously: scalar, reader, table and parameter queries, single inserts that return the new
' id, and batches inside a transaction. Before running a command, the query and insert methods
' check the shared connection and call reconnect when it is not open, or for MySQL when a ping
' fails, so connect builds the connection string on first use. The MySQL-only jobs are
' asynchronous queries and inserts, dumps to a SQL file and restores from one. Each runs on a
' BackgroundWorker that opens its own connection from the stored server settings and passes a
' result object to a caller delegate when done. Helpers turn values into SQL literals and rewrite
' CONCAT and CONVERT calls for SQLite.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Net
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Threading
Imports System.Data.SQLite
Imports System.Text
Imports System.IO

''' <summary>
''' The synchronous calls share one connection. The asynchronous, dump and restore jobs never touch
''' it; each opens its own MySqlConnection on the worker thread, built from the server settings held
''' in the fields below.
''' </summary>
Public Class clsDBconnector

    ''' <summary>
    ''' The constructors create at most one of these two, matching the connection type. WithEvents
    ''' on the MySQL one is what wires _conn_InfoMessage to its warnings; connections opened by the
    ''' background jobs have no such handler.
    ''' </summary>
    Private WithEvents _connMySQL As MySqlConnection
    Private WithEvents _connSQLite As SQLiteConnection
    ''' <summary>
    ''' MySQL is the default, so an instance made with the parameterless constructor and configured
    ''' through properties targets MySQL unless connectionType is set.
    ''' </summary>
    Private _connectionType As DBConnectionType = DBConnectionType.MySQL
    Private _srvIP As IPAddress
    Private _srvUser As String
    Private _srvPassword As String
    ''' <summary>
    ''' For MySQL this is the schema name; for SQLite it holds the database file path passed to the
    ''' second constructor.
    ''' </summary>
    Private _srvDatabase As String
    ''' <summary>
    ''' Both timeouts are in seconds and go into the MySQL connection string in connect. The SQLite
    ''' branch does not use them, and the background jobs set their own.
    ''' </summary>
    Private _connectionTimeout As Integer = 30
    Private _defaultCommandTimeout As Integer = 90
    ''' <summary>
    ''' Every asynchronous query or insert adds its worker here and bg_RunWorkerCompleted removes
    ''' it, so the list holds the jobs still running; cancelAllAsyncOperations walks it.
    ''' </summary>
    Private _workerlist As New List(Of BackgroundWorker)
    Private _maxThreads As Byte = 8
    ''' <summary>
    ''' dumpMysql and restoreDump replace these with fresh workers on every call, so the read-only
    ''' properties below return the worker of the latest job.
    ''' </summary>
    Private bwDump As New BackgroundWorker
    Private bwRestore As New BackgroundWorker

    Public Property serverIP As IPAddress
        Get
            Return _srvIP
        End Get
        Set(ByVal value As IPAddress)
            _srvIP = value
        End Set
    End Property

    Public Property userName As String
        Get
            Return _srvUser
        End Get
        Set(ByVal value As String)
            _srvUser = value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as a string and there is no getter, so it can be set but never read back
    ''' through the class.
    ''' </summary>
    Public WriteOnly Property password As Object
        Set(value As Object)
            _srvPassword = value
        End Set
    End Property

    Public Property databaseName As String
        Get
            Return _srvDatabase
        End Get
        Set(ByVal value As String)
            _srvDatabase = value
        End Set
    End Property

    Public Property connectionType As DBConnectionType
        Get
            Return _connectionType
        End Get
        Set(ByVal value As DBConnectionType)
            _connectionType = value
        End Set
    End Property

    Public Property connectionTimeOut As Integer
        Get
            Return _connectionTimeout
        End Get
        Set(ByVal value As Integer)
            _connectionTimeout = value
        End Set
    End Property

    Public Property defaultCommandTimeOut As Integer
        Get
            Return _defaultCommandTimeout
        End Get
        Set(ByVal value As Integer)
            _defaultCommandTimeout = value
        End Set
    End Property

    Public Property maxThreads As Byte
        Get
            Return _maxThreads
        End Get
        Set(ByVal value As Byte)
            _maxThreads = value
        End Set
    End Property


    ''' <summary>
    ''' Because dumpMysql swaps in a new worker, a reference taken from this property before a dump
    ''' starts points at the previous worker, not the running one.
    ''' </summary>
    Public ReadOnly Property mysqlDumpBackgroundWorker As BackgroundWorker
        Get
            Return bwDump
        End Get
    End Property

    Public ReadOnly Property mysqlRestoreBackgroundWorker As BackgroundWorker
        Get
            Return bwRestore
        End Get
    End Property

    ''' <summary>
    ''' The query methods compare against SQLite and treat any other value as MySQL; connect acts
    ''' only on these two members.
    ''' </summary>
    Public Enum DBConnectionType
        MySQL = 0
        SQLite = 1
    End Enum

    ''' <summary>
    ''' These callbacks are raised through BackgroundWorker's completion and progress events, which
    ''' in a Windows Forms app arrive on the thread that started the job. The asyncNonQueryLoaded
    ''' form serves inserts, dumps and restores alike: processedRows is rows affected, rows written
    ''' or dump lines read, respectively.
    ''' </summary>
    Public Delegate Sub asyncQueryLoaded(ByVal resultTable As DataTable, ByVal e As asyncQueryResultObject)
    Public Delegate Sub asyncNonQueryLoaded(ByVal processedRows As Integer, ByVal e As asyncInsertResultObject)
    ''' <summary>
    ''' Progress callbacks get the percentage plus the progress object that the worker keeps
    ''' updating.
    ''' </summary>
    Public Delegate Sub dumpReportStatus(ByVal percentDone As Single, ByVal e As MySQLdumpProgressInfo)
    Public Delegate Sub restoreReportStatus(ByVal percentDone As Single, ByVal e As MySQLrestoreProgressInfo)

    ''' <summary>
    ''' Nothing is opened here: the MySQL connection object is only created, and connect, or the
    ''' first query through reconnect, builds its connection string and opens it.
    ''' </summary>
    Public Sub New(ByVal serverIP As IPAddress, ByVal usr As String, ByVal pwd As String, ByVal dataBase As String)
        'Default constructor
        Me.New()

        _srvIP = serverIP
        _srvUser = usr
        _srvPassword = pwd
        _srvDatabase = dataBase
        Me.connectionType = DBConnectionType.MySQL

        _connMySQL = New MySqlConnection
    End Sub

    ''' <summary>
    ''' A SQLite database needs only a file path; an empty password leaves the connection string
    ''' without one, see connect.
    ''' </summary>
    Public Sub New(ByVal pwd As String, ByVal dbPath As String)
        _srvPassword = pwd
        _srvDatabase = dbPath
        Me.connectionType = DBConnectionType.SQLite
        _connSQLite = New SQLiteConnection

    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' For MySQL the connection string is rebuilt and opened only when the connection is Closed or
    ''' Broken, so calling connect on an open connection does nothing. The SQLite branch opens
    ''' without checking state; the query methods reach it only through reconnect, which first
    ''' disposes and replaces the connection.
    ''' </summary>
    Public Sub connect()
        If Me.connectionType = DBConnectionType.MySQL Then
            ' The password is not checked and may be Nothing; the IP, database and user must all
            ' be set.
            If _srvIP Is Nothing Or _srvDatabase Is Nothing Or _srvUser Is Nothing Then
                Throw New ArgumentNullException("connection parameters", "No connection parameters specified!")
            End If

            If _connMySQL.State = ConnectionState.Closed Or _connMySQL.State = ConnectionState.Broken Then
                Dim builder As New MySqlConnectionStringBuilder
                builder.ConnectionTimeout = connectionTimeOut
                builder.DefaultCommandTimeout = defaultCommandTimeOut
                ' AllowBatch lets one command text hold several semicolon-separated statements;
                ' AllowUserVariables lets SQL use @name session variables without them being taken
                ' for command parameters.
                builder.AllowBatch = True
                builder.Server = _srvIP.ToString
                builder.UserID = _srvUser
                builder.Password = _srvPassword
                builder.AllowBatch = True
                builder.AllowUserVariables = True
                builder.Database = _srvDatabase
                ' With AllowZeroDateTime, all-zero MySQL dates come back as MySqlDateTime values
                ' instead of raising an error when read.
                builder.AllowZeroDateTime = True
                _connMySQL.ConnectionString = builder.ConnectionString
                _connMySQL.Open()
            End If
        ElseIf Me.connectionType = DBConnectionType.SQLite Then
            If _srvDatabase Is Nothing Then
                Throw New ArgumentNullException("connection parameters", "No connection parameters specified!")
            End If
            Dim builder As New SQLiteConnectionStringBuilder
            ' Nothing compares equal to "" in VB, so both an empty and a missing password leave
            ' the connection string without one.
            If _srvPassword <> "" Then
                builder.Password = _srvPassword
            End If
            builder.DataSource = _srvDatabase
            ' Dates are stored and read as ISO 8601 text.
            builder.DateTimeFormat = SQLiteDateFormats.ISO8601
            ' FailIfMissing False makes Open create an empty database file when the path does not
            ' exist yet.
            builder.FailIfMissing = False
            _connSQLite.ConnectionString = builder.ConnectionString
            _connSQLite.Open()

        End If

    End Sub

    ''' <summary>
    ''' The query methods call this whenever the connection is not usable, so it must either leave
    ''' the connection open or throw.
    ''' </summary>
    Public Sub reconnect()
        Me.disconnect()
        Me.connect()
    End Sub

    Public Sub disconnect()
        ' A failure while closing is ignored so that disposal in Finally still runs.
        Try
            If Me.connectionType = DBConnectionType.SQLite Then
                _connSQLite.Close()
            Else
                _connMySQL.Close()
            End If
        Catch ex As Exception

        Finally
            If Me.connectionType = DBConnectionType.SQLite Then
                _connSQLite.Dispose()
                ' A disposed SQLite connection cannot be opened again, so a later connect or
                ' reconnect gets a fresh one.
                _connSQLite = New SQLiteConnection
            Else
                _connMySQL.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works on the MySQL connection only. _srvDatabase is updated after the switch succeeds, so a
    ''' later reconnect opens the new database rather than the old one.
    ''' </summary>
    Public Sub changeDB(ByVal dbName As String)
        Try
            _connMySQL.ChangeDatabase(dbName)
            _srvDatabase = dbName
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row. SQL NULL becomes Nothing, so callers test Is
    ''' Nothing rather than IsDBNull; a statement with no rows also yields Nothing, from
    ''' ExecuteScalar itself.
    ''' </summary>
    Public Function queryScalar(ByVal sql As String) As Object
        'Provides data from the MySQL Server
        'MySQL or SQLite command
        Dim cmd As IDbCommand
        If Me.connectionType = DBConnectionType.SQLite Then
            If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
            cmd = New SQLiteCommand
            cmd.Connection = _connSQLite

        Else
            ' An Open state only reflects the client side. Ping asks the server, so a connection
            ' it has dropped, for example after an idle timeout, is reopened before use; the same
            ' check precedes every synchronous MySQL command.
            If _connMySQL.State <> ConnectionState.Open Then
                Me.reconnect()
            Else
                If _connMySQL.Ping = False Then Me.reconnect()
            End If
            cmd = New MySqlCommand
            cmd.Connection = _connMySQL
        End If

        cmd.CommandText = sql
        Dim response As Object = cmd.ExecuteScalar
        If IsDBNull(response) Then
            Return Nothing
        Else
            Return response
        End If

    End Function

    ''' <summary>
    ''' Returns a live reader over the shared connection. The caller must close it before any other
    ''' command runs on that connection, since a MySQL connection allows one open reader at a time.
    ''' </summary>
    Public Function queryReader(ByVal sql As String) As IDataReader
        'Provides data from the MySQL Server
        'MySQL or SQLite command
        Dim cmd As IDbCommand
        If Me.connectionType = DBConnectionType.SQLite Then
            If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
            cmd = New SQLiteCommand
            cmd.Connection = _connSQLite
        Else
            If _connMySQL.State <> ConnectionState.Open Then
                Me.reconnect()
            Else
                If _connMySQL.Ping = False Then Me.reconnect()
            End If
            cmd = New MySqlCommand
            cmd.Connection = _connMySQL
        End If

        cmd.CommandText = sql

        Return cmd.ExecuteReader

    End Function

    ''' <summary>
    ''' Fill goes into a DataSet, so SQL that yields several result sets fills several tables, yet
    ''' only the first is returned; SQL with no result set leaves Tables empty, and Tables(0) then
    ''' throws.
    ''' </summary>
    Public Function queryDatatable(ByVal sql As String, Optional ByVal tableName As String = "") As DataTable
        'Provides data from the MySQL Server
        'MySQL or SQLite command
        Dim ds As New DataSet
        Dim adapt As IDataAdapter
        If Me.connectionType = DBConnectionType.SQLite Then
            If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
            adapt = New SQLiteDataAdapter(sql, _connSQLite)
        Else
            If _connMySQL.State <> ConnectionState.Open Then
                Me.reconnect()
            Else
                If _connMySQL.Ping = False Then Me.reconnect()
            End If
            adapt = New MySqlDataAdapter(sql, _connMySQL)
        End If

        adapt.Fill(ds)

        ' Without a name the table keeps the adapter's default name, "Table".
        If tableName.Length > 0 Then
            ds.Tables(0).TableName = tableName
        End If

        Return ds.Tables(0)

    End Function

    ''' <summary>
    ''' Runs one statement whose values are passed as parameters: values(0) is @p0, values(1) is
    ''' @p1 and so on. Returns the rows it yields, an empty table for UPDATE and the like.
    ''' </summary>
    Public Function queryParameters(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        'SQLite only
        If Me.connectionType = DBConnectionType.SQLite Then
            ' Placeholders are matched by position in the name: for queryParameters("UPDATE t SET
            ' a=@p0 WHERE id=@p1", "x", 7) the loop binds "x" to @p0 and 7 to @p1.
            If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
            Dim cmd As New SQLiteCommand(sql, _connSQLite)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim table As New DataTable
            ' Using closes the reader before the table is returned, so the shared connection is
            ' free for the next command.
            Using reader As IDataReader = cmd.ExecuteReader
                table.Load(reader)
            End Using
            Return table
        Else
            Throw New NotSupportedException("Only SQLite connections supported")
        End If
    End Function

    ''' <summary>
    ''' Binds the grid to the first result table of the SQL, so the grid shows whatever columns the
    ''' query returns; it goes through queryDatatable and gets the same reconnect behaviour.
    ''' </summary>
    Public Sub queryDataGridView(ByVal sql As String, ByRef grid As DataGridView)
        'Provides data from the MySQL Server
        grid.DataSource = Me.queryDatatable(sql)
    End Sub

    ''' <summary>
    ''' Takes the first column of each SHOW DATABASES row. With no rows the array is declared as
    ''' result(-1), which VB makes an empty array rather than an error.
    ''' </summary>
    Public Function getDatabases() As String()
        If Me.connectionType = DBConnectionType.MySQL Then
            Dim data As DataTable = Me.queryDatatable("SHOW DATABASES")
            Dim cntr As Integer
            Dim result(data.Rows.Count - 1) As String

            For cntr = 0 To data.Rows.Count - 1
                result(cntr) = data.Rows(cntr).Item(0).ToString
            Next
            Return result
        Else
            Throw New NotSupportedException("Only MySQL connections supported")
        End If
    End Function

    ''' <summary>
    ''' Reads the table's next AUTO_INCREMENT value from information_schema. Any error is swallowed
    ''' and -1 is returned; a table that does not exist yields no row, so queryScalar returns
    ''' Nothing, which converts to 0.
    ''' </summary>
    Public Function getNextID(ByVal table As String) As Long
        If Me.connectionType = DBConnectionType.MySQL Then
            Dim nextId As Long = -1
            Try
                nextId = Me.queryScalar("SELECT auto_increment FROM information_schema.tables WHERE table_schema = DATABASE() AND table_name = '" & MySqlHelper.EscapeString(table) & "'")
            Catch

            End Try
            Return nextId
        Else
            Throw New NotSupportedException("Only MySQL connections supported")
        End If

    End Function

    ''' <summary>
    ''' Returns the new row id only when the statement affects exactly one row; otherwise, and after
    ''' any error, the result stays at its default 0. The id query runs on the same shared
    ''' connection because LAST_INSERT_ID and LAST_INSERT_ROWID both report the last insert of the
    ''' current connection.
    ''' </summary>
    Public Function insertData(ByVal sql As String) As Integer
        Dim cmd As IDbCommand

        Try
            If Me.connectionType = DBConnectionType.SQLite Then
                If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
                cmd = New SQLiteCommand
                cmd.Connection = _connSQLite
            Else
                If _connMySQL.State <> ConnectionState.Open Then
                    Me.reconnect()
                Else
                    If _connMySQL.Ping = False Then Me.reconnect()
                End If
                cmd = New MySqlCommand
                cmd.Connection = _connMySQL
            End If

            cmd.CommandText = sql
            ' An INSERT of two rows therefore returns 0, while an UPDATE touching exactly one row
            ' returns whatever the connection's last insert id is.
            If cmd.ExecuteNonQuery = 1 Then
                Dim insertId As Long = -1
                If Me.connectionType = DBConnectionType.SQLite Then
                    insertId = Me.queryScalar("SELECT LAST_INSERT_ROWID()")
                Else
                    insertId = Me.queryScalar("SELECT LAST_INSERT_ID()")

                End If

                ' The id is a Long but the result is an Integer; an id above Integer.MaxValue
                ' fails the conversion and ends in the Catch, which shows the dialog and returns
                ' 0.
                insertData = insertId
            End If

            cmd = Nothing

        Catch ex As Exception
            ' Errors are shown to the user in a dialog instead of being thrown, so callers see
            ' only the 0 result; the SQL text is included to identify the failing statement.
            MessageBox.Show(ex.Message & vbNewLine & vbNewLine & ex.StackTrace & vbNewLine & vbNewLine & "SQL: " & vbNewLine & sql, "MySQL error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns -1 when every statement ran and was committed, and 0 when one failed and the set was
    ''' rolled back. Connection errors before the Try are thrown to the caller; a failure starting
    ''' the transaction or rolling back is shown in a dialog and also returns 0. An empty array just
    ''' starts and commits an empty transaction and returns -1.
    ''' </summary>
    Public Function insertData(ByVal sql() As String) As Integer
        Dim cmd As IDbCommand

        If Me.connectionType = DBConnectionType.SQLite Then
            If _connSQLite.State <> ConnectionState.Open Then Me.reconnect()
            cmd = New SQLiteCommand
            cmd.Connection = _connSQLite
        Else
            If _connMySQL.State <> ConnectionState.Open Then
                Me.reconnect()
            Else
                If _connMySQL.Ping = False Then Me.reconnect()
            End If
            cmd = New MySqlCommand
            cmd.Connection = _connMySQL
        End If
        ' Each statement gets up to 120 seconds, in place of the connection's default command
        ' timeout.
        cmd.CommandTimeout = 120

        'If there is an error, discard all prevoiusly inserted data

        Try
            ' The transaction is opened with plain SQL on this one command, so every statement
            ' must run through the same command and connection to fall inside it.
            If Me.connectionType = DBConnectionType.SQLite Then
                cmd.CommandText = "BEGIN TRANSACTION"
            Else
                cmd.CommandText = "START TRANSACTION"
            End If
            cmd.ExecuteNonQuery()

            Try
                For Each line In sql
                    cmd.CommandText = line
                    cmd.ExecuteNonQuery()
                Next
                cmd.CommandText = "COMMIT"
                cmd.ExecuteNonQuery()
                insertData = -1
            Catch ex As Exception
                ' MySQL commits implicitly on DDL such as CREATE or DROP, so statements of that
                ' kind before the failing one are not undone by this rollback.
                cmd.CommandText = "ROLLBACK"
                cmd.ExecuteNonQuery()
                insertData = 0
            End Try

            cmd = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & vbNewLine & ex.StackTrace & vbNewLine & vbNewLine & "SQL: " & vbNewLine & Join(sql, vbNewLine), "MySQL error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Only the server settings go to the worker, which opens its own connection, so this call
    ''' returns at once and the shared connection is not used.
    ''' </summary>
    Public Sub queryDatatableAsync(ByVal sql As String, ByVal runIfDone As asyncQueryLoaded)
        'Provides data from the MySQL Server asynchronous
        'MySQL only
        If Me.connectionType = DBConnectionType.MySQL Then
            Dim arguments As New asyncQueryArgumentsObject
            Dim bg As New BackgroundWorker
            bg.WorkerSupportsCancellation = True
            _workerlist.Add(bg)

            AddHandler bg.DoWork, AddressOf bg_DoWork
            AddHandler bg.RunWorkerCompleted, Sub(s, ev) bg_RunWorkerCompleted(s, ev, New asyncQueryResultObject With {.runIfDoneDelegate = runIfDone})
            ' _srvIP, the password, user and database must all be set: calling ToString or Clone
            ' on Nothing throws here, before any worker starts.
            arguments.ip = _srvIP.ToString.Clone()
            arguments.password = _srvPassword.Clone()
            arguments.runIfDone = runIfDone.Clone()
            arguments.sql = sql.Clone()
            arguments.user = _srvUser.Clone()
            arguments.dataBase = _srvDatabase.Clone()
            bg.RunWorkerAsync(arguments)
        Else
            Throw New NotSupportedException("Only MySQL connections supported")
        End If
    End Sub

    ''' <summary>
    ''' Statements run one after another on the worker's own connection with no transaction, and the
    ''' callback gets the sum of rows they affected.
    ''' </summary>
    Public Sub insertDataAsync(ByVal sql As List(Of String), ByVal runIfDone As asyncNonQueryLoaded)
        'Provides data from the MySQL Server asynchronous
        'MySQL only
        If Me.connectionType = DBConnectionType.MySQL Then
            Dim arguments As New asyncInsertArgumentsObject
            Dim bg As New BackgroundWorker
            bg.WorkerSupportsCancellation = True
            _workerlist.Add(bg)

            AddHandler bg.DoWork, AddressOf bg_DoWork
            AddHandler bg.RunWorkerCompleted, Sub(s, ev) bg_RunWorkerCompleted(s, ev, New asyncInsertResultObject With {.runIfDoneDelegate = runIfDone, .cancel = True})
            arguments.ip = _srvIP.ToString.Clone()
            arguments.password = _srvPassword.Clone()
            arguments.runIfDone = runIfDone.Clone()
            ' The list itself is handed to the worker, not a copy, so changing it before the
            ' worker finishes changes what runs.
            arguments.sql = sql
            arguments.user = _srvUser.Clone()
            arguments.dataBase = _srvDatabase.Clone()
            bg.RunWorkerAsync(arguments)
        Else
            Throw New NotSupportedException("Only MySQL connections supported")
        End If
    End Sub

    ''' <summary>
    ''' CancelAsync only raises the CancellationPending flag of each busy worker; workers that have
    ''' finished were already removed from the list by bg_RunWorkerCompleted.
    ''' </summary>
    Public Sub cancelAllAsyncOperations()
        'MySQL only
        If Me.connectionType = DBConnectionType.MySQL Then
            For Each Bg As BackgroundWorker In _workerlist
                If Not Bg Is Nothing Then
                    If Bg.IsBusy Then
                        Bg.CancelAsync()
                    End If
                End If
            Next

        Else
            Throw New NotSupportedException("Only MySQL connections supported")
        End If

    End Sub


    ''' <summary>
    ''' Runs on a thread-pool thread. It opens a new connection per job from the settings in the
    ''' argument object and chooses the work by the argument's runtime type; the result object it
    ''' stores in e.Result is what bg_RunWorkerCompleted hands to the caller's delegate.
    ''' </summary>
    Private Sub bg_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'this method is executed as a background task
        'MySQL only

        Dim arguments As asyncConnectionArguments = e.Argument

        'always create a new db connection for every background thread, because of a problem of Connector/NET
        Dim selectconn As New MySqlConnection
        Dim start As DateTime = Now

        Try
            ' The connection was just created, so it is always Closed and this block always opens
            ' it. Only AllowBatch is set, so the timeouts configured on the instance do not reach
            ' these connections.
            If selectconn.State = ConnectionState.Closed Or selectconn.State = ConnectionState.Broken Then
                Dim builder As New MySqlConnectionStringBuilder
                builder.AllowBatch = True
                builder.Server = arguments.ip
                builder.UserID = arguments.user
                builder.Password = arguments.password
                builder.Database = arguments.dataBase
                selectconn.ConnectionString = builder.ConnectionString
                selectconn.Open()
            End If

            If TypeOf arguments Is asyncQueryArgumentsObject Then
                Dim arg As asyncQueryArgumentsObject = arguments
                Dim result As New asyncQueryResultObject
                Dim tbl As New DataTable
                Dim dataadapt As New MySqlDataAdapter(arg.sql, selectconn)

                dataadapt.Fill(tbl)
                result.dTable = tbl
                ' The elapsed time is counted in whole seconds, and TimeSpan carries seconds
                ' beyond 59 into minutes: a 75 second query becomes 00:01:15.
                Dim dueTime = New TimeSpan(0, 0, DateDiff(DateInterval.Second, start, Now))
                result.executionTime = dueTime
                result.runIfDoneDelegate = arg.runIfDone.Clone()
                e.Result = result

            ElseIf TypeOf arguments Is asyncInsertArgumentsObject Then
                Dim arg As asyncInsertArgumentsObject = arguments
                Dim result As New asyncInsertResultObject
                Dim cmd As New MySqlCommand
                Dim rowsAffected As Integer
                cmd.Connection = selectconn
                ' A failing statement ends the loop with an exception and leaves earlier
                ' statements applied; the worker then completes with an error, and the caller gets
                ' the fallback result with cancel set.
                For Each line In arg.sql
                    cmd.CommandText = line
                    rowsAffected += cmd.ExecuteNonQuery()
                Next
                Dim dueTime = New TimeSpan(0, 0, DateDiff(DateInterval.Second, start, Now))
                result.affectedRows = rowsAffected
                result.executionTime = dueTime
                result.runIfDoneDelegate = arg.runIfDone.Clone()
                e.Result = result

            End If
        Finally
            ' Closing hands the connection back to the pool.
            selectconn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Raised on the thread that started the worker. sender is the worker itself, so it can be
    ''' removed from _workerlist once the caller's delegate has returned.
    ''' </summary>
    Private Sub bg_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs, ByVal failedResult As Object)

        'this method is executed when backgroundworker completes task
        ' A failed worker's Result throws, so the caller then gets the empty result made at the
        ' start: no table for a query, cancel set for an insert.
        Dim workResult As Object = If(e.Error Is Nothing, e.Result, failedResult)
        If TypeOf workResult Is asyncQueryResultObject Then
            Dim result As asyncQueryResultObject = workResult
            ' Query callers get the table and the whole result object, which also carries the
            ' execution time.
            result.runIfDoneDelegate.Invoke(result.dTable, result)

        ElseIf TypeOf workResult Is asyncInsertResultObject Then
            Dim result As asyncInsertResultObject = workResult
            result.runIfDoneDelegate.Invoke(result.affectedRows, result)

        End If
        _workerlist.Remove(sender)

    End Sub

    ''' <summary>
    ''' Starts a dump of every table except four excluded by name into dumpFile. Each call replaces
    ''' bwDump without waiting for the previous dump, so cancelMySQLdump afterwards reaches only the
    ''' newest one. runIfDone goes both into the arguments and into the completion lambda, the
    ''' latter for the cancelled or failed case.
    ''' </summary>
    Public Sub dumpMysql(ByVal dumpFile As String, ByVal runIfDone As asyncNonQueryLoaded, ByVal reportProgress As dumpReportStatus)
        'MySQL only
        Dim arguments As New MySQLdumpArgumentsObject

        'make a fresh BW object (needed in case the old one was unhandled canceled/faulted)
        bwDump = New BackgroundWorker
        bwDump.WorkerReportsProgress = True
        bwDump.WorkerSupportsCancellation = True

        arguments.ip = _srvIP.ToString.Clone()
        arguments.password = _srvPassword.Clone()
        arguments.dumpFileName = dumpFile
        arguments.runIfDone = runIfDone.Clone()
        arguments.reportEventhandler = reportProgress
        arguments.user = _srvUser.Clone()
        arguments.dataBase = _srvDatabase.Clone()

        AddHandler bwDump.DoWork, AddressOf bwDumpWriteDumpFile
        AddHandler bwDump.ProgressChanged, AddressOf bwDumpReportProgress
        AddHandler bwDump.RunWorkerCompleted, Sub(s, ev) bwDumpWorkDone(s, ev, runIfDone)
        bwDump.RunWorkerAsync(arguments)

    End Sub

    ''' <summary>
    ''' Replays dumpFile against the configured database on a fresh bwRestore. As with dumpMysql, a
    ''' running restore is not waited for, and reportProgress receives progress measured in bytes of
    ''' the file.
    ''' </summary>
    Public Sub restoreDump(ByVal dumpFile As String, ByVal runIfDone As asyncNonQueryLoaded, ByVal reportProgress As restoreReportStatus)
        'MySQL only
        Dim arguments As New MySQLrestoreArgumentsObject
        'make a fresh BW object (needed in case the old one was unhandled canceled/faulted)
        bwRestore = New BackgroundWorker
        bwRestore.WorkerReportsProgress = True
        bwRestore.WorkerSupportsCancellation = True

        arguments.ip = _srvIP.ToString.Clone()
        arguments.password = _srvPassword.Clone()
        arguments.dumpFileName = dumpFile
        arguments.reportEventhandler = reportProgress
        arguments.runIfDone = runIfDone.Clone()
        arguments.user = _srvUser.Clone()
        arguments.dataBase = _srvDatabase.Clone()

        AddHandler bwRestore.DoWork, AddressOf bwRestoreReadDumpFile
        AddHandler bwRestore.ProgressChanged, AddressOf bwRestoreReportProgress
        AddHandler bwRestore.RunWorkerCompleted, Sub(s, ev) bwRestoreWorkDone(s, ev, runIfDone)
        bwRestore.RunWorkerAsync(arguments)
    End Sub

    ''' <summary>
    ''' Writes a SQL script in stages. It lists the tables and estimates their total rows for
    ''' progress, then writes a header. For each table it writes DROP and CREATE, then its rows as
    ''' INSERT statements between LOCK and UNLOCK, and it ends with a footer. The server renders
    ''' values as SQL literals through a SELECT built per column type, so the client only joins
    ''' text.
    ''' </summary>
    Private Sub bwDumpWriteDumpFile(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'this method is executed as a background task
        'MySQL only

        Dim arguments As MySQLdumpArgumentsObject = e.Argument
        Dim selectconn As New MySqlConnection

        'overall rows written
        Dim rowCounter As Long

        ' Create MySqlDataReader Object
        Dim rwreader As MySqlDataReader

        'string builder holds the result value of the rows
        Dim sqlValuesPart As New StringBuilder

        'overall db tables
        Dim tableCounter As Integer = 0

        'counter to detect when to seperate the SQL keyword part from  value part
        Dim tableRowCounter As Integer = 0

        'Result holder
        Dim resultTable As DataTable = Nothing

        'the rows affected by the adapter
        Dim affectedRows As Integer

        'the number of lines that are stored in one INSERT statement (actually in the resulting SQL file)
        Dim insertBulkCntr As Integer = 0

        'the StringBuilder holds the INSERT KEYWORD and the values
        Dim Sqlstring As New StringBuilder()

        'holds the columns in the resulttable (used to create 'INSERT INTO x' (column1, column2, column3)
        Dim resultTableColumns As New List(Of DataColumn)

        'track time needed to dump the db
        Dim start As DateTime = Now

        'create DB connection
        If selectconn.State = ConnectionState.Closed Or selectconn.State = ConnectionState.Broken Then
            Dim builder As New MySqlConnectionStringBuilder
            builder.AllowBatch = True
            builder.Server = arguments.ip
            builder.UserID = arguments.user
            builder.Password = arguments.password
            builder.ConvertZeroDateTime = True
            ' utf8 on the connection matches the UTF-8 StreamWriter used for the file and the utf8
            ' connection of the restore.
            builder.CharacterSet = "utf8"
            ' A command timeout of 600 seconds leaves room for whole-table SELECTs on large
            ' tables; connecting may take up to 60 seconds.
            builder.DefaultCommandTimeout = 600
            builder.ConnectionTimeout = 60
            builder.Database = arguments.dataBase
            selectconn.ConnectionString = builder.ConnectionString
            selectconn.Open()
        End If

        Dim backgroundWorker As BackgroundWorker = sender

        Dim canceled As Boolean = False


        Dim cmd As New MySqlCommand("SHOW TABLES", selectconn)
        Dim rd As MySqlDataReader = cmd.ExecuteReader
        Dim backupDB As New List(Of String)
        Do While rd.Read
            backupDB.Add(rd.Item(0))
        Loop
        ' Remove ignores names that are not present, so these four exclusions do nothing on
        ' databases without those tables.
        backupDB.Remove("processdata_test")
        backupDB.Remove("processdata")
        backupDB.Remove("processdata_0")
        backupDB.Remove("plctelegramm")
        rd.Close()

        Dim sbTable As New StringBuilder
        For Each table In backupDB
            sbTable.Append("'" & table & "', ")
        Next
        ' Joins the names as a quoted list: tables a and b give "'a', 'b'" once the final ", " is
        ' trimmed.
        If sbTable.Length > 2 Then sbTable.Remove(sbTable.Length - 2, 2)
        cmd = New MySqlCommand("SELECT SUM(table_rows) FROM `information_schema`.`tables` WHERE table_schema = DATABASE() AND table_name IN (" & sbTable.ToString & ")", selectconn)
        Dim count As MySQLdumpProgressInfo = New MySQLdumpProgressInfo
        ' information_schema table_rows is only an estimate for InnoDB tables, so this total, and
        ' every percentage derived from it, is approximate.
        count.estimatedOveralltableRows = cmd.ExecuteScalar
        count.overallRowsWritten = 0
        count.reportProgressDelegate = arguments.reportEventhandler

        'create FileStream object
        Dim fs As New IO.FileStream(arguments.dumpFileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)
        Dim fileWriter As New IO.StreamWriter(fs, System.Text.Encoding.UTF8)

        ' Foreign key checks are off for the whole script so tables can be dropped, created and
        ' filled in any order; the last line turns them back on.
        fileWriter.WriteLine("SET FOREIGN_KEY_CHECKS=0;")
        ' The script always creates and selects a database named test, so replaying it switches
        ' the restore connection to test and the tables land there, whatever database was dumped.
        fileWriter.WriteLine("CREATE DATABASE IF NOT EXISTS `test` DEFAULT CHARACTER SET latin1;")
        fileWriter.WriteLine("USE `test`;" & vbNewLine & vbNewLine)
        For Each table In backupDB

            'add the drop statement
            fileWriter.WriteLine("DROP TABLE IF EXISTS `" & table & "`;")
            cmd = New MySqlCommand("SHOW CREATE TABLE `" & table & "`", selectconn)
            rd = cmd.ExecuteReader
            rd.Read()
            ' Column 1 of SHOW CREATE TABLE holds the full CREATE statement.
            fileWriter.WriteLine(rd.GetString(1) & ";" & vbNewLine)
            rd.Close()

            cmd = New MySqlCommand("SELECT table_rows FROM `information_schema`.`tables` WHERE table_schema = DATABASE() AND table_name LIKE '" & table & "'", selectconn)
            Dim totalTableRows As Integer = cmd.ExecuteScalar
            ' Estimates under 1000 are replaced by an exact COUNT(*), since an estimate of 0 for a
            ' table that has rows would skip its data entirely. Larger tables keep the cheaper
            ' estimate, which only gates LOCK and the data export and feeds progress.
            If totalTableRows < 1000 Then
                cmd = New MySqlCommand("SELECT COUNT(*) FROM `" & table & "`", selectconn)
                totalTableRows = cmd.ExecuteScalar
            End If
            If totalTableRows > 0 Then fileWriter.WriteLine("LOCK TABLES `" & table & "` WRITE;")

            'each table split into batch of 10k rows, else memory will overrun
            count.tableRows = totalTableRows
            count.tableName = table
            count.rowsWritten = 0
            resultTableColumns.Clear()

            ' LIMIT 1 fetches at most one row; the query is there only to learn each column's .NET
            ' type and ordinal.
            cmd = New MySqlCommand("SELECT * FROM `" & table & "` LIMIT 1", selectconn)
            Dim dataadapt As New MySqlDataAdapter(cmd)
            resultTable = New DataTable

            'fill adapter
            dataadapt.Fill(resultTable)


            For Each col As DataColumn In resultTable.Columns
                resultTableColumns.Add(col)
            Next
            tableRowCounter = 0


            If totalTableRows > 0 Then
                Dim selectStatement As New StringBuilder

                'create db statment
                Sqlstring = New StringBuilder()

                Sqlstring.Append("INSERT INTO `" & table & "` (")
                For Each col As DataColumn In resultTableColumns
                    ' Each branch turns a column into text that is already a valid SQL literal, so
                    ' GetString can copy it straight into the file; integer and boolean values are
                    ' valid as they come.
                    If col.DataType Is GetType(UInt16) = True Or col.DataType Is GetType(UInt32) Or col.DataType Is GetType(UInt32) Or col.DataType Is GetType(UInt64) Or col.DataType Is GetType(UInt32) Or col.DataType Is GetType(Short) Or col.DataType Is GetType(Integer) Or col.DataType Is GetType(Long) Or col.DataType Is GetType(Int32) Or col.DataType Is GetType(Byte) Or col.DataType Is GetType(SByte) Or col.DataType Is GetType(Short) Or col.DataType Is GetType(Boolean) Or col.DataType Is GetType(Int16) Then
                        selectStatement.Append(col.ColumnName & ", ")
                        'cast doubles as text to avoid problem with comma vs. dot due to country settings on german systems
                    ElseIf col.DataType Is GetType(Double) Or col.DataType Is GetType(Single) Or col.DataType Is GetType(Decimal) Then
                        selectStatement.Append("CONVERT(" & col.ColumnName & ", CHAR), ")
                    ElseIf col.DataType Is GetType(MySqlDateTime) Or col.DataType Is GetType(DateTime) Then
                        ' QUOTE wraps the text in single quotes with escapes, and for NULL returns
                        ' the word NULL unquoted, so the file gets a valid literal either way.
                        ' Month and hour are formatted without leading zeros, which MySQL still
                        ' accepts on insert.
                        selectStatement.Append("QUOTE(DATE_FORMAT(" & col.ColumnName & ",'%Y-%c-%d %k:%i:%s')), ")
                    ElseIf col.DataType Is GetType(TimeSpan) Then
                        selectStatement.Append("QUOTE(DATE_FORMAT(" & col.ColumnName & ",'%k:%i:%s')), ")
                    ElseIf col.DataType Is GetType(String) Then
                        selectStatement.Append("QUOTE(" & col.ColumnName & "), ")
                    Else
                        ' Without a debugger a break would stop the program, so it breaks only
                        ' under one. Binary values are written as hex literals, X'61FF', since
                        ' their bytes need not be valid text.
                        If Debugger.IsAttached Then Debugger.Break()
                        selectStatement.Append("CONCAT('X''', HEX(" & col.ColumnName & "), ''''), ")
                    End If
                    ' The INSERT column list is built in the same order as the SELECT list, so
                    ' reader ordinal n matches resultTableColumns(n).
                    Sqlstring.Append(col.ColumnName & ", ")
                Next
                ' Both builders end with ", " and are trimmed together.
                If selectStatement.Length > 2 Then
                    selectStatement.Remove(selectStatement.Length - 2, 2)
                    Sqlstring.Remove(Sqlstring.Length - 2, 2)
                End If
                Sqlstring.Append(") VALUES " & vbNewLine)

                cmd = New MySqlCommand("SELECT " & selectStatement.ToString & " FROM  `" & table & "`", selectconn)
                rwreader = cmd.ExecuteReader
                sqlValuesPart = New StringBuilder


                While rwreader.Read
                    sqlValuesPart.Append("(")
                    For Each col As DataColumn In resultTableColumns
                        ' Errors reading one value are swallowed, and that value is left out of
                        ' the tuple.
                        Try
                            If IsDBNull(rwreader.Item(col.Ordinal)) Then
                                sqlValuesPart.Append("NULL, ")
                            Else
                                ' GetString returns the literal made by the server, already quoted
                                ' where needed.
                                sqlValuesPart.Append(rwreader.GetString(col.Ordinal) & ", ")
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    ' Closes the tuple, so each row adds "(v1, v2), " to the buffer.
                    sqlValuesPart.Remove(sqlValuesPart.Length - 2, 2)
                    sqlValuesPart.Append("), ")

                    '*******************************
                    'report progress to Ui thread
                    '*******************************
                    count.overallRowsWritten = rowCounter
                    count.rowsWritten = tableRowCounter
                    ' tableRowCounter counts the rows of the current table. Progress is reported on
                    ' the first two rows, on every 1000th row, or on every row for tables under
                    ' 10000 rows. The percent is measured against the estimate, so 50000 rows
                    ' written of an estimated 200000 reports 25. ReportProgress takes an Integer,
                    ' so the fraction is rounded.
                    If tableRowCounter = 1 Or tableRowCounter Mod 1000 = 0 Or totalTableRows < 10000 Then backgroundWorker.ReportProgress((100 / count.estimatedOveralltableRows) * rowCounter, count)

                    tableRowCounter += 1
                    rowCounter += 1

                    'wenn table > 10k Zeilen, dann jeweils Einfügeblöcke zu je 10k Zeilen erzeugen
                    If tableRowCounter Mod 10000 = 0 Then
                        sqlValuesPart.Remove(sqlValuesPart.Length - 2, 2)
                        If sqlValuesPart.ToString.EndsWith(", ") Then Debugger.Break()
                        fileWriter.WriteLine(Sqlstring.ToString & sqlValuesPart.ToString & ";" & vbNewLine & vbNewLine)
                        sqlValuesPart = New StringBuilder
                    End If
                    '*******************************
                    If backgroundWorker.CancellationPending = True Then
                        fileWriter.WriteLine(vbNewLine & "UNLOCK TABLES;" & vbNewLine)
                        e.Cancel = True
                        Exit For
                    End If
                End While

                ' Writes the final, partial block; the buffer is empty only when no rows were read
                ' or the count was an exact multiple of 10000.
                If sqlValuesPart.Length > 0 Then
                    sqlValuesPart.Remove(sqlValuesPart.Length - 2, 2)
                    If sqlValuesPart.ToString.EndsWith(", ") Then Debugger.Break()
                    fileWriter.WriteLine(Sqlstring.ToString & sqlValuesPart.ToString & ";" & vbNewLine & vbNewLine)
                End If
                ' Reports progress once more at the end of each table, whatever the row throttle
                ' above allowed.
                backgroundWorker.ReportProgress((100 / count.estimatedOveralltableRows) * rowCounter, count)
                rwreader.Close()
            End If

            ' Paired with the LOCK written above, under the same condition.
            If totalTableRows > 0 Then fileWriter.WriteLine(vbNewLine & "UNLOCK TABLES;" & vbNewLine)
            tableCounter += 1
        Next

        fileWriter.WriteLine("SET FOREIGN_KEY_CHECKS=1")
        fileWriter.Close()
        fs.Close()
        selectconn.Close()

        count.overallRowsWritten = rowCounter
        count.rowsWritten = tableRowCounter
        ' 100 is reported even when the run was cancelled.
        backgroundWorker.ReportProgress(100, count)


        Dim dueTime = New TimeSpan(0, 0, DateDiff(DateInterval.Second, start, Now))
        ' affectedRows carries the total rows written across all tables, which the caller receives
        ' as processedRows.
        Dim result As New asyncInsertResultObject
        result.runIfDoneDelegate = arguments.runIfDone
        result.affectedRows = rowCounter
        result.executionTime = dueTime
        e.Result = result

    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker. UserState is the one progress object the worker
    ''' keeps updating, so its counters may already be ahead of the percentage by the time this
    ''' runs. Exceptions from the caller's delegate are swallowed here.
    ''' </summary>
    Private Sub bwDumpReportProgress(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        'this method is executed as a background task, reports dump progress back to Ui thread
        'MySQL only
        Try
            Dim report As MySQLdumpProgressInfo = e.UserState
            report.reportProgressDelegate.Invoke(e.ProgressPercentage, report)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions thrown by the caller's delegate are swallowed as well.
    ''' </summary>
    Private Sub bwDumpWorkDone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs, ByVal runIfDone As asyncNonQueryLoaded)
        'this method is executed as when finished, raises the user delegate with the results
        'MySQL only
        Try
            ' A cancelled or failed worker's Result throws, so the caller then gets an empty result
            ' marked cancelled.
            Dim result As asyncInsertResultObject = If(e.Cancelled OrElse e.Error IsNot Nothing, Nothing, e.Result)
            If result Is Nothing Then result = New asyncInsertResultObject With {.runIfDoneDelegate = runIfDone, .cancel = True}
            result.runIfDoneDelegate.Invoke(result.affectedRows, result)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Replays a dump file statement by statement. A statement is the text up to a semicolon that
    ''' ends a line, with lines joined without a separator. Failing statements are recorded in
    ''' count.errors and the replay carries on.
    ''' </summary>
    Private Sub bwRestoreReadDumpFile(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'MySQL only

        Dim arguments As MySQLrestoreArgumentsObject = e.Argument
        ' utf8 matches the UTF-8 file written by the dump, and AllowBatch lets a line holding
        ' several statements run as one command.
        Dim selectconn As New MySqlConnection

        'create DB connection
        If selectconn.State = ConnectionState.Closed Or selectconn.State = ConnectionState.Broken Then
            Dim builder As New MySqlConnectionStringBuilder
            builder.AllowBatch = True
            builder.Server = arguments.ip
            builder.UserID = arguments.user
            builder.Password = arguments.password
            builder.CharacterSet = "utf8"
            builder.AllowZeroDateTime = True
            builder.Database = arguments.dataBase
            selectconn.ConnectionString = builder.ConnectionString
            selectconn.Open()
        End If
        Dim cmd As MySqlCommand

        'overall rows written
        Dim rowCounter As Long

        Dim backgroundWorker As BackgroundWorker = sender
        Dim start As DateTime = Now

        Dim count As New MySQLrestoreProgressInfo
        count.reportProgressDelegate = arguments.reportEventhandler
        Dim sqlline As String
        Dim statementIndex As Integer
        Dim sqlstring As New StringBuilder()
        If IO.File.Exists(arguments.dumpFileName) Then
            'create FileStream object
            Dim fs As FileStream = New FileStream(arguments.dumpFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim filereader As New IO.StreamReader(fs)

            ' Progress here is measured in bytes of the file rather than in statements.
            count.overallBytes = fs.Length
            While filereader.EndOfStream = False
                sqlline = filereader.ReadLine
                If sqlline.TrimEnd.EndsWith(";") = True Then
                    While sqlline.Contains(";")
                        ' Only the semicolon that ends the line ends the statement, so one inside a
                        ' quoted value stays in it. A line with several statements runs as one batch.
                        statementIndex = sqlline.LastIndexOf(";")
                        ' Example: the line "DROP TABLE x; CREATE TABLE y (a INT);" runs as the
                        ' single batch "DROP TABLE x; CREATE TABLE y (a INT)", with any text of
                        ' earlier unfinished lines already in sqlstring in front of it.
                        sqlstring.Append(sqlline.Substring(0, statementIndex))
                        cmd = New MySqlCommand(sqlstring.ToString, selectconn)
                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            If ex.InnerException IsNot Nothing Then
                                count.errors.Add("LINE " & rowCounter & ": " & ex.InnerException.Message)
                            Else
                                count.errors.Add("LINE " & rowCounter & ": " & ex.Message)
                            End If
                        End Try
                        sqlstring = New StringBuilder()
                        ' TrimEnd ensured the line ends with a semicolon, so the text after the
                        ' last one is at most whitespace: the inner loop runs exactly once per
                        ' such line, and that whitespace is dropped.
                        sqlline = sqlline.Substring(statementIndex + 1)
                        count.queriesRead += 1
                    End While
                Else
                    ' Lines without a closing semicolon are appended with no separator, so a
                    ' statement split across lines must not rely on the line break as whitespace.
                    sqlstring.Append(sqlline)
                End If
                count.overallBytesRead = fs.Position
                ' fs.Position follows the StreamReader's buffered reads, which run ahead of the
                ' lines handled, so the percentage leads slightly. Progress is sent every 100
                ' lines, or every line for files under 10000 bytes; 50000 bytes read of 200000
                ' gives 25.
                If rowCounter Mod 100 = 0 Or fs.Length < 10000 Then backgroundWorker.ReportProgress((100 / fs.Length) * fs.Position, count)

                'Cancel processing after CancellationPending has occurred
                If backgroundWorker.CancellationPending = True Then
                    ' Checked after each line; statements already executed stay in the database.
                    e.Cancel = True
                    Exit While
                End If

                rowCounter += 1
            End While

            ' 100 is reported even after a cancel.
            backgroundWorker.ReportProgress(100, count)
            filereader.Close()
            fs.Close()

            Dim dueTime = New TimeSpan(0, 0, DateDiff(DateInterval.Second, start, Now))
            Dim result As New asyncInsertResultObject
            result.runIfDoneDelegate = arguments.runIfDone
            ' affectedRows is the number of lines read, not rows inserted.
            result.affectedRows = rowCounter
            result.executionTime = dueTime
            e.Result = result
        End If
        selectconn.Close()

    End Sub

    ''' <summary>
    ''' Same pattern as bwDumpReportProgress, applied to the restore's progress object.
    ''' </summary>
    Private Sub bwRestoreReportProgress(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        'MySQL oly

        Try
            Dim report As MySQLrestoreProgressInfo = e.UserState
            report.reportProgressDelegate.Invoke(e.ProgressPercentage, report)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions thrown by the caller's delegate are swallowed.
    ''' </summary>
    Private Sub bwRestoreWorkDone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs, ByVal runIfDone As asyncNonQueryLoaded)
        'MySQL only

        Try
            ' A cancelled or failed worker's Result throws and a missing dump file sets none, so the
            ' caller then gets an empty result marked cancelled.
            Dim result As asyncInsertResultObject = If(e.Cancelled OrElse e.Error IsNot Nothing, Nothing, e.Result)
            If result Is Nothing Then result = New asyncInsertResultObject With {.runIfDoneDelegate = runIfDone, .cancel = True}
            result.runIfDoneDelegate.Invoke(result.affectedRows, result)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Reaches only the current bwDump; when no dump is running, or a cancel is already pending, it
    ''' does nothing. The dump stops at its next per-row check.
    ''' </summary>
    Public Sub cancelMySQLdump()
        'MySQL only

        If bwDump.IsBusy Then
            If Not bwDump.CancellationPending Then bwDump.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Reaches only the current bwRestore, which notices the request after finishing its current
    ''' line.
    ''' </summary>
    Public Sub cancelMySQLrestore()
        'MySQL only

        If bwRestore.IsBusy Then
            If Not bwRestore.CancellationPending Then bwRestore.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Wired only to the shared connection through WithEvents, so warnings from the background
    ''' jobs' own connections are not shown. The messages of all warnings are joined with "; " into
    ''' one modal box.
    ''' </summary>
    Private Sub _conn_InfoMessage(sender As Object, args As MySqlInfoMessageEventArgs) Handles _connMySQL.InfoMessage
        'this event is raised when MySQL Server responds with a warning on execute of SQL statement
        'MySQL onlyd

        MsgBox(Join(args.errors.Select(Function(err) err.Message).ToArray, "; "), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Turns a .NET value into the text of a SQL literal. Null and DBNull become the word null;
    ''' booleans become 1 or 0, since CInt(True) is -1 in VB and Math.Abs makes it 1.
    ''' </summary>
    Public Function makeDbInsertValue(ByVal value As Object) As String
        'returns the correct format as string to insert the value into a DB
        'MySQL only
        If IsDBNull(value) OrElse value Is Nothing Then Return "null"
        If TypeOf value Is MySqlDateTime Or TypeOf value Is DateTime Then
            Dim parseDate As DateTime
            ' The date goes through ToString and then TryParse, so a value whose text does not
            ' parse back becomes null.
            If DateTime.TryParse(value.ToString, parseDate) Then
                Return "'" & Format(parseDate, "yyyy-MM-dd HH:mm:ss") & "'"
            Else
                Return "null"
            End If

        ElseIf TypeOf value Is Double Or TypeOf value Is Single Or TypeOf value Is Decimal Then
            ' CStr uses the current culture, so a decimal comma is turned into a dot: 3,5 becomes
            ' 3.5.
            Return CStr(value).Replace(",", ".")
        ElseIf TypeOf value Is UInt16 Or TypeOf value Is UInt32 Or TypeOf value Is UInt64 Or TypeOf value Is UInt32 Or TypeOf value Is Short Or TypeOf value Is Integer Or TypeOf value Is Long Or TypeOf value Is Int32 Or TypeOf value Is Byte Or TypeOf value Is Int16 Or TypeOf value Is UInt16 Or TypeOf value Is Int64 Then
            Return CStr(value)
        ElseIf TypeOf value Is Boolean Then
            Return CStr(Math.Abs(CInt(value)))
        Else
            ' Everything else, strings included, is quoted according to the current connection
            ' type.
            Return quoteStringLiteral(value.ToString)
        End If
    End Function

    ''' <summary>
    ''' SQLite escapes a quote by doubling it, so it's becomes 'it''s'; for MySQL,
    ''' MySqlHelper.EscapeString escapes with backslashes.
    ''' </summary>
    Private Function quoteStringLiteral(ByVal text As String) As String
        If Me.connectionType = DBConnectionType.SQLite Then
            Return "'" & text.Replace("'", "''") & "'"
        End If
        Return "'" & MySqlHelper.EscapeString(text) & "'"
    End Function

    ''' <summary>
    ''' Returns an Object rather than a String: integer types come back as the value itself and
    ''' booleans as an Integer. Without a datatype, a numeric-looking value is formatted as a Double
    ''' and anything else as a string; a type name that matches no case returns Nothing.
    ''' </summary>
    Public Function makeDbInsertValue_(ByVal value As Object, Optional ByVal datatype As Type = Nothing) As Object
        'returns the correct format as string to insert the value into a DB

        If IsDBNull(value) OrElse value Is Nothing Then Return "null"
        ' An empty string is treated as null whatever the datatype.
        If CStr(value) = String.Empty Then Return "null"

        If datatype Is Nothing Then
            If IsNumeric(value) Then datatype = GetType(Double) Else datatype = GetType(String)
        End If
        ' Type.Name is compared in lower case, so GetType(Int32) is matched as "int32" and
        ' GetType(DateTime) as "datetime".
        Select Case datatype.Name.ToLower
            Case "datetime", "date"
                Dim parseDate As DateTime
                If DateTime.TryParse(value, parseDate) Then
                    Return "'" & Format(parseDate, "yyyy-MM-dd HH:mm:ss") & "'"
                Else
                    Return "null"
                End If
            Case "string"
                Return quoteStringLiteral(CStr(value))
            Case "long", "integer", "int64", "int32", "int16", "uint64", "uint32", "uint16", "byte"
                ' Returned unchanged, so the caller's string concatenation decides its text form.
                Return value
            Case "double", "decimal", "single", "currency"
                Return CStr(value).Replace(",", ".")
            Case "boolean"
                Return Math.Abs(CInt(value))
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Applies the CONCAT rewrite first, then the CONVERT rewrite to its result.
    ''' </summary>
    Private Function convertToSQLite(ByVal sql As String) As String
        sql = Me.SQLiteReplaceCONCAT(sql) : sql = Me.SQLiteReplaceCONVERT(sql)
        Return sql
    End Function

    ''' <summary>
    ''' Rewrites each CONCAT call into SQLite's || operator. Positions are found in the original
    ''' text and the call text is cut from it; then every identical occurrence in the working copy
    ''' is replaced. Example: "CONCAT(a, 'x', b)" is split at its commas into "(a", " 'x'" and "
    ''' b)", the outer parentheses are trimmed, and the call becomes "a ||  'x' ||  b ".
    ''' </summary>
    Private Function SQLiteReplaceCONCAT(ByVal txt As String) As String
        Const CONCAT As String = "CONCAT"
        Dim chars() As Char
        Dim sourceString, searchString, replaceString As String
        Dim kwPos As New List(Of Integer)
        Dim kwParameters As New List(Of String)
        Dim parCntrStart, parCntrEnd, index, kwEndPos, curIndex As Integer
        Dim cachedFieldData As New StringBuilder
        Dim curChar As Char
        sourceString = txt
        'find positions of CONCAT
        While index >= 0
            index = txt.IndexOf(CONCAT, index + 1)
            If index >= 0 Then kwPos.Add(index)
        End While
        curIndex = 0
        If kwPos.Count > 0 Then
            For Each pos As Integer In kwPos
                chars = sourceString.ToCharArray(pos, sourceString.Length - pos)
                index = pos + CONCAT.Length + 1
                parCntrStart = 0
                parCntrEnd = 0
                kwEndPos = 0
                kwParameters.Clear()
                cachedFieldData = New StringBuilder
                ' Characters are scanned from the keyword onward. Nothing is collected before the
                ' first "(", and the scan stops once the closing parentheses balance the opening
                ' ones, leaving kwEndPos at the length of the whole call, keyword included.
                For Each curChar In chars
                    If CStr(curChar) = "(" Then parCntrStart += 1
                    If CStr(curChar) = ")" Then parCntrEnd += 1
                    kwEndPos += 1
                    If parCntrStart > 0 And parCntrEnd <= parCntrStart Then
                        If CStr(curChar) <> "," Then
                            cachedFieldData.Append(curChar)
                        Else
                            If CStr(curChar) = "," Or CStr(curChar) = ")" And parCntrStart = parCntrEnd Then
                                kwParameters.Add(cachedFieldData.ToString)
                                cachedFieldData = New StringBuilder
                            End If
                        End If
                    End If
                    If parCntrStart = parCntrEnd AndAlso parCntrStart > 0 Then
                        If cachedFieldData.Length > 0 Then
                            kwParameters.Add(cachedFieldData.ToString)
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                Next

                If kwParameters.Count > 0 Then
                    ' The first argument still starts with the opening "(" and the last still ends
                    ' with the closing ")"; these two lines strip them.
                    kwParameters(0) = kwParameters.First.Substring(1, kwParameters.First.Length - 1)
                    kwParameters(kwParameters.Count - 1) = kwParameters.Last.Substring(0, kwParameters.Last.Length - 1)
                End If

                searchString = sourceString.Substring(pos, kwEndPos)
                replaceString = Join(kwParameters.ToArray, " || ") & " "
                txt = txt.Replace(searchString, replaceString)
                curIndex = pos + kwEndPos
            Next
        End If
        Return txt
    End Function

    ''' <summary>
    ''' Uses the same scan as SQLiteReplaceCONCAT, but drops the last argument, the target type, and
    ''' joins the rest with ", ". Example: "CONVERT(x, CHAR)" becomes "x ", leaving the bare
    ''' expression.
    ''' </summary>
    Private Function SQLiteReplaceCONVERT(ByVal txt As String) As String
        Const CONVERT As String = "CONVERT"
        Dim chars() As Char
        Dim sourceString, searchString, replaceString As String
        Dim kwPos As New List(Of Integer)
        Dim kwParameters As New List(Of String)
        Dim parCntrStart, parCntrEnd, index, kwEndPos, curIndex As Integer
        Dim cachedFieldData As New StringBuilder
        Dim curChar As Char
        sourceString = txt
        'find positions of CONVERT
        While index >= 0
            index = txt.IndexOf(CONVERT, index + 1)
            If index >= 0 Then kwPos.Add(index)
        End While
        curIndex = 0
        If kwPos.Count > 0 Then
            For Each pos As Integer In kwPos
                chars = sourceString.ToCharArray(pos, sourceString.Length - pos)
                index = pos + CONVERT.Length + 1
                parCntrStart = 0
                parCntrEnd = 0
                kwEndPos = 0
                kwParameters.Clear()
                cachedFieldData = New StringBuilder
                For Each curChar In chars
                    If CStr(curChar) = "(" Then parCntrStart += 1
                    If CStr(curChar) = ")" Then parCntrEnd += 1
                    kwEndPos += 1
                    If parCntrStart > 0 And parCntrEnd <= parCntrStart Then
                        If CStr(curChar) <> "," Then
                            cachedFieldData.Append(curChar)
                        Else
                            If CStr(curChar) = "," Or CStr(curChar) = ")" And parCntrStart = parCntrEnd Then
                                kwParameters.Add(cachedFieldData.ToString)
                                cachedFieldData = New StringBuilder
                            End If
                        End If
                    End If
                    If parCntrStart = parCntrEnd AndAlso parCntrStart > 0 Then
                        If cachedFieldData.Length > 0 Then
                            kwParameters.Add(cachedFieldData.ToString)
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                Next

                If kwParameters.Count > 0 Then
                    kwParameters(0) = kwParameters.First.Substring(1, kwParameters.First.Length - 1)
                    kwParameters(kwParameters.Count - 1) = kwParameters.Last.Substring(0, kwParameters.Last.Length - 1)
                End If

                searchString = sourceString.Substring(pos, kwEndPos)

                ' List.Remove drops the first element equal to the last argument's text.
                kwParameters.Remove(kwParameters.Last)

                replaceString = Join(kwParameters.ToArray, ", ") & " "
                txt = txt.Replace(searchString, replaceString)
                curIndex = pos + kwEndPos
            Next
        End If
        Return txt
    End Function


End Class
