Option Explicit On

Imports System.Data.SqlClient


Module T_COMPETENCE

#Region "T_COMPETENCE Structure 변수 선언부"

    ''' <summary>
    ''' Holds one T_COMPETENCE row in memory, with one field per column of the same name, so values
    ''' can be moved between the reader or row helpers and the insert and update statements.
    ''' </summary>
    Public Structure T_COMPETENCE_AREA
        Public SJCODE As String
        Public SANO As String
        Public ID As String
        Public PW As String
        Public LVL As Long
        Public GRPCD As String
    End Structure

#End Region

#Region "T_COMPETENCE Structure 재정의 선언부"

    ''' <summary>
    ''' This record is shared by the whole module. The search and MOVE routines overwrite it, and
    ''' CLEAR resets it, so callers read the found row here after a search returns True.
    ''' </summary>
    Public D_COMPETENCE As T_COMPETENCE_AREA

#End Region

#Region "SEARCH T_COMPETENCE"

    ''' <summary>
    ''' Looks up rows whose SJCODE and SANO both match. It copies the first match into D_COMPETENCE
    ''' and returns True. With no match it clears the record and returns False, and on any exception
    ''' it shows a message box and returns False.
    ''' </summary>
    Public Function SEARCH_COMPETENCE(ByVal SJCODE As String, _
                                      ByVal SANO As String) As Boolean

        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim sSql As String


        Try

            sSql = " SELECT * FROM T_COMPETENCE "

            sSql &= " WHERE SJCODE		 = @SJCODE "
            sSql &= "   AND SANO		 = @SANO "

            cmd = New SqlCommand(sSql, cn)
            ' Appending "" turns a Nothing argument into an empty string, so the parameter always
            ' receives a String value.
            cmd.Parameters.AddWithValue("@SJCODE", SJCODE & "")
            cmd.Parameters.AddWithValue("@SANO", SANO & "")
            dr = cmd.ExecuteReader


            ' HasRows is tested before Read so that an empty result clears the shared record
            ' instead of leaving the previous search's values in place.
            If Not dr.HasRows Then

                CLEAR_COMPETENCE()

                dr.Close()
                Return False

            End If

            ' Only the first row is read, so any further rows that match the key are ignored.
            dr.Read()

            MOVE_COMPETENCE(dr)

            dr.Close()

            Return True


        Catch ex As Exception

            MsgBox(ex.Message, , "SEARCH_COMPETENCE")

            Return False

        End Try

    End Function

#End Region

#Region "SEARCH COMPETENCE"

    ''' <summary>
    ''' Reads from TCFUSER instead of T_COMPETENCE and aliases its columns to the T_COMPETENCE names
    ''' so that MOVE_COMPETENCE can fill D_COMPETENCE unchanged. Every row comes back with SJCODE
    ''' '000000' and LVL 10.
    ''' </summary>
    Public Function SEARCH_COMPETENCE(ByVal CondUse As Boolean, _
                                      Optional ByVal Condition As String = "") As Boolean

        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim sSql As String


        Try

            ' When CondUse is True, Condition is appended verbatim after the table name, so it
            ' must carry its own keyword. For example, "WHERE EMP_CODE = '1'" gives "... FROM
            ' TCFUSER  WHERE EMP_CODE = '1'". When CondUse is False, Condition is ignored.
            If CondUse Then
                sSql = " SELECT '000000' AS SJCODE, EMP_CODE AS SANO, EMP_KNAME AS ID, PASSWORD AS PW          , TEAM_CODE AS GRPCD, 10 AS LVL FROM  TCFUSER  " & Condition
            Else
                sSql = " SELECT '000000' AS SJCODE, EMP_CODE AS SANO, EMP_KNAME AS ID, PASSWORD AS PW          , TEAM_CODE AS GRPCD, 10 AS LVL FROM  TCFUSER  "

            End If

            cmd = New SqlCommand(sSql, cn)
            dr = cmd.ExecuteReader

            If Not dr.HasRows Then

                CLEAR_COMPETENCE()

                dr.Close()
                Return False

            End If

            ' Only the first row is taken, so which user is loaded depends on the order the query
            ' returns unless Condition includes an ORDER BY.
            dr.Read()

            MOVE_COMPETENCE(dr)

            dr.Close()

            Return True


        Catch ex As Exception

            MsgBox(ex.Message, , "SEARCH_COMPETENCE")

            Return False

        End Try


    End Function

