' The SQL Server stand-in (stubs/SqlServer): each request shape the program sends, through its own clsDatabase and helpers,
' on scratch objects these tests create in DMSData themselves.
Imports PMClassLib

Public Class SqlServerTests
    ''' <summary>
    ''' The program's shared PMdb from TestDatabase.Open; every test here uses this one connection,
    ''' and Open reopens it when it is closed.
    ''' </summary>
    Private ReadOnly db As clsDatabase

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with TEST_SqlServer dropped
    ''' and recreated empty; the item count of 1 and the Rows.Find lookup below rely on that.
    ''' </summary>
    Public Sub New()
        db = TestDatabase.Open()
        Exec("DROP TABLE IF EXISTS TEST_SqlServer")
        ' ItemID auto-increments, which gives AddItem and ExecuteAppend fresh ids; Active defaults
        ' to 1, which DLookup later reads back as "True".
        Exec("CREATE TABLE TEST_SqlServer (ItemID int AUTO_INCREMENT PRIMARY KEY, ItemName varchar(50) NOT NULL, Active bit NOT NULL DEFAULT 1, " &
             "Amount decimal(19,4) NULL, Made datetime NULL, Memo longtext NULL, Data longblob NULL, Updated datetime NULL)")
        ' The procedure returns two result sets, the new row and the row count, and passes the new
        ' id out through the INOUT NewID; the tests send and expect its p_Amount as @Amount.
        Exec("CREATE OR REPLACE PROCEDURE TEST_SqlServerSave(IN ItemName varchar(50), IN p_Amount decimal(19,4), IN Made datetime, INOUT NewID int) BEGIN " &
             "INSERT INTO TEST_SqlServer (ItemName, Amount, Made) VALUES (ItemName, p_Amount, Made); SET NewID = LAST_INSERT_ID(); " &
             "SELECT * FROM TEST_SqlServer WHERE ItemID = NewID; SELECT COUNT(*) AS Items FROM TEST_SqlServer; END")
        ' IFNULL fills a missing b with 100, so "TEST_SqlServerAdd 1, 2" gives 3 and
        ' "TEST_SqlServerAdd 5" gives 5 + 100 = 105.
        Exec("CREATE OR REPLACE PROCEDURE TEST_SqlServerAdd(IN a int, IN b int) BEGIN SELECT a + IFNULL(b, 100) AS Total; END")
        ' table-valued function convention: a view with the argument as column Arg1
        Exec("CREATE OR REPLACE VIEW TEST_SqlServerFn AS SELECT ItemID, ItemName, ItemID AS Arg1 FROM TEST_SqlServer")
    End Sub

    ''' <summary>
    ''' Callers pass fixed names without quotes, since the name is pasted into the SQL; because the
    ''' table starts empty in each test and ids only grow, MAX(ItemID) is the row just inserted.
    ''' </summary>
    Private Function AddItem(name As String) As Integer
        Exec("INSERT INTO TEST_SqlServer (ItemName, Amount) VALUES ('" & name & "', 2.5)")
        Return CInt(Scalar("SELECT MAX(ItemID) FROM TEST_SqlServer"))
    End Function

    <Fact>
    Public Sub OpenConnectionSignsInWithTheSqlLogin()
        ' True means the connection opened; the database name comes from TestDatabase.Database.
        Assert.True(db.OpenConnection(True))
        Assert.Equal(ConnectionState.Open, db.cnn.State)
        Assert.Equal("DMSData", db.cnn.Database)
    End Sub

    <Fact>
    Public Sub WrongPasswordTakesTheSqlExceptionPath()
        Dim logFile = CType(GetType(clsDatabase).Assembly.GetType("PMClassLib.AppGlobals").GetField("errorLog").GetValue(Nothing), clsErrorLog).sErrorLog
        Dim before = If(IO.File.Exists(logFile), IO.File.ReadAllText(logFile).Length, 0)
        ' A second clsDatabase keeps the bad password away from the shared PMdb.
        Dim other As New clsDatabase(False)
        other.UpdateConnectionSettings(Server, Database, 10, eAuthenticationMode.SQLAuth, User, "wrong", False)
        Assert.False(other.OpenConnection(True))
        Assert.Contains("clsDatabase New SqlException", IO.File.ReadAllText(logFile).Substring(before))
        ' After the failed sign-in, cnn is still a closed connection, and opening it again throws.
        Assert.Throws(Of SqlClient.SqlException)(Sub() other.cnn.Open())
    End Sub

    <Fact>
    Public Sub DLookupReadsTheFirstValueAsText()
        AddItem("Lookup")
        ' DLookup returns the first value as text, so the bit default 1 reads "True", and no
        ' matching row gives an empty string.
        Assert.Equal("True", db.DLookup("Active", "TEST_SqlServer", "ItemName = 'Lookup'"))
        Assert.Equal("", db.DLookup("ItemName", "TEST_SqlServer", "ItemID = -1"))
    End Sub

    <Fact>
    Public Sub OpenDataTableRoundTripsParameterTypes()
        ' Each parameter covers one column type: bit, decimal(19,4), datetime, longtext, longblob;
        ' Updated is never set, so it comes back as DBNull.
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO TEST_SqlServer (ItemName, Active, Amount, Made, Memo, Data) VALUES (@Name, @Active, @Amount, @Made, @Memo, @Data)", db.cnn)
        cmd.Parameters.AddWithValue("@Name", "Types")
        cmd.Parameters.AddWithValue("@Active", False)
        cmd.Parameters.AddWithValue("@Amount", 12.3456D)
        cmd.Parameters.AddWithValue("@Made", New Date(2024, 3, 5, 10, 11, 12))
        cmd.Parameters.AddWithValue("@Memo", New String("x"c, 9000))
        cmd.Parameters.AddWithValue("@Data", New Byte() {1, 2, 3})
        Assert.Equal(1, cmd.ExecuteNonQuery())
        Dim sel As New SqlClient.SqlCommand("SELECT * FROM TEST_SqlServer WHERE (ItemName = @Name)", db.cnn)
        sel.Parameters.AddWithValue("@Name", "Types")
        Dim row = SystemFunctions.OpenDataTable(sel).Rows(0)
        Assert.Equal(False, row("Active"))
        Assert.Equal(12.3456D, CDec(row("Amount")))
        Assert.Equal(New Date(2024, 3, 5, 10, 11, 12), row("Made"))
        Assert.Equal(9000, CStr(row("Memo")).Length)
        Assert.Equal(New Byte() {1, 2, 3}, CType(row("Data"), Byte()))
        Assert.Equal(DBNull.Value, row("Updated"))
        Assert.IsType(Of Integer)(row("ItemID"))
    End Sub

    <Fact>
    Public Sub StoredProcedureTakesNamedParametersAndReturnsResultSetsAndOutput()
        ' Parameters are matched by name, not position: @Amount comes before @ItemName here and
        ' @Made is left out, so Made is NULL in the returned row.
        Dim cmd As New SqlClient.SqlCommand("TEST_SqlServerSave", db.cnn) With {.CommandType = CommandType.StoredProcedure}
        cmd.Parameters.AddWithValue("@Amount", 3.25D) ' declared order differs; @Made is not sent
        cmd.Parameters.AddWithValue("@ItemName", "Proc")
        Dim newId = cmd.Parameters.Add("@NewID", SqlDbType.Int)
        newId.Direction = ParameterDirection.Output
        Dim ds = SystemFunctions.OpenDataSet(cmd)
        Assert.Equal(2, ds.Tables.Count)
        Assert.Equal(CInt(newId.Value), ds.Tables(0).Rows(0)("ItemID"))
        Assert.Equal(3.25D, CDec(ds.Tables(0).Rows(0)("Amount")))
        Assert.Equal(DBNull.Value, ds.Tables(0).Rows(0)("Made"))
        ' COUNT(*) comes back as a 64-bit value, hence Convert.ToInt64; the count is 1 because the
        ' table was recreated empty.
        Assert.Equal(1L, Convert.ToInt64(ds.Tables(1).Rows(0)("Items")))
    End Sub

    <Fact>
    Public Sub ColumnListInsertsReturnsTheNewIdAndUpdates()
        ' "O'Brien" checks that the embedded quote survives the generated INSERT, and Active given
        ' as the text "False" is stored as a false bit.
        Dim cols As New clsColumnList("TEST_SqlServer")
        cols.AddFieldValue("ItemName", "O'Brien")
        cols.AddFieldValue("Amount", 12.5)
        cols.AddFieldValue("Made", New Date(2024, 3, 5, 10, 11, 12))
        cols.AddFieldValue("Active", "False")
        Dim id = cols.ExecuteAppend(db.cnn, "ItemID")
        Assert.Equal("O'Brien", db.DLookup("ItemName", "TEST_SqlServer", "ItemID = " & id))
        Assert.Equal("False", db.DLookup("Active", "TEST_SqlServer", "ItemID = " & id))
        Dim upd As New clsColumnList("TEST_SqlServer")
        upd.AddFieldValue("Amount", 7)
        Assert.Equal(1, upd.ExecuteUpdate(db.cnn, "ItemID = " & id)) ' also sets Updated = CONVERT(DATETIME, ..., 102)
        Assert.NotEqual("", db.DLookup("Updated", "TEST_SqlServer", "ItemID = " & id))
    End Sub

    <Fact>
    Public Sub DeriveParametersListsTheDeclaredParameters()
        Dim cmd As New SqlClient.SqlCommand("TEST_SqlServerSave", db.cnn) With {.CommandType = CommandType.StoredProcedure}
        ' Lists @RETURN_VALUE first, then the declared order; varchar is reported as NVarChar and
        ' INOUT as InputOutput.
        SqlClient.SqlCommandBuilder.DeriveParameters(cmd)
        Assert.Equal({"@RETURN_VALUE", "@ItemName", "@Amount", "@Made", "@NewID"}, cmd.Parameters.Cast(Of SqlClient.SqlParameter).Select(Function(p) p.ParameterName).ToArray())
        Assert.Equal(SqlDbType.NVarChar, cmd.Parameters("@ItemName").SqlDbType)
        Assert.Equal(SqlDbType.DateTime, cmd.Parameters("@Made").SqlDbType)
        Assert.Equal(ParameterDirection.InputOutput, cmd.Parameters("@NewID").Direction)
    End Sub

    <Fact>
    Public Sub TableExistsAsksForTheSchemaOnly()
        Assert.True(db.TableExists("TEST_SqlServer"))
        Assert.False(db.TableExists("TEST_NoSuchTable"))
    End Sub

    <Fact>
    Public Sub AddWithKeySetsThePrimaryKey()
        Dim id = AddItem("Keyed")
        ' AddWithKey makes Fill copy the key column into PrimaryKey, which Rows.Find(id) needs.
        Dim da As New SqlClient.SqlDataAdapter("SELECT * FROM TEST_SqlServer ORDER BY ItemName", db.cnn) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
        Dim ds As New DataSet
        da.Fill(ds, "TEST_SqlServer")
        Assert.Equal("ItemID", ds.Tables(0).PrimaryKey.Single().ColumnName)
        Assert.Equal("Keyed", ds.Tables(0).Rows.Find(id)("ItemName"))
    End Sub

    <Fact>
    Public Sub BatchOfAProcedureNameRunsItWithItsArguments()
        ' A batch that names a procedure followed by arguments runs it as a call.
        Assert.Equal(3L, Convert.ToInt64(Scalar("TEST_SqlServerAdd 1, 2")))
        Assert.Equal(105L, Convert.ToInt64(Scalar("TEST_SqlServerAdd 5"))) ' missing argument as NULL
    End Sub

    <Fact>
    Public Sub TSqlTheProgramSendsRunsOnMariaDB()
        Dim id = AddItem("Rewrite")
        ' Covers CONVERT style 102, ISNULL, DATEADD with a spaced "- 7", + as string concatenation
        ' and a bracketed reserved word; W must be at least six days old.
        Dim r = New SqlClient.SqlCommand("SELECT CONVERT(DATETIME, '2024-03-05 10:11:12', 102) AS D, ISNULL(NULL, N'Standard') AS S, " &
            "DATEADD(day, - 7, GETDATE()) AS W, N'a' + CASE WHEN 1 = 1 THEN N' + ' + 'b' END AS C, CAST(0 AS bit) AS [Select]", db.cnn).ExecuteReader()
        r.Read()
        Assert.Equal(New Date(2024, 3, 5, 10, 11, 12), r("D"))
        Assert.Equal("Standard", r("S"))
        Assert.True(CDate(r("W")) < Now.AddDays(-6))
        Assert.Equal("a + b", r("C"))
        Assert.Equal(False, r("Select"))
        ' The reader is closed first because Scalar reuses the same connection, which holds one
        ' open reader at a time.
        r.Close()
        ' IDENT_CURRENT must equal the id AddItem returned, and TOP 1 with the dbo. prefix must
        ' find that same row.
        Assert.Equal(id, Convert.ToInt32(Scalar("SELECT IDENT_CURRENT('TEST_SqlServer') AS X")))
        Assert.Equal("Rewrite", Scalar("SELECT TOP 1 ItemName FROM dbo.TEST_SqlServer ORDER BY ItemID DESC"))
        ' The function call is answered by the view TEST_SqlServerFn, filtered where Arg1 equals
        ' the argument.
        Assert.Equal("Rewrite", Scalar("SELECT Search.ItemName FROM TEST_SqlServerFn(" & id & ") Search"))
    End Sub

    <Fact>
    Public Sub MariaDBErrorsArriveAsSqlException()
        Dim ex = Assert.Throws(Of SqlClient.SqlException)(Sub() Scalar("SELECT * FROM TEST_NoSuchTable"))
        Assert.Contains("doesn't exist", ex.Message)
        ' The connection still works after the error.
        Assert.Equal(1L, Convert.ToInt64(Scalar("SELECT 1")))
    End Sub
End Class
