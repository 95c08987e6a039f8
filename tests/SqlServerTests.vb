Imports System.Globalization

''' <summary>
''' The program's database layer (M_G_DB, M_L_APP.JDATE_SET, T_REPORT) on the shared connection, through the
''' SQL Server stand-in and PostgreSQL, as the start opens it.
''' </summary>
Public Class SqlServerTests

    ''' <summary>
    ''' Returns at once when the shared connection is already open, so the settings and the connect
    ''' call run only for the first test that needs them.
    ''' </summary>
    Private Sub Connect()
        If cn.State = ConnectionState.Open Then Return
        Pub.SER = "127.0.0.1," & Port
        Pub.DBS = "JWDB_VIET"
        Pub.IDS = "sa"
        Pub.PWS = "sa"
        Dim Ok As Boolean
        ' The connect call runs inside OnUi, and its result is copied out for the assertion.
        OnUi(Sub() Ok = SQLServer_Connection(cn))
        Assert.True(Ok)
    End Sub

    Private Function ServerNow() As Date
        Return CDate(Query("SELECT GETDATE() AS NOW").Rows(0)(0))
    End Function

    <Fact>
    Public Sub ServerDateTimeAndWordsComeFromTheServerClock()
        Connect()
        ' Indexed by DayOfWeek, which counts from Sunday as 0.
        Dim Days = {"(일)", "(월)", "(화)", "(수)", "(목)", "(금)", "(토)"}
        Dim Word = Function(D As Date) D.ToString("yyyy년 MM월 dd일 ", CultureInfo.InvariantCulture) & Days(D.DayOfWeek) & " " & D.ToString("HH:mm", CultureInfo.InvariantCulture)
        ' Reading the server clock before and after the calls brackets the moment they used. The
        ' word may match either reading, because a minute can pass in between.
        Dim Before = ServerNow()
        Assert.True(JDATE_SET())
        Dim Said = SQLServer_Now_Word()
        Dim After = ServerNow()
        Assert.Equal(Before.ToString("yyyyMMdd"), Pub.DAT)
        ' Pub.TIM is compared as text, which orders correctly because HHmmss is fixed-width.
        Assert.InRange(Pub.TIM, Before.ToString("HHmmss"), After.ToString("HHmmss"))
        Assert.Contains(Said, {Word(Before), Word(After)})
    End Sub

    <Fact>
    Public Sub PrcDsRunsTheProcedureWithItsArgumentsIntoSpTables()
        Connect()
        Try
            ' Returns A-B and the character count of A and B together. "편직" plus "12" gives
            ' "편직-12" and 4.
            Exec("CREATE OR REPLACE FUNCTION TEST_SQLSERVER_ONE(A text, B text) RETURNS TABLE(""CODE"" text, ""QTY"" numeric) " &
                 "LANGUAGE sql AS $$ SELECT A || '-' || B, length(A || B)::numeric $$")
            ' Returns two open cursors, one header row and then A::int numbered lines.
            Exec("CREATE OR REPLACE FUNCTION TEST_SQLSERVER_TWO(A text) RETURNS SETOF refcursor LANGUAGE plpgsql AS $$ " &
                 "DECLARE C1 refcursor := 'c1'; C2 refcursor := 'c2'; BEGIN " &
                 "OPEN C1 FOR SELECT A AS ""HEAD""; RETURN NEXT C1; " &
                 "OPEN C2 FOR SELECT G AS ""LINE"" FROM generate_series(1, A::int) G; RETURN NEXT C2; END $$")
            ' The owner-qualified, bracketed name still reaches TEST_SQLSERVER_ONE, and the
            ' integer 12 arrives as text.
            Dim Ds = PrcDS("JWDB_VIET.DBO.[TEST_SQLSERVER_ONE]", cn, "편직", 12)
            Assert.Equal("편직-12", Ds.Tables("SP").Rows(0)("CODE"))
            Assert.Equal(4D, Ds.Tables("SP").Rows(0)("QTY"))
            ' The first cursor fills table "SP" and the second fills "SP1". "3" yields three
            ' lines.
            Ds = PrcDS("TEST_SQLSERVER_TWO", cn, "3")
            Assert.Equal("3", Ds.Tables("SP").Rows(0)("HEAD"))
            Assert.Equal(3, Ds.Tables("SP1").Rows.Count)
        Finally
            ' Dropping the functions in Finally keeps them out of the next run.
            Exec("DROP FUNCTION IF EXISTS TEST_SQLSERVER_ONE(text, text); DROP FUNCTION IF EXISTS TEST_SQLSERVER_TWO(text)")
        End Try
    End Sub

    <Fact>
    Public Sub ReportSettingsAreInsertedFoundAndDeletedAsPReportKeepsThem()
        Connect()
        Exec("DELETE FROM T_REPORT WHERE REPORT_NAME = 'TEST_SQLSERVER'")
        Dim R As New T_REPORT_AREA With {.REPORT_NAME = "TEST_SQLSERVER", .MARGIN_TOP = 0.5, .MARGIN_BOTTON = 20,
                                         .REPEATROWEND = -1, .ORIENTATION = 2, .CENTERING = 1, .SELECTION = 3}
        ' One row written.
        Assert.Equal(1, INSERT_REPORT(R))
        Assert.True(SEARCH_REPORT(True, " WHERE REPORT_NAME = 'TEST_SQLSERVER' "))
        ' The key comes from the loaded row, so the later lookup by key can find the same record.
        Dim Key = D_REPORT.AUTOKEY
        Assert.Equal({0.5, 20, -1, 2, 1, 3}, {D_REPORT.MARGIN_TOP, D_REPORT.MARGIN_BOTTON, D_REPORT.REPEATROWEND,
                                              D_REPORT.ORIENTATION, D_REPORT.CENTERING, D_REPORT.SELECTION})
        ' Clearing before the lookup by key shows that the name comes from the database, not from
        ' the earlier search.
        CLEAR_REPORT()
        Assert.True(SEARCH_REPORT(Key))
        Assert.Equal("TEST_SQLSERVER", D_REPORT.REPORT_NAME)
        ' The expression is summed over the row: 0.5 + 20 = 20.5.
        Assert.Equal(20.5, SUM_REPORT("MARGIN_TOP + MARGIN_BOTTON", " WHERE REPORT_NAME = 'TEST_SQLSERVER' "))
        Assert.Equal(1, DELETE_REPORT(D_REPORT))
        ' Once the row is deleted, the lookup by key fails and leaves REPORT_NAME empty.
        Assert.False(SEARCH_REPORT(Key))
        Assert.Equal("", D_REPORT.REPORT_NAME)
    End Sub

    <Fact>
    Public Sub FailingStatementsReachTheCatchAndTheConnectionStaysUsable()
        Connect()
        Dim Ds As New DataSet
        Dim Ds2 As New DataSet
        ' Both calls run inside OnUi. A failing statement returns Nothing and records a message.
        OnUi(Sub() Ds = SqlDS("SELECT * FROM TEST_NO_SUCH_TABLE", cn))
        OnUi(Sub() Ds2 = PrcDS("TEST_NO_SUCH_PROCEDURE", cn, "1"))
        Assert.Null(Ds)
        Assert.Null(Ds2)
        ' Unquoted identifiers are folded to lower case by PostgreSQL, so the message names the
        ' table in lower case.
        Assert.Contains(Messages, Function(M) M.Contains("test_no_such_table"))
        Assert.Contains(Messages, Function(M) M.Contains("test_no_such_procedure"))
        ' A query after both failures still answers, so the shared connection remains usable.
        Assert.Equal(ServerNow().ToString("yyyyMMdd"), SQLServer_Date())
    End Sub
End Class