#End Region

#Region "INSERT COMPETENCE"

    ''' <summary>
    ''' Inserts one row built from the given record. It returns ExecuteNonQuery's affected-row
    ''' count, or -1 after showing the error.
    ''' </summary>
    Public Function INSERT_COMPETENCE(ByVal zCOMPETENCE As T_COMPETENCE_AREA) As Integer
        Dim cmd As SqlCommand
        Dim sSql As String

        Try
            ' The structure is passed ByVal, so NULL_ZERO trims and fills only this local copy,
            ' and the caller's record keeps its original values.
            NULL_ZERO(zCOMPETENCE)

            sSql = " INSERT INTO T_COMPETENCE "

            sSql &= " ( "
            sSql &= " SJCODE,"
            sSql &= " SANO,"
            sSql &= " ID,"
            sSql &= " PW,"
            sSql &= " LVL,"
            sSql &= " GRPCD "
            sSql &= " ) VALUES ( "

            sSql &= "  @SJCODE, "
            sSql &= "  @SANO, "
            sSql &= "  @ID, "
            sSql &= "  @PW, "
            ' LVL is written into the SQL text as a number rather than as a parameter. A Long
            ' always formats as plain digits, so 5 becomes "5" and -3 becomes "-3".
            sSql &= "   " & zCOMPETENCE.LVL & " , "
            sSql &= "  @GRPCD  "

            sSql &= " ) "


            cmd = New SqlCommand(sSql, cn)
            cmd.Parameters.AddWithValue("@SJCODE", zCOMPETENCE.SJCODE & "")
            cmd.Parameters.AddWithValue("@SANO", zCOMPETENCE.SANO & "")
            cmd.Parameters.AddWithValue("@ID", zCOMPETENCE.ID & "")
            cmd.Parameters.AddWithValue("@PW", zCOMPETENCE.PW & "")
            cmd.Parameters.AddWithValue("@GRPCD", zCOMPETENCE.GRPCD & "")

            Return cmd.ExecuteNonQuery()


        Catch ex As Exception

            MsgBox(ex.Message, , "INSERT_COMPETENCE")

            Return -1

        End Try

    End Function


#End Region

#Region "UPDATE COMPETENCE"

    ''' <summary>
    ''' Updates ID, PW, LVL and GRPCD of the rows matching SJCODE and SANO. It returns the number of
    ''' rows changed, which is 0 when no row has that key, or -1 on an exception.
    ''' </summary>
    Public Function UPDATE_COMPETENCE(ByVal zCOMPETENCE As T_COMPETENCE_AREA) As Integer

        Dim cmd As SqlCommand
        Dim sSql As String

        Try
            ' The key fields go through the same normalising as the data fields, so a blank SJCODE
            ' or SANO is matched as a single space.
            NULL_ZERO(zCOMPETENCE)

            sSql = " UPDATE T_COMPETENCE SET "

            sSql &= "    ID      = @ID, "
            sSql &= "    PW      = @PW, "
            sSql &= "    LVL      =  " & zCOMPETENCE.LVL & " , "
            sSql &= "    GRPCD      = @GRPCD  "

            sSql &= " WHERE SJCODE		 = @SJCODE "
            sSql &= "   AND SANO		 = @SANO "

            cmd = New SqlCommand(sSql, cn)
            cmd.Parameters.AddWithValue("@ID", zCOMPETENCE.ID & "")
            cmd.Parameters.AddWithValue("@PW", zCOMPETENCE.PW & "")
            cmd.Parameters.AddWithValue("@GRPCD", zCOMPETENCE.GRPCD & "")
            cmd.Parameters.AddWithValue("@SJCODE", zCOMPETENCE.SJCODE & "")
            cmd.Parameters.AddWithValue("@SANO", zCOMPETENCE.SANO & "")

            Return cmd.ExecuteNonQuery()

        Catch ex As Exception

            MsgBox(ex.Message, , "UPDATE_COMPETENCE")

            Return -1

        End Try

    End Function


