Imports System.Data.SqlClient
''' <summary>
''' Reads and writes the customer table PFK7101 through the connection cn, and keeps the last loaded
''' row in the module-level structure D_CUSTOMER. The search overloads run a SELECT. When a row
''' comes back, MOVE_CUSTOMER copies the first one into D_CUSTOMER; when none does, CLEAR_CUSTOMER
''' blanks it. Insert and update take a copy of a T_CUSTOMER_AREA, normalize it with NULL_ZERO, and
''' bind every field as a parameter through ADD_PARAMETERS. The condition overloads of search and
''' delete, plus the count, MAX, MIN and SUM helpers, append caller-supplied condition text after
''' the table name. Every public routine catches its own exceptions and shows the message in a
''' message box; the functions then return a fallback value such as False, -1, 0 or "0" instead of
''' throwing.
''' </summary>
Module T_CUSTOMER
    '''<summary>
    ''' <para> PFK7101 (거래처) 정보를 담는 AREA </para>
    ''' <para> --------------------------------------------------------</para>
    ''' <para> K7101_GCODE</para>
    ''' <para> K7101_DEV</para>
    ''' <para> K7101_GNAME</para>
    ''' <para> K7101_SNAME</para>
    ''' <para> K7101_KNAME</para>
    ''' <para> K7101_ENAME</para>
    ''' <para> K7101_PNAME</para>
    ''' <para> K7101_JOBNO</para>
    ''' <para> K7101_UPTAE</para>
    ''' <para> K7101_JONGM</para>
    ''' <para> K7101_PAYNO</para>
    ''' <para> K7101_ZIPNO</para>
    ''' <para> K7101_ADDR</para>
    ''' <para> K7101_TEL</para>
    ''' <para> K7101_FAX</para>
    ''' <para> K7101_EMAIL</para>
    ''' <para> K7101_REMK</para>
    ''' <para> K7101_FACT</para>
    ''' <para> K7101_SANO</para>
    ''' <para> K7101_SALE</para>
    ''' <para> K7101_GJCD</para>
    ''' <para> K7101_VSEL</para>
    ''' <para> K7101_JBOM</para>
    ''' <para> K7101_GCHK1</para>
    ''' <para> K7101_GCHK2</para>
    ''' <para> K7101_GCHK3</para>
    ''' <para> K7101_GCHK4</para>
    ''' <para> K7101_GCHK5</para>
    ''' <para> K7101_GCHK6</para>
    ''' <para> K7101_GCHK7</para>
    ''' <para> K7101_GCHK8</para>
    ''' <para> K7101_GCHK9</para>
    ''' <para> K7101_GCHK10</para>
    ''' <para> K7101_XCHK</para>
    ''' <para> K7101_FGNAME</para>
    ''' <para> K7101_COUNTRY</para>
    ''' <para> K7101_SAMPLE</para>
    ''' <para> K7101_EDICODE</para>
    ''' <para> K7101_VAT</para>
    ''' <para> K7101_SJGJ</para>
    ''' <para> K7101_JACD</para>
    ''' </summary>
    Public Structure T_CUSTOMER_AREA
        ''' <summary>
        ''' Every field is a String holding the PFK7101 column of the same name without the K7101_
        ''' prefix. The field order here is repeated in CLEAR_CUSTOMER, NULL_ZERO, both column lists
        ''' of INSERT_CUSTOMER, UPDATE_CUSTOMER, ADD_PARAMETERS and both MOVE_CUSTOMER overloads, so
        ''' a new column has to be added in every one of those places.
        ''' </summary>
        Dim GCODE As String
        Dim DEV As String
        Dim GNAME As String
        Dim SNAME As String
        Dim KNAME As String
        Dim ENAME As String
        Dim PNAME As String
        Dim JOBNO As String
        Dim UPTAE As String
        Dim JONGM As String
        Dim PAYNO As String
        Dim ZIPNO As String
        Dim ADDR As String
        Dim TEL As String
        Dim FAX As String
        Dim EMAIL As String
        Dim REMK As String
        Dim FACT As String
        Dim SANO As String
        Dim SALE As String
        Dim GJCD As String
        Dim vSEL As String
        Dim JBOM As String
        Dim GCHK1 As String
        Dim GCHK2 As String
        Dim GCHK3 As String
        Dim GCHK4 As String
        Dim GCHK5 As String
        Dim GCHK6 As String
        Dim GCHK7 As String
        Dim GCHK8 As String
        Dim GCHK9 As String
        Dim GCHK10 As String
        Dim XCHK As String
        Dim FGNAME As String
        Dim COUNTRY As String
        Dim SAMPLE As String
        Dim EDICODE As String
        Dim VAT As String
        Dim SJGJ As String
        Dim JACD As String
    End Structure
    ''' <summary>
    ''' Shared record for the whole program: the searches and MOVE_CUSTOMER fill it, CLEAR_CUSTOMER
    ''' blanks it, and callers read it afterwards. Because it is a structure, assigning it to a
    ''' local copies all fields, so a later search does not change that copy.
    ''' </summary>
    Public D_CUSTOMER As T_CUSTOMER_AREA

    '''<summary>
    ''' <para> 거래처 관리</para>
    ''' <para> 매개변수 : 제조사 코드, 거래처 코드</para>
    '''</summary>
    Public Function SEARCH_CUSTOMER(ByVal SJCODE As String,
                                    ByVal GCODE As String) As Boolean
        ' Looks up one customer by its code and loads it into D_CUSTOMER. Returns True when a row
        ' was found, and False when none matched or the query threw.
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Try
            Dim QUERY As String = vbNullString

            QUERY = " SELECT * FROM PFK7101 "
            ' The code is bound as @GCODE rather than pasted into the text, so quotes or other
            ' characters in it are sent as data, not as SQL.
            QUERY = QUERY & " WHERE K7101_GCODE = @GCODE "

            cmd = New SqlCommand(QUERY, cn)
            ' If() replaces a Nothing code with an empty string, because a parameter whose value
            ' is Nothing counts as not supplied and the command would fail. SQL Server ignores
            ' trailing spaces in an = comparison, so "" also finds a row whose code NULL_ZERO
            ' stored as a single space.
            cmd.Parameters.AddWithValue("@GCODE", If(GCODE, ""))
            ' ExecuteReader needs cn to be open; if it is not, the call throws and the handler
            ' returns False.
            dr = cmd.ExecuteReader

            ' An empty result blanks D_CUSTOMER, so after a failed lookup callers do not see the
            ' previous customer's data.
            If Not dr.HasRows Then
                CLEAR_CUSTOMER()
                dr.Close()
                Return False
            End If

            ' Only the first row is read; if several rows share the code, the rest are ignored.
            ' The copy must happen before Close, because the reader's columns can't be read once
            ' it is closed.
            dr.Read()
            ' MOVE_CUSTOMER handles its own errors, so a missing column still lets this method
            ' return True, with D_CUSTOMER only partly filled.
            MOVE_CUSTOMER(dr)
            dr.Close()
            Return True

        Catch ex As Exception
            ' An exception here happens before MOVE_CUSTOMER runs, so D_CUSTOMER still holds
            ' whatever it held before the call.
            MsgBox(ex.Message, vbOKOnly, "SEARCH_CUSTOMER")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Condition variant. When CondUse is True, Condition is appended right after the table name,
    ''' so it must be a complete clause such as WHERE K7101_SALE = 'Y' ORDER BY K7101_GCODE. With
    ''' CondUse False, or an empty Condition, every row is selected and only the first row returned
    ''' is loaded; without an ORDER BY, that row is whichever the server sends first.
    ''' </summary>
    Public Function SEARCH_CUSTOMER(ByVal CondUse As Boolean,
                             Optional ByVal Condition As String = "") As Boolean

        Dim cmd As SqlCommand
        Dim dr As SqlDataReader

        Try
            Dim QUERY As String

            If CondUse Then
                ' The base text ends with a space, so a Condition starting with WHERE joins
                ' cleanly. No parameters are bound, so any value inside Condition must already be
                ' written as valid SQL text by the caller, with embedded quotes doubled.
                QUERY = " SELECT * FROM PFK7101 " & Condition
            Else
                QUERY = " SELECT * FROM PFK7101 "
            End If

            cmd = New SqlCommand(QUERY, cn)
            dr = cmd.ExecuteReader

            ' Same no-row handling as the lookup by code: D_CUSTOMER is blanked and False
            ' returned.
            If Not dr.HasRows Then
                CLEAR_CUSTOMER()
                dr.Close()
                Return False
            End If

            dr.Read()
            MOVE_CUSTOMER(dr)
            dr.Close()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "SEARCH_CUSTOMER")
            Return False
        End Try

    End Function

    '''<summary>
    ''' <para> 거래처 관리</para>
    ''' <para> 매개변수 : 거래처관리 AREA</para>
    ''' <para> 리턴값: 1=추가됨, -1=오류 </para>
    '''</summary>
    Public Function INSERT_CUSTOMER(ByVal zCUSTOMER As T_CUSTOMER_AREA) As Integer
        ' Returns the row count from ExecuteNonQuery, which is 1 for this single-row insert, or -1
        ' after an exception has been shown.
        Dim cmd As SqlCommand

        ' zCUSTOMER is a copy of the caller's structure, so the trimming and blank filling that
        ' NULL_ZERO applies change only what is written, not the caller's variable. Example: GCODE
        ' "  A01 " is stored as "A01", and an empty or Nothing ADDR is stored as a single space.
        Try
            '자르기
            NULL_ZERO(zCUSTOMER)

            '삽입
            Dim QUERY As String

            ' The column list and the VALUES list follow the same order, one placeholder per
            ' column, and ADD_PARAMETERS supplies every placeholder name used here. A column added
            ' to one list needs its placeholder in the other list and a matching line in
            ' ADD_PARAMETERS.
            QUERY = " INSERT INTO PFK7101 "
            QUERY = QUERY & " ( "
            QUERY = QUERY & " K7101_GCODE,"
            QUERY = QUERY & " K7101_DEV,"
            QUERY = QUERY & " K7101_GNAME,"
            QUERY = QUERY & " K7101_SNAME,"
            QUERY = QUERY & " K7101_KNAME,"
            QUERY = QUERY & " K7101_ENAME,"
            QUERY = QUERY & " K7101_PNAME,"
            QUERY = QUERY & " K7101_JOBNO,"
            QUERY = QUERY & " K7101_UPTAE,"
            QUERY = QUERY & " K7101_JONGM,"
            QUERY = QUERY & " K7101_PAYNO,"
            QUERY = QUERY & " K7101_ZIPNO,"
            QUERY = QUERY & " K7101_ADDR,"
            QUERY = QUERY & " K7101_TEL,"
            QUERY = QUERY & " K7101_FAX,"
            QUERY = QUERY & " K7101_EMAIL,"
            QUERY = QUERY & " K7101_REMK,"
            QUERY = QUERY & " K7101_FACT,"
            QUERY = QUERY & " K7101_SANO,"
            QUERY = QUERY & " K7101_SALE,"
            QUERY = QUERY & " K7101_GJCD,"
            QUERY = QUERY & " K7101_VSEL,"
            QUERY = QUERY & " K7101_JBOM,"
            QUERY = QUERY & " K7101_GCHK1,"
            QUERY = QUERY & " K7101_GCHK2,"
            QUERY = QUERY & " K7101_GCHK3,"
            QUERY = QUERY & " K7101_GCHK4,"
            QUERY = QUERY & " K7101_GCHK5,"
            QUERY = QUERY & " K7101_GCHK6,"
            QUERY = QUERY & " K7101_GCHK7,"
            QUERY = QUERY & " K7101_GCHK8,"
            QUERY = QUERY & " K7101_GCHK9,"
            QUERY = QUERY & " K7101_GCHK10,"
            QUERY = QUERY & " K7101_XCHK,"
            QUERY = QUERY & " K7101_FGNAME,"
            QUERY = QUERY & " K7101_COUNTRY,"
            QUERY = QUERY & " K7101_SAMPLE,"
            QUERY = QUERY & " K7101_EDICODE,"
            QUERY = QUERY & " K7101_VAT,"
            QUERY = QUERY & " K7101_SJGJ,"
            ' The last column and the last placeholder carry no trailing comma; keep it that way
            ' when appending a column.
            QUERY = QUERY & " K7101_JACD "
            QUERY = QUERY & " ) VALUES ( "
            QUERY = QUERY & "  @GCODE, "
            QUERY = QUERY & "  @DEV, "
            QUERY = QUERY & "  @GNAME, "
            QUERY = QUERY & "  @SNAME, "
            QUERY = QUERY & "  @KNAME, "
            QUERY = QUERY & "  @ENAME, "
            QUERY = QUERY & "  @PNAME, "
            QUERY = QUERY & "  @JOBNO, "
            QUERY = QUERY & "  @UPTAE, "
            QUERY = QUERY & "  @JONGM, "
            QUERY = QUERY & "  @PAYNO, "
            QUERY = QUERY & "  @ZIPNO, "
            QUERY = QUERY & "  @ADDR, "
            QUERY = QUERY & "  @TEL, "
            QUERY = QUERY & "  @FAX, "
            QUERY = QUERY & "  @EMAIL, "
            QUERY = QUERY & "  @REMK, "
            QUERY = QUERY & "  @FACT, "
            QUERY = QUERY & "  @SANO, "
            QUERY = QUERY & "  @SALE, "
            QUERY = QUERY & "  @GJCD, "
            QUERY = QUERY & "  @VSEL, "
            QUERY = QUERY & "  @JBOM, "
            QUERY = QUERY & "  @GCHK1, "
            QUERY = QUERY & "  @GCHK2, "
            QUERY = QUERY & "  @GCHK3, "
            QUERY = QUERY & "  @GCHK4, "
            QUERY = QUERY & "  @GCHK5, "
            QUERY = QUERY & "  @GCHK6, "
            QUERY = QUERY & "  @GCHK7, "
            QUERY = QUERY & "  @GCHK8, "
            QUERY = QUERY & "  @GCHK9, "
            QUERY = QUERY & "  @GCHK10, "
            QUERY = QUERY & "  @XCHK, "
            QUERY = QUERY & "  @FGNAME, "
            QUERY = QUERY & "  @COUNTRY, "
            QUERY = QUERY & "  @SAMPLE, "
            QUERY = QUERY & "  @EDICODE, "
            QUERY = QUERY & "  @VAT, "
            QUERY = QUERY & "  @SJGJ, "
            QUERY = QUERY & "  @JACD  "
            QUERY = QUERY & " ) "

            cmd = New SqlCommand(QUERY, cn)
            ADD_PARAMETERS(cmd, zCUSTOMER)
            ' A rejected insert throws instead of returning 0, and ends in the handler below with
            ' -1.
            Return cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "INSERT_CUSTOMER")
            Return -1
        End Try

    End Function

    '''<summary>
    ''' <para> 거래처 관리 </para>
    ''' <para> 매개변수 : 거래처관리 AREA</para>
    ''' <para> 리턴값: 1=수정됨, -1=오류 </para>
    '''</summary>
    Public Function UPDATE_CUSTOMER(ByVal zCUSTOMER As T_CUSTOMER_AREA) As Integer
        ' Rewrites every column except the key, on the rows whose K7101_GCODE equals the given
        ' GCODE. Returns the affected row count, or -1 after an exception.
        Dim cmd As SqlCommand

        ' As with insert, NULL_ZERO works on this local copy, so GCODE is trimmed before it is
        ' matched. A code of "  A01" therefore updates the row stored as "A01".
        Try
            '자르기
            NULL_ZERO(zCUSTOMER)

            '수정
            Dim QUERY As String

            ' K7101_GCODE is not in the SET list, so this method can't change a customer's key.
            ' ADD_PARAMETERS still adds @GCODE, which only the WHERE clause uses.
            QUERY = " UPDATE PFK7101 SET "
            QUERY = QUERY & "    K7101_DEV      = @DEV, "
            QUERY = QUERY & "    K7101_GNAME    = @GNAME, "
            QUERY = QUERY & "    K7101_SNAME    = @SNAME, "
            QUERY = QUERY & "    K7101_KNAME    = @KNAME, "
            QUERY = QUERY & "    K7101_ENAME    = @ENAME, "
            QUERY = QUERY & "    K7101_PNAME    = @PNAME, "
            QUERY = QUERY & "    K7101_JOBNO    = @JOBNO, "
            QUERY = QUERY & "    K7101_UPTAE    = @UPTAE, "
            QUERY = QUERY & "    K7101_JONGM    = @JONGM, "
            QUERY = QUERY & "    K7101_PAYNO    = @PAYNO, "
            QUERY = QUERY & "    K7101_ZIPNO    = @ZIPNO, "
            QUERY = QUERY & "    K7101_ADDR     = @ADDR, "
            QUERY = QUERY & "    K7101_TEL      = @TEL, "
            QUERY = QUERY & "    K7101_FAX      = @FAX, "
            QUERY = QUERY & "    K7101_EMAIL    = @EMAIL, "
            QUERY = QUERY & "    K7101_REMK     = @REMK, "
            QUERY = QUERY & "    K7101_FACT     = @FACT, "
            QUERY = QUERY & "    K7101_SANO     = @SANO, "
            QUERY = QUERY & "    K7101_SALE     = @SALE, "
            QUERY = QUERY & "    K7101_GJCD     = @GJCD, "
            QUERY = QUERY & "    K7101_VSEL     = @VSEL, "
            QUERY = QUERY & "    K7101_JBOM     = @JBOM, "
            QUERY = QUERY & "    K7101_GCHK1    = @GCHK1, "
            QUERY = QUERY & "    K7101_GCHK2    = @GCHK2, "
            QUERY = QUERY & "    K7101_GCHK3    = @GCHK3, "
            QUERY = QUERY & "    K7101_GCHK4    = @GCHK4, "
            QUERY = QUERY & "    K7101_GCHK5    = @GCHK5, "
            QUERY = QUERY & "    K7101_GCHK6    = @GCHK6, "
            QUERY = QUERY & "    K7101_GCHK7    = @GCHK7, "
            QUERY = QUERY & "    K7101_GCHK8    = @GCHK8, "
            QUERY = QUERY & "    K7101_GCHK9    = @GCHK9, "
            QUERY = QUERY & "    K7101_GCHK10   = @GCHK10, "
            QUERY = QUERY & "    K7101_XCHK     = @XCHK, "
            QUERY = QUERY & "    K7101_FGNAME   = @FGNAME, "
            QUERY = QUERY & "    K7101_COUNTRY  = @COUNTRY, "
            QUERY = QUERY & "    K7101_SAMPLE   = @SAMPLE, "
            QUERY = QUERY & "    K7101_EDICODE  = @EDICODE, "
            QUERY = QUERY & "    K7101_VAT      = @VAT, "
            QUERY = QUERY & "    K7101_SJGJ     = @SJGJ, "
            QUERY = QUERY & "    K7101_JACD     = @JACD  "
            ' A code that matches nothing makes the method return 0, not -1, so callers must test
            ' for 0 to detect a missing customer. If several rows share the code, all are
            ' overwritten and the count is above 1.
            QUERY = QUERY & " WHERE K7101_GCODE = @GCODE "

            cmd = New SqlCommand(QUERY, cn)
            ADD_PARAMETERS(cmd, zCUSTOMER)
            Return cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "UPDATE_CUSTOMER")
            Return -1
        End Try

    End Function

    '''<summary>
    ''' <para> 거래처 관리 </para>
    ''' <para> 매개변수 : 거래처관리 AREA</para>
    ''' <para> 리턴값: 1=수정됨, -1=오류 </para>
    '''</summary>
    Public Function DELETE_CUSTOMER(ByVal zCUSTOMER As T_CUSTOMER_AREA) As Integer
        ' Deletes by key only; the structure's other fields are ignored. GCODE is sent without the
        ' trimming that insert and update apply, so leading spaces in it prevent a match. Returns
        ' the number of rows removed, 0 when none matched, or -1 after an exception.
        Dim cmd As SqlCommand

        Try
            Dim QUERY As String

            QUERY = " DELETE FROM PFK7101 "
            QUERY = QUERY & " WHERE K7101_GCODE = @GCODE "

            cmd = New SqlCommand(QUERY, cn)
            ' A Nothing code is sent as an empty string. Since SQL Server ignores trailing spaces
            ' in the comparison, that removes a row whose code NULL_ZERO stored as a single space.
            cmd.Parameters.AddWithValue("@GCODE", If(zCUSTOMER.GCODE, ""))
            Return cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "DELETE_CUSTOMER")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' With CondUse False, or an empty Condition, the statement has no WHERE clause and removes
    ''' every row of PFK7101. Otherwise Condition is appended after the table name, for example
    ''' WHERE K7101_SALE = 'N'. Returns the number of rows removed, or -1 after an exception.
    ''' </summary>
    Public Function DELETE_CUSTOMER(ByVal CondUse As Boolean,
                         Optional ByVal Condition As String = "") As Integer

        Dim cmd As SqlCommand

        Try
            Dim QUERY As String

            If CondUse Then
                QUERY = " DELETE FROM PFK7101 " & Condition
            Else
                QUERY = " DELETE FROM PFK7101 "
            End If

            cmd = New SqlCommand(QUERY, cn)
            Return cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "DELETE_CUSTOMER")
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Returns the number of rows matching Condition as an Integer, counting all rows when CondUse
    ''' is False. Returns -1 after an exception or a DBNull result.
    ''' </summary>
    Public Function COUNT_CUSTOMER(ByVal CondUse As Boolean,
                             Optional ByVal Condition As String = "") As Integer

        Dim cmd As SqlCommand

        Try
            Dim QUERY As String

            If CondUse Then
                ' COUNT(*) gives 0 for a condition that matches nothing, so an empty match returns
                ' 0, not -1.
                QUERY = " SELECT ISNULL(COUNT(*), 0) FROM PFK7101 " & Condition
            Else
                QUERY = " SELECT ISNULL(COUNT(*), 0) FROM PFK7101 "
            End If

            cmd = New SqlCommand(QUERY, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return -1
            Else
                ' The scalar comes back as an Object and is converted to Integer on assignment.
                ' Assigning to the function name sets the value returned when the method ends.
                COUNT_CUSTOMER = cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "COUNT_CUSTOMER")
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest value of the column or expression Field among the rows matching
    ''' Condition. No return type is declared, so the result is an Object: the column's own type, or
    ''' "0" after an exception.
    ''' </summary>
    Public Function MAX_CUSTOMER(ByVal Field As String,
                             Optional ByVal Condition As String = "")

        Dim cmd As SqlCommand

        Try
            ' Field goes inside MAX( ) exactly as written, so it must be a column name or
            ' expression valid for PFK7101. Condition has no on/off flag and is appended directly,
            ' so an empty value covers the whole table. ISNULL returns the type of its first
            ' argument, so an empty match yields '0' converted to the column's type.
            Dim QUERY As String = " SELECT ISNULL(MAX(" & Field & "), '0') FROM PFK7101 " & Condition

            cmd = New SqlCommand(QUERY, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            Else
                ' The raw Object keeps text columns as text, so the comparison is textual.
                ' Example: over codes A09 and A10 the result is A10, but over codes 9 and 10
                ' stored as text it is 9.
                MAX_CUSTOMER = cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "MAX_CUSTOMER")
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of MAX_CUSTOMER using MIN, with the same Object result, the same '0' default for
    ''' no match, and "0" after an exception.
    ''' </summary>
    Public Function MIN_CUSTOMER(ByVal Field As String,
                             Optional ByVal Condition As String = "")

        Dim cmd As SqlCommand

        Try
            Dim QUERY As String = " SELECT ISNULL(MIN(" & Field & "), '0') FROM PFK7101 " & Condition

            cmd = New SqlCommand(QUERY, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            Else
                ' For text columns the minimum follows text order. Among codes 10 and 9 stored as
                ' text, the result is 10.
                MIN_CUSTOMER = cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "MIN_CUSTOMER")
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Adds up Field over the rows matching Condition and returns the total as an Integer. Returns
    ''' 0 when no rows match or after an exception.
    ''' </summary>
    Public Function SUM_CUSTOMER(ByVal Field As String,
                                 Optional ByVal Condition As String = "") As Integer

        Dim cmd As SqlCommand

        Try
            ' The '0' default takes the type of SUM(Field), so an empty match yields a numeric
            ' zero. Field must be a numeric column or expression for SUM to run.
            Dim QUERY As String = " SELECT ISNULL(SUM(" & Field & "), '0') FROM PFK7101 " & Condition

            cmd = New SqlCommand(QUERY, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return 0
            Else
                ' Converting the scalar to Integer rounds fractions to the nearest even whole
                ' number, so a sum of 2.5 returns 2 and 3.5 returns 4. A total outside the Integer
                ' range throws OverflowException, which the handler turns into 0.
                SUM_CUSTOMER = cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "SUM_CUSTOMER")
            Return 0
        End Try

    End Function

    '''<summary> 거래처 관리 </summary>
    Public Sub CLEAR_CUSTOMER()
        ' Every field is set to an empty string rather than Nothing, so readers of D_CUSTOMER can
        ' compare with "" without a null check. Both MOVE_CUSTOMER overloads rely on this to leave
        ' NULL columns as "".
        Try
            D_CUSTOMER.GCODE = ""
            D_CUSTOMER.DEV = ""
            D_CUSTOMER.GNAME = ""
            D_CUSTOMER.SNAME = ""
            D_CUSTOMER.KNAME = ""
            D_CUSTOMER.ENAME = ""
            D_CUSTOMER.PNAME = ""
            D_CUSTOMER.JOBNO = ""
            D_CUSTOMER.UPTAE = ""
            D_CUSTOMER.JONGM = ""
            D_CUSTOMER.PAYNO = ""
            D_CUSTOMER.ZIPNO = ""
            D_CUSTOMER.ADDR = ""
            D_CUSTOMER.TEL = ""
            D_CUSTOMER.FAX = ""
            D_CUSTOMER.EMAIL = ""
            D_CUSTOMER.REMK = ""
            D_CUSTOMER.FACT = ""
            D_CUSTOMER.SANO = ""
            D_CUSTOMER.SALE = ""
            D_CUSTOMER.GJCD = ""
            D_CUSTOMER.vSEL = ""
            D_CUSTOMER.JBOM = ""
            D_CUSTOMER.GCHK1 = ""
            D_CUSTOMER.GCHK2 = ""
            D_CUSTOMER.GCHK3 = ""
            D_CUSTOMER.GCHK4 = ""
            D_CUSTOMER.GCHK5 = ""
            D_CUSTOMER.GCHK6 = ""
            D_CUSTOMER.GCHK7 = ""
            D_CUSTOMER.GCHK8 = ""
            D_CUSTOMER.GCHK9 = ""
            D_CUSTOMER.GCHK10 = ""
            D_CUSTOMER.XCHK = ""
            D_CUSTOMER.FGNAME = ""
            D_CUSTOMER.COUNTRY = ""
            D_CUSTOMER.SAMPLE = ""
            D_CUSTOMER.EDICODE = ""
            D_CUSTOMER.VAT = ""
            D_CUSTOMER.SJGJ = ""
            D_CUSTOMER.JACD = ""

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "CLEAR_CUSTOMER")
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes a structure in place before it is bound: each field is trimmed, then any field
    ''' left empty becomes one space. Trim treats Nothing as an empty string, so a field that was
    ''' never set also ends up as a single space. Example: "  AB " becomes "AB", while "   " and
    ''' Nothing both become " ".
    ''' </summary>
    Private Sub NULL_ZERO(ByRef xCUSTOMER As T_CUSTOMER_AREA)
        Try
            ' Trimming comes first so that the emptiness test below sees the trimmed value; a
            ' value made only of spaces is therefore replaced by exactly one space.
            xCUSTOMER.GCODE = Trim(xCUSTOMER.GCODE)
            xCUSTOMER.DEV = Trim(xCUSTOMER.DEV)
            xCUSTOMER.GNAME = Trim(xCUSTOMER.GNAME)
            xCUSTOMER.SNAME = Trim(xCUSTOMER.SNAME)
            xCUSTOMER.KNAME = Trim(xCUSTOMER.KNAME)
            xCUSTOMER.ENAME = Trim(xCUSTOMER.ENAME)
            xCUSTOMER.PNAME = Trim(xCUSTOMER.PNAME)
            xCUSTOMER.JOBNO = Trim(xCUSTOMER.JOBNO)
            xCUSTOMER.UPTAE = Trim(xCUSTOMER.UPTAE)
            xCUSTOMER.JONGM = Trim(xCUSTOMER.JONGM)
            xCUSTOMER.PAYNO = Trim(xCUSTOMER.PAYNO)
            xCUSTOMER.ZIPNO = Trim(xCUSTOMER.ZIPNO)
            xCUSTOMER.ADDR = Trim(xCUSTOMER.ADDR)
            xCUSTOMER.TEL = Trim(xCUSTOMER.TEL)
            xCUSTOMER.FAX = Trim(xCUSTOMER.FAX)
            xCUSTOMER.EMAIL = Trim(xCUSTOMER.EMAIL)
            xCUSTOMER.REMK = Trim(xCUSTOMER.REMK)
            xCUSTOMER.FACT = Trim(xCUSTOMER.FACT)
            xCUSTOMER.SANO = Trim(xCUSTOMER.SANO)
            xCUSTOMER.SALE = Trim(xCUSTOMER.SALE)
            xCUSTOMER.GJCD = Trim(xCUSTOMER.GJCD)
            xCUSTOMER.vSEL = Trim(xCUSTOMER.vSEL)
            xCUSTOMER.JBOM = Trim(xCUSTOMER.JBOM)
            xCUSTOMER.GCHK1 = Trim(xCUSTOMER.GCHK1)
            xCUSTOMER.GCHK2 = Trim(xCUSTOMER.GCHK2)
            xCUSTOMER.GCHK3 = Trim(xCUSTOMER.GCHK3)
            xCUSTOMER.GCHK4 = Trim(xCUSTOMER.GCHK4)
            xCUSTOMER.GCHK5 = Trim(xCUSTOMER.GCHK5)
            xCUSTOMER.GCHK6 = Trim(xCUSTOMER.GCHK6)
            xCUSTOMER.GCHK7 = Trim(xCUSTOMER.GCHK7)
            xCUSTOMER.GCHK8 = Trim(xCUSTOMER.GCHK8)
            xCUSTOMER.GCHK9 = Trim(xCUSTOMER.GCHK9)
            xCUSTOMER.GCHK10 = Trim(xCUSTOMER.GCHK10)
            xCUSTOMER.XCHK = Trim(xCUSTOMER.XCHK)
            xCUSTOMER.FGNAME = Trim(xCUSTOMER.FGNAME)
            xCUSTOMER.COUNTRY = Trim(xCUSTOMER.COUNTRY)
            xCUSTOMER.SAMPLE = Trim(xCUSTOMER.SAMPLE)
            xCUSTOMER.EDICODE = Trim(xCUSTOMER.EDICODE)
            xCUSTOMER.VAT = Trim(xCUSTOMER.VAT)
            xCUSTOMER.SJGJ = Trim(xCUSTOMER.SJGJ)
            xCUSTOMER.JACD = Trim(xCUSTOMER.JACD)

            ' After this step no field is empty or Nothing, so every bound parameter carries at
            ' least one character.
            If Trim(xCUSTOMER.GCODE) = "" Then xCUSTOMER.GCODE = Space(1)
            If Trim(xCUSTOMER.DEV) = "" Then xCUSTOMER.DEV = Space(1)
            If Trim(xCUSTOMER.GNAME) = "" Then xCUSTOMER.GNAME = Space(1)
            If Trim(xCUSTOMER.SNAME) = "" Then xCUSTOMER.SNAME = Space(1)
            If Trim(xCUSTOMER.KNAME) = "" Then xCUSTOMER.KNAME = Space(1)
            If Trim(xCUSTOMER.ENAME) = "" Then xCUSTOMER.ENAME = Space(1)
            If Trim(xCUSTOMER.PNAME) = "" Then xCUSTOMER.PNAME = Space(1)
            If Trim(xCUSTOMER.JOBNO) = "" Then xCUSTOMER.JOBNO = Space(1)
            If Trim(xCUSTOMER.UPTAE) = "" Then xCUSTOMER.UPTAE = Space(1)
            If Trim(xCUSTOMER.JONGM) = "" Then xCUSTOMER.JONGM = Space(1)
            If Trim(xCUSTOMER.PAYNO) = "" Then xCUSTOMER.PAYNO = Space(1)
            If Trim(xCUSTOMER.ZIPNO) = "" Then xCUSTOMER.ZIPNO = Space(1)
            If Trim(xCUSTOMER.ADDR) = "" Then xCUSTOMER.ADDR = Space(1)
            If Trim(xCUSTOMER.TEL) = "" Then xCUSTOMER.TEL = Space(1)
            If Trim(xCUSTOMER.FAX) = "" Then xCUSTOMER.FAX = Space(1)
            If Trim(xCUSTOMER.EMAIL) = "" Then xCUSTOMER.EMAIL = Space(1)
            If Trim(xCUSTOMER.REMK) = "" Then xCUSTOMER.REMK = Space(1)
            If Trim(xCUSTOMER.FACT) = "" Then xCUSTOMER.FACT = Space(1)
            If Trim(xCUSTOMER.SANO) = "" Then xCUSTOMER.SANO = Space(1)
            If Trim(xCUSTOMER.SALE) = "" Then xCUSTOMER.SALE = Space(1)
            If Trim(xCUSTOMER.GJCD) = "" Then xCUSTOMER.GJCD = Space(1)
            If Trim(xCUSTOMER.vSEL) = "" Then xCUSTOMER.vSEL = Space(1)
            If Trim(xCUSTOMER.JBOM) = "" Then xCUSTOMER.JBOM = Space(1)
            If Trim(xCUSTOMER.GCHK1) = "" Then xCUSTOMER.GCHK1 = Space(1)
            If Trim(xCUSTOMER.GCHK2) = "" Then xCUSTOMER.GCHK2 = Space(1)
            If Trim(xCUSTOMER.GCHK3) = "" Then xCUSTOMER.GCHK3 = Space(1)
            If Trim(xCUSTOMER.GCHK4) = "" Then xCUSTOMER.GCHK4 = Space(1)
            If Trim(xCUSTOMER.GCHK5) = "" Then xCUSTOMER.GCHK5 = Space(1)
            If Trim(xCUSTOMER.GCHK6) = "" Then xCUSTOMER.GCHK6 = Space(1)
            If Trim(xCUSTOMER.GCHK7) = "" Then xCUSTOMER.GCHK7 = Space(1)
            If Trim(xCUSTOMER.GCHK8) = "" Then xCUSTOMER.GCHK8 = Space(1)
            If Trim(xCUSTOMER.GCHK9) = "" Then xCUSTOMER.GCHK9 = Space(1)
            If Trim(xCUSTOMER.GCHK10) = "" Then xCUSTOMER.GCHK10 = Space(1)
            If Trim(xCUSTOMER.XCHK) = "" Then xCUSTOMER.XCHK = Space(1)
            If Trim(xCUSTOMER.FGNAME) = "" Then xCUSTOMER.FGNAME = Space(1)
            If Trim(xCUSTOMER.COUNTRY) = "" Then xCUSTOMER.COUNTRY = Space(1)
            If Trim(xCUSTOMER.SAMPLE) = "" Then xCUSTOMER.SAMPLE = Space(1)
            If Trim(xCUSTOMER.EDICODE) = "" Then xCUSTOMER.EDICODE = Space(1)
            If Trim(xCUSTOMER.VAT) = "" Then xCUSTOMER.VAT = Space(1)
            If Trim(xCUSTOMER.SJGJ) = "" Then xCUSTOMER.SJGJ = Space(1)
            If Trim(xCUSTOMER.JACD) = "" Then xCUSTOMER.JACD = Space(1)

        Catch ex As Exception
            ' If a step fails partway, the fields handled before the failure keep their new values
            ' in the caller's copy, and the rest stay as they were.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "NULL_ZERO")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one parameter per structure field, named to match the placeholders in INSERT_CUSTOMER
    ''' and UPDATE_CUSTOMER; both statements use every one of them. If() sends an empty string for a
    ''' Nothing field. AddWithValue infers each parameter's type from the value, which here is
    ''' always a string. There is no handler here, so an exception reaches the caller's handler.
    ''' </summary>
    Private Sub ADD_PARAMETERS(ByVal cmd As SqlCommand, ByVal xCUSTOMER As T_CUSTOMER_AREA)
        cmd.Parameters.AddWithValue("@GCODE", If(xCUSTOMER.GCODE, ""))
        cmd.Parameters.AddWithValue("@DEV", If(xCUSTOMER.DEV, ""))
        cmd.Parameters.AddWithValue("@GNAME", If(xCUSTOMER.GNAME, ""))
        cmd.Parameters.AddWithValue("@SNAME", If(xCUSTOMER.SNAME, ""))
        cmd.Parameters.AddWithValue("@KNAME", If(xCUSTOMER.KNAME, ""))
        cmd.Parameters.AddWithValue("@ENAME", If(xCUSTOMER.ENAME, ""))
        cmd.Parameters.AddWithValue("@PNAME", If(xCUSTOMER.PNAME, ""))
        cmd.Parameters.AddWithValue("@JOBNO", If(xCUSTOMER.JOBNO, ""))
        cmd.Parameters.AddWithValue("@UPTAE", If(xCUSTOMER.UPTAE, ""))
        cmd.Parameters.AddWithValue("@JONGM", If(xCUSTOMER.JONGM, ""))
        cmd.Parameters.AddWithValue("@PAYNO", If(xCUSTOMER.PAYNO, ""))
        cmd.Parameters.AddWithValue("@ZIPNO", If(xCUSTOMER.ZIPNO, ""))
        cmd.Parameters.AddWithValue("@ADDR", If(xCUSTOMER.ADDR, ""))
        cmd.Parameters.AddWithValue("@TEL", If(xCUSTOMER.TEL, ""))
        cmd.Parameters.AddWithValue("@FAX", If(xCUSTOMER.FAX, ""))
        cmd.Parameters.AddWithValue("@EMAIL", If(xCUSTOMER.EMAIL, ""))
        cmd.Parameters.AddWithValue("@REMK", If(xCUSTOMER.REMK, ""))
        cmd.Parameters.AddWithValue("@FACT", If(xCUSTOMER.FACT, ""))
        cmd.Parameters.AddWithValue("@SANO", If(xCUSTOMER.SANO, ""))
        cmd.Parameters.AddWithValue("@SALE", If(xCUSTOMER.SALE, ""))
        cmd.Parameters.AddWithValue("@GJCD", If(xCUSTOMER.GJCD, ""))
        cmd.Parameters.AddWithValue("@VSEL", If(xCUSTOMER.vSEL, ""))
        cmd.Parameters.AddWithValue("@JBOM", If(xCUSTOMER.JBOM, ""))
        cmd.Parameters.AddWithValue("@GCHK1", If(xCUSTOMER.GCHK1, ""))
        cmd.Parameters.AddWithValue("@GCHK2", If(xCUSTOMER.GCHK2, ""))
        cmd.Parameters.AddWithValue("@GCHK3", If(xCUSTOMER.GCHK3, ""))
        cmd.Parameters.AddWithValue("@GCHK4", If(xCUSTOMER.GCHK4, ""))
        cmd.Parameters.AddWithValue("@GCHK5", If(xCUSTOMER.GCHK5, ""))
        cmd.Parameters.AddWithValue("@GCHK6", If(xCUSTOMER.GCHK6, ""))
        cmd.Parameters.AddWithValue("@GCHK7", If(xCUSTOMER.GCHK7, ""))
        cmd.Parameters.AddWithValue("@GCHK8", If(xCUSTOMER.GCHK8, ""))
        cmd.Parameters.AddWithValue("@GCHK9", If(xCUSTOMER.GCHK9, ""))
        cmd.Parameters.AddWithValue("@GCHK10", If(xCUSTOMER.GCHK10, ""))
        cmd.Parameters.AddWithValue("@XCHK", If(xCUSTOMER.XCHK, ""))
        cmd.Parameters.AddWithValue("@FGNAME", If(xCUSTOMER.FGNAME, ""))
        cmd.Parameters.AddWithValue("@COUNTRY", If(xCUSTOMER.COUNTRY, ""))
        cmd.Parameters.AddWithValue("@SAMPLE", If(xCUSTOMER.SAMPLE, ""))
        cmd.Parameters.AddWithValue("@EDICODE", If(xCUSTOMER.EDICODE, ""))
        cmd.Parameters.AddWithValue("@VAT", If(xCUSTOMER.VAT, ""))
        cmd.Parameters.AddWithValue("@SJGJ", If(xCUSTOMER.SJGJ, ""))
        cmd.Parameters.AddWithValue("@JACD", If(xCUSTOMER.JACD, ""))
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into D_CUSTOMER, so Read must already have moved the reader
    ''' onto a row. The structure is cleared first; a NULL column leaves its field as "", and each
    ''' non-null value is trimmed. Example: K7101_TEL "02-123 " becomes "02-123", and a NULL
    ''' K7101_FAX stays "".
    ''' </summary>
    Public Sub MOVE_CUSTOMER(ByVal drCUSTOMER As SqlDataReader)
        Try
            CLEAR_CUSTOMER()

            ' Item returns an Object and Trim converts it to a string, so non-text columns arrive
            ' in their text form. A column name missing from the result throws
            ' IndexOutOfRangeException, which goes to the handler below.
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCODE")) Then D_CUSTOMER.GCODE = Trim(drCUSTOMER.Item("K7101_GCODE"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_DEV")) Then D_CUSTOMER.DEV = Trim(drCUSTOMER.Item("K7101_DEV"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GNAME")) Then D_CUSTOMER.GNAME = Trim(drCUSTOMER.Item("K7101_GNAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_SNAME")) Then D_CUSTOMER.SNAME = Trim(drCUSTOMER.Item("K7101_SNAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_KNAME")) Then D_CUSTOMER.KNAME = Trim(drCUSTOMER.Item("K7101_KNAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_ENAME")) Then D_CUSTOMER.ENAME = Trim(drCUSTOMER.Item("K7101_ENAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_PNAME")) Then D_CUSTOMER.PNAME = Trim(drCUSTOMER.Item("K7101_PNAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_JOBNO")) Then D_CUSTOMER.JOBNO = Trim(drCUSTOMER.Item("K7101_JOBNO"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_UPTAE")) Then D_CUSTOMER.UPTAE = Trim(drCUSTOMER.Item("K7101_UPTAE"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_JONGM")) Then D_CUSTOMER.JONGM = Trim(drCUSTOMER.Item("K7101_JONGM"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_PAYNO")) Then D_CUSTOMER.PAYNO = Trim(drCUSTOMER.Item("K7101_PAYNO"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_ZIPNO")) Then D_CUSTOMER.ZIPNO = Trim(drCUSTOMER.Item("K7101_ZIPNO"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_ADDR")) Then D_CUSTOMER.ADDR = Trim(drCUSTOMER.Item("K7101_ADDR"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_TEL")) Then D_CUSTOMER.TEL = Trim(drCUSTOMER.Item("K7101_TEL"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_FAX")) Then D_CUSTOMER.FAX = Trim(drCUSTOMER.Item("K7101_FAX"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_EMAIL")) Then D_CUSTOMER.EMAIL = Trim(drCUSTOMER.Item("K7101_EMAIL"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_REMK")) Then D_CUSTOMER.REMK = Trim(drCUSTOMER.Item("K7101_REMK"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_FACT")) Then D_CUSTOMER.FACT = Trim(drCUSTOMER.Item("K7101_FACT"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_SANO")) Then D_CUSTOMER.SANO = Trim(drCUSTOMER.Item("K7101_SANO"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_SALE")) Then D_CUSTOMER.SALE = Trim(drCUSTOMER.Item("K7101_SALE"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GJCD")) Then D_CUSTOMER.GJCD = Trim(drCUSTOMER.Item("K7101_GJCD"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_VSEL")) Then D_CUSTOMER.vSEL = Trim(drCUSTOMER.Item("K7101_VSEL"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_JBOM")) Then D_CUSTOMER.JBOM = Trim(drCUSTOMER.Item("K7101_JBOM"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK1")) Then D_CUSTOMER.GCHK1 = Trim(drCUSTOMER.Item("K7101_GCHK1"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK2")) Then D_CUSTOMER.GCHK2 = Trim(drCUSTOMER.Item("K7101_GCHK2"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK3")) Then D_CUSTOMER.GCHK3 = Trim(drCUSTOMER.Item("K7101_GCHK3"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK4")) Then D_CUSTOMER.GCHK4 = Trim(drCUSTOMER.Item("K7101_GCHK4"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK5")) Then D_CUSTOMER.GCHK5 = Trim(drCUSTOMER.Item("K7101_GCHK5"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK6")) Then D_CUSTOMER.GCHK6 = Trim(drCUSTOMER.Item("K7101_GCHK6"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK7")) Then D_CUSTOMER.GCHK7 = Trim(drCUSTOMER.Item("K7101_GCHK7"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK8")) Then D_CUSTOMER.GCHK8 = Trim(drCUSTOMER.Item("K7101_GCHK8"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK9")) Then D_CUSTOMER.GCHK9 = Trim(drCUSTOMER.Item("K7101_GCHK9"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_GCHK10")) Then D_CUSTOMER.GCHK10 = Trim(drCUSTOMER.Item("K7101_GCHK10"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_XCHK")) Then D_CUSTOMER.XCHK = Trim(drCUSTOMER.Item("K7101_XCHK"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_FGNAME")) Then D_CUSTOMER.FGNAME = Trim(drCUSTOMER.Item("K7101_FGNAME"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_COUNTRY")) Then D_CUSTOMER.COUNTRY = Trim(drCUSTOMER.Item("K7101_COUNTRY"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_SAMPLE")) Then D_CUSTOMER.SAMPLE = Trim(drCUSTOMER.Item("K7101_SAMPLE"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_EDICODE")) Then D_CUSTOMER.EDICODE = Trim(drCUSTOMER.Item("K7101_EDICODE"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_VAT")) Then D_CUSTOMER.VAT = Trim(drCUSTOMER.Item("K7101_VAT"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_SJGJ")) Then D_CUSTOMER.SJGJ = Trim(drCUSTOMER.Item("K7101_SJGJ"))
            If Not IsDBNull(drCUSTOMER.Item("K7101_JACD")) Then D_CUSTOMER.JACD = Trim(drCUSTOMER.Item("K7101_JACD"))

        Catch ex As Exception
            ' D_CUSTOMER keeps the fields copied before the failure; the fields after it stay ""
            ' from the clearing step.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping as the reader overload, but for a DataRow, so rows already loaded into a
    ''' DataTable can be moved into D_CUSTOMER without a new query. A column missing from the row's
    ''' table throws ArgumentException.
    ''' </summary>
    Public Sub MOVE_CUSTOMER(ByVal rCUSTOMER As DataRow)
        Try
            CLEAR_CUSTOMER()

            If Not IsDBNull(rCUSTOMER.Item("K7101_GCODE")) Then D_CUSTOMER.GCODE = Trim(rCUSTOMER.Item("K7101_GCODE"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_DEV")) Then D_CUSTOMER.DEV = Trim(rCUSTOMER.Item("K7101_DEV"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GNAME")) Then D_CUSTOMER.GNAME = Trim(rCUSTOMER.Item("K7101_GNAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_SNAME")) Then D_CUSTOMER.SNAME = Trim(rCUSTOMER.Item("K7101_SNAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_KNAME")) Then D_CUSTOMER.KNAME = Trim(rCUSTOMER.Item("K7101_KNAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_ENAME")) Then D_CUSTOMER.ENAME = Trim(rCUSTOMER.Item("K7101_ENAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_PNAME")) Then D_CUSTOMER.PNAME = Trim(rCUSTOMER.Item("K7101_PNAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_JOBNO")) Then D_CUSTOMER.JOBNO = Trim(rCUSTOMER.Item("K7101_JOBNO"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_UPTAE")) Then D_CUSTOMER.UPTAE = Trim(rCUSTOMER.Item("K7101_UPTAE"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_JONGM")) Then D_CUSTOMER.JONGM = Trim(rCUSTOMER.Item("K7101_JONGM"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_PAYNO")) Then D_CUSTOMER.PAYNO = Trim(rCUSTOMER.Item("K7101_PAYNO"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_ZIPNO")) Then D_CUSTOMER.ZIPNO = Trim(rCUSTOMER.Item("K7101_ZIPNO"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_ADDR")) Then D_CUSTOMER.ADDR = Trim(rCUSTOMER.Item("K7101_ADDR"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_TEL")) Then D_CUSTOMER.TEL = Trim(rCUSTOMER.Item("K7101_TEL"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_FAX")) Then D_CUSTOMER.FAX = Trim(rCUSTOMER.Item("K7101_FAX"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_EMAIL")) Then D_CUSTOMER.EMAIL = Trim(rCUSTOMER.Item("K7101_EMAIL"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_REMK")) Then D_CUSTOMER.REMK = Trim(rCUSTOMER.Item("K7101_REMK"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_FACT")) Then D_CUSTOMER.FACT = Trim(rCUSTOMER.Item("K7101_FACT"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_SANO")) Then D_CUSTOMER.SANO = Trim(rCUSTOMER.Item("K7101_SANO"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_SALE")) Then D_CUSTOMER.SALE = Trim(rCUSTOMER.Item("K7101_SALE"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GJCD")) Then D_CUSTOMER.GJCD = Trim(rCUSTOMER.Item("K7101_GJCD"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_VSEL")) Then D_CUSTOMER.vSEL = Trim(rCUSTOMER.Item("K7101_VSEL"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_JBOM")) Then D_CUSTOMER.JBOM = Trim(rCUSTOMER.Item("K7101_JBOM"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK1")) Then D_CUSTOMER.GCHK1 = Trim(rCUSTOMER.Item("K7101_GCHK1"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK2")) Then D_CUSTOMER.GCHK2 = Trim(rCUSTOMER.Item("K7101_GCHK2"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK3")) Then D_CUSTOMER.GCHK3 = Trim(rCUSTOMER.Item("K7101_GCHK3"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK4")) Then D_CUSTOMER.GCHK4 = Trim(rCUSTOMER.Item("K7101_GCHK4"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK5")) Then D_CUSTOMER.GCHK5 = Trim(rCUSTOMER.Item("K7101_GCHK5"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK6")) Then D_CUSTOMER.GCHK6 = Trim(rCUSTOMER.Item("K7101_GCHK6"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK7")) Then D_CUSTOMER.GCHK7 = Trim(rCUSTOMER.Item("K7101_GCHK7"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK8")) Then D_CUSTOMER.GCHK8 = Trim(rCUSTOMER.Item("K7101_GCHK8"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK9")) Then D_CUSTOMER.GCHK9 = Trim(rCUSTOMER.Item("K7101_GCHK9"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_GCHK10")) Then D_CUSTOMER.GCHK10 = Trim(rCUSTOMER.Item("K7101_GCHK10"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_XCHK")) Then D_CUSTOMER.XCHK = Trim(rCUSTOMER.Item("K7101_XCHK"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_FGNAME")) Then D_CUSTOMER.FGNAME = Trim(rCUSTOMER.Item("K7101_FGNAME"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_COUNTRY")) Then D_CUSTOMER.COUNTRY = Trim(rCUSTOMER.Item("K7101_COUNTRY"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_SAMPLE")) Then D_CUSTOMER.SAMPLE = Trim(rCUSTOMER.Item("K7101_SAMPLE"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_EDICODE")) Then D_CUSTOMER.EDICODE = Trim(rCUSTOMER.Item("K7101_EDICODE"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_VAT")) Then D_CUSTOMER.VAT = Trim(rCUSTOMER.Item("K7101_VAT"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_SJGJ")) Then D_CUSTOMER.SJGJ = Trim(rCUSTOMER.Item("K7101_SJGJ"))
            If Not IsDBNull(rCUSTOMER.Item("K7101_JACD")) Then D_CUSTOMER.JACD = Trim(rCUSTOMER.Item("K7101_JACD"))

        Catch ex As Exception
            ' The Sub has no return value, so after this message the caller can't tell that
            ' D_CUSTOMER was only partly filled.
            MsgBox(ex.Message, vbOKOnly, "MOVE_CUSTOMER")
        End Try
    End Sub

End Module
