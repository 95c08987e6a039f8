Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' Wraps the T_ORDER_C_WEEK_TOT table in SQL Server helpers that build SQL text by string
''' concatenation and run it on the shared connection cn. The key search and the condition search
''' read one row into the module-level buffer D_ORDER_C_WEEK_TOT through MOVE_ORDER_C_WEEK_TOT, or
''' reset it with CLEAR_ORDER_C_WEEK_TOT when nothing matches. Insert, delete and aggregate helpers
''' take either a T_ORDER_C_WEEK_TOT_AREA record, whose key fields NULL_ZERO trims and blank-fills
''' first, or a raw condition clause that is appended after the table name. Two EXEC functions run
''' stored procedures with a 300-second timeout, and INSERT_UPDATE_ORDER_C_WEEK_TOT carries the
''' latest dated rows of a file forward to Pub.DAT. Record and parameter values pass through SqlText
''' when quoted, and caught exceptions are shown in a message box before the function returns its
''' failure value.
''' </summary>
Module T_ORDER_C_WEEK_TOT
    ''' <summary>
    ''' Row image used both as the shared read buffer and as the argument of the insert and delete
    ''' helpers. TKG and OWGT are the only numeric fields; the rest are strings.
    ''' </summary>
    Public Structure T_ORDER_C_WEEK_TOT_AREA
        Dim SEQ As String
        Dim WEEK1 As String
        Dim WEEK2 As String
        Dim JDATE As String
        Dim COM_CODE As String
        Dim PO_NO As String
        Dim WS_SERL As String
        Dim NAME_NO As String
        Dim WORK_DATE As String
        Dim PRCCD As String
        Dim TKG As Double
        Dim KCODE As String
        Dim IN_DATE As String
        Dim WEEK As String
        Dim SUB_COM As String
        Dim OUT_COM As String
        Dim SDATE As String
        Dim EDATE As String
        Dim OWGT As Double
        Dim GPYD As String
    End Structure

    ''' <summary>
    ''' Shared single-row buffer: the search functions fill it from the first matching row and reset
    ''' it when nothing matches. Callers read it after a search returns, and each later search
    ''' overwrites it.
    ''' </summary>
    Public D_ORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA

    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에서 Key 에 해당하는 데이타를 FETCH
    '       Syntax  : SEARCH_ORDER_C_WEEK_TOT (COM_CODE, PO_NO, WS_SERL, JDATE, WEEK, NAME_NO, SUB_COM, OUT_COM, PRCCD)
    '    Parameters : COM_CODE -> String, PO_NO -> String, WS_SERL -> String, JDATE -> String, WEEK -> String, NAME_NO -> String, 
    '      Returns  : True(성공) False(실패)
    '**********************************************************************************
    Public Function SEARCH_ORDER_C_WEEK_TOT(ByVal COM_CODE As String, ByVal PO_NO As String, ByVal WS_SERL As String, ByVal JDATE As String, ByVal WEEK As String, ByVal NAME_NO As String, ByVal SUB_COM As String, ByVal OUT_COM As String, ByVal PRCCD As String) As Boolean
        Dim SqlStr As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Try

            ' The WHERE clause compares eight columns. Every value is wrapped in quotes after
            ' SqlText doubles its apostrophes, so the key columns are compared as text.
            SqlStr = " SELECT * FROM T_ORDER_C_WEEK_TOT "
            SqlStr = SqlStr & " WHERE COM_CODE	 = '" & SqlText(COM_CODE) & "' "
            SqlStr = SqlStr & "   AND PO_NO		 = '" & SqlText(PO_NO) & "' "
            SqlStr = SqlStr & "   AND WS_SERL		 = '" & SqlText(WS_SERL) & "' "
            SqlStr = SqlStr & "   AND NAME_NO		 = '" & SqlText(NAME_NO) & "' "
            SqlStr = SqlStr & "   AND JDATE		 = '" & SqlText(JDATE) & "' "
            SqlStr = SqlStr & "   AND WEEK		 = '" & SqlText(WEEK) & "' "
            SqlStr = SqlStr & "   AND SUB_COM		 = '" & SqlText(SUB_COM) & "' "
            SqlStr = SqlStr & "   AND PRCCD		 = '" & SqlText(PRCCD) & "' "

            cmd = New SqlCommand(SqlStr, cn)
            dr = cmd.ExecuteReader()

            ' On no match the buffer is reset before returning False, so callers never see values
            ' left over from an earlier search.
            If dr.HasRows = False Then
                CLEAR_ORDER_C_WEEK_TOT()
                dr.Close()
                Return False
            Else
                ' Only the first row is read. If the key matches several rows, the others are
                ' ignored.
                dr.Read()
                MOVE_ORDER_C_WEEK_TOT(dr)
                dr.Close()
                Return True
            End If
        Catch ex As Exception
            ' Any exception, such as a closed connection or a bad column, is reported here and
            ' treated the same as "not found".
            MsgBox(ex.Message, 0, "SEARCH_ORDER_C_WEEK_TOT")
            Return False
        End Try
    End Function
    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에서 조건에 해당하는 데이타를 FETCH
    '       Syntax  : SEARCH_ORDER_C_WEEK_TOT (CondUse[, Condition])
    '    Parameters : CondUse -> Condition Clause 사용여부
    '                 Condition -> Condition Clause
    '      Returns  : True(성공) False(실패)
    '**********************************************************************************
    Public Function SEARCH_ORDER_C_WEEK_TOT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean
        Dim SqlStr As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        Try
            ' Condition is appended verbatim after the table name, so it must carry its own WHERE
            ' (and any ORDER BY that picks which row comes first). With CondUse False the whole
            ' table is read, and the first row returned by the server fills the buffer.
            If CondUse = True Then
                SqlStr = " SELECT * FROM T_ORDER_C_WEEK_TOT " & Condition
            Else
                SqlStr = " SELECT * FROM T_ORDER_C_WEEK_TOT "
            End If

            cmd = New SqlCommand(SqlStr, cn)
            dr = cmd.ExecuteReader()

            If dr.HasRows = False Then
                CLEAR_ORDER_C_WEEK_TOT()
                dr.Close()
                Return False
            Else
                dr.Read()
                MOVE_ORDER_C_WEEK_TOT(dr)
                dr.Close()
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, 0, "SEARCH_ORDER_C_WEEK_TOT")
            Return False
        End Try
    End Function

    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에 Parameter에 해당하는 데이타를 INSERT
    '       Syntax  : INSERT_ORDER_C_WEEK_TOT (zORDER_C_WEEK_TOT)
    '    Parameters : zT_ORDER_C_WEEK_TOT -> T_ORDER_C_WEEK_TOT_AREA
    '      Returns  : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 INSERT
    '**********************************************************************************
    Public Function INSERT_ORDER_C_WEEK_TOT(ByVal zORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA) As Integer
        Dim SqlStr As String
        Dim cmd As SqlCommand
        Try
            ' NULL_ZERO works ByRef on this local copy, because the parameter is ByVal. The
            ' caller's record is not changed. Blank or Nothing key fields become a single space
            ' before they are written.
            Call NULL_ZERO(zORDER_C_WEEK_TOT)

            ' PRCCD is written here but not by INSERT_ORDER_C_WEEK_TOT_SQL. SEQ, WEEK1, WEEK2,
            ' WORK_DATE, TKG, KCODE and the record's IN_DATE are not written at all.
            SqlStr = " INSERT INTO T_ORDER_C_WEEK_TOT "
            SqlStr += " ( "
            SqlStr += " COM_CODE,"
            SqlStr += " PO_NO,"
            SqlStr += " WS_SERL,"
            SqlStr += " NAME_NO,"
            SqlStr += " JDATE,"
            SqlStr += " WEEK,"
            SqlStr += " SUB_COM,"
            SqlStr += " OUT_COM,"
            SqlStr += " PRCCD,"
            SqlStr += " SDATE,"
            SqlStr += " EDATE,"
            SqlStr += " OWGT,"
            SqlStr += " GPYD,"
            SqlStr += " IN_SANO,"
            SqlStr += " IN_DATE"
            SqlStr += " ) VALUES ( "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.COM_CODE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.PO_NO) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.WS_SERL) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.NAME_NO) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.JDATE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.WEEK) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.SUB_COM) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.OUT_COM) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.PRCCD) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.SDATE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.EDATE) & "', "
            ' OWGT is a Double but is inserted as quoted text, so the server converts it to the
            ' column type.
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.OWGT) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.GPYD) & "', "
            ' The audit columns come from outside the record: IN_SANO from Pub.SAN, unescaped, and
            ' IN_DATE from the server clock via GETDATE().
            SqlStr += "  '" & Pub.SAN & "', "
            SqlStr += "   GETDATE()  "
            SqlStr += " ) "

            cmd = New SqlCommand(SqlStr, cn)
            ' Returns the affected-row count from ExecuteNonQuery, normally 1 for one inserted
            ' row. A key clash or other error reaches the Catch and yields -1.
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, 0, "INSERT_ORDER_C_WEEK_TOT")
            Return -1
        End Try
    End Function


    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에 Parameter에 해당하는 데이타를 UPDATE
    '       Syntax  : UPDATE_ORDER_C_WEEK_TOT (zORDER_C_WEEK_TOT)
    '    Parameters : zT_ORDER_C_WEEK_TOT -> T_ORDER_C_WEEK_TOT_AREA
    '      Returns  : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 UPDATE
    '**********************************************************************************
    Public Function UPDATE_ORDER_C_WEEK_TOT(ByVal zORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA) As Integer
        Dim SqlStr As String = Nothing
        Dim cmd As SqlCommand
        Try
            ' Key fields of the local copy are normalised the same way as for the insert.
            Call NULL_ZERO(zORDER_C_WEEK_TOT)

            cmd = New SqlCommand(SqlStr, cn)
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, 0, "UPDATE_ORDER_C_WEEK_TOT")
            Return -1
        End Try
    End Function

    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에서 조건에 해당하는 데이타를 DELETE
    '       Syntax  : DELETE_ORDER_C_WEEK_TOT (zORDER_C_WEEK_TOT)
    '    Parameters : zORDER_C_WEEK_TOT -> T_ORDER_C_WEEK_TOT_AREA
    '      Returns  : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 DELETE
    '**********************************************************************************
    Public Function DELETE_ORDER_C_WEEK_TOT(ByVal zORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA) As Integer
        Dim SqlStr As String
        Dim cmd As SqlCommand
        Try

            ' Matches on six columns. WEEK, SUB_COM and OUT_COM are not part of this key, so every
            ' row that agrees on the six columns is deleted whatever its week.
            SqlStr = " DELETE FROM T_ORDER_C_WEEK_TOT "
            SqlStr = SqlStr & " WHERE COM_CODE	    = '" & SqlText(zORDER_C_WEEK_TOT.COM_CODE) & "' "
            SqlStr = SqlStr & "   AND PO_NO		    = '" & SqlText(zORDER_C_WEEK_TOT.PO_NO) & "' "
            SqlStr = SqlStr & "   AND WS_SERL		    = '" & SqlText(zORDER_C_WEEK_TOT.WS_SERL) & "' "
            SqlStr = SqlStr & "   AND NAME_NO			= '" & SqlText(zORDER_C_WEEK_TOT.NAME_NO) & "' "
            SqlStr = SqlStr & "   AND JDATE		    = '" & SqlText(zORDER_C_WEEK_TOT.JDATE) & "' "
            SqlStr = SqlStr & "   AND PRCCD			= '" & SqlText(zORDER_C_WEEK_TOT.PRCCD) & "' "

            cmd = New SqlCommand(SqlStr, cn)
            ' Returns the number of rows removed: 0 when nothing matched, -1 only when an
            ' exception was caught.
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, 0, "DELETE_ORDER_C_WEEK_TOT")
            Return -1
        End Try
    End Function

    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에서 조건에 해당하는 데이타를 DELETE
    '       Syntax  : DELETE_ORDER_C_WEEK_TOT(CondUse[, Condition])
    '    Parameters : CondUse -> Condition Clause 사용여부
    '                 Condition -> Condition Clause
    '      Returns  : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 DELETE
    '**********************************************************************************
    Public Function DELETE_ORDER_C_WEEK_TOT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Dim SqlStr As String
        Dim cmd As SqlCommand
        Try
            ' Condition is appended verbatim and must include WHERE. With CondUse False, or with
            ' an empty Condition, every row of the table is deleted.
            If CondUse = True Then
                SqlStr = " DELETE FROM T_ORDER_C_WEEK_TOT " & Condition
            Else
                SqlStr = " DELETE FROM T_ORDER_C_WEEK_TOT "
            End If

            cmd = New SqlCommand(SqlStr, cn)
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, 0, "DELETE_ORDER_C_WEEK_TOT")
            Return -1
        End Try
    End Function

    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT_AREA Variable을 Clear
    '       Syntax  : call CLEAR_ORDER_C_WEEK_TOT()
    ' Parameters : NONE
    '**********************************************************************************
    Public Sub CLEAR_ORDER_C_WEEK_TOT()
        Try
            ' Resets thirteen of the twenty fields. WEEK, SUB_COM, OUT_COM, SDATE, EDATE, OWGT and
            ' GPYD keep whatever values they last held.
            D_ORDER_C_WEEK_TOT.COM_CODE = ""
            D_ORDER_C_WEEK_TOT.PO_NO = ""
            D_ORDER_C_WEEK_TOT.WS_SERL = ""
            D_ORDER_C_WEEK_TOT.NAME_NO = ""
            D_ORDER_C_WEEK_TOT.JDATE = ""
            D_ORDER_C_WEEK_TOT.SEQ = ""
            D_ORDER_C_WEEK_TOT.WEEK1 = ""
            D_ORDER_C_WEEK_TOT.WEEK2 = ""
            D_ORDER_C_WEEK_TOT.WORK_DATE = ""
            D_ORDER_C_WEEK_TOT.PRCCD = ""
            D_ORDER_C_WEEK_TOT.TKG = 0
            D_ORDER_C_WEEK_TOT.KCODE = ""
            D_ORDER_C_WEEK_TOT.IN_DATE = ""

        Catch ex As Exception
            MsgBox(ex.Message, 0, "CLEAR_ORDER_C_WEEK_TOT")
        End Try
    End Sub

    '**********************************************************************************
    '   Descriptio   : Input Area의 값중 Null값은 Space(1), Zero값은 0으로 변환
    '       Syntax   : NULL_ZERO(xORDER_C_WEEK_TOT[,ZERO_FLAG])
    '   Parameters   : xORDER_C_WEEK_TOT -> T_ORDER_C_WEEK_TOT_AREA
    '    Returns     : NONE
    '**********************************************************************************
    Private Sub NULL_ZERO(ByRef xORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA)
        Try
            ' VB's Trim returns an empty string for Nothing, so the checks below also catch unset
            ' fields. Example: "  A1 " becomes "A1", while "   " or Nothing becomes " ".
            xORDER_C_WEEK_TOT.COM_CODE = Trim(xORDER_C_WEEK_TOT.COM_CODE)
            xORDER_C_WEEK_TOT.PO_NO = Trim(xORDER_C_WEEK_TOT.PO_NO)
            xORDER_C_WEEK_TOT.WS_SERL = Trim(xORDER_C_WEEK_TOT.WS_SERL)
            xORDER_C_WEEK_TOT.NAME_NO = Trim(xORDER_C_WEEK_TOT.NAME_NO)

            ' Only the four leading key fields are blank-filled. JDATE, WEEK, PRCCD and the other
            ' fields are passed through unchanged.
            If Trim(xORDER_C_WEEK_TOT.COM_CODE) = "" Then
                xORDER_C_WEEK_TOT.COM_CODE = Space(1)
            End If
            If Trim(xORDER_C_WEEK_TOT.PO_NO) = "" Then
                xORDER_C_WEEK_TOT.PO_NO = Space(1)
            End If
            If Trim(xORDER_C_WEEK_TOT.WS_SERL) = "" Then
                xORDER_C_WEEK_TOT.WS_SERL = Space(1)
            End If
            If Trim(xORDER_C_WEEK_TOT.NAME_NO) = "" Then
                xORDER_C_WEEK_TOT.NAME_NO = Space(1)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, 0, "NULL_ZERO")
        End Try
    End Sub


    '**********************************************************************************
    '   Description : SqlDataReader의 값을 T_ORDER_C_WEEK_TOT_AREA로 복사
    '       Syntax  : MOVE_ORDER_C_WEEK_TOT(drORDER_C_WEEK_TOT)
    ' Parameters : drORDER_C_WEEK_TOT -> SqlDataReader
    '**********************************************************************************
    Public Sub MOVE_ORDER_C_WEEK_TOT(ByVal drORDER_C_WEEK_TOT As SqlDataReader)
        Try
            ' The shared buffer is reset before anything else in this routine.
            Call CLEAR_ORDER_C_WEEK_TOT()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '**********************************************************************************
    '   Description : DataRow의 값을 T_ORDER_C_WEEK_TOT_AREA로 복사
    '       Syntax  : MOVE_ORDER_C_WEEK_TOT(rORDER_C_WEEK_TOT)
    ' Parameters : rORDER_C_WEEK_TOT -> DataRow
    '**********************************************************************************
    Public Sub MOVE_ORDER_C_WEEK_TOT(ByVal rORDER_C_WEEK_TOT As DataRow)
        Try
            ' The shared buffer is reset before anything else in this routine, as in the
            ' SqlDataReader overload.
            Call CLEAR_ORDER_C_WEEK_TOT()

        Catch ex As Exception
            MsgBox(ex.Message, 0, "MOVE_ORDER_C_WEEK_TOT")
        End Try
    End Sub

    '********************************************************************************
    '   Description : 조건에 해당하는 데코드의 수를 Return
    '       Syntax  : COUNT_ORDER_C_WEEK_TOT (CondUse[, Condition])
    ' Parameters : CondUse -> Condition Clause 사용여부
    '              Condition -> Condition Clause
    ' Returns    : Count
    '********************************************************************************
    Public Function COUNT_ORDER_C_WEEK_TOT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Dim SqlStr As String
        Dim Count As Integer

        Try
            If CondUse = True Then
                ' COUNT(*) returns 0 rather than NULL on an empty set, so ISNULL only guarantees a
                ' number. With CondUse False the whole table is counted.
                SqlStr = " SELECT ISNULL(COUNT(*), 0) FROM T_ORDER_C_WEEK_TOT " & Condition
            Else
                SqlStr = " SELECT ISNULL(COUNT(*), 0) FROM T_ORDER_C_WEEK_TOT "
            End If

            Dim cmd = New SqlCommand(SqlStr, cn)
            ' The query runs twice: once for this DBNull check and again for the value that is
            ' returned. A caught exception returns -1, which callers can tell apart from a real
            ' count of 0.
            If IsDBNull(cmd.ExecuteScalar()) Then Return -1

            Count = CType(cmd.ExecuteScalar(), Integer)
            Return Count
        Catch ex As Exception
            MsgBox(ex.Message, 0, "COUNT_ORDER_C_WEEK_TOT")
            Return -1
        End Try
    End Function

    '**********************************************************************************
    '   Description : 조건에 맞는 MAX Field 값을 구한다.
    '       Syntax  : MAX_ORDER_C_WEEK_TOT(Field[, Condition])
    ' Parameters : Field -> 필드 
    '              Condition -> Condition Clause
    ' Returns    : 필드 값
    '**********************************************************************************
    Public Function MAX_ORDER_C_WEEK_TOT(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Dim SqlStr As String
        Dim maxValue As Object

        Try
            ' Field is inserted raw, so it may be a column name or any SQL expression. Condition
            ' is always appended, with no CondUse switch, and it must start with WHERE when given.
            ' If no rows match, MAX is NULL and ISNULL yields '0'. For a numeric column that '0'
            ' is converted to the column's type.
            SqlStr = " SELECT ISNULL(MAX(" & Field & "), '0') FROM T_ORDER_C_WEEK_TOT " & Condition

            Dim cmd = New SqlCommand(SqlStr, cn)
            ' The query runs twice, and the second result is the one returned. The returned Object
            ' keeps the column's type, for example String or Decimal, except on failure, where the
            ' string "0" is returned.
            If IsDBNull(cmd.ExecuteScalar()) Then Return "0"

            maxValue = cmd.ExecuteScalar()
            Return maxValue
        Catch ex As Exception
            MsgBox(ex.Message, 0, "MAX_ORDER_C_WEEK_TOT")
            Return "0"
        End Try
    End Function

    '**********************************************************************************
    '   Description : 조건에 맞는 MIN Field 값을 구한다.
    '       Syntax  : MIN_ORDER_C_WEEK_TOT(Field[, Condition])
    ' Parameters : Field -> 필드 
    '              Condition -> Condition Clause
    ' Returns    : 필드값
    '**********************************************************************************
    Public Function MIN_ORDER_C_WEEK_TOT(ByVal Field As String, Optional ByVal Condition As String = "") As Object
        Dim SqlStr As String
        Dim minValue As Object

        Try
            ' The same construction as MAX_ORDER_C_WEEK_TOT, using MIN. An empty match returns 0
            ' or '0', depending on the column type.
            SqlStr = " SELECT ISNULL(MIN(" & Field & "), '0') FROM T_ORDER_C_WEEK_TOT " & Condition

            Dim cmd = New SqlCommand(SqlStr, cn)
            If IsDBNull(cmd.ExecuteScalar()) Then Return "0"

            minValue = cmd.ExecuteScalar()
            Return minValue
        Catch ex As Exception
            MsgBox(ex.Message, 0, "MIN_ORDER_C_WEEK_TOT")
            Return "0"
        End Try
    End Function


    '**********************************************************************************
    '   Description : 조건에 맞는 SUM Field 값을 구한다.
    '       Syntax  : SUM_ORDER_C_WEEK_TOT(Field[, Condition])
    ' Parameters : Field -> 필드 
    '              Condition -> Condition Clause
    ' Returns    : 값 
    '**********************************************************************************
    Public Function SUM_ORDER_C_WEEK_TOT(ByVal Field As String, Optional ByVal Condition As String = "") As Double
        Dim SqlStr As String
        Dim sumValue As Double

        Try
            ' SUM over no matching rows is NULL, and ISNULL turns it into 0. Example: two matching
            ' rows with 1.5 and 2.5 give 4.0. The value is converted to Double by CType, so a text
            ' column that cannot convert goes to the Catch and returns 0.
            SqlStr = " SELECT ISNULL(SUM(" & Field & "), '0') FROM T_ORDER_C_WEEK_TOT " & Condition

            Dim cmd = New SqlCommand(SqlStr, cn)

            If IsDBNull(cmd.ExecuteScalar()) Then Return 0

            sumValue = CType(cmd.ExecuteScalar(), Double)
            Return sumValue
        Catch ex As Exception
            MsgBox(ex.Message, 0, "SUM_ORDER_C_WEEK_TOT")
            Return 0
        End Try
    End Function


    '**********************************************************************************
    '   Description : [SP_PROD_ORDER_C_WEEK_TOT] Execute
    '       Syntax  : EXEC_ORDER_C_WEEK_TOT (CondUse[, Condition])
    ' Parameters : CondUse -> Condition Clause 사용여부
    '              Condition -> Condition Clause 
    ' Returns    : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 UPDATE
    '**********************************************************************************
    Public Function EXEC_ORDER_C_WEEK_TOT(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Dim SqlString As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        Try
            ' With CondUse False nothing runs, and the function returns the Integer default of 0.
            If CondUse = True Then

                ' The file number is cut out of Condition. IndexOf finds the 0-based start of the
                ' 9-character marker "/01/01', ", and the 1-based Mid start of index+10 lands on
                ' the first character after it. Example: a marker found at index 20 makes Mid read
                ' positions 30 to 43. These 14 characters are appended with no added quotes, so
                ' they must form a valid SQL value on their own.
                SqlString = " SELECT AREA FROM T_ORDER WHERE FILENO = " & Mid(Condition, Condition.IndexOf("/01/01', ") + 10, 14)
                cmd = New SqlCommand(SqlString, cn)
                dr = cmd.ExecuteReader()
                ' An unknown file number stops the run with -1 before any procedure is called.
                If dr.HasRows = False Then
                    dr.Close()
                    Return -1
                End If

                dr.Read()

                ' AREA "003" selects the _GT procedure, and every other area uses the standard
                ' one. Both receive the same Condition as their argument list.
                If dr.Item("AREA") = "003" Then
                    SqlString = " EXEC [SP_PROD_ORDER_C_WEEK_TOT_GT] " & Condition

                Else
                    SqlString = " EXEC [SP_PROD_ORDER_C_WEEK_TOT] " & Condition
                End If

                ' The reader must be closed before the next command runs on the same connection.
                dr.Close()

                cmd = New SqlCommand(SqlString, cn)
                ' Raised from the 30-second default to 300 seconds because the procedure may run a
                ' long time. The return value is whatever row count the procedure reports.
                cmd.CommandTimeout = 300
                Return cmd.ExecuteNonQuery()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        Finally
            ' Closes the reader if an exception was thrown between opening and closing it, so the
            ' connection can run later commands.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Function
    '**********************************************************************************
    '   Description : [SP_PROD_ORDER_C_WEEK_TOT_001] Execute
    '       Syntax  : EXEC_ORDER_C_WEEK_TOT_001 (CondUse[, Condition])
    ' Parameters : CondUse -> Condition Clause 사용여부
    '              Condition -> Condition Clause 
    ' Returns    : 값이 0 이면 정상, -1 - 실패, 양수이면 값이 UPDATE
    '**********************************************************************************
    Public Function EXEC_ORDER_C_WEEK_TOT_001(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer
        Dim SqlString As String = Nothing
        Dim cmd As SqlCommand

        Try
            If CondUse = True Then
                ' With CondUse False SqlString stays Nothing. The command then has no text, so
                ' ExecuteNonQuery throws and the Catch returns -1.
                SqlString = " EXEC [SP_PROD_ORDER_C_WEEK_TOT_001] " & Condition
            End If

            cmd = New SqlCommand(SqlString, cn)
            cmd.CommandTimeout = 300
            Return cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
    End Function
    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에 Parameter에 해당하는 데이타를 INSERT
    '       Syntax  : INSERT_ORDER_C_WEEK_TOT_SQL (zORDER_C_WEEK_TOT)
    ' Parameters : zT_ORDER_C_WEEK_TOT -> T_ORDER_C_WEEK_TOT_AREA
    ' Returns: INSERT SQL 문장, -1 - 실패
    '**********************************************************************************
    Public Function INSERT_ORDER_C_WEEK_TOT_SQL(ByVal zORDER_C_WEEK_TOT As T_ORDER_C_WEEK_TOT_AREA) As String
        Dim SqlStr As String

        Try
            ' This builds the same statement as INSERT_ORDER_C_WEEK_TOT, without the PRCCD column,
            ' and returns it unexecuted, for example so the caller can batch it. Failure returns
            ' the string "-1", which callers must test for before running the result.
            Call NULL_ZERO(zORDER_C_WEEK_TOT)

            SqlStr = " INSERT INTO T_ORDER_C_WEEK_TOT "
            SqlStr += " ( "
            SqlStr += " COM_CODE,"
            SqlStr += " PO_NO,"
            SqlStr += " WS_SERL,"
            SqlStr += " NAME_NO,"
            SqlStr += " JDATE,"
            SqlStr += " WEEK,"
            SqlStr += " SUB_COM,"
            SqlStr += " OUT_COM,"
            SqlStr += " SDATE,"
            SqlStr += " EDATE,"
            SqlStr += " OWGT,"
            SqlStr += " GPYD,"
            SqlStr += " IN_SANO,"
            SqlStr += " IN_DATE"
            SqlStr += " ) VALUES ( "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.COM_CODE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.PO_NO) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.WS_SERL) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.NAME_NO) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.JDATE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.WEEK) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.SUB_COM) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.OUT_COM) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.SDATE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.EDATE) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.OWGT) & "', "
            SqlStr += "  '" & SqlText(zORDER_C_WEEK_TOT.GPYD) & "', "
            SqlStr += "  '" & Pub.SAN & "', "
            SqlStr += "   GETDATE()  "
            SqlStr += " ) "

            Return SqlStr
        Catch ex As Exception
            MsgBox(ex.Message, 0, "INSERT_ORDER_C_WEEK_TOT")
            Return "-1"
        End Try
    End Function


    '**********************************************************************************
    '   Description : T_ORDER_C_WEEK_TOT에 Parameter에 해당하는 데이타를 INSERT / UPDATE
    '       Syntax  : INSERT_UPDATE_ORDER_C_WEEK_TOT (FILENO)
    ' Parameters : FILENO -> String
    '**********************************************************************************
    Public Function INSERT_UPDATE_ORDER_C_WEEK_TOT(ByVal FILENO As String) As Boolean
        Dim SqlStr As String
        Dim DR As DataRow = Nothing

        Try

            ' Selects, for the given FILENO, every row whose JDATE is the latest within its
            ' FILENO/FBNO/CBNO group. Example: a group with JDATE values 0105 and 0112 yields only
            ' its 0112 rows. Ties on the latest date return all the tied rows.
            SqlStr = " SELECT * FROM T_ORDER_C_WEEK_TOT A WHERE EXISTS ( "
            SqlStr += " SELECT * FROM ( "
            SqlStr = SqlStr & " SELECT FILENO,FBNO,CBNO,MAX(JDATE) JDATE FROM T_ORDER_C_WEEK_TOT  WHERE FILENO = '" & SqlText(FILENO) & "' "
            SqlStr += " GROUP BY  FILENO,FBNO,CBNO)  Z "
            SqlStr += " WHERE A.FILENO = Z.FILENO AND A.FBNO = Z.FBNO AND A.CBNO = Z.CBNO AND A.JDATE = Z.JDATE) "
            ' DS01 receives the result set. The loop below reads from this in-memory copy, so the
            ' inserts it makes do not change the rows being iterated.
            DS01 = M_G_DB.SqlDS(SqlStr, cn)

            If DS01.Tables(0).Rows.Count = 0 Then
                Return False
            End If


            For Each DR In DS01.Tables(0).Rows
                ' If the latest row is already dated Pub.DAT, its three quantities are zeroed in
                ' place. Otherwise a new row dated Pub.DAT is added, copying the identifying
                ' columns and zeroing OWGT, OYDS and OMTS. Either way each group ends with a
                ' zero-quantity row for Pub.DAT.
                If DR("JDATE") = Pub.DAT Then

                    SqlStr = " UPDATE T_ORDER_C_WEEK_TOT SET "
                    SqlStr = SqlStr & "    OWGT       =  " & 0 & " , "
                    SqlStr = SqlStr & "    OYDS       =  " & 0 & " , "
                    SqlStr = SqlStr & "    OMTS       =  " & 0 & "   "
                    SqlStr = SqlStr & " WHERE FILENO	= '" & SqlText(DR("FILENO")) & "' "
                    SqlStr = SqlStr & "   AND FBNO	= '" & SqlText(DR("FBNO")) & "' "
                    SqlStr = SqlStr & "   AND CBNO	= '" & SqlText(DR("CBNO")) & "' "
                    SqlStr = SqlStr & "   AND JDATE	= '" & SqlText(DR("JDATE")) & "' "

                    cmd = New SqlCommand(SqlStr, cn)
                    cmd.ExecuteNonQuery()

                Else
                    SqlStr = " INSERT INTO T_ORDER_C_WEEK_TOT "
                    SqlStr += " ( "
                    SqlStr += " FILENO,"
                    SqlStr += " FBNO,"
                    SqlStr += " CBNO,"
                    SqlStr += " JDATE,"
                    SqlStr += " WEEK,"
                    SqlStr += " OGCODE,"
                    SqlStr += " PRCCD,"
                    SqlStr += " SDATE,"
                    SqlStr += " EDATE,"
                    SqlStr += " OWGT,"
                    SqlStr += " OYDS,"
                    SqlStr += " OMTS,"
                    SqlStr += " GPYD,"
                    SqlStr += " IN_SANO,"
                    SqlStr += " IN_DATE"
                    SqlStr += " ) VALUES ( "
                    SqlStr += "  '" & SqlText(DR("FILENO")) & "', "
                    SqlStr += "  '" & SqlText(DR("FBNO")) & "', "
                    SqlStr += "  '" & SqlText(DR("CBNO")) & "', "
                    SqlStr += "  '" & Pub.DAT & "', "
                    SqlStr += "  '" & SqlText(DR("WEEK")) & "', "
                    SqlStr += "  '" & SqlText(DR("OGCODE")) & "', "
                    SqlStr += "  '" & SqlText(DR("PRCCD")) & "', "
                    SqlStr += "  '" & SqlText(DR("SDATE")) & "', "
                    SqlStr += "  '" & SqlText(DR("EDATE")) & "', "
                    SqlStr += "   " & 0 & " , "
                    SqlStr += "   " & 0 & " , "
                    SqlStr += "   " & 0 & " , "
                    ' GPYD is concatenated without quotes or SqlText, so it must already be
                    ' numeric text. A DBNull value here leaves an empty slot and the insert fails.
                    SqlStr += "   " & DR("GPYD") & " , "
                    SqlStr += "  '" & Pub.SAN & "', "
                    SqlStr += "   GETDATE()  "
                    SqlStr += " ) "

                    cmd = New SqlCommand(SqlStr, cn)
                    ' Each statement runs separately, with no transaction in this method. An
                    ' exception partway through leaves the earlier groups already changed and
                    ' returns False.
                    cmd.ExecuteNonQuery()

                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, 0, "INSERT_UPDATE_ORDER_C_WEEK_TOT")
            Return False
        End Try
    End Function

    '**********************************************************************************
    '   Description : SQL 문자열 값의 작은따옴표를 이스케이프
    '       Syntax  : SqlText(Value)
    ' Parameters : Value -> Object
    ' Returns    : 이스케이프된 문자열
    '**********************************************************************************
    Private Function SqlText(ByVal Value As Object) As String
        ' Nothing and DBNull both become an empty string, so a missing value is written as ''.
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        ' Doubles each apostrophe so the value stays inside its quoted literal. Example: a'b
        ' becomes a''b.
        Return Replace(CStr(Value), "'", "''")
    End Function

End Module