#End Region

#Region "DELETE T_COMPETENCE"

    ''' <summary>
    ''' Deletes rows by SJCODE and SANO. Unlike insert and update, the keys are not passed through
    ''' NULL_ZERO, so they are used exactly as given, including any surrounding spaces.
    ''' </summary>
    Public Function DELETE_COMPETENCE(ByVal zCOMPETENCE As T_COMPETENCE_AREA) As Integer
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            sSql = " DELETE FROM T_COMPETENCE "

            sSql &= " WHERE SJCODE		 = @SJCODE "
            sSql &= "   AND SANO		 = @SANO "

            cmd = New SqlCommand(sSql, cn)
            cmd.Parameters.AddWithValue("@SJCODE", zCOMPETENCE.SJCODE & "")
            cmd.Parameters.AddWithValue("@SANO", zCOMPETENCE.SANO & "")

            Return cmd.ExecuteNonQuery()


        Catch ex As Exception

            MsgBox(ex.Message, , "DELETE_COMPETENCE")

            Return -1

        End Try

    End Function

    ''' <summary>
    ''' When CondUse is False, the statement has no WHERE clause and removes every row of
    ''' T_COMPETENCE. When True, Condition is appended as is. It returns the number of rows deleted,
    ''' or -1.
    ''' </summary>
    Public Function DELETE_COMPETENCE(ByVal CondUse As Boolean, _
                                      Optional ByVal Condition As String = "") As Integer
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            If CondUse Then
                sSql = " DELETE FROM T_COMPETENCE " & Condition
            Else
                sSql = " DELETE FROM T_COMPETENCE "

            End If

            cmd = New SqlCommand(sSql, cn)

            Return cmd.ExecuteNonQuery()


        Catch ex As Exception

            MsgBox(ex.Message, , "DELETE_COMPETENCE")

            Return -1

        End Try

    End Function
#End Region

#Region "CLEAR T_COMPETENCE"

    ''' <summary>
    ''' Resets the shared record to empty strings and LVL 0. Both searches call it on a miss, and
    ''' both MOVE routines call it first so that NULL columns end up blank instead of holding stale
    ''' values.
    ''' </summary>
    Public Sub CLEAR_COMPETENCE()

        Try

            D_COMPETENCE.SJCODE = ""
            D_COMPETENCE.SANO = ""
            D_COMPETENCE.ID = ""
            D_COMPETENCE.PW = ""
            D_COMPETENCE.LVL = 0
            D_COMPETENCE.GRPCD = ""


        Catch ex As Exception

            MsgBox(ex.Message, , "CLEAR_COMPETENCE")

        End Try

    End Sub

#End Region

