''' <summary>
''' Reads and writes rows of the T_ORDER_C_WEEK table over the connection cn, and keeps the most
''' recently read row in the module-wide buffer D_ORDER_C_WEEK. On a hit, the SEARCH overloads pass
''' their reader to MOVE_ORDER_C_WEEK, which clears the buffer and then copies each non-null column
''' in, trimmed. On a miss they call CLEAR_ORDER_C_WEEK, so the buffer never keeps an earlier row.
''' INSERT_ORDER_C_WEEK and INSERT_ORDER_C_WEEK_SQL first run the record through NULL_ZERO, which
''' trims strings and turns empty ones into a single space. Key-based methods bind their values as
''' parameters through ParamValue, while the Condition and Field arguments of the other methods are
''' spliced into the SQL text unchanged. Most methods catch errors, show them in a message box and
''' return a sentinel such as False, -1, "0" or 0.
''' </summary>
Module T_ORDER_C_WEEK
    ''' <summary>
    ''' Shared row buffer. MOVE_ORDER_C_WEEK fills it and CLEAR_ORDER_C_WEEK resets it, so callers
    ''' read it right after a SEARCH call and before the next one overwrites it.
    ''' </summary>
    Public D_ORDER_C_WEEK As T_ORDER_C_WEEK_AREA

    ''' <summary>
    ''' One row of the table. OWGT is the only numeric field, and GPYD is a String even though CLEAR
    ''' and NULL_ZERO assign 0 to it, which VB stores as the text "0".
    ''' </summary>
    Public Structure T_ORDER_C_WEEK_AREA
        Public COM_CODE As String
        Public PO_NO As String
        Public WS_SERL As String

        Public NAME_NO As String
        Public JDATE As String
        Public WEEK As String

        Public SUB_COM As String
        Public OUT_COM As String
        Public PRCCD As String

        Public SDATE As String
        Public EDATE As String

        Public OWGT As Double
        Public IN_SANO As String
        Public IN_DATE As String
        Public GPYD As String

    End Structure

    ''' <summary>
    ''' Maps Nothing and DBNull to an empty string so that AddWithValue always gets a value. Any
    ''' other value, including an empty string, passes through unchanged.
    ''' </summary>
    Private Function ParamValue(ByVal value As Object) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value
    End Function

    ''' <summary>
    ''' Finds a row by all nine key columns and loads the first match into D_ORDER_C_WEEK. The keys
    ''' are not trimmed or padded here, so a key that NULL_ZERO stored as a single space matches
    ''' only if the caller also passes a single space, not an empty string or Nothing.
    ''' </summary>
    Public Function SEARCH_ORDER_C_WEEK(ByVal COM_CODE As String, ByVal PO_NO As String, ByVal WS_SERL As String, ByVal JDATE As String, ByVal WEEK As String, ByVal NAME_NO As String, ByVal SUB_COM As String, ByVal OUT_COM As String, ByVal PRCCD As String) As Boolean
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand
            Dim dr01 As SqlClient.SqlDataReader

            SQL01 = " SELECT * FROM T_ORDER_C_WEEK "
            SQL01 = SQL01 & " WHERE COM_CODE	 = @COM_CODE "
            SQL01 = SQL01 & "   AND PO_NO		 = @PO_NO "
            SQL01 = SQL01 & "   AND WS_SERL		 = @WS_SERL "
            SQL01 = SQL01 & "   AND NAME_NO		 = @NAME_NO "
            SQL01 = SQL01 & "   AND JDATE		 = @JDATE "
            SQL01 = SQL01 & "   AND WEEK		 = @WEEK "
            SQL01 = SQL01 & "   AND SUB_COM		 = @SUB_COM "
            SQL01 = SQL01 & "   AND OUT_COM		 = @OUT_COM "
            SQL01 = SQL01 & "   AND PRCCD		 = @PRCCD "
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            cmd01.Parameters.AddWithValue("@COM_CODE", ParamValue(COM_CODE))
            cmd01.Parameters.AddWithValue("@PO_NO", ParamValue(PO_NO))
            cmd01.Parameters.AddWithValue("@WS_SERL", ParamValue(WS_SERL))
            cmd01.Parameters.AddWithValue("@NAME_NO", ParamValue(NAME_NO))
            cmd01.Parameters.AddWithValue("@JDATE", ParamValue(JDATE))
            cmd01.Parameters.AddWithValue("@WEEK", ParamValue(WEEK))
            cmd01.Parameters.AddWithValue("@SUB_COM", ParamValue(SUB_COM))
            cmd01.Parameters.AddWithValue("@OUT_COM", ParamValue(OUT_COM))
            cmd01.Parameters.AddWithValue("@PRCCD", ParamValue(PRCCD))
            ' The reader is closed on both paths before returning, because a SqlConnection by
            ' default allows only one open reader, and later commands on cn would fail while this
            ' one stays open.
            dr01 = cmd01.ExecuteReader()
            If dr01.HasRows = False Then
                Call CLEAR_ORDER_C_WEEK()
                dr01.Close()
                Return False
            End If
            ' Only the first row is read, so if several rows match, the rest are ignored without
            ' notice.
            dr01.Read()
            Call MOVE_ORDER_C_WEEK(dr01)
            dr01.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_ORDER_C_WEEK")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as the key overload, but the text of Condition is appended right after the table
    ''' name. It must therefore begin with its own clause, such as " WHERE ..." or " ORDER BY ...".
    ''' With CondUse False, the first row of the whole table is loaded.
    ''' </summary>
    Public Function SEARCH_ORDER_C_WEEK(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand
            Dim dr01 As SqlClient.SqlDataReader


            If CondUse = True Then
                SQL01 = " SELECT * FROM T_ORDER_C_WEEK " & Condition
            Else
                SQL01 = " SELECT * FROM T_ORDER_C_WEEK "
            End If
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            dr01 = cmd01.ExecuteReader()
            If dr01.HasRows = False Then
                Call CLEAR_ORDER_C_WEEK()
                dr01.Close()
                Return False
            End If
            dr01.Read()
            Call MOVE_ORDER_C_WEEK(dr01)
            dr01.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_ORDER_C_WEEK")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row and returns the count of rows affected (normally 1), or -1 after a message
    ''' box on failure. The structure is passed ByVal, so NULL_ZERO normalises only this copy and
    ''' the caller's record is left unchanged.
    ''' </summary>
    Public Function INSERT_ORDER_C_WEEK(ByVal zORDER_C_WEEK As T_ORDER_C_WEEK_AREA) As Integer
        Try
            Dim SQL01 As String

            '널 0처리
            Call NULL_ZERO(zORDER_C_WEEK)

            SQL01 = " INSERT INTO T_ORDER_C_WEEK "
            SQL01 = SQL01 & " ( "
            SQL01 = SQL01 & " COM_CODE,"
            SQL01 = SQL01 & " PO_NO,"
            SQL01 = SQL01 & " WS_SERL,"
            SQL01 = SQL01 & " NAME_NO,"
            SQL01 = SQL01 & " JDATE,"
            SQL01 = SQL01 & " WEEK,"
            SQL01 = SQL01 & " SUB_COM,"
            SQL01 = SQL01 & " OUT_COM,"
            SQL01 = SQL01 & " PRCCD,"
            SQL01 = SQL01 & " SDATE,"
            SQL01 = SQL01 & " EDATE,"
            SQL01 = SQL01 & " OWGT,"
            SQL01 = SQL01 & " GPYD,"
            SQL01 = SQL01 & " IN_SANO,"
            SQL01 = SQL01 & " IN_DATE"
            SQL01 = SQL01 & " ) VALUES ( "
            SQL01 = SQL01 & "  @COM_CODE, "
            SQL01 = SQL01 & "  @PO_NO, "
            SQL01 = SQL01 & "  @WS_SERL, "
            SQL01 = SQL01 & "  @NAME_NO, "
            SQL01 = SQL01 & "  @JDATE, "
            SQL01 = SQL01 & "  @WEEK, "
            SQL01 = SQL01 & "  @SUB_COM, "
            SQL01 = SQL01 & "  @OUT_COM, "
            SQL01 = SQL01 & "  @PRCCD, "
            SQL01 = SQL01 & "   @SDATE , "
            SQL01 = SQL01 & "   @EDATE , "
            SQL01 = SQL01 & "   @OWGT , "
            SQL01 = SQL01 & "   @GPYD , "
            SQL01 = SQL01 & "  @IN_SANO, "
            ' IN_DATE comes from the server clock, and IN_SANO comes from Pub.SAN below, so any
            ' IN_SANO or IN_DATE already in the record is ignored.
            SQL01 = SQL01 & "   GETDATE()  "
            SQL01 = SQL01 & " ) "
            Dim cmd01 As New SqlClient.SqlCommand(SQL01, cn)
            cmd01.Parameters.AddWithValue("@COM_CODE", ParamValue(zORDER_C_WEEK.COM_CODE))
            cmd01.Parameters.AddWithValue("@PO_NO", ParamValue(zORDER_C_WEEK.PO_NO))
            cmd01.Parameters.AddWithValue("@WS_SERL", ParamValue(zORDER_C_WEEK.WS_SERL))
            cmd01.Parameters.AddWithValue("@NAME_NO", ParamValue(zORDER_C_WEEK.NAME_NO))
            cmd01.Parameters.AddWithValue("@JDATE", ParamValue(zORDER_C_WEEK.JDATE))
            cmd01.Parameters.AddWithValue("@WEEK", ParamValue(zORDER_C_WEEK.WEEK))
            cmd01.Parameters.AddWithValue("@SUB_COM", ParamValue(zORDER_C_WEEK.SUB_COM))
            cmd01.Parameters.AddWithValue("@OUT_COM", ParamValue(zORDER_C_WEEK.OUT_COM))
            cmd01.Parameters.AddWithValue("@PRCCD", ParamValue(zORDER_C_WEEK.PRCCD))
            cmd01.Parameters.AddWithValue("@SDATE", ParamValue(zORDER_C_WEEK.SDATE))
            cmd01.Parameters.AddWithValue("@EDATE", ParamValue(zORDER_C_WEEK.EDATE))
            ' OWGT is bound directly rather than through ParamValue, because a Double can be
            ' neither Nothing nor DBNull.
            cmd01.Parameters.AddWithValue("@OWGT", zORDER_C_WEEK.OWGT)
            cmd01.Parameters.AddWithValue("@GPYD", ParamValue(zORDER_C_WEEK.GPYD))
            cmd01.Parameters.AddWithValue("@IN_SANO", ParamValue(Pub.SAN))
            INSERT_ORDER_C_WEEK = cmd01.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "INSERT_ORDER_C_WEEK")
            Return -1
        End Try
    End Function

    Public Function UPDATE_ORDER_C_WEEK(ByVal zORDER_C_WEEK As T_ORDER_C_WEEK_AREA) As Integer
        Try
            Dim SQL01 As String

            '널 0처리
            Call NULL_ZERO(zORDER_C_WEEK)

            UPDATE_ORDER_C_WEEK = New SqlClient.SqlCommand(SQL01, cn).ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "UPDATE_ORDER_C_WEEK")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Deletes the rows matching all nine key columns and returns how many went, or -1 on error.
    ''' Like the key search, it does not trim or pad the keys first.
    ''' </summary>
    Public Function DELETE_ORDER_C_WEEK(ByVal zORDER_C_WEEK As T_ORDER_C_WEEK_AREA) As Integer
        Try
            Dim SQL01 As String

            SQL01 = " DELETE FROM T_ORDER_C_WEEK "
            SQL01 = SQL01 & " WHERE COM_CODE	    = @COM_CODE "
            SQL01 = SQL01 & "   AND PO_NO		    = @PO_NO "
            SQL01 = SQL01 & "   AND WS_SERL		    = @WS_SERL "
            SQL01 = SQL01 & "   AND NAME_NO			= @NAME_NO "
            SQL01 = SQL01 & "   AND JDATE		    = @JDATE "
            SQL01 = SQL01 & "   AND WEEK			= @WEEK "
            SQL01 = SQL01 & "   AND SUB_COM			= @SUB_COM "
            SQL01 = SQL01 & "   AND OUT_COM			= @OUT_COM "
            SQL01 = SQL01 & "   AND PRCCD			= @PRCCD "
            Dim cmd01 As New SqlClient.SqlCommand(SQL01, cn)
            cmd01.Parameters.AddWithValue("@COM_CODE", ParamValue(zORDER_C_WEEK.COM_CODE))
            cmd01.Parameters.AddWithValue("@PO_NO", ParamValue(zORDER_C_WEEK.PO_NO))
            cmd01.Parameters.AddWithValue("@WS_SERL", ParamValue(zORDER_C_WEEK.WS_SERL))
            cmd01.Parameters.AddWithValue("@NAME_NO", ParamValue(zORDER_C_WEEK.NAME_NO))
            cmd01.Parameters.AddWithValue("@JDATE", ParamValue(zORDER_C_WEEK.JDATE))
            cmd01.Parameters.AddWithValue("@WEEK", ParamValue(zORDER_C_WEEK.WEEK))
            cmd01.Parameters.AddWithValue("@SUB_COM", ParamValue(zORDER_C_WEEK.SUB_COM))
            cmd01.Parameters.AddWithValue("@OUT_COM", ParamValue(zORDER_C_WEEK.OUT_COM))
            cmd01.Parameters.AddWithValue("@PRCCD", ParamValue(zORDER_C_WEEK.PRCCD))
            DELETE_ORDER_C_WEEK = cmd01.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_ORDER_C_WEEK")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Deletes with a raw Condition appended after the table name. With CondUse False the statement
    ''' has no WHERE clause, so every row of the table is removed.
    ''' </summary>
    Public Function DELETE_ORDER_C_WEEK(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            Dim SQL01 As String

            If CondUse = True Then
                SQL01 = " DELETE FROM T_ORDER_C_WEEK " & Condition
            Else
                SQL01 = " DELETE FROM T_ORDER_C_WEEK "
            End If
            DELETE_ORDER_C_WEEK = New SqlClient.SqlCommand(SQL01, cn).ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_ORDER_C_WEEK")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Resets the buffer fields to empty strings and zero. MOVE_ORDER_C_WEEK relies on this so that
    ''' columns that come back as DBNull end up blank rather than keeping values from a previous
    ''' row. IN_SANO and IN_DATE are not touched here.
    ''' </summary>
    Public Sub CLEAR_ORDER_C_WEEK()
        Try
            D_ORDER_C_WEEK.COM_CODE = ""
            D_ORDER_C_WEEK.PO_NO = ""
            D_ORDER_C_WEEK.WS_SERL = ""

            D_ORDER_C_WEEK.NAME_NO = ""
            D_ORDER_C_WEEK.JDATE = ""
            D_ORDER_C_WEEK.WEEK = ""

            D_ORDER_C_WEEK.SUB_COM = ""
            D_ORDER_C_WEEK.OUT_COM = ""
            D_ORDER_C_WEEK.PRCCD = ""

            D_ORDER_C_WEEK.SDATE = ""
            D_ORDER_C_WEEK.EDATE = ""

            D_ORDER_C_WEEK.OWGT = 0.0
            D_ORDER_C_WEEK.GPYD = 0
        Catch ex As Exception
            MsgBox(ex.Message, , "CLEAR_ORDER_C_WEEK")
        End Try
    End Sub

    ''' <summary>
    ''' Normalises a record in place before it is written. First every field is trimmed, then every
    ''' string that ends up empty becomes Space(1). For example, "  " trims to "", which is then
    ''' stored as " ". OWGT and GPYD go through a text round trip: Trim turns them into strings, and
    ''' assigning back converts them to Double and String again.
    ''' </summary>
    Private Sub NULL_ZERO(ByRef xORDER_C_WEEK As T_ORDER_C_WEEK_AREA)
        Try
            '스트링인 경우 양쪽 공백 제거
            xORDER_C_WEEK.COM_CODE = Trim(xORDER_C_WEEK.COM_CODE)
            xORDER_C_WEEK.PO_NO = Trim(xORDER_C_WEEK.PO_NO)
            xORDER_C_WEEK.WS_SERL = Trim(xORDER_C_WEEK.WS_SERL)
            xORDER_C_WEEK.NAME_NO = Trim(xORDER_C_WEEK.NAME_NO)
            xORDER_C_WEEK.SUB_COM = Trim(xORDER_C_WEEK.SUB_COM)
            xORDER_C_WEEK.OUT_COM = Trim(xORDER_C_WEEK.OUT_COM)
            xORDER_C_WEEK.JDATE = Trim(xORDER_C_WEEK.JDATE)
            xORDER_C_WEEK.WEEK = Trim(xORDER_C_WEEK.WEEK)
            xORDER_C_WEEK.PRCCD = Trim(xORDER_C_WEEK.PRCCD)

            xORDER_C_WEEK.OWGT = Trim(xORDER_C_WEEK.OWGT)
            xORDER_C_WEEK.GPYD = Trim(xORDER_C_WEEK.GPYD)
            xORDER_C_WEEK.SDATE = Trim(xORDER_C_WEEK.SDATE)
            xORDER_C_WEEK.EDATE = Trim(xORDER_C_WEEK.EDATE)

            '빈문자열 ""인 경우 Space(1) 변경
            If Trim(xORDER_C_WEEK.COM_CODE) = "" Then xORDER_C_WEEK.COM_CODE = Space(1)
            If Trim(xORDER_C_WEEK.PO_NO) = "" Then xORDER_C_WEEK.PO_NO = Space(1)
            If Trim(xORDER_C_WEEK.WS_SERL) = "" Then xORDER_C_WEEK.WS_SERL = Space(1)
            If Trim(xORDER_C_WEEK.NAME_NO) = "" Then xORDER_C_WEEK.NAME_NO = Space(1)
            If Trim(xORDER_C_WEEK.SUB_COM) = "" Then xORDER_C_WEEK.SUB_COM = Space(1)
            If Trim(xORDER_C_WEEK.OUT_COM) = "" Then xORDER_C_WEEK.OUT_COM = Space(1)
            If Trim(xORDER_C_WEEK.JDATE) = "" Then xORDER_C_WEEK.JDATE = Space(1)
            If Trim(xORDER_C_WEEK.WEEK) = "" Then xORDER_C_WEEK.WEEK = Space(1)
            If Trim(xORDER_C_WEEK.PRCCD) = "" Then xORDER_C_WEEK.PRCCD = Space(1)

            ' Trim of a Double never yields an empty string, so this branch cannot fire for OWGT.
            ' GPYD becomes "0" only when it was Nothing or blank.
            If Trim(xORDER_C_WEEK.OWGT) = "" Then xORDER_C_WEEK.OWGT = 0.0
            If Trim(xORDER_C_WEEK.GPYD) = "" Then xORDER_C_WEEK.GPYD = 0
            If Trim(xORDER_C_WEEK.SDATE) = "" Then xORDER_C_WEEK.SDATE = Space(1)
            If Trim(xORDER_C_WEEK.EDATE) = "" Then xORDER_C_WEEK.EDATE = Space(1)

        Catch ex As Exception
            MsgBox(ex.Message, , "NULL_ZERO")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into D_ORDER_C_WEEK. The caller must already have called
    ''' Read. Each column is fetched by name, so a query that leaves out any of these columns raises
    ''' an error, which is shown and then swallowed, leaving the buffer partly filled.
    ''' </summary>
    Public Sub MOVE_ORDER_C_WEEK(ByVal drORDER_C_WEEK As SqlClient.SqlDataReader)
        Try
            '지역변수 CLEAR
            Call CLEAR_ORDER_C_WEEK()

            '지역변수에 MOVE
            If IsDBNull(drORDER_C_WEEK.Item("COM_CODE")) = False Then D_ORDER_C_WEEK.COM_CODE = Trim(drORDER_C_WEEK.Item("COM_CODE"))
            If IsDBNull(drORDER_C_WEEK.Item("PO_NO")) = False Then D_ORDER_C_WEEK.PO_NO = Trim(drORDER_C_WEEK.Item("PO_NO"))
            If IsDBNull(drORDER_C_WEEK.Item("WS_SERL")) = False Then D_ORDER_C_WEEK.WS_SERL = Trim(drORDER_C_WEEK.Item("WS_SERL"))

            If IsDBNull(drORDER_C_WEEK.Item("NAME_NO")) = False Then D_ORDER_C_WEEK.NAME_NO = Trim(drORDER_C_WEEK.Item("NAME_NO"))
            If IsDBNull(drORDER_C_WEEK.Item("SUB_COM")) = False Then D_ORDER_C_WEEK.SUB_COM = Trim(drORDER_C_WEEK.Item("SUB_COM"))
            If IsDBNull(drORDER_C_WEEK.Item("OUT_COM")) = False Then D_ORDER_C_WEEK.OUT_COM = Trim(drORDER_C_WEEK.Item("OUT_COM"))
            If IsDBNull(drORDER_C_WEEK.Item("JDATE")) = False Then D_ORDER_C_WEEK.JDATE = Trim(drORDER_C_WEEK.Item("JDATE"))
            If IsDBNull(drORDER_C_WEEK.Item("WEEK")) = False Then D_ORDER_C_WEEK.WEEK = Trim(drORDER_C_WEEK.Item("WEEK"))

            If IsDBNull(drORDER_C_WEEK.Item("PRCCD")) = False Then D_ORDER_C_WEEK.PRCCD = Trim(drORDER_C_WEEK.Item("PRCCD"))
            ' Trim turns the column into text, and the assignment converts it back to Double. This
            ' depends on the text parsing in the current culture.
            If IsDBNull(drORDER_C_WEEK.Item("OWGT")) = False Then D_ORDER_C_WEEK.OWGT = Trim(drORDER_C_WEEK.Item("OWGT"))
            If IsDBNull(drORDER_C_WEEK.Item("GPYD")) = False Then D_ORDER_C_WEEK.GPYD = Trim(drORDER_C_WEEK.Item("GPYD"))
            If IsDBNull(drORDER_C_WEEK.Item("SDATE")) = False Then D_ORDER_C_WEEK.SDATE = Trim(drORDER_C_WEEK.Item("SDATE"))
            If IsDBNull(drORDER_C_WEEK.Item("EDATE")) = False Then D_ORDER_C_WEEK.EDATE = Trim(drORDER_C_WEEK.Item("EDATE"))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same copy as the reader overload, but from a DataRow, for callers that have loaded a DataSet
    ''' instead of a live reader.
    ''' </summary>
    Public Sub MOVE_ORDER_C_WEEK(ByVal rORDER_C_WEEK As DataRow)
        Try
            '지역변수 CLEAR
            Call CLEAR_ORDER_C_WEEK()

            '지역변수에 MOVE
            If IsDBNull(rORDER_C_WEEK.Item("COM_CODE")) = False Then D_ORDER_C_WEEK.COM_CODE = Trim(rORDER_C_WEEK.Item("COM_CODE"))
            If IsDBNull(rORDER_C_WEEK.Item("PO_NO")) = False Then D_ORDER_C_WEEK.PO_NO = Trim(rORDER_C_WEEK.Item("PO_NO"))
            If IsDBNull(rORDER_C_WEEK.Item("WS_SERL")) = False Then D_ORDER_C_WEEK.WS_SERL = Trim(rORDER_C_WEEK.Item("WS_SERL"))

            If IsDBNull(rORDER_C_WEEK.Item("NAME_NO")) = False Then D_ORDER_C_WEEK.NAME_NO = Trim(rORDER_C_WEEK.Item("NAME_NO"))
            If IsDBNull(rORDER_C_WEEK.Item("SUB_COM")) = False Then D_ORDER_C_WEEK.SUB_COM = Trim(rORDER_C_WEEK.Item("SUB_COM"))
            If IsDBNull(rORDER_C_WEEK.Item("OUT_COM")) = False Then D_ORDER_C_WEEK.OUT_COM = Trim(rORDER_C_WEEK.Item("OUT_COM"))
            If IsDBNull(rORDER_C_WEEK.Item("JDATE")) = False Then D_ORDER_C_WEEK.JDATE = Trim(rORDER_C_WEEK.Item("JDATE"))
            If IsDBNull(rORDER_C_WEEK.Item("WEEK")) = False Then D_ORDER_C_WEEK.WEEK = Trim(rORDER_C_WEEK.Item("WEEK"))

            If IsDBNull(rORDER_C_WEEK.Item("PRCCD")) = False Then D_ORDER_C_WEEK.PRCCD = Trim(rORDER_C_WEEK.Item("PRCCD"))
            If IsDBNull(rORDER_C_WEEK.Item("OWGT")) = False Then D_ORDER_C_WEEK.OWGT = Trim(rORDER_C_WEEK.Item("OWGT"))
            If IsDBNull(rORDER_C_WEEK.Item("GPYD")) = False Then D_ORDER_C_WEEK.GPYD = Trim(rORDER_C_WEEK.Item("GPYD"))
            If IsDBNull(rORDER_C_WEEK.Item("SDATE")) = False Then D_ORDER_C_WEEK.SDATE = Trim(rORDER_C_WEEK.Item("SDATE"))
            If IsDBNull(rORDER_C_WEEK.Item("EDATE")) = False Then D_ORDER_C_WEEK.EDATE = Trim(rORDER_C_WEEK.Item("EDATE"))

        Catch ex As Exception
            MsgBox(ex.Message, , "MOVE_ORDER_C_WEEK")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows, optionally filtered by a raw Condition. COUNT(*) is never NULL,
    ''' so the ISNULL and DBNull checks do not change the result in practice. The scalar query is
    ''' run twice, once for the check and once for the value.
    ''' </summary>
    Public Function COUNT_ORDER_C_WEEK(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand

            If CondUse = True Then
                SQL01 = " SELECT ISNULL(COUNT(*), 0) FROM T_ORDER_C_WEEK " & Condition
            Else
                SQL01 = " SELECT ISNULL(COUNT(*), 0) FROM T_ORDER_C_WEEK "
            End If
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            If IsDBNull(cmd01.ExecuteScalar()) = True Then
                Return -1
            End If
            COUNT_ORDER_C_WEEK = cmd01.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, , "COUNT_ORDER_C_WEEK")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns MAX of the column or expression text in Field. ISNULL turns an empty result into
    ''' '0', which SQL Server converts to the column's type. The caller therefore gets either a
    ''' value of the column's type or the string "0" on error.
    ''' </summary>
    Public Function MAX_ORDER_C_WEEK(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand

            SQL01 = " SELECT ISNULL(MAX(" & Field & "), '0') FROM T_ORDER_C_WEEK " & Condition
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            If IsDBNull(cmd01.ExecuteScalar()) = True Then
                Return "0"
            End If
            MAX_ORDER_C_WEEK = cmd01.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, , "MAX_ORDER_C_WEEK")
            MAX_ORDER_C_WEEK = "0"
        End Try
    End Function

    ''' <summary>
    ''' Mirror of MAX_ORDER_C_WEEK using MIN, with the same '0' fallback for an empty result and "0"
    ''' returned on error.
    ''' </summary>
    Public Function MIN_ORDER_C_WEEK(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand

            SQL01 = " SELECT ISNULL(MIN(" & Field & "), '0') FROM T_ORDER_C_WEEK " & Condition
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            If IsDBNull(cmd01.ExecuteScalar()) = True Then
                Return "0"
            End If
            MIN_ORDER_C_WEEK = cmd01.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, , "MIN_ORDER_C_WEEK")
            MIN_ORDER_C_WEEK = "0"
        End Try
    End Function

    ''' <summary>
    ''' Sums Field over the rows, optionally filtered. An empty set gives '0', which is converted to
    ''' the Double 0, and any error also gives 0, so a failure cannot be told apart from a zero
    ''' total.
    ''' </summary>
    Public Function SUM_ORDER_C_WEEK(ByVal Field As String, Optional ByVal Condition As String = "") As Double
        Try
            Dim SQL01 As String
            Dim cmd01 As SqlClient.SqlCommand

            SQL01 = " SELECT ISNULL(SUM(" & Field & "), '0') FROM T_ORDER_C_WEEK " & Condition
            cmd01 = New SqlClient.SqlCommand(SQL01, cn)
            If IsDBNull(cmd01.ExecuteScalar()) = True Then
                Return 0
            End If
            SUM_ORDER_C_WEEK = cmd01.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, , "SUM_ORDER_C_WEEK")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Runs one of two stored procedures, with Condition used as the procedure's argument list.
    ''' With CondUse False nothing runs and the function returns 0, the default for Integer. It
    ''' returns -1 if the order lookup finds no row or if anything fails.
    ''' </summary>
    Public Function EXEC_ORDER_C_WEEK(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            If CondUse = True Then
                Dim SQL01 As String
                Dim cmd01 As SqlClient.SqlCommand
                Dim dr01 As SqlClient.SqlDataReader
                ' IndexOf is zero-based while Mid is one-based. Adding 10 to the zero-based
                ' position of the 9-character marker "/01/01', " therefore lands on the first
                ' character after it. For example, a marker found at index 20 gives Mid start 30,
                ' which is zero-based index 29 (20 + 9). The 14 characters taken there are placed
                ' unquoted after FILENO =, so they must form a valid SQL value on their own.
                SQL01 = " SELECT AREA FROM T_ORDER WHERE FILENO = " & Mid(Condition, Condition.IndexOf("/01/01', ") + 10, 14)
                cmd01 = New SqlClient.SqlCommand(SQL01, cn)
                dr01 = cmd01.ExecuteReader()
                If dr01.HasRows = False Then
                    dr01.Close()
                    Return -1
                End If
                dr01.Read()

                ' 003 권역은 그동안 SP_PROD_ORDER_C_WEEK 에서 처리된 UAS,GTS OJOB 단어 검사처리를 삭제
                If ParamValue(dr01("AREA")) = "003" Then
                    SQL01 = " EXEC [SP_PROD_ORDER_C_WEEK_GT] " & Condition
                Else
                    SQL01 = " EXEC [SP_PROD_ORDER_C_WEEK] " & Condition
                End If
                ' The reader must be closed before the procedure runs on the same connection cn.
                dr01.Close()
                Dim cmd_pd As New SqlClient.SqlCommand(SQL01, cn)
                ' Allows the procedure up to 300 seconds instead of the default 30.
                cmd_pd.CommandTimeout = 300
                EXEC_ORDER_C_WEEK = cmd_pd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs SP_PROD_ORDER_C_WEEK_001 with Condition as its argument list. It uses the same
    ''' 300-second timeout and returns the row count reported by ExecuteNonQuery, or -1 on error.
    ''' </summary>
    Public Function EXEC_ORDER_C_WEEK_001(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Try
            Dim SQL01 As String
            If CondUse = True Then
                SQL01 = " EXEC [SP_PROD_ORDER_C_WEEK_001] " & Condition
            End If
            Dim cmd_pd As New SqlClient.SqlCommand(SQL01, cn)
            cmd_pd.CommandTimeout = 300
            EXEC_ORDER_C_WEEK_001 = cmd_pd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Builds, but does not run, the INSERT text for one row, so the caller can batch or run it
    ''' later. String values are quoted after each ' is doubled, so O'NEIL becomes 'O''NEIL'. It
    ''' returns "-1" instead of SQL if building fails.
    ''' </summary>
    Public Function INSERT_ORDER_C_WEEK_SQL(ByVal zORDER_C_WEEK As T_ORDER_C_WEEK_AREA) As String
        Try
            Dim SQL01 As String

            '널 0처리
            Call NULL_ZERO(zORDER_C_WEEK)

            SQL01 = " INSERT INTO T_ORDER_C_WEEK "
            SQL01 = SQL01 & " ( "
            SQL01 = SQL01 & " COM_CODE,"
            SQL01 = SQL01 & " PO_NO,"
            SQL01 = SQL01 & " WS_SERL,"
            SQL01 = SQL01 & " NAME_NO,"
            SQL01 = SQL01 & " JDATE,"
            SQL01 = SQL01 & " WEEK,"
            SQL01 = SQL01 & " SUB_COM,"
            SQL01 = SQL01 & " OUT_COM,"
            SQL01 = SQL01 & " PRCCD,"
            SQL01 = SQL01 & " SDATE,"
            SQL01 = SQL01 & " EDATE,"
            SQL01 = SQL01 & " OWGT,"
            SQL01 = SQL01 & " GPYD,"
            SQL01 = SQL01 & " IN_SANO,"
            SQL01 = SQL01 & " IN_DATE"
            SQL01 = SQL01 & " ) VALUES ( "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.COM_CODE, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.PO_NO, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.WS_SERL, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.NAME_NO, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.JDATE, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.WEEK, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.SUB_COM, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.OUT_COM, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.PRCCD, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.SDATE, "'", "''") & "', "
            SQL01 = SQL01 & "  '" & Replace(zORDER_C_WEEK.EDATE, "'", "''") & "', "
            ' OWGT and GPYD are written unquoted, using their default string form, so GPYD must
            ' hold numeric text. NULL_ZERO turns a blank GPYD into "0" first.
            SQL01 = SQL01 & "   " & zORDER_C_WEEK.OWGT & " , "
            SQL01 = SQL01 & "   " & zORDER_C_WEEK.GPYD & " , "
            SQL01 = SQL01 & "  '" & Replace(Pub.SAN, "'", "''") & "', "
            SQL01 = SQL01 & "   GETDATE()  "
            SQL01 = SQL01 & " ) "
            Return SQL01

        Catch ex As Exception
            MsgBox(ex.Message, , "INSERT_ORDER_C_WEEK")
            Return "-1"
        End Try


    End Function


    ''' <summary>
    ''' FCAST 월매출계획 WEEK 테이블 INSERT/UPDATE 처리
    ''' </summary>
    Public Function INSERT_UPDATE_ORDER_C_WEEK(ByVal FILENO As String) As Boolean
        Try
            Dim SQL01 As String
            Dim dr As DataRow = Nothing

            SQL01 = " SELECT * FROM T_ORDER_C_WEEK A WHERE EXISTS ( "
            SQL01 = SQL01 & " SELECT * FROM ( "
            ' The FILENO literal has each ' doubled so that a quote in the value cannot end the
            ' string early.
            SQL01 = SQL01 & " SELECT FILENO,FBNO,CBNO,MAX(JDATE) JDATE FROM T_ORDER_C_WEEK  WHERE FILENO = '" & Replace(FILENO, "'", "''") & "' "
            SQL01 = SQL01 & " GROUP BY  FILENO,FBNO,CBNO)  Z "
            SQL01 = SQL01 & " WHERE A.FILENO = Z.FILENO AND A.FBNO = Z.FBNO AND A.CBNO = Z.CBNO AND A.JDATE = Z.JDATE) "

            ' The results go into DS01 and the commands into cmd rather than locals, so whatever
            ' those held before is replaced.
            DS01 = SqlDS(SQL01, cn)
            If DS01.Tables(0).Rows.Count = 0 Then Return False

            For Each dr In DS01.Tables(0).Rows
                ' If the latest row is already dated Pub.DAT, its three quantities are zeroed in
                ' place. Otherwise a new row dated Pub.DAT is added, copying the other columns
                ' with zero quantities. Either way each group ends up with a zero-quantity row for
                ' Pub.DAT.
                If dr("JDATE") = Pub.DAT Then
                    SQL01 = " UPDATE T_ORDER_C_WEEK SET "
                    SQL01 = SQL01 & "    OWGT       =  " & 0 & " , "
                    SQL01 = SQL01 & "    OYDS       =  " & 0 & " , "
                    SQL01 = SQL01 & "    OMTS       =  " & 0 & "   "
                    SQL01 = SQL01 & " WHERE FILENO	= @FILENO "
                    SQL01 = SQL01 & "   AND FBNO	= @FBNO "
                    SQL01 = SQL01 & "   AND CBNO	= @CBNO "
                    SQL01 = SQL01 & "   AND JDATE	= @JDATE "
                    cmd = New SqlClient.SqlCommand(SQL01, cn)
                    cmd.Parameters.AddWithValue("@FILENO", ParamValue(dr("FILENO")))
                    cmd.Parameters.AddWithValue("@FBNO", ParamValue(dr("FBNO")))
                    cmd.Parameters.AddWithValue("@CBNO", ParamValue(dr("CBNO")))
                    cmd.Parameters.AddWithValue("@JDATE", ParamValue(dr("JDATE")))
                    ' Each statement commits on its own with no transaction around the loop. If a
                    ' later row fails, the groups already updated or inserted stay changed and the
                    ' function returns False.
                    cmd.ExecuteNonQuery()
                Else
                    SQL01 = " INSERT INTO T_ORDER_C_WEEK "
                    SQL01 = SQL01 & " ( "
                    SQL01 = SQL01 & " FILENO,"
                    SQL01 = SQL01 & " FBNO,"
                    SQL01 = SQL01 & " CBNO,"
                    SQL01 = SQL01 & " JDATE,"
                    SQL01 = SQL01 & " WEEK,"
                    SQL01 = SQL01 & " OGCODE,"
                    SQL01 = SQL01 & " PRCCD,"
                    SQL01 = SQL01 & " SDATE,"
                    SQL01 = SQL01 & " EDATE,"
                    SQL01 = SQL01 & " OWGT,"
                    SQL01 = SQL01 & " OYDS,"
                    SQL01 = SQL01 & " OMTS,"
                    SQL01 = SQL01 & " GPYD,"
                    SQL01 = SQL01 & " IN_SANO,"
                    SQL01 = SQL01 & " IN_DATE"
                    SQL01 = SQL01 & " ) VALUES ( "
                    SQL01 = SQL01 & "  @FILENO, "
                    SQL01 = SQL01 & "  @FBNO, "
                    SQL01 = SQL01 & "  @CBNO, "
                    SQL01 = SQL01 & "  @JDATE, "
                    SQL01 = SQL01 & "  @WEEK, "
                    SQL01 = SQL01 & "  @OGCODE, "
                    SQL01 = SQL01 & "  @PRCCD, "
                    SQL01 = SQL01 & "  @SDATE, "
                    SQL01 = SQL01 & "  @EDATE, "
                    SQL01 = SQL01 & "   " & 0 & " , "
                    SQL01 = SQL01 & "   " & 0 & " , "
                    SQL01 = SQL01 & "   " & 0 & " , "
                    SQL01 = SQL01 & "   @GPYD , "
                    SQL01 = SQL01 & "  @IN_SANO, "
                    SQL01 = SQL01 & "   GETDATE()  "
                    SQL01 = SQL01 & " ) "
                    cmd = New SqlClient.SqlCommand(SQL01, cn)
                    cmd.Parameters.AddWithValue("@FILENO", ParamValue(dr("FILENO")))
                    cmd.Parameters.AddWithValue("@FBNO", ParamValue(dr("FBNO")))
                    cmd.Parameters.AddWithValue("@CBNO", ParamValue(dr("CBNO")))
                    ' The new row's JDATE is Pub.DAT instead of the source row's date. That makes
                    ' it the latest row of its group, so a second call with the same Pub.DAT finds
                    ' it and takes the UPDATE branch instead of inserting again.
                    cmd.Parameters.AddWithValue("@JDATE", ParamValue(Pub.DAT))
                    cmd.Parameters.AddWithValue("@WEEK", ParamValue(dr("WEEK")))
                    cmd.Parameters.AddWithValue("@OGCODE", ParamValue(dr("OGCODE")))
                    cmd.Parameters.AddWithValue("@PRCCD", ParamValue(dr("PRCCD")))
                    cmd.Parameters.AddWithValue("@SDATE", ParamValue(dr("SDATE")))
                    cmd.Parameters.AddWithValue("@EDATE", ParamValue(dr("EDATE")))
                    cmd.Parameters.AddWithValue("@GPYD", ParamValue(dr("GPYD")))
                    cmd.Parameters.AddWithValue("@IN_SANO", ParamValue(Pub.SAN))
                    cmd.ExecuteNonQuery()
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "INSERT_UPDATE_ORDER_C_WEEK")
            Return False
        End Try
    End Function


End Module
