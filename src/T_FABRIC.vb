Imports System.Data.SqlClient

''' <summary>
''' Reads and deletes rows of the PFK7111 table and copies one row at a time into the shared record
''' D_FABRIC, whose fields match the table's K7111_-prefixed columns. Both SEARCH_FABRIC overloads
''' run a query. Each then passes the first row to MOVE_FABRIC, or calls CLEAR_FABRIC when nothing
''' matches, so after a search D_FABRIC holds either that row or blanks. MOVE_FABRIC also accepts a
''' DataRow, so a caller that already has a filled table can load a record without querying again.
''' COUNT, MAX, MIN and SUM helpers return single aggregate values, and the routines show exceptions
''' in a message box instead of throwing them.
''' </summary>
Module T_FABRIC

    ''' <summary>
    ''' Shared by every caller of this module. MOVE_FABRIC fills it and CLEAR_FABRIC resets it.
    ''' Until one of them runs, its String fields are Nothing, not empty strings.
    ''' </summary>
    Public D_FABRIC As T_FABRIC_AREA 'FABRIC VARIABLE AREA.

    ''' <summary>
    ''' Looks up a record by fabric code and reports whether one was found. The query filters on
    ''' K7111_FCODE alone, and on success the record is left in D_FABRIC, not returned.
    ''' </summary>
    Public Function SEARCH_FABRIC(ByVal FSEL As String, ByVal FCODE As String) As Boolean

        Try
            Dim cmd As SqlCommand
            Dim dr As SqlDataReader

            Dim sSql As String = " SELECT * FROM PFK7111 "
            sSql = sSql + " WHERE K7111_FCODE = @FCODE "

            cmd = New SqlCommand(sSql, cn)
            ' A Nothing code is sent as an empty string, so the parameter never carries a null. A
            ' null code therefore matches only rows whose code is empty, never rows where the
            ' column is NULL.
            cmd.Parameters.AddWithValue("@FCODE", If(FCODE, ""))

            dr = cmd.ExecuteReader

            ' When nothing matches, D_FABRIC is blanked so callers do not read the previous
            ' record's values after a False result.
            If dr.HasRows = False Then
                Call CLEAR_FABRIC()
                dr.Close
                Return False
            End If
            ' Only the first row is read. If several rows share the code, the rest are ignored and
            ' the server's row order decides which one is loaded.
            dr.Read()

            ' MOVE_FABRIC clears D_FABRIC first and then copies each non-null column, so this
            ' single call fully replaces the shared record.
            Call MOVE_FABRIC(dr)
            dr.Close()

            Return True
        Catch ex As Exception
            ' An exception returns False like a miss, but D_FABRIC is not cleared on this path and
            ' may still hold earlier values.
            MsgBox(ex.Message, , "SEARCH_FABRIC")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Condition is appended as raw SQL after the table name. It must therefore supply its own
    ''' keywords, for example "WHERE K7111_FSEL = 'A' ORDER BY K7111_FCODE", which loads the
    ''' lowest-coded matching row.
    ''' </summary>
    Public Function SEARCH_FABRIC(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean

        Try
            Dim cmd As SqlCommand
            Dim dr As SqlDataReader
            Dim sSql As String

            ' With CondUse False the Condition text is ignored and the first row of the whole
            ' table is loaded.
            If CondUse = True Then
                sSql = " SELECT * FROM PFK7111 " & Condition
            Else
                sSql = " SELECT * FROM PFK7111 "
            End If

            cmd = New SqlCommand(sSql, cn)

            dr = cmd.ExecuteReader

            ' Same miss handling as the code lookup: D_FABRIC is blanked and False is returned.
            If dr.HasRows = False Then
                Call CLEAR_FABRIC()
                dr.Close
                Return False
            End If
            ' Only the first row of the result is used. An ORDER BY inside Condition is the only
            ' way to choose which row that is.
            dr.Read()

            Call MOVE_FABRIC(dr)
            dr.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, , "SEARCH_FABRIC")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery, or -1 after showing the error. A caller can
    ''' therefore tell a failure (-1) from a statement that touched no rows (0).
    ''' </summary>
    Public Function INSERT_FABRIC(ByVal zFABRIC As T_FABRIC_AREA) As Integer

        Try
            Dim cmd As SqlCommand

            ' The structure arrives ByVal, so NULL_ZERO trims and pads this method's own copy. The
            ' caller's variable and D_FABRIC stay unchanged.
            Call NULL_ZERO(zFABRIC)

            Dim sSql As String = "  "

            cmd = New SqlCommand(sSql, cn)

            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "INSERT_FABRIC")
            ' -1 is the failure signal shared by the insert, update and delete routines.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as INSERT_FABRIC: normalise a copy of the record, execute, and
    ''' return the affected-row count, or -1 on error.
    ''' </summary>
    Public Function UPDATE_FABRIC(ByVal zFABRIC As T_FABRIC_AREA) As Integer

        Try
            Dim cmd As SqlCommand

            ' The normalising affects only the local copy, for the same ByVal reason as in
            ' INSERT_FABRIC.
            Call NULL_ZERO(zFABRIC)

            Dim sSql As String = "  "

            cmd = New SqlCommand(sSql, cn)

            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "UPDATE_FABRIC")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the affected-row count, or -1 after an error message. Unlike the insert and update
    ''' routines, the record is not passed through NULL_ZERO.
    ''' </summary>
    Public Function DELETE_FABRIC(ByVal zFABRIC As T_FABRIC_AREA) As Integer

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            sSql = "  "

            cmd = New SqlCommand(sSql, cn)

            ' ExecuteNonQuery returns how many rows the statement affected.
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_FABRIC")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Deletes rows chosen by raw SQL text appended after the table name. Condition must start with
    ''' its own WHERE, as in "WHERE K7111_FCODE = 'X1'".
    ''' </summary>
    Public Function DELETE_FABRIC(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            ' Condition is used only when CondUse is True. Otherwise it is ignored even if it is
            ' supplied.
            If CondUse = True Then
                sSql = " DELETE FROM PFK7111 " & Condition
            Else
                ' With CondUse False the statement has no WHERE clause, so every row in PFK7111 is
                ' deleted.
                sSql = " DELETE FROM PFK7111 "
            End If

            cmd = New SqlCommand(sSql, cn)

            ' The return value is the number of rows removed, so 0 means the condition matched
            ' nothing and -1 is reserved for the Catch path.
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , "DELETE_FABRIC")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Resets D_FABRIC to empty strings and zeros. Every field of T_FABRIC_AREA is assigned here,
    ''' so a field added to the structure also needs a line here, in NULL_ZERO and in both
    ''' MOVE_FABRIC overloads.
    ''' </summary>
    Public Sub CLEAR_FABRIC()
        Try
            D_FABRIC.FSEL = ""
            D_FABRIC.FCODE = ""
            D_FABRIC.DEV = ""
            D_FABRIC.FNAME = ""
            D_FABRIC.ENAME = ""
            D_FABRIC.FBCD = ""
            D_FABRIC.WDCD = ""
            D_FABRIC.FKIND = ""
            D_FABRIC.FIBER = ""
            D_FABRIC.EMCD = ""
            D_FABRIC.YSCD = ""
            D_FABRIC.GICD = ""
            D_FABRIC.POG = ""
            ' The Double fields reset to 0, so after a miss or a NULL column a numeric value of 0
            ' cannot be told apart from a stored zero.
            D_FABRIC.MASU = 0
            D_FABRIC.GRM = 0
            D_FABRIC.CRATE = 0
            D_FABRIC.LOTNO = ""
            D_FABRIC.LOOPJ = ""
            D_FABRIC.GAUGE = 0
            D_FABRIC.BUNS = 0
            D_FABRIC.DENIA = 0
            D_FABRIC.NEEDLE = 0
            D_FABRIC.FLEEDER = 0
            D_FABRIC.HSCODE = ""
            D_FABRIC.JAEGO = ""
            D_FABRIC.DPOG = ""
            D_FABRIC.SPEED = ""
            D_FABRIC.TEMP = ""
            D_FABRIC.OVFD = ""
            D_FABRIC.XCHK = ""
            D_FABRIC.CHK1 = ""
            D_FABRIC.CHK2 = ""
            D_FABRIC.CHK3 = ""
            D_FABRIC.UNIT = ""
            D_FABRIC.REMK = ""
            D_FABRIC.EDICODE = ""
            ' MOUNQTY is the last field of the structure; keep this list in step with it.
            D_FABRIC.MOUNQTY = 0

        Catch ex As Exception
            MsgBox(ex.Message, , "CLEAR_FABRIC")
        End Try
    End Sub


    ''' <summary>
    ''' Prepares a record for writing in two passes. The first pass trims every field, and the
    ''' second replaces each text field left empty with a single space. ByRef lets it change the
    ''' caller's copy in place.
    ''' </summary>
    Private Sub NULL_ZERO(ByRef xFABRIC As T_FABRIC_AREA)

        Try
            ' VB's Trim returns an empty string for Nothing, so unset String fields become "" here
            ' and are then padded by the second pass.
            xFABRIC.FSEL = Trim(xFABRIC.FSEL)
            xFABRIC.FCODE = Trim(xFABRIC.FCODE)
            xFABRIC.DEV = Trim(xFABRIC.DEV)
            xFABRIC.FNAME = Trim(xFABRIC.FNAME)
            xFABRIC.ENAME = Trim(xFABRIC.ENAME)
            xFABRIC.FBCD = Trim(xFABRIC.FBCD)
            xFABRIC.WDCD = Trim(xFABRIC.WDCD)
            xFABRIC.FKIND = Trim(xFABRIC.FKIND)
            xFABRIC.FIBER = Trim(xFABRIC.FIBER)
            xFABRIC.EMCD = Trim(xFABRIC.EMCD)
            xFABRIC.YSCD = Trim(xFABRIC.YSCD)
            xFABRIC.GICD = Trim(xFABRIC.GICD)

            xFABRIC.POG = Trim(xFABRIC.POG)
            ' Trim on a Double produces its text form, which converts back to the same Double on
            ' assignment, so this pass leaves the numeric fields' values as they were.
            xFABRIC.MASU = Trim(xFABRIC.MASU)
            xFABRIC.GRM = Trim(xFABRIC.GRM)
            xFABRIC.CRATE = Trim(xFABRIC.CRATE)
            xFABRIC.LOTNO = Trim(xFABRIC.LOTNO)
            xFABRIC.LOOPJ = Trim(xFABRIC.LOOPJ)
            xFABRIC.GAUGE = Trim(xFABRIC.GAUGE)
            xFABRIC.BUNS = Trim(xFABRIC.BUNS)
            xFABRIC.DENIA = Trim(xFABRIC.DENIA)
            xFABRIC.NEEDLE = Trim(xFABRIC.NEEDLE)
            xFABRIC.FLEEDER = Trim(xFABRIC.FLEEDER)

            xFABRIC.HSCODE = Trim(xFABRIC.HSCODE)

            xFABRIC.JAEGO = Trim(xFABRIC.JAEGO)
            xFABRIC.DPOG = Trim(xFABRIC.DPOG)
            xFABRIC.SPEED = Trim(xFABRIC.SPEED)
            xFABRIC.TEMP = Trim(xFABRIC.TEMP)
            xFABRIC.OVFD = Trim(xFABRIC.OVFD)
            xFABRIC.XCHK = Trim(xFABRIC.XCHK)
            xFABRIC.CHK1 = Trim(xFABRIC.CHK1)
            xFABRIC.CHK2 = Trim(xFABRIC.CHK2)
            xFABRIC.CHK3 = Trim(xFABRIC.CHK3)
            xFABRIC.UNIT = Trim(xFABRIC.UNIT)
            xFABRIC.REMK = Trim(xFABRIC.REMK)
            xFABRIC.EDICODE = Trim(xFABRIC.EDICODE)
            xFABRIC.MOUNQTY = Trim(xFABRIC.MOUNQTY)


            ' For example, "  AB " was trimmed to "AB" above and is kept, while "   " became ""
            ' and is stored as one space.
            If Trim(xFABRIC.FSEL) = "" Then
                xFABRIC.FSEL = Space(1)
            End If

            If Trim(xFABRIC.FCODE) = "" Then
                xFABRIC.FCODE = Space(1)
            End If

            If Trim(xFABRIC.DEV) = "" Then
                xFABRIC.DEV = Space(1)
            End If

            If Trim(xFABRIC.FNAME) = "" Then
                xFABRIC.FNAME = Space(1)
            End If

            If Trim(xFABRIC.ENAME) = "" Then
                xFABRIC.ENAME = Space(1)
            End If

            If Trim(xFABRIC.FBCD) = "" Then
                xFABRIC.FBCD = Space(1)
            End If

            If Trim(xFABRIC.WDCD) = "" Then
                xFABRIC.WDCD = Space(1)
            End If

            If Trim(xFABRIC.FKIND) = "" Then
                xFABRIC.FKIND = Space(1)
            End If

            If Trim(xFABRIC.FIBER) = "" Then
                xFABRIC.FIBER = Space(1)
            End If

            If Trim(xFABRIC.EMCD) = "" Then
                xFABRIC.EMCD = Space(1)
            End If

            If Trim(xFABRIC.YSCD) = "" Then
                xFABRIC.YSCD = Space(1)
            End If

            If Trim(xFABRIC.GICD) = "" Then
                xFABRIC.GICD = Space(1)
            End If


            If Trim(xFABRIC.POG) = "" Then
                xFABRIC.POG = Space(1)
            End If

            If Trim(xFABRIC.MASU) = "" Then
                xFABRIC.MASU = Space(1)
            End If

            If Trim(xFABRIC.GRM) = "" Then
                xFABRIC.GRM = Space(1)
            End If

            If Trim(xFABRIC.CRATE) = "" Then
                xFABRIC.CRATE = Space(1)
            End If

            If Trim(xFABRIC.LOTNO) = "" Then
                xFABRIC.LOTNO = Space(1)
            End If

            If Trim(xFABRIC.LOOPJ) = "" Then
                xFABRIC.LOOPJ = Space(1)
            End If

            If Trim(xFABRIC.GAUGE) = "" Then
                xFABRIC.GAUGE = Space(1)
            End If

            If Trim(xFABRIC.BUNS) = "" Then
                xFABRIC.BUNS = Space(1)
            End If

            If Trim(xFABRIC.DENIA) = "" Then
                xFABRIC.DENIA = Space(1)
            End If

            If Trim(xFABRIC.NEEDLE) = "" Then
                xFABRIC.NEEDLE = Space(1)
            End If

            If Trim(xFABRIC.FLEEDER) = "" Then
                xFABRIC.FLEEDER = Space(1)
            End If

            If Trim(xFABRIC.HSCODE) = "" Then
                xFABRIC.HSCODE = Space(1)
            End If

            If Trim(xFABRIC.JAEGO) = "" Then
                xFABRIC.JAEGO = Space(1)
            End If

            If Trim(xFABRIC.DPOG) = "" Then
                xFABRIC.DPOG = Space(1)
            End If

            If Trim(xFABRIC.SPEED) = "" Then
                xFABRIC.SPEED = Space(1)
            End If

            If Trim(xFABRIC.TEMP) = "" Then
                xFABRIC.TEMP = Space(1)
            End If

            If Trim(xFABRIC.OVFD) = "" Then
                xFABRIC.OVFD = Space(1)
            End If

            If Trim(xFABRIC.XCHK) = "" Then
                xFABRIC.XCHK = Space(1)
            End If

            If Trim(xFABRIC.CHK1) = "" Then
                xFABRIC.CHK1 = Space(1)
            End If

            If Trim(xFABRIC.CHK2) = "" Then
                xFABRIC.CHK2 = Space(1)
            End If

            If Trim(xFABRIC.CHK3) = "" Then
                xFABRIC.CHK3 = Space(1)
            End If

            If Trim(xFABRIC.UNIT) = "" Then
                xFABRIC.UNIT = Space(1)
            End If

            If Trim(xFABRIC.REMK) = "" Then
                xFABRIC.REMK = Space(1)
            End If

            If Trim(xFABRIC.EDICODE) = "" Then
                xFABRIC.EDICODE = Space(1)
            End If

            If Trim(xFABRIC.MOUNQTY) = "" Then
                xFABRIC.MOUNQTY = Space(1)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "NULL_ZERO")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row of an open reader into D_FABRIC. The caller must already have called
    ''' Read so the reader is positioned on a row, and it stays responsible for closing the reader.
    ''' </summary>
    Public Sub MOVE_FABRIC(ByVal drFABRIC As SqlDataReader)

        Try
            ' Clearing first means a NULL column leaves its field at "" or 0 instead of the
            ' previous record's value.
            Call CLEAR_FABRIC()

            ' Each column is looked up by name, so a missing K7111_ column raises an exception and
            ' stops the copy at that point.
            If IsDBNull(drFABRIC.Item("K7111_FSEL")) = False Then
                ' Item returns an Object, and Trim turns it into text with outer spaces removed.
                ' Fixed-width padding from the database is therefore dropped.
                D_FABRIC.FSEL = Trim(drFABRIC.Item("K7111_FSEL"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FCODE")) = False Then
                D_FABRIC.FCODE = Trim(drFABRIC.Item("K7111_FCODE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_DEV")) = False Then
                D_FABRIC.DEV = Trim(drFABRIC.Item("K7111_DEV"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FNAME")) = False Then
                D_FABRIC.FNAME = Trim(drFABRIC.Item("K7111_FNAME"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_ENAME")) = False Then
                D_FABRIC.ENAME = Trim(drFABRIC.Item("K7111_ENAME"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FBCD")) = False Then
                D_FABRIC.FBCD = Trim(drFABRIC.Item("K7111_FBCD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_WDCD")) = False Then
                D_FABRIC.WDCD = Trim(drFABRIC.Item("K7111_WDCD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FKIND")) = False Then
                D_FABRIC.FKIND = Trim(drFABRIC.Item("K7111_FKIND"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FIBER")) = False Then
                D_FABRIC.FIBER = Trim(drFABRIC.Item("K7111_FIBER"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_EMCD")) = False Then
                D_FABRIC.EMCD = Trim(drFABRIC.Item("K7111_EMCD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_YSCD")) = False Then
                D_FABRIC.YSCD = Trim(drFABRIC.Item("K7111_YSCD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_GICD")) = False Then
                D_FABRIC.GICD = Trim(drFABRIC.Item("K7111_GICD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_POG")) = False Then
                D_FABRIC.POG = Trim(drFABRIC.Item("K7111_POG"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_MASU")) = False Then
                ' The numeric fields receive the trimmed text of the column, which VB converts to
                ' Double on assignment. Text that does not parse raises an exception, so fields
                ' after this one keep their cleared values.
                D_FABRIC.MASU = Trim(drFABRIC.Item("K7111_MASU"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_GRM")) = False Then
                D_FABRIC.GRM = Trim(drFABRIC.Item("K7111_GRM"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_CRATE")) = False Then
                D_FABRIC.CRATE = Trim(drFABRIC.Item("K7111_CRATE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_LOTNO")) = False Then
                D_FABRIC.LOTNO = Trim(drFABRIC.Item("K7111_LOTNO"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_LOOPJ")) = False Then
                D_FABRIC.LOOPJ = Trim(drFABRIC.Item("K7111_LOOPJ"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_GAUGE")) = False Then
                D_FABRIC.GAUGE = Trim(drFABRIC.Item("K7111_GAUGE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_BUNS")) = False Then
                D_FABRIC.BUNS = Trim(drFABRIC.Item("K7111_BUNS"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_DENIA")) = False Then
                D_FABRIC.DENIA = Trim(drFABRIC.Item("K7111_DENIA"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_NEEDLE")) = False Then
                D_FABRIC.NEEDLE = Trim(drFABRIC.Item("K7111_NEEDLE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_FLEEDER")) = False Then
                D_FABRIC.FLEEDER = Trim(drFABRIC.Item("K7111_FLEEDER"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_HSCODE")) = False Then
                D_FABRIC.HSCODE = Trim(drFABRIC.Item("K7111_HSCODE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_JAEGO")) = False Then
                D_FABRIC.JAEGO = Trim(drFABRIC.Item("K7111_JAEGO"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_DPOG")) = False Then
                D_FABRIC.DPOG = Trim(drFABRIC.Item("K7111_DPOG"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_SPEED")) = False Then
                D_FABRIC.SPEED = Trim(drFABRIC.Item("K7111_SPEED"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_TEMP")) = False Then
                D_FABRIC.TEMP = Trim(drFABRIC.Item("K7111_TEMP"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_OVFD")) = False Then
                D_FABRIC.OVFD = Trim(drFABRIC.Item("K7111_OVFD"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_XCHK")) = False Then
                D_FABRIC.XCHK = Trim(drFABRIC.Item("K7111_XCHK"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_CHK1")) = False Then
                D_FABRIC.CHK1 = Trim(drFABRIC.Item("K7111_CHK1"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_CHK2")) = False Then
                D_FABRIC.CHK2 = Trim(drFABRIC.Item("K7111_CHK2"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_CHK3")) = False Then
                D_FABRIC.CHK3 = Trim(drFABRIC.Item("K7111_CHK3"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_UNIT")) = False Then
                D_FABRIC.UNIT = Trim(drFABRIC.Item("K7111_UNIT"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_REMK")) = False Then
                D_FABRIC.REMK = Trim(drFABRIC.Item("K7111_REMK"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_EDICODE")) = False Then
                D_FABRIC.EDICODE = Trim(drFABRIC.Item("K7111_EDICODE"))
            End If

            If IsDBNull(drFABRIC.Item("K7111_MOUNQTY")) = False Then
                D_FABRIC.MOUNQTY = Trim(drFABRIC.Item("K7111_MOUNQTY"))
            End If

        Catch ex As Exception
            ' After an exception, D_FABRIC is left partly filled: fields copied before the failing
            ' column have values and the rest are blank.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same work as the reader overload for a DataRow, such as one taken from a filled
    ''' DataTable. The row's table must contain every K7111_ column used below.
    ''' </summary>
    Public Sub MOVE_FABRIC(ByVal rFABRIC As DataRow)

        Try
            ' Clearing first keeps NULL columns from inheriting values left over from an earlier
            ' record.
            Call CLEAR_FABRIC()

            ' DataRow.Item raises an exception for a column the table does not contain, and the
            ' Catch then leaves the record partly filled.
            If IsDBNull(rFABRIC.Item("K7111_FSEL")) = False Then
                D_FABRIC.FSEL = Trim(rFABRIC.Item("K7111_FSEL"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FCODE")) = False Then
                D_FABRIC.FCODE = Trim(rFABRIC.Item("K7111_FCODE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_DEV")) = False Then
                D_FABRIC.DEV = Trim(rFABRIC.Item("K7111_DEV"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FNAME")) = False Then
                D_FABRIC.FNAME = Trim(rFABRIC.Item("K7111_FNAME"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_ENAME")) = False Then
                D_FABRIC.ENAME = Trim(rFABRIC.Item("K7111_ENAME"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FBCD")) = False Then
                D_FABRIC.FBCD = Trim(rFABRIC.Item("K7111_FBCD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_WDCD")) = False Then
                D_FABRIC.WDCD = Trim(rFABRIC.Item("K7111_WDCD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FKIND")) = False Then
                D_FABRIC.FKIND = Trim(rFABRIC.Item("K7111_FKIND"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FIBER")) = False Then
                D_FABRIC.FIBER = Trim(rFABRIC.Item("K7111_FIBER"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_EMCD")) = False Then
                D_FABRIC.EMCD = Trim(rFABRIC.Item("K7111_EMCD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_YSCD")) = False Then
                D_FABRIC.YSCD = Trim(rFABRIC.Item("K7111_YSCD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_GICD")) = False Then
                D_FABRIC.GICD = Trim(rFABRIC.Item("K7111_GICD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_POG")) = False Then
                D_FABRIC.POG = Trim(rFABRIC.Item("K7111_POG"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_MASU")) = False Then
                D_FABRIC.MASU = Trim(rFABRIC.Item("K7111_MASU"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_GRM")) = False Then
                D_FABRIC.GRM = Trim(rFABRIC.Item("K7111_GRM"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_CRATE")) = False Then
                D_FABRIC.CRATE = Trim(rFABRIC.Item("K7111_CRATE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_LOTNO")) = False Then
                D_FABRIC.LOTNO = Trim(rFABRIC.Item("K7111_LOTNO"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_LOOPJ")) = False Then
                D_FABRIC.LOOPJ = Trim(rFABRIC.Item("K7111_LOOPJ"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_GAUGE")) = False Then
                D_FABRIC.GAUGE = Trim(rFABRIC.Item("K7111_GAUGE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_BUNS")) = False Then
                D_FABRIC.BUNS = Trim(rFABRIC.Item("K7111_BUNS"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_DENIA")) = False Then
                D_FABRIC.DENIA = Trim(rFABRIC.Item("K7111_DENIA"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_NEEDLE")) = False Then
                D_FABRIC.NEEDLE = Trim(rFABRIC.Item("K7111_NEEDLE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_FLEEDER")) = False Then
                D_FABRIC.FLEEDER = Trim(rFABRIC.Item("K7111_FLEEDER"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_HSCODE")) = False Then
                D_FABRIC.HSCODE = Trim(rFABRIC.Item("K7111_HSCODE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_JAEGO")) = False Then
                D_FABRIC.JAEGO = Trim(rFABRIC.Item("K7111_JAEGO"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_DPOG")) = False Then
                D_FABRIC.DPOG = Trim(rFABRIC.Item("K7111_DPOG"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_SPEED")) = False Then
                D_FABRIC.SPEED = Trim(rFABRIC.Item("K7111_SPEED"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_TEMP")) = False Then
                D_FABRIC.TEMP = Trim(rFABRIC.Item("K7111_TEMP"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_OVFD")) = False Then
                D_FABRIC.OVFD = Trim(rFABRIC.Item("K7111_OVFD"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_XCHK")) = False Then
                D_FABRIC.XCHK = Trim(rFABRIC.Item("K7111_XCHK"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_CHK1")) = False Then
                D_FABRIC.CHK1 = Trim(rFABRIC.Item("K7111_CHK1"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_CHK2")) = False Then
                D_FABRIC.CHK2 = Trim(rFABRIC.Item("K7111_CHK2"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_CHK3")) = False Then
                D_FABRIC.CHK3 = Trim(rFABRIC.Item("K7111_CHK3"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_UNIT")) = False Then
                D_FABRIC.UNIT = Trim(rFABRIC.Item("K7111_UNIT"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_REMK")) = False Then
                D_FABRIC.REMK = Trim(rFABRIC.Item("K7111_REMK"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_EDICODE")) = False Then
                D_FABRIC.EDICODE = Trim(rFABRIC.Item("K7111_EDICODE"))
            End If

            If IsDBNull(rFABRIC.Item("K7111_MOUNQTY")) = False Then
                D_FABRIC.MOUNQTY = Trim(rFABRIC.Item("K7111_MOUNQTY"))
            End If


        Catch ex As Exception
            MsgBox(ex.Message, , "MOVE_FABRIC")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of PFK7111 rows, optionally filtered by raw SQL appended after the table
    ''' name. It returns -1 after an error is shown, and 0 when no rows match.
    ''' </summary>
    Public Function COUNT_FABRIC(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Integer

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            If CondUse = True Then
                ' COUNT(*) gives 0 for an empty match, so a condition that selects nothing still
                ' yields a number rather than a null.
                sSql = " SELECT ISNULL(COUNT(*), 0) FROM PFK7111 " & Condition
            Else
                sSql = " SELECT ISNULL(COUNT(*), 0) FROM PFK7111 "
            End If

            cmd = New SqlCommand(sSql, cn)

            ' ExecuteScalar runs the query here only to test its result for null.
            If IsDBNull(cmd.ExecuteScalar) Then
                Return -1
            Else
                ' The query runs a second time here. That run's scalar is converted to Integer and
                ' becomes the return value.
                Return cmd.ExecuteScalar
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "COUNT_FABRIC")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result comes back as an Object, typed by whatever SQL
    ''' Server returns for the column.
    ''' </summary>
    Public Function MAX_FABRIC(ByVal Field As String, Optional ByVal Condition As String = "")

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            ' Field is placed into the SQL unquoted, so it must be a column name or expression
            ' valid for PFK7111. With no matching rows, MAX is null and ISNULL substitutes '0',
            ' which SQL Server converts to the column's type.
            sSql = " SELECT ISNULL(MAX(" & Field & "), '0') FROM PFK7111 " & Condition

            cmd = New SqlCommand(sSql, cn)

            ' Like COUNT_FABRIC, the query runs once for this null test and again for the returned
            ' value.
            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            Else
                Return cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "MAX_FABRIC")
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Mirrors MAX_FABRIC with MIN. It returns an untyped Object, with "0" as the result on an
    ''' error.
    ''' </summary>
    Public Function MIN_FABRIC(ByVal Field As String, Optional ByVal Condition As String = "")

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            ' With no matching rows MIN is null, so ISNULL yields '0' converted to the column's
            ' type, for example 0 for a numeric column.
            sSql = " SELECT ISNULL(MIN(" & Field & "), '0') FROM PFK7111 " & Condition

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            Else
                Return cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "MIN_FABRIC")
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Totals one column over the rows chosen by Condition and returns it as a Double, with 0 on an
    ''' error.
    ''' </summary>
    Public Function SUM_FABRIC(ByVal Field As String, Optional ByVal Condition As String = "") As Double

        Try
            Dim cmd As SqlCommand
            Dim sSql As String

            ' SUM needs a numeric column. With no matching rows the sum is null and ISNULL turns
            ' it into 0.
            sSql = " SELECT ISNULL(SUM(" & Field & "), '0') FROM PFK7111 " & Condition

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return 0
            Else
                ' The scalar is converted to Double on return. For example, rows with GRM values
                ' 120.5 and 80 give 200.5.
                Return cmd.ExecuteScalar
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "SUM_FABRIC")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Holds one PFK7111 record. Each field name is the column name without its K7111_ prefix, and
    ''' it is the type that the module's clear, copy and normalise routines all work on.
    ''' </summary>
    Public Structure T_FABRIC_AREA

        ''' <summary>
        ''' The String fields are cleared to "" and are padded to a single space by NULL_ZERO before
        ''' writing.
        ''' </summary>
        Public FSEL As String
        Public FCODE As String
        Public DEV As String
        Public FNAME As String
        Public ENAME As String
        Public FBCD As String
        Public WDCD As String
        Public FKIND As String
        Public FIBER As String
        Public EMCD As String
        Public YSCD As String
        Public GICD As String

        Public POG As String
        ''' <summary>
        ''' The Double fields are cleared to 0 and filled from column text converted to Double.
        ''' </summary>
        Public MASU As Double
        Public GRM As Double
        Public CRATE As Double
        Public LOTNO As String
        Public LOOPJ As String
        Public GAUGE As Double
        Public BUNS As Double
        Public DENIA As Double
        Public NEEDLE As Double
        Public FLEEDER As Double

        Public HSCODE As String
        Public JAEGO As String

        Public DPOG As String
        Public SPEED As String
        Public TEMP As String
        Public OVFD As String
        Public XCHK As String
        Public CHK1 As String
        Public CHK2 As String
        Public CHK3 As String
        Public UNIT As String
        Public REMK As String
        Public EDICODE As String
        ''' <summary>
        ''' MOUNQTY is the last field. CLEAR_FABRIC, NULL_ZERO and both MOVE_FABRIC overloads each
        ''' list the fields in this same order.
        ''' </summary>
        Public MOUNQTY As Double

    End Structure

End Module