#Region "NULL_ZERO COMPETENCE"

    ''' <summary>
    ''' Normalises a record in place through ByRef before it is written. Each string field is
    ''' trimmed, and a field that is then empty becomes one space.
    ''' </summary>
    Private Sub NULL_ZERO(ByRef xCOMPETENCE As T_COMPETENCE_AREA)

        Try

            xCOMPETENCE.SJCODE = Trim(xCOMPETENCE.SJCODE)
            xCOMPETENCE.SANO = Trim(xCOMPETENCE.SANO)
            xCOMPETENCE.ID = Trim(xCOMPETENCE.ID)
            xCOMPETENCE.PW = Trim(xCOMPETENCE.PW)
            xCOMPETENCE.LVL = Trim(xCOMPETENCE.LVL)
            xCOMPETENCE.GRPCD = Trim(xCOMPETENCE.GRPCD)


            ' Trim of Nothing yields "", so a missing or all-blank value such as GRPCD = "   " is
            ' stored as " " rather than as an empty string.
            If Trim(xCOMPETENCE.SJCODE) = "" Then xCOMPETENCE.SJCODE = Space(1)
            If Trim(xCOMPETENCE.SANO) = "" Then xCOMPETENCE.SANO = Space(1)
            If Trim(xCOMPETENCE.ID) = "" Then xCOMPETENCE.ID = Space(1)
            If Trim(xCOMPETENCE.PW) = "" Then xCOMPETENCE.PW = Space(1)
            If Trim(xCOMPETENCE.LVL) = "" Then xCOMPETENCE.LVL = 0
            If Trim(xCOMPETENCE.GRPCD) = "" Then xCOMPETENCE.GRPCD = Space(1)


        Catch ex As Exception

            MsgBox(ex.Message, , "NULL_ZERO")

        End Try

    End Sub

#End Region

#Region "MOVE COMPETENCE READER"

    ''' <summary>
    ''' Copies the reader's current row into D_COMPETENCE by column name. The reader must already be
    ''' positioned by Read and expose columns named SJCODE through GRPCD, which is why the TCFUSER
    ''' query aliases its columns.
    ''' </summary>
    Public Sub MOVE_COMPETENCE(ByVal drCOMPETENCE As SqlDataReader)

        Try

            Call CLEAR_COMPETENCE()

            If Not IsDBNull(drCOMPETENCE.Item("SJCODE")) Then D_COMPETENCE.SJCODE = Trim(CStr(drCOMPETENCE.Item("SJCODE")))
            If Not IsDBNull(drCOMPETENCE.Item("SANO")) Then D_COMPETENCE.SANO = Trim(CStr(drCOMPETENCE.Item("SANO")))
            If Not IsDBNull(drCOMPETENCE.Item("ID")) Then D_COMPETENCE.ID = Trim(CStr(drCOMPETENCE.Item("ID")))
            If Not IsDBNull(drCOMPETENCE.Item("PW")) Then D_COMPETENCE.PW = Trim(CStr(drCOMPETENCE.Item("PW")))
            ' LVL is read as text, trimmed and converted back to Long on assignment, so a value of
            ' 10 passes as "10" and is stored as 10.
            If Not IsDBNull(drCOMPETENCE.Item("LVL")) Then D_COMPETENCE.LVL = Trim(CStr(drCOMPETENCE.Item("LVL")))
            If Not IsDBNull(drCOMPETENCE.Item("GRPCD")) Then D_COMPETENCE.GRPCD = Trim(CStr(drCOMPETENCE.Item("GRPCD")))


        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

#End Region

#Region "MOVE COMPETENCE ROW"

    ''' <summary>
    ''' Same field mapping for a DataRow taken from a filled DataTable. A missing column raises an
    ''' exception that is shown in a message box, and the fields copied before it keep their new
    ''' values.
    ''' </summary>
    Public Sub MOVE_COMPETENCE(ByVal rCOMPETENCE As DataRow)

        Try

            Call CLEAR_COMPETENCE()

            If Not IsDBNull(rCOMPETENCE("SJCODE")) Then D_COMPETENCE.SJCODE = Trim(CStr(rCOMPETENCE("SJCODE")))
            If Not IsDBNull(rCOMPETENCE("SANO")) Then D_COMPETENCE.SANO = Trim(CStr(rCOMPETENCE("SANO")))
            If Not IsDBNull(rCOMPETENCE("ID")) Then D_COMPETENCE.ID = Trim(CStr(rCOMPETENCE("ID")))
            If Not IsDBNull(rCOMPETENCE("PW")) Then D_COMPETENCE.PW = Trim(CStr(rCOMPETENCE("PW")))
            If Not IsDBNull(rCOMPETENCE("LVL")) Then D_COMPETENCE.LVL = Trim(CStr(rCOMPETENCE("LVL")))
            If Not IsDBNull(rCOMPETENCE("GRPCD")) Then D_COMPETENCE.GRPCD = Trim(CStr(rCOMPETENCE("GRPCD")))


        Catch ex As Exception

            MsgBox(ex.Message, , "MOVE_COMPETENCE")
        End Try

    End Sub

