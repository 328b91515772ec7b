Imports System.Net
Imports MySql.Data.MySqlClient

''' <summary>
''' clsDBconnector's MySQL mode against the MariaDB server that .ci/run starts. The SCALEADMIN_MYSQL_*
''' variables name server, user, password and database; the dump's queries name the schema syvirex.
''' Tables are set up over a connection of the test's own, so that no server note reaches the
''' connector's InfoMessage box.
''' </summary>
Public Class MySqlTests
    ''' <summary>
    ''' An unset or empty SCALEADMIN_MYSQL_ variable falls back to the default, so the tests run
    ''' against a local server without any setup.
    ''' </summary>
    Private Shared Function Setting(ByVal name As String, ByVal fallback As String) As String
        Dim value As String = Environment.GetEnvironmentVariable("SCALEADMIN_MYSQL_" & name)
        Return If(String.IsNullOrEmpty(value), fallback, value)
    End Function

    Private Shared ReadOnly Host As String = Setting("HOST", "127.0.0.1")
    Private Shared ReadOnly User As String = Setting("USER", "scaleadmin")
    Private Shared ReadOnly Password As String = Setting("PASSWORD", "scaleadmin")
    Private Shared ReadOnly Database As String = Setting("DATABASE", "syvirex")

    ''' <summary>
    ''' Each test makes its own connected connector and disconnects it at the end.
    ''' </summary>
    Private Shared Function Connector() As clsDBconnector
        Dim c As New clsDBconnector(IPAddress.Parse(Host), User, Password, Database)
        c.connect()
        Return c
    End Function

    ''' <summary>
    ''' Statements run in the given order on one connection, which Using closes. The first failing
    ''' statement throws, and the rest are not run.
    ''' </summary>
    Private Shared Sub Exec(ByVal ParamArray sql() As String)
        Using conn As New MySqlConnection("Server=" & Host & ";User ID=" & User & ";Password=" & Password & ";Database=" & Database)
            conn.Open()
            For Each s In sql
                Using cmd As New MySqlCommand(s, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Private Shared Function Rows(ByVal c As clsDBconnector, ByVal sql As String) As String
        ' Flattens a result into one comparable string: rows joined by "|", fields by ",", DBNull
        ' written as NULL. Two rows (1,'a') and (2,'b') become "1,a|2,b". Invariant culture keeps
        ' 72.5 from printing with a locale comma.
        Return String.Join("|", c.queryDatatable(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray.Select(Function(v) If(IsDBNull(v), "NULL", Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))))
    End Function

    <Fact>
    Public Sub QueryAndInsert_ReturnsTheRowsAndTheNewId()
        ' The table is recreated on each run, so the seeded rows take ids 1 and 2 and the inserted
        ' row takes id 3, the value insertData must return.
        Exec("DROP TABLE IF EXISTS t_query", "CREATE TABLE t_query (id INT AUTO_INCREMENT PRIMARY KEY, name VARCHAR(20))", "INSERT INTO t_query (name) VALUES ('a'), ('b')")
        Dim c As clsDBconnector = Connector()
        Assert.Equal(3, c.insertData("INSERT INTO t_query (name) VALUES ('c')"))
        Assert.Equal("1,a|2,b|3,c", Rows(c, "SELECT id, name FROM t_query ORDER BY id"))
        Assert.Equal("b", c.queryScalar("SELECT name FROM t_query WHERE id = 2"))
        c.disconnect()
    End Sub

    <Fact>
    Public Sub InsertBatch_CommitsAllOrRollsBackAll()
        ' InnoDB gives the batch a transaction; without one, a rollback could not undo the first
        ' insert.
        Exec("DROP TABLE IF EXISTS t_batch", "CREATE TABLE t_batch (id INT PRIMARY KEY) ENGINE=InnoDB")
        Dim c As clsDBconnector = Connector()
        ' A list of statements reports success as -1, and failure as 0 in the next call.
        Assert.Equal(-1, c.insertData({"INSERT INTO t_batch VALUES (1)", "INSERT INTO t_batch VALUES (2)"}))
        ' The duplicate key fails, so the row 3 before it is rolled back with it.
        Assert.Equal(0, c.insertData({"INSERT INTO t_batch VALUES (3)", "INSERT INTO t_batch VALUES (1)"}))
        Assert.Equal("1|2", Rows(c, "SELECT id FROM t_batch ORDER BY id"))
        c.disconnect()
    End Sub

    <Fact>
    Public Sub AsyncInsertAndQuery_HandTheirResultsToTheCallbacks()
        Exec("DROP TABLE IF EXISTS t_async", "CREATE TABLE t_async (id INT PRIMARY KEY, name VARCHAR(20))")
        Dim c As clsDBconnector = Connector()
        ' The -1 start lets WaitFor tell when the callback has run. The expected 3 is the rows of
        ' both statements together, 1 + 2.
        Dim affected As Integer = -1
        c.insertDataAsync(New List(Of String) From {"INSERT INTO t_async VALUES (1, 'x')", "INSERT INTO t_async VALUES (2, 'y'), (3, 'z')"},
                          Sub(n, e) affected = n)
        Assert.True(WaitFor(Function() affected <> -1))
        Assert.Equal(3, affected)
        Dim table As DataTable = Nothing
        c.queryDatatableAsync("SELECT name FROM t_async ORDER BY id", Sub(t, e) table = t)
        Assert.True(WaitFor(Function() table IsNot Nothing))
        Assert.Equal({"x", "y", "z"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' A failing query reaches its callback with no table; each finished worker gives its
        ' connection back, so five queries leave no five more connections on the server.
        Dim before As Long = c.queryScalar("SELECT COUNT(*) FROM information_schema.processlist")
        For i As Integer = 1 To 5
            Dim failed As Boolean = False
            c.queryDatatableAsync("SELECT * FROM t_missing", Sub(t, e) failed = t Is Nothing)
            Assert.True(WaitFor(Function() failed))
        Next
        Assert.True(CLng(c.queryScalar("SELECT COUNT(*) FROM information_schema.processlist")) < before + 5)
        c.disconnect()
    End Sub

    <Fact>
    Public Sub DumpAndRestore_GiveTheSameRows()
        ' The rows cover the awkward cases for a text dump: a quote, a backslash, NULLs in every
        ' type, non-ASCII text, empty text, negative numbers, semicolons inside values, date and
        ' time columns, and binary data.
        Exec("DROP TABLE IF EXISTS d_people, d_events, test.d_people, test.d_events",
             "CREATE TABLE d_people (id INT PRIMARY KEY, name VARCHAR(40), note TEXT, weight DOUBLE, price DECIMAL(8,2), big BIGINT)",
             "INSERT INTO d_people VALUES (1, 'O''Neil', 'a \\ b', 72.5, 19.99, 9000000000), (2, NULL, NULL, NULL, NULL, NULL), (3, 'Müller', '', -0.25, 0, -1)",
             "INSERT INTO d_people VALUES (4, 'a; b', 'c;', 1, 1, 1)",
             "CREATE TABLE d_events (id INT PRIMARY KEY, at DATETIME, day DATE, people INT, data BLOB)",
             "INSERT INTO d_events VALUES (1, '2024-03-05 07:08:09', '2024-12-31', 1, 0x61FF), (2, NULL, NULL, NULL, NULL)")
        Dim c As clsDBconnector = Connector()
        Dim file As String = Path.GetTempFileName()
        Dim dumped As asyncInsertResultObject = Nothing
        c.dumpMysql(file, Sub(n, e) dumped = e, Sub(p, e) Return)
        ' Dump and restore run in the background, so each one gets a 60 limit before the test
        ' gives up.
        Assert.True(WaitFor(Function() dumped IsNot Nothing, 60))
        Assert.False(dumped.cancel)
        Dim restored As asyncInsertResultObject = Nothing
        c.restoreDump(file, Sub(n, e) restored = e, Sub(p, e) Return)
        Assert.True(WaitFor(Function() restored IsNot Nothing, 60))
        ' The dump file creates and fills its own database `test`.
        For Each t In {"d_people", "d_events"}
            ' Comparing the formatted rows of the original and the restored copy catches any
            ' change in quoting, NULLs or number formatting.
            Assert.Equal(Rows(c, "SELECT * FROM " & t & " ORDER BY id"), Rows(c, "SELECT * FROM test." & t & " ORDER BY id"))
        Next
        ' HEX checks that the blob's bytes came back as the same two bytes, not as re-encoded
        ' text.
        Assert.Equal("61FF", c.queryScalar("SELECT HEX(data) FROM test.d_events WHERE id = 1"))
        ' A cancelled dump and a restore of a missing file reach their callbacks as cancelled.
        dumped = Nothing
        c.dumpMysql(file, Sub(n, e) dumped = e, Sub(p, e) Return)
        ' Cancelling right after the start has to reach the callback with cancel set, and the test
        ' waits for that.
        c.cancelMySQLdump()
        Assert.True(WaitFor(Function() dumped IsNot Nothing, 60))
        Assert.True(dumped.cancel)
        restored = Nothing
        c.restoreDump(file & ".missing", Sub(n, e) restored = e, Sub(p, e) Return)
        Assert.True(WaitFor(Function() restored IsNot Nothing))
        Assert.True(restored.cancel)
        c.disconnect()
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AnotherDatabase_GivesItsNextIdAndDumps()
        ' This connector points at database test instead of the default, so getNextID and the dump
        ' work on test.
        Dim c As New clsDBconnector(IPAddress.Parse(Host), User, Password, "test")
        c.connect()
        ' test keeps only o_items, a name that syvirex lacks, so the dump's row count comes from test.
        For Each r As DataRow In c.queryDatatable("SHOW TABLES").Rows
            Exec("DROP TABLE test.`" & CStr(r(0)) & "`")
        Next
        Exec("CREATE TABLE test.o_items (id INT AUTO_INCREMENT PRIMARY KEY, name VARCHAR(20))", "INSERT INTO test.o_items (name) VALUES ('a'), ('b')")
        ' Two rows are seeded, so the next auto-increment id is 3.
        Assert.Equal(3L, c.getNextID("o_items"))
        Dim file As String = Path.GetTempFileName()
        Dim dumped As asyncInsertResultObject = Nothing
        c.dumpMysql(file, Sub(n, e) dumped = e, Sub(p, e) Return)
        Assert.True(WaitFor(Function() dumped IsNot Nothing, 60))
        Assert.False(dumped.cancel)
        ' The seeded value 'b' appearing in the file shows that the dump took its rows from test.
        Assert.Contains("'b'", IO.File.ReadAllText(file))
        c.disconnect()
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ServerWarning_ShowsItsMessage()
        Dim c As clsDBconnector = Connector()
        Dim shown As String = Nothing
        ' The message box is modal and blocks the query call. The timer reads the text of the last
        ' form opened, then closes it so that queryScalar can return.
        Dim t As New Timer With {.Interval = 800}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim box As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               shown = String.Join(" ", box.Controls.Cast(Of Control).Select(Function(x) x.Text)) & box.Text
                               box.Close()
                           End Sub
        t.Start()
        Try
            ' The cast of a non-numeric string gives 0 with a truncation warning, which is the
            ' server note the connector has to show.
            Assert.Equal(0L, CLng(c.queryScalar("SELECT CAST('x' AS SIGNED)")))
            Assert.NotNull(shown)
        Finally
            t.Dispose()
            c.disconnect()
        End Try
    End Sub
End Class
