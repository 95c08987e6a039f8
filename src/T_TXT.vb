''' <summary>
''' Loads single rows from SQL Server into module-level structures that the rest of the program
''' reads as globals: TSL15 rows go into D_TSL15 and style lookups go into D_STYLE. Each search
''' builds a SELECT, runs it on the shared connection cn with a data reader and, on a hit, reads
''' only the first row and hands the reader to the matching MOVE routine. When there are no rows it
''' calls the CLEAR routine instead. Each MOVE routine clears first and then copies trimmed non-NULL
''' columns, so a NULL column ends as "". A search that throws shows a message box and returns
''' False, so callers must check the result before reading the globals.
''' </summary>
Module TSL15

#Region "테이블:TSL15 - 전역변수 설정"
    Structure TSL15_AREA
        Dim CODE As String                          '' 대분류코드
        Dim KNAME As String
        Dim SNAME As String

    End Structure

    ''' <summary>
    ''' Single shared record that every TSL15 search overwrites, so read it right after the call
    ''' that filled it.
    ''' </summary>
    Public D_TSL15 As TSL15_AREA
#End Region

#Region "테이블:TSL15 - 검색쿼리 설정"
    ''' <summary>
    ''' Looks up one TSL15 row by CODE, with the Double concatenated into a quoted literal, so 12
    ''' gives WHERE CODE = '12'. Returns True once a row is moved into D_TSL15. With no rows it
    ''' clears D_TSL15, and Exit Function yields the default False, the same value an exception
    ''' returns.
    ''' </summary>
    Public Function SEARCH_TSL15(ByVal CODE As Double) As Boolean

        Dim cmdD_TSL15 As SqlClient.SqlCommand              '' 명령객체 생성
        Dim drD_TSL15 As SqlClient.SqlDataReader            '' 데이터 리더 변수

        Try

            '' SQL 쿼리문 작성
            Dim sqlD_TSL15 As String

            sqlD_TSL15 = " SELECT * FROM TSL15 "
            ' Chr(9) inserts tab characters, which SQL treats as ordinary whitespace between the
            ' column and the operator.
            sqlD_TSL15 = sqlD_TSL15 & " WHERE CODE" & Chr(9) & Chr(9) & " = '" & CODE & "' "

            cmdD_TSL15 = New SqlClient.SqlCommand(sqlD_TSL15, cn)
            drD_TSL15 = cmdD_TSL15.ExecuteReader

            '' 데이터리더에 행이 없으면 
            If drD_TSL15.HasRows = False Then
                ' Clearing here keeps values from an earlier search from looking like a hit.
                CLEAR_TSL15()

                drD_TSL15.Close()

                Exit Function
            End If

            ''' 데이터리더에 값 이전 
            drD_TSL15.Read()
            ' Only the first row is read, and any further matches are ignored.
            MOVE_TSL15(drD_TSL15)

            drD_TSL15.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_TSL15")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overload for arbitrary filters: when CondUse is True, Condition is appended verbatim after
    ''' the table name, e.g. "WHERE KNAME LIKE 'A%'". When it is False, Condition is ignored and the
    ''' whole table is read. As with the CODE overload, only the first row lands in D_TSL15.
    ''' </summary>
    Public Function SEARCH_TSL15(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean

        Dim cmdD_TSL15 As SqlClient.SqlCommand              '' 명령객체 생성
        Dim drD_TSL15 As SqlClient.SqlDataReader            '' 데이터 리더 변수

        Try

            '' SQL 쿼리문 작성
            Dim sqlD_TSL15 As String

            If CondUse = True Then
                sqlD_TSL15 = " SELECT * FROM TSL15 " & Condition
            Else
                sqlD_TSL15 = " SELECT * FROM TSL15 "
            End If

            cmdD_TSL15 = New SqlClient.SqlCommand(sqlD_TSL15, cn)
            drD_TSL15 = cmdD_TSL15.ExecuteReader

            '' 데이터리더에 행이 없으면 
            If drD_TSL15.HasRows = False Then
                CLEAR_TSL15()

                drD_TSL15.Close()

                Exit Function
            End If

            ''' 데이터리더에 값 이전 
            drD_TSL15.Read()
            MOVE_TSL15(drD_TSL15)

            drD_TSL15.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_TSL15")
            Return False
        End Try
    End Function