#End Region

#Region "COUNT T_COMPETENCE"

    ''' <summary>
    ''' Counts rows, optionally filtered by Condition. COUNT(*) returns 0 for an empty table, so -1
    ''' is only returned after an exception.
    ''' </summary>
    Public Function COUNT_COMPETENCE(ByVal CondUse As Boolean, _
                                      Optional ByVal Condition As String = "") As Integer
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            If CondUse Then
                sSql = " SELECT ISNULL(COUNT(*), 0) FROM T_COMPETENCE " & Condition
            Else
                sSql = " SELECT ISNULL(COUNT(*), 0) FROM T_COMPETENCE "

            End If

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return -1
            End If

            Return CType(cmd.ExecuteScalar, Integer)


        Catch ex As Exception

            MsgBox(ex.Message, , "COUNT_COMPETENCE")

            Return -1

        End Try

    End Function

#End Region

#Region "MAX T_COMPETENCE"

    ''' <summary>
    ''' Field is placed directly inside MAX(...), so it may be any column or expression. When no row
    ''' qualifies, ISNULL supplies '0', converted to the column's type. For example, a numeric
    ''' column yields 0, while a text column yields "0".
    ''' </summary>
    Public Function MAX_COMPETENCE(ByVal Field As String, _
                                    Optional ByVal Condition As String = "") As Object
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            sSql = " SELECT ISNULL(MAX(" & Field & "), '0') FROM T_COMPETENCE " & Condition

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            End If

            Return cmd.ExecuteScalar

        Catch ex As Exception

            MsgBox(ex.Message, , "MAX_COMPETENCE")

            Return "0"

        End Try

    End Function

#End Region

#Region "MIN T_COMPETENCE"

    ''' <summary>
    ''' Works like MAX_COMPETENCE but with MIN. It returns the smallest value of Field, or the '0'
    ''' fallback when no row qualifies.
    ''' </summary>
    Public Function MIN_COMPETENCE(ByVal Field As String, _
                                    Optional ByVal Condition As String = "") As Object
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            sSql = " SELECT ISNULL(MIN(" & Field & "), '0') FROM T_COMPETENCE " & Condition

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return "0"
            End If

            Return cmd.ExecuteScalar

        Catch ex As Exception

            MsgBox(ex.Message, , "MIN_COMPETENCE")

            Return "0"

        End Try

    End Function

#End Region

#Region "SUM T_COMPETENCE"

    ''' <summary>
    ''' Adds up Field over the rows selected by Condition and returns the total as an Integer. For
    ''' example, LVL values 10 and 5 give 15. An empty selection gives 0, and a total outside the
    ''' Integer range fails conversion and ends in the catch, which returns 0.
    ''' </summary>
    Public Function SUM_COMPETENCE(ByVal Field As String, _
                                    Optional ByVal Condition As String = "") As Integer
        Dim cmd As SqlCommand
        Dim sSql As String

        Try

            sSql = " SELECT ISNULL(SUM(" & Field & "), '0') FROM T_COMPETENCE " & Condition

            cmd = New SqlCommand(sSql, cn)

            If IsDBNull(cmd.ExecuteScalar) Then
                Return 0
            End If

            Return cmd.ExecuteScalar

        Catch ex As Exception

            MsgBox(ex.Message, , "SUM_COMPETENCE")

            Return 0

        End Try

    End Function

#End Region

    
End Module
