''' <summary>
''' Reads and writes rows of the SQL Server table T_REPORT through the shared connection M_L_VAR.cn,
''' which must be open before any call. Lookups copy one row into the module-level buffer D_REPORT
''' via MOVE_REPORT, while inserts, updates and deletes take a T_REPORT_AREA value from the caller.
''' The conditional variants and the COUNT, MAX, MIN and SUM helpers append caller-supplied SQL text
''' to a fixed statement. Errors are shown in a message box and turned into a fallback result
''' (False, -1, "0" or 0) instead of being thrown.
''' </summary>
Module T_REPORT

    ''' <summary>
    ''' Holds one T_REPORT row, with one field per column of the same name; every field but
    ''' REPORT_NAME is a Double, so column values are converted to numbers when stored here.
    ''' </summary>
    Public Structure T_REPORT_AREA
        Public AUTOKEY As Double
        Public REPORT_NAME As String
        Public MARGIN_TOP As Double
        Public MARGIN_BOTTON As Double
        Public REPEATROWEND As Double
        Public ORIENTATION As Double
        Public CENTERING As Double
        Public SELECTION As Double

    End Structure

    ''' <summary>
    ''' Shared record buffer: SEARCH_REPORT and MOVE_REPORT write the loaded row here and
    ''' CLEAR_REPORT resets it, so callers read results from this variable, and each load overwrites
    ''' the previous one.
    ''' </summary>
    Public D_REPORT As  T_REPORT_AREA

    '----------------------------------------------------------
    'SEARCH 모드
    '----------------------------------------------------------
    Public Function SEARCH_REPORT(ByVal AUTOKEY As Double) As Boolean

        Try

            Dim SQL As String
            SQL = " SELECT * FROM T_REPORT "
            ' The Double key is concatenated as a quoted literal, so a key of 12 gives WHERE
            ' AUTOKEY = '12', which SQL Server converts to the column's type for the comparison.
            SQL = SQL & " WHERE AUTOKEY		 = '" & AUTOKEY & "' "
            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            ' The reader runs on the shared connection and is closed on each normal path, because
            ' SqlClient allows only one open reader per connection unless multiple active result
            ' sets are enabled; the next command would otherwise fail.
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.HasRows = False Then
                ' With no matching row the buffer is reset to zeros and an empty name, so data
                ' from an earlier search is not read as this result.
                CLEAR_REPORT()
                dr.Close()
                Return False
            End If
            ' Only the first row is copied even if several match.
            dr.Read()
            MOVE_REPORT(dr)
            dr.Close()
            Return True

        Catch ex As Exception
            ' An error is shown and returns False, the same result as a missing row, but D_REPORT
            ' is not cleared on this path.
            MsgBox(ex.Message, , "SEARCH_REPORT")
            Return False
        End Try

    End Function

    '----------------------------------------------------------
    'SEARCH 모드
    '----------------------------------------------------------
    Public Function SEARCH_REPORT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean

        Try
            Dim SQL As String
            If CondUse = True Then
                ' Condition is appended verbatim after the table name, so it must carry its own
                ' keyword, e.g. " WHERE REPORT_NAME = 'A' ORDER BY AUTOKEY DESC"; with CondUse
                ' False or an empty Condition the whole table is read.
                SQL = " SELECT * FROM T_REPORT " & Condition
            Else
                SQL = " SELECT * FROM T_REPORT "
            End If
            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.HasRows = False Then
                CLEAR_REPORT()
                dr.Close()
                Return False
            End If
            ' Only the first returned row is loaded, so when several rows match, an ORDER BY in
            ' Condition decides which one lands in D_REPORT.
            dr.Read()
            MOVE_REPORT(dr)
            dr.Close()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_REPORT")
            Return False
        End Try

    End Function

    '----------------------------------------------------------
    'INSERT
    '----------------------------------------------------------
    Public Function INSERT_REPORT(ByVal zREPORT As  T_REPORT_AREA) As Integer
        Try
            ' zREPORT is a ByVal structure, so the normalisation changes only this copy and the
            ' caller's record stays as it was.
            NULL_ZERO(zREPORT)

            Dim SQL As String
            ' AUTOKEY is not in the column list, so this statement writes no key value and the new
            ' row's key is not returned to the caller.
            SQL = " INSERT INTO T_REPORT "
            SQL = SQL & " ( "
            SQL = SQL & " REPORT_NAME,"
            SQL = SQL & " MARGIN_TOP,"
            SQL = SQL & " MARGIN_BOTTON,"
            SQL = SQL & " REPEATROWEND,"
            SQL = SQL & " ORIENTATION,"
            SQL = SQL & " CENTERING, "
            SQL = SQL & " SELECTION "
            SQL = SQL & " ) VALUES ( "
            ' Only the name is sent as a parameter; the Double fields are written into the text as
            ' quoted literals, e.g. MARGIN_TOP 1.5 becomes '1.5', which SQL Server converts to the
            ' column type.
            SQL = SQL & "  @REPORT_NAME, "
            SQL = SQL & "  '" & zREPORT.MARGIN_TOP & "', "
            SQL = SQL & "  '" & zREPORT.MARGIN_BOTTON & "', "
            SQL = SQL & "  '" & zREPORT.REPEATROWEND & "', "
            SQL = SQL & "  '" & zREPORT.ORIENTATION & "', "
            SQL = SQL & "  '" & zREPORT.CENTERING & "', "
            SQL = SQL & "  '" & zREPORT.SELECTION & "' "
            SQL = SQL & " ) "

            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            ' Nothing is replaced by an empty string before binding; after NULL_ZERO a blank name
            ' already arrives as a single space.
            cmd.Parameters.AddWithValue("@REPORT_NAME", If(zREPORT.REPORT_NAME, ""))
            ' Returns the number of rows inserted, normally 1; -1 marks an exception.
            INSERT_REPORT = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "INSERT_REPORT")
            INSERT_REPORT = -1
        End Try
    End Function

    '----------------------------------------------------------
    'UPDATE
    '----------------------------------------------------------
    Public Function UPDATE_REPORT(ByVal zREPORT As  T_REPORT_AREA) As Integer
        Try
            ' Same normalisation of the local copy as in INSERT_REPORT.
            NULL_ZERO(zREPORT)

            Dim SQL As String
            SQL = " UPDATE T_REPORT SET "
            SQL = SQL & "    REPORT_NAME      = @REPORT_NAME, "
            SQL = SQL & "    MARGIN_TOP      = '" & zREPORT.MARGIN_TOP & "', "
            SQL = SQL & "    MARGIN_BOTTON      = '" & zREPORT.MARGIN_BOTTON & "', "
            SQL = SQL & "    REPEATROWEND      = '" & zREPORT.REPEATROWEND & "', "
            SQL = SQL & "    ORIENTATION      = '" & zREPORT.ORIENTATION & "', "
            SQL = SQL & "    CENTERING      = '" & zREPORT.CENTERING & "',  "
            SQL = SQL & "    SELECTION      = '" & zREPORT.SELECTION & "'  "
            ' Rows are matched by AUTOKEY only, and every other column is overwritten; a key with
            ' no row gives 0 affected rows rather than an error.
            SQL = SQL & " WHERE AUTOKEY		 = '" & zREPORT.AUTOKEY & "' "

            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            cmd.Parameters.AddWithValue("@REPORT_NAME", If(zREPORT.REPORT_NAME, ""))
            UPDATE_REPORT = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "UPDATE_REPORT")
            UPDATE_REPORT = -1
        End Try
    End Function

    '----------------------------------------------------------
    'DELETE
    '----------------------------------------------------------
    Public Function DELETE_REPORT(ByVal zREPORT As  T_REPORT_AREA) As Integer
        Try
            Dim SQL As String
            SQL = " DELETE FROM T_REPORT "
            ' Removes the row whose key matches; the result is the count deleted, so 0 means no
            ' row had that key and -1 means an exception.
            SQL = SQL & " WHERE AUTOKEY		 = '" & zREPORT.AUTOKEY & "' "

            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            DELETE_REPORT = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_REPORT")
            DELETE_REPORT = -1
        End Try
    End Function

    '----------------------------------------------------------
    'DELETE
    '----------------------------------------------------------
    Public Function DELETE_REPORT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            Dim SQL As String
            If CondUse = True Then
                ' As in SEARCH_REPORT, Condition follows the table name verbatim; CondUse False or
                ' an empty Condition deletes every row in T_REPORT.
                SQL = " DELETE FROM T_REPORT " & Condition
            Else : SQL = " DELETE FROM T_REPORT "
            End If
            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            DELETE_REPORT = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_REPORT")
            DELETE_REPORT = -1
        End Try
    End Function

    '----------------------------------------------------------
    'CLEAR
    '----------------------------------------------------------
    Public Sub CLEAR_REPORT()
        Try
            ' The numeric fields receive the string "0", which Visual Basic converts to the Double
            ' 0 on assignment.
            D_REPORT.AUTOKEY = "0"
            D_REPORT.REPORT_NAME = ""
            D_REPORT.MARGIN_TOP = "0"
            D_REPORT.MARGIN_BOTTON = "0"
            D_REPORT.REPEATROWEND = "0"
            D_REPORT.ORIENTATION = "0"
            D_REPORT.CENTERING = "0"
            D_REPORT.SELECTION = "0"
        Catch ex As Exception
            MsgBox(ex.Message, , "CLEAR_REPORT")
        End Try
    End Sub

    '----------------------------------------------------------
    'NULL_ZERO
    '----------------------------------------------------------
    Private Sub NULL_ZERO(ByRef xREPORT As  T_REPORT_AREA)
        Try
            ' Each Double field passes through Trim, a round trip to text and back to a Double;
            ' REPORT_NAME loses its leading and trailing spaces.
            xREPORT.AUTOKEY = Trim(xREPORT.AUTOKEY)
            xREPORT.REPORT_NAME = Trim(xREPORT.REPORT_NAME)
            xREPORT.MARGIN_TOP = Trim(xREPORT.MARGIN_TOP)
            xREPORT.MARGIN_BOTTON = Trim(xREPORT.MARGIN_BOTTON)
            xREPORT.REPEATROWEND = Trim(xREPORT.REPEATROWEND)
            xREPORT.ORIENTATION = Trim(xREPORT.ORIENTATION)
            xREPORT.CENTERING = Trim(xREPORT.CENTERING)
            xREPORT.SELECTION = Trim(xREPORT.SELECTION)

            If Trim(xREPORT.AUTOKEY) = "" Then xREPORT.AUTOKEY = Space(1)
            ' A name that is Nothing or only spaces becomes one space, e.g. "   " trims to "" and
            ' is stored as " ", so a blank name is written as a single space rather than an empty
            ' string.
            If Trim(xREPORT.REPORT_NAME) = "" Then xREPORT.REPORT_NAME = Space(1)
            If Trim(xREPORT.MARGIN_TOP) = "" Then xREPORT.MARGIN_TOP = 0
            If Trim(xREPORT.MARGIN_BOTTON) = "" Then xREPORT.MARGIN_BOTTON = 0
            If Trim(xREPORT.REPEATROWEND) = "" Then xREPORT.REPEATROWEND = 0
            If Trim(xREPORT.ORIENTATION) = "" Then xREPORT.ORIENTATION = 0
            If Trim(xREPORT.CENTERING) = "" Then xREPORT.CENTERING = 0
            If Trim(xREPORT.SELECTION) = "" Then xREPORT.SELECTION = 0
        Catch ex As Exception
            ' On error the message is shown, and the caller continues with whichever fields were
            ' already normalised.
            MsgBox(ex.Message, , "NULL_ZERO")
        End Try
    End Sub

    '----------------------------------------------------------
    'MOVE
    '----------------------------------------------------------
    Public Sub MOVE_REPORT(ByVal drREPORT As SqlClient.SqlDataReader)
        Try
            ' The buffer is cleared first so that a column holding DBNull keeps the default 0 or
            ' empty name instead of a value from the previous row.
            CLEAR_REPORT()
            ' The reader must already be positioned on a row and must expose every column by these
            ' names; a missing column throws, is shown, and leaves the fields after it at their
            ' cleared values.
            If IsDBNull(drREPORT.Item("AUTOKEY")) = False Then D_REPORT.AUTOKEY = Trim(drREPORT.Item("AUTOKEY"))
            If IsDBNull(drREPORT.Item("REPORT_NAME")) = False Then D_REPORT.REPORT_NAME = Trim(drREPORT.Item("REPORT_NAME"))
            If IsDBNull(drREPORT.Item("MARGIN_TOP")) = False Then D_REPORT.MARGIN_TOP = Trim(drREPORT.Item("MARGIN_TOP"))
            If IsDBNull(drREPORT.Item("MARGIN_BOTTON")) = False Then D_REPORT.MARGIN_BOTTON = Trim(drREPORT.Item("MARGIN_BOTTON"))
            If IsDBNull(drREPORT.Item("REPEATROWEND")) = False Then D_REPORT.REPEATROWEND = Trim(drREPORT.Item("REPEATROWEND"))
            If IsDBNull(drREPORT.Item("ORIENTATION")) = False Then D_REPORT.ORIENTATION = Trim(drREPORT.Item("ORIENTATION"))
            If IsDBNull(drREPORT.Item("CENTERING")) = False Then D_REPORT.CENTERING = Trim(drREPORT.Item("CENTERING"))
            If IsDBNull(drREPORT.Item("SELECTION")) = False Then D_REPORT.SELECTION = Trim(drREPORT.Item("SELECTION"))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '----------------------------------------------------------
    'MOVE
    '----------------------------------------------------------
    Public Sub MOVE_REPORT(ByVal rREPORT As DataRow)
        Try
            ' Same mapping as the reader overload, for a row taken from a filled DataTable; the
            ' row must contain all eight columns.
            CLEAR_REPORT()
            If IsDBNull(rREPORT.Item("AUTOKEY")) = False Then D_REPORT.AUTOKEY = Trim(rREPORT.Item("AUTOKEY"))
            If IsDBNull(rREPORT.Item("REPORT_NAME")) = False Then D_REPORT.REPORT_NAME = Trim(rREPORT.Item("REPORT_NAME"))
            If IsDBNull(rREPORT.Item("MARGIN_TOP")) = False Then D_REPORT.MARGIN_TOP = Trim(rREPORT.Item("MARGIN_TOP"))
            If IsDBNull(rREPORT.Item("MARGIN_BOTTON")) = False Then D_REPORT.MARGIN_BOTTON = Trim(rREPORT.Item("MARGIN_BOTTON"))
            If IsDBNull(rREPORT.Item("REPEATROWEND")) = False Then D_REPORT.REPEATROWEND = Trim(rREPORT.Item("REPEATROWEND"))
            If IsDBNull(rREPORT.Item("ORIENTATION")) = False Then D_REPORT.ORIENTATION = Trim(rREPORT.Item("ORIENTATION"))
            If IsDBNull(rREPORT.Item("CENTERING")) = False Then D_REPORT.CENTERING = Trim(rREPORT.Item("CENTERING"))
            If IsDBNull(rREPORT.Item("SELECTION")) = False Then D_REPORT.SELECTION = Trim(rREPORT.Item("SELECTION"))
        Catch ex As Exception
            MsgBox(ex.Message, , "MOVE_REPORT")
        End Try
    End Sub

    '----------------------------------------------------------
    ' COUNT ( * )
    '----------------------------------------------------------
    Public Function COUNT_REPORT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            Dim SQL As String
            If CondUse = True Then
                ' COUNT(*) returns 0 rather than NULL when no rows match, so ISNULL only keeps the
                ' result numeric; Condition is appended as in the other conditional methods.
                SQL = " SELECT ISNULL(COUNT(*), 0) FROM T_REPORT " & Condition
            Else
                SQL = " SELECT ISNULL(COUNT(*), 0) FROM T_REPORT "
            End If
            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            ' The query runs twice, once for the DBNull test and again for the value; -1 on
            ' failure keeps an error distinct from a valid count of 0.
            If IsDBNull(cmd.ExecuteScalar) Then
                COUNT_REPORT = -1
                Exit Function
            End If
            COUNT_REPORT = CType(cmd.ExecuteScalar, Integer)
        Catch ex As Exception
            MsgBox(ex.Message, , "COUNT_REPORT")
            COUNT_REPORT = -1
        End Try
    End Function

    '----------------------------------------------------------
    ' MAX ( Field )
    '----------------------------------------------------------
    Public Function MAX_REPORT(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Try
            Dim SQL As String
            ' Field is inserted as text, so it may be a column name or an expression; ISNULL takes
            ' the type of its first argument, so with no rows the '0' fallback is returned in the
            ' field's type, e.g. 0 for a numeric column.
            SQL = " SELECT ISNULL(MAX(" & Field & "), '0') FROM T_REPORT " & Condition

            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            If IsDBNull(cmd.ExecuteScalar) Then
                MAX_REPORT = "0"
                Exit Function
            End If
            MAX_REPORT = cmd.ExecuteScalar
        Catch ex As Exception
            MsgBox(ex.Message, , "MAX_REPORT")
            ' Errors return the string "0", matching the no-row fallback for a numeric column.
            MAX_REPORT = "0"
        End Try
    End Function

    '----------------------------------------------------------
    ' MIN ( Field )
    '----------------------------------------------------------
    Public Function MIN_REPORT(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Try
            Dim SQL As String
            ' Works as MAX_REPORT but with MIN; with no rows the result is the '0' fallback in the
            ' field's type.
            SQL = " SELECT ISNULL(MIN(" & Field & "), '0') FROM T_REPORT " & Condition

            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            If IsDBNull(cmd.ExecuteScalar) Then
                MIN_REPORT = "0"
                Exit Function
            End If
            MIN_REPORT = cmd.ExecuteScalar
        Catch ex As Exception
            MsgBox(ex.Message, , "MIN_REPORT")
            MIN_REPORT = "0"
        End Try
    End Function

    '----------------------------------------------------------
    ' SUM ( Field )
    '----------------------------------------------------------
    Public Function SUM_REPORT(ByVal Field As String, Optional ByVal Condition As String = "") As Double
        Try
            Dim SQL As String
            ' The total is converted to Double, e.g. MARGIN_TOP values 1.5 and 2 give 3.5, and no
            ' matching rows give 0 through ISNULL.
            SQL = " SELECT ISNULL(SUM(" & Field & "), '0') FROM T_REPORT " & Condition
            Dim cmd As New SqlClient.SqlCommand(SQL, M_L_VAR.cn)
            If IsDBNull(cmd.ExecuteScalar) Then
                SUM_REPORT = 0
                Exit Function
            End If
            SUM_REPORT = CType(cmd.ExecuteScalar, Double)
        Catch ex As Exception
            MsgBox(ex.Message, , "SUM_REPORT")
            ' Errors return 0, the same value as an empty sum.
            SUM_REPORT = 0
        End Try
    End Function

End Module