#End Region

#Region "테이블:TSL15 - 초기화"
    '-- 변수의 값을 clear 
    Public Sub CLEAR_TSL15()
        Try

            D_TSL15.CODE = ""
            D_TSL15.KNAME = ""
            D_TSL15.SNAME = ""

        Catch ex As Exception
            MsgBox(ex.Message, , "CLEAR_TSL15")
        End Try

    End Sub

    '-- drD_TSL15에서 변수로 값 이전 
    Public Sub MOVE_TSL15(ByVal drD_TSL15 As SqlClient.SqlDataReader)
        Try

            ' Clearing first means a NULL column ends as "" instead of keeping a value from a
            ' previous row.
            CLEAR_TSL15()

            ' Trim converts the column value to a string. A wrong column name throws and is caught
            ' below, leaving the earlier fields already set, and the calling search still returns
            ' True because the exception does not reach it.
            If Not IsDBNull(drD_TSL15("CODE")) Then D_TSL15.CODE = Trim(drD_TSL15("CODE"))
            If Not IsDBNull(drD_TSL15("KNAME")) Then D_TSL15.KNAME = Trim(drD_TSL15("KNAME"))
            If Not IsDBNull(drD_TSL15("SNAME")) Then D_TSL15.SNAME = Trim(drD_TSL15("SNAME"))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
#End Region

End Module

''' <summary>
''' Style counterpart of TSL15, where the searches fill the shared D_STYLE record through
''' MOVE_STYLE.
''' </summary>
Module T_STYLE
#Region "T_STYLE.VB -T_STYLE 전역변수 구조체(SEARCH_Txxx) 설정"
    ''' <summary>
    ''' Fields match the aliases the style queries select; the STNO and PRCCD columns of
    ''' SEARCH_STNO_ALL have no field here.
    ''' </summary>
    Structure T_STYLE_AREA
        Dim PSEL As String
        Dim GNAME As String
        Dim ODNO As String


        Dim CHK1 As String
        Dim CHK2 As String
    End Structure

    Public D_STYLE As T_STYLE_AREA
#End Region

#Region "테이블: T_STYLE- 검색쿼리 설정(검색함수 포함)"

    ''' <summary>
    ''' Finds the first row for a style number, with PSEL derived from K1331_BSEL, GNAME taken from
    ''' PFK7101 and CHK1 from K1332_JBGU. Returns False and clears D_STYLE when nothing matches.
    ''' </summary>
    Public Function SEARCH_STNO(ByVal STNO As String) As Boolean
        Dim cmdSTYLE As SqlClient.SqlCommand '' 명령객체 생성
        Dim drSTYLE As SqlClient.SqlDataReader

        Try

            '' SQL 쿼리문 작성
            Dim sqlSTYLE As String

            sqlSTYLE = "  SELECT CASE WHEN K1331_BSEL = '1' THEN '본작업' "
            sqlSTYLE = sqlSTYLE & "WHEN K1331_BSEL = '2' THEN '샘플' "
            ' The CASE has no ELSE, so a BSEL other than '1' to '3' yields a NULL PSEL, which
            ' MOVE_STYLE turns into "".
            sqlSTYLE = sqlSTYLE & "WHEN K1331_BSEL = '3' THEN '비축' END PSEL, C.K7101_GNAME AS GNAME, K1331_ODNO AS ODNO, "
            ' ISNULL maps a NULL JBGU to '', which SQL Server converts to 0 for the comparison
            ' with 5, so a row with no PFK1332 match gets the ELSE label.
            sqlSTYLE = sqlSTYLE & "CASE WHEN ISNULL(K1332_JBGU, '') = 5 THEN '외주'"
            sqlSTYLE = sqlSTYLE & "     ELSE '자체' END AS CHK1, "
            ' CHK2 is always selected as an empty string.
            sqlSTYLE = sqlSTYLE & "'' AS CHK2 "
            sqlSTYLE = sqlSTYLE & "FROM PFK1331 A "
            ' The LEFT OUTER JOINs keep the PFK1331 row even when no PFK1332 or PFK7101 row
            ' matches. Several PFK1332 rows for one FILENO give several result rows, of which only
            ' the first is read.
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK1332 B "
            sqlSTYLE = sqlSTYLE & "ON K1331_FILENO" & Chr(9) & Chr(9) & "=" & Chr(9) & "B.K1332_FILENO "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK7101 C "
            sqlSTYLE = sqlSTYLE & "ON K1331_GCODE" & Chr(9) & Chr(9) & "=" & Chr(9) & "C.K7101_GCODE "
            sqlSTYLE = sqlSTYLE & " WHERE K1331_STNO = @STNO "

            cmdSTYLE = New SqlClient.SqlCommand(sqlSTYLE, cn)
            ' If(STNO, "") turns Nothing into an empty string, so the parameter always has a
            ' value.
            cmdSTYLE.Parameters.AddWithValue("@STNO", If(STNO, ""))
            drSTYLE = cmdSTYLE.ExecuteReader

            If drSTYLE.HasRows = False Then
                CLEAR_STYLE()

                drSTYLE.Close()

                Return False
            End If
            ''' 데이터리더에 값 이전 
            drSTYLE.Read()
            MOVE_STYLE(drSTYLE)

            drSTYLE.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_STYLE")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Searches one style number across four sources, each tagged with its own PRCCD label,
    ''' optionally narrowed to one PRCCD. Only the first row of the combined result is moved into
    ''' D_STYLE, and the PRCCD and STNO values themselves are not kept.
    ''' </summary>
    Public Function SEARCH_STNO_ALL(ByVal STNO As String, Optional ByVal PRCCD As String = "") As Boolean
        Dim cmdSTYLE As SqlClient.SqlCommand '' 명령객체 생성
        Dim drSTYLE As SqlClient.SqlDataReader

        Try

            '' SQL 쿼리문 작성
            Dim sqlSTYLE As String

            sqlSTYLE = "  SELECT '염색' PRCCD, CASE WHEN K1331_BSEL = '1' THEN '본작업' "
            sqlSTYLE = sqlSTYLE & "WHEN K1331_BSEL = '2' THEN '샘플' "
            sqlSTYLE = sqlSTYLE & "WHEN K1331_BSEL = '3' THEN '반품' END PSEL, ISNULL(C.K7101_GNAME, '') AS GNAME, K1331_ODNO AS ODNO, "
            sqlSTYLE = sqlSTYLE & "CASE WHEN ISNULL(K1332_JBGU, '') = 5 THEN '외주'"
            sqlSTYLE = sqlSTYLE & "     ELSE '자체' END AS CHK1, "
            sqlSTYLE = sqlSTYLE & "'' AS CHK2, "
            sqlSTYLE = sqlSTYLE & " K1331_STNO STNO "
            ' SELECT INTO on the first branch creates #TMP from the whole UNION, so every branch
            ' must supply the same seven columns in the same order. UNION also drops duplicate
            ' rows.
            sqlSTYLE = sqlSTYLE & " INTO #TMP "
            sqlSTYLE = sqlSTYLE & "FROM PFK1331 A "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK1332 B "
            sqlSTYLE = sqlSTYLE & "ON K1331_FILENO" & Chr(9) & Chr(9) & "=" & Chr(9) & "B.K1332_FILENO "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK7101 C "
            sqlSTYLE = sqlSTYLE & "ON K1331_GCODE" & Chr(9) & Chr(9) & "=" & Chr(9) & "C.K7101_GCODE "

            sqlSTYLE = sqlSTYLE & " UNION "

            ' This source reads OBSEL and JBGU from PFK5111 itself, so it needs no PFK1332 join.
            sqlSTYLE = sqlSTYLE & "SELECT '나염' PRCCD, CASE WHEN K5111_OBSEL = '1' THEN '본작업' "
            sqlSTYLE = sqlSTYLE & "WHEN K5111_OBSEL = '2' THEN '샘플' "
            sqlSTYLE = sqlSTYLE & "WHEN K5111_OBSEL = '3' THEN '반품' END PSEL, ISNULL(C.K7101_GNAME, '') AS GNAME, K5111_ODNO AS ODNO, "
            sqlSTYLE = sqlSTYLE & "CASE WHEN ISNULL(K5111_JBGU, '') = 5 THEN '외주'"
            sqlSTYLE = sqlSTYLE & "     ELSE '자체' END AS CHK1, "
            sqlSTYLE = sqlSTYLE & "'' AS CHK2, "
            sqlSTYLE = sqlSTYLE & " K5111_STNO STNO "
            sqlSTYLE = sqlSTYLE & "FROM PFK5111 A "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK7101 C "
            sqlSTYLE = sqlSTYLE & "ON K5111_GCODE" & Chr(9) & Chr(9) & "=" & Chr(9) & "C.K7101_GCODE "

            sqlSTYLE = sqlSTYLE & " UNION "

            ' The two branches from the other database fix PSEL per table and take ODNO from PO_NO
            ' or SMP_NO.
            sqlSTYLE = sqlSTYLE & "SELECT '편직' PRCCD, '본작업' PSEL, ISNULL(C.K7101_GNAME,'') AS GNAME, PO_NO AS ODNO, "
            ' CHK1 takes the ELSE label only when COM_CODE is exactly '0015'; a NULL becomes ''
            ' and so gets the first label.
            sqlSTYLE = sqlSTYLE & "CASE WHEN ISNULL(COM_CODE, '') <> '0015' THEN '외주'"
            sqlSTYLE = sqlSTYLE & "     ELSE '자체' END AS CHK1, "
            sqlSTYLE = sqlSTYLE & "'' AS CHK2, "
            sqlSTYLE = sqlSTYLE & " STYLE_NO STNO "
            sqlSTYLE = sqlSTYLE & "FROM JWDB_VIET.DBO.MK_JSTYLE A "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK7101 C "
            ' COM_CODE is turned into a six-character code to match K7101_GCODE: '0015' casts to
            ' 15, FORMAT '00####' gives '000015', and CHAR(6) keeps it.
            sqlSTYLE = sqlSTYLE & "ON CAST(FORMAT(CAST(COM_CODE AS INT),'00####') AS CHAR(6))" & Chr(9) & Chr(9) & "=" & Chr(9) & "C.K7101_GCODE "

            sqlSTYLE = sqlSTYLE & " UNION "

            sqlSTYLE = sqlSTYLE & "SELECT '편직' PRCCD, '샘플' PSEL, ISNULL(C.K7101_GNAME,'') AS GNAME, SMP_NO AS ODNO, "
            sqlSTYLE = sqlSTYLE & "CASE WHEN ISNULL(COM_CODE, '') <> '0015' THEN '외주'"
            sqlSTYLE = sqlSTYLE & "     ELSE '자체' END AS CHK1, "
            sqlSTYLE = sqlSTYLE & "'' AS CHK2, "
            sqlSTYLE = sqlSTYLE & " STYLE_NO STNO "
            sqlSTYLE = sqlSTYLE & "FROM JWDB_VIET.DBO.SMP_MAIN A "
            sqlSTYLE = sqlSTYLE & "LEFT OUTER JOIN PFK7101 C "
            sqlSTYLE = sqlSTYLE & "ON CAST(FORMAT(CAST(COM_CODE AS INT),'00####') AS CHAR(6))" & Chr(9) & "=" & Chr(9) & "C.K7101_GCODE "

            ' The filter runs against #TMP after the batch has filled it. SELECT INTO returns no
            ' result set, so this SELECT is the reader's first result.
            sqlSTYLE = sqlSTYLE & "SELECT * "
            sqlSTYLE = sqlSTYLE & "FROM #TMP "
            sqlSTYLE = sqlSTYLE & " WHERE STNO = @STNO "
            ' The PRCCD clause and its parameter are guarded by the same Trim test, so they are
            ' added together or not at all. A blank PRCCD searches every source.
            If Not Trim(PRCCD) = "" Then
                sqlSTYLE = sqlSTYLE & " AND PRCCD = @PRCCD "
            End If
            ' Dropping #TMP in the same batch lets the next call on the same connection create it
            ' again with SELECT INTO.
            sqlSTYLE = sqlSTYLE & "DROP TABLE #TMP "

            cmdSTYLE = New SqlClient.SqlCommand(sqlSTYLE, cn)
            cmdSTYLE.Parameters.AddWithValue("@STNO", If(STNO, ""))
            If Not Trim(PRCCD) = "" Then
                cmdSTYLE.Parameters.AddWithValue("@PRCCD", Trim(PRCCD))
            End If
            drSTYLE = cmdSTYLE.ExecuteReader

            If drSTYLE.HasRows = False Then
                CLEAR_STYLE()

                drSTYLE.Close()

                Return False
            End If
            ''' 데이터리더에 값 이전 
            drSTYLE.Read()
            MOVE_STYLE(drSTYLE)

            drSTYLE.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_STYLE")
            Return False
        End Try
    End Function
#End Region

#Region "초기화"
    '-- 변수의 값을 clear 
    Public Sub CLEAR_STYLE()
        Try
            D_STYLE.PSEL = ""
            D_STYLE.GNAME = ""
            D_STYLE.ODNO = ""
            D_STYLE.CHK1 = ""
            D_STYLE.CHK2 = ""
        Catch ex As Exception
            MsgBox(ex.Message, , "CLEAR_STYLE")
        End Try
    End Sub

    Private Sub NULL_ZERO(ByVal xSTYLE As T_STYLE_AREA)
        Try

            xSTYLE.PSEL = Trim(xSTYLE.PSEL)
            xSTYLE.GNAME = Trim(xSTYLE.GNAME)
            xSTYLE.ODNO = Trim(xSTYLE.ODNO)
            xSTYLE.CHK1 = Trim(xSTYLE.CHK1)
            xSTYLE.CHK2 = Trim(xSTYLE.CHK2)

            If Trim(xSTYLE.PSEL) = "" Then xSTYLE.PSEL = Space(1)
            If Trim(xSTYLE.GNAME) = "" Then xSTYLE.GNAME = Space(1)
            If Trim(xSTYLE.ODNO) = "" Then xSTYLE.ODNO = Space(1)
            If Trim(xSTYLE.CHK1) = "" Then xSTYLE.CHK1 = Space(1)
            If Trim(xSTYLE.CHK2) = "" Then xSTYLE.CHK2 = Space(1)

        Catch ex As Exception
            MsgBox(ex.Message, , "NULL_ZERO")
        End Try
    End Sub

    '-- drSTYLE에서 변수로 값 이전 
    Public Sub MOVE_STYLE(ByVal drSTYLE As SqlClient.SqlDataReader)
        Try
            ' Cleared first so that NULL columns, such as PSEL for an unknown BSEL, end as "".
            CLEAR_STYLE()
            If Not IsDBNull(drSTYLE("PSEL")) Then D_STYLE.PSEL = Trim(drSTYLE("PSEL"))
            If Not IsDBNull(drSTYLE("GNAME")) Then D_STYLE.GNAME = Trim(drSTYLE("GNAME"))
            If Not IsDBNull(drSTYLE("ODNO")) Then D_STYLE.ODNO = Trim(drSTYLE("ODNO"))

            If Not IsDBNull(drSTYLE("CHK1")) Then D_STYLE.CHK1 = Trim(drSTYLE("CHK1"))
            If Not IsDBNull(drSTYLE("CHK2")) Then D_STYLE.CHK2 = Trim(drSTYLE("CHK2"))


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    '-- rSTYLE에서 변수로 값 이전 
    Public Sub MOVE_STYLE(ByVal rSTYLE As DataRow)
        ' Applies the same copy to a DataRow, so its table must have columns named PSEL, GNAME,
        ' ODNO, CHK1 and CHK2.
        Try
            CLEAR_STYLE()
            If Not IsDBNull(rSTYLE("PSEL")) Then D_STYLE.PSEL = Trim(rSTYLE("PSEL"))
            If Not IsDBNull(rSTYLE("GNAME")) Then D_STYLE.GNAME = Trim(rSTYLE("GNAME"))
            If Not IsDBNull(rSTYLE("ODNO")) Then D_STYLE.ODNO = Trim(rSTYLE("ODNO"))

            If Not IsDBNull(rSTYLE("CHK1")) Then D_STYLE.CHK1 = Trim(rSTYLE("CHK1"))
            If Not IsDBNull(rSTYLE("CHK2")) Then D_STYLE.CHK2 = Trim(rSTYLE("CHK2"))


        Catch ex As Exception
            MsgBox(ex.Message, , "MOVE_STYLE")
        End Try

    End Sub
#End Region

End Module

''' <summary>
''' Standalone code/name pair declared outside both modules and separate from the D_TSL15 and
''' D_STYLE globals.
''' </summary>
Structure DATASPACE
    Dim CODE As String
    Dim NAME As String
End Structure
