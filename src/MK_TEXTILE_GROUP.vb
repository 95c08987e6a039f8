Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Exception
Module MK_TEXTILE_GROUP
    ''' <summary>
    ''' Holds one row of MK_TEXTILE_GROUP as plain strings and doubles. Nothing here is nullable, so
    ''' a NULL column is stored as "" or 0 and cannot be told apart from an empty value.
    ''' </summary>
    Public Structure MK_TEXTILE_GROUP_AREA
        Dim TG_CODE As String                   '분류코드
        Dim TG_NAME As String                   '직물그룹분류
        Dim TG_CODE1 As String                  '분류코드2
        Dim TG_NAME1 As String                  '분류명
        Dim TG_NAME2 As String                  '분류명2
        Dim S_NAME As String                    '약칭
        Dim Std_Amt As Double                   '외주단가(종당야드)
        Dim Std_Qty As Double                   '1MAN작업량
        Dim DEPT As String                      '생산담당 부서코드
        Dim SORT_SEQ As Double                  '표시순서
        Dim SORT_SEQ1 As Double                 '표시순서2
        Dim INS_DATE As String                  '등록일자
        Dim INS_SCODE As String                 '등록자사번
        Dim UP_DATE As String                   '수정일자
        Dim UP_SCODE As String                  '수정자사번
    End Structure
    ''' <summary>
    ''' Module-wide buffer shared by every routine here. Both SEARCH overloads and MOVE write into
    ''' it, and callers read the loaded row from it after a search returns True. Each new search
    ''' overwrites it.
    ''' </summary>
    Public D_MK_TEXTILE_GROUP As MK_TEXTILE_GROUP_AREA

    ''' <summary>
    ''' Looks up one row by AUTOKEY through the module-level connection cn, which must already be
    ''' open. The Double argument is sent as text via CStr, so 12 is passed as "12".
    ''' </summary>
    Public Function SEARCH_MK_TEXTILE_GROUP(ByVal TG_CODE As Double) As Boolean
        Try
            Dim XS_SQL As String                    'MSSQL문장
            Dim CMD As SqlClient.SqlCommand         'SQL CMD문
            Dim DR As SqlClient.SqlDataReader       'SQL DataReader

            XS_SQL = " SELECT *" & " FROM MK_TEXTILE_GROUP "
            XS_SQL = XS_SQL & " WHERE AUTOKEY		 = @AUTOKEY "
            CMD = New SqlClient.SqlCommand(XS_SQL, cn)
            CMD.Parameters.AddWithValue("@AUTOKEY", CStr(TG_CODE))
            DR = CMD.ExecuteReader

            ' When nothing matches, the buffer is cleared before returning False, so callers never
            ' read the previous search's row as if it were this one.
            If DR.HasRows = False Then
                CLEAR_MK_TEXTILE_GROUP()
                DR.Close()

                SEARCH_MK_TEXTILE_GROUP = False
                Exit Function
            End If

            ' Only the first row is copied; any further rows in the reader are ignored.
            DR.Read()
            MOVE_MK_TEXTILE_GROUP(DR)
            DR.Close()

            SEARCH_MK_TEXTILE_GROUP = True
        Catch m_Exception As System.Exception
            MsgBox(m_Exception.Message, , "SEARCH_MK_TEXTILE_GROUP")
            SEARCH_MK_TEXTILE_GROUP = False
        End Try
    End Function


    ''' <summary>
    ''' Runs SELECT * with an optional tail. Condition is appended verbatim after the table name, so
    ''' it must carry its own keywords, e.g. " WHERE TG_CODE = '01' ORDER BY SORT_SEQ". When CondUse
    ''' is False, Condition is ignored and the whole table is read.
    ''' </summary>
    Public Function SEARCH_MK_TEXTILE_GROUP(ByVal CondUse As Boolean, Optional ByVal Condition As String = "") As Boolean
        Try
            Dim XS_SQL As String                    'MSSQL문장
            Dim CMD As SqlClient.SqlCommand         'SQL CMD문
            Dim DR As SqlClient.SqlDataReader       'SQL DataReader

            If CondUse = True Then
                XS_SQL = " SELECT *" & " FROM MK_TEXTILE_GROUP " & Condition
            Else
                XS_SQL = " SELECT *" & " FROM MK_TEXTILE_GROUP "
            End If

            CMD = New SqlClient.SqlCommand(XS_SQL, cn)
            DR = CMD.ExecuteReader

            If DR.HasRows = False Then
                CLEAR_MK_TEXTILE_GROUP()
                DR.Close()

                SEARCH_MK_TEXTILE_GROUP = False
                Exit Function
            End If

            ' The single row loaded is whichever comes first, so an ORDER BY in Condition decides
            ' which one becomes current.
            DR.Read()
            MOVE_MK_TEXTILE_GROUP(DR)
            DR.Close()

            SEARCH_MK_TEXTILE_GROUP = True

        Catch m_Exception As System.Exception
            MsgBox(m_Exception.Message, , "SEARCH_MK_TEXTILE_GROUP")
            SEARCH_MK_TEXTILE_GROUP = False
        End Try
    End Function
    ''' <summary>
    ''' Gives every member its empty value: "" for strings and 0 for numbers. MOVE relies on this so
    ''' that NULL columns end up in the same state.
    ''' </summary>
    Public Sub CLEAR_MK_TEXTILE_GROUP()
        Try
            D_MK_TEXTILE_GROUP.TG_CODE = ""
            D_MK_TEXTILE_GROUP.TG_NAME = ""
            D_MK_TEXTILE_GROUP.TG_CODE1 = ""
            D_MK_TEXTILE_GROUP.TG_NAME1 = ""
            D_MK_TEXTILE_GROUP.TG_NAME2 = ""
            D_MK_TEXTILE_GROUP.S_NAME = ""
            D_MK_TEXTILE_GROUP.Std_Amt = 0
            D_MK_TEXTILE_GROUP.Std_Qty = 0
            D_MK_TEXTILE_GROUP.DEPT = ""
            D_MK_TEXTILE_GROUP.SORT_SEQ = 0
            D_MK_TEXTILE_GROUP.SORT_SEQ1 = 0
            D_MK_TEXTILE_GROUP.INS_DATE = ""
            D_MK_TEXTILE_GROUP.INS_SCODE = ""
            D_MK_TEXTILE_GROUP.UP_DATE = ""
            D_MK_TEXTILE_GROUP.UP_SCODE = ""
        Catch m_Exception As System.Exception
            MsgBox(m_Exception.Message, , "CLEAR_MK_TEXTILE_GROUP")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the buffer, so the caller must already have called Read
    ''' successfully. Clearing first means a NULL column leaves "" or 0 instead of keeping the value
    ''' from the previous row.
    ''' </summary>
    Public Sub MOVE_MK_TEXTILE_GROUP(ByVal drD_MK_TEXTILE_GROUP As SqlClient.SqlDataReader)
        Try
            CLEAR_MK_TEXTILE_GROUP()
            ' Columns are fetched by name, so the query must return all fifteen of them. If one is
            ' missing, an exception stops the copy partway, leaving the earlier fields filled and
            ' the later ones cleared.
            If IsDBNull(drD_MK_TEXTILE_GROUP("TG_CODE")) = False Then D_MK_TEXTILE_GROUP.TG_CODE = Trim(drD_MK_TEXTILE_GROUP("TG_CODE"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("TG_NAME")) = False Then D_MK_TEXTILE_GROUP.TG_NAME = Trim(drD_MK_TEXTILE_GROUP("TG_NAME"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("TG_CODE1")) = False Then D_MK_TEXTILE_GROUP.TG_CODE1 = Trim(drD_MK_TEXTILE_GROUP("TG_CODE1"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("TG_NAME1")) = False Then D_MK_TEXTILE_GROUP.TG_NAME1 = Trim(drD_MK_TEXTILE_GROUP("TG_NAME1"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("TG_NAME2")) = False Then D_MK_TEXTILE_GROUP.TG_NAME2 = Trim(drD_MK_TEXTILE_GROUP("TG_NAME2"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("S_NAME")) = False Then D_MK_TEXTILE_GROUP.S_NAME = Trim(drD_MK_TEXTILE_GROUP("S_NAME"))
            ' Trim yields a string, which VB converts back to Double on assignment: 12.5 becomes
            ' "12.5" and then 12.5 again.
            If IsDBNull(drD_MK_TEXTILE_GROUP("Std_Amt")) = False Then D_MK_TEXTILE_GROUP.Std_Amt = Trim(drD_MK_TEXTILE_GROUP("Std_Amt"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("Std_Qty")) = False Then D_MK_TEXTILE_GROUP.Std_Qty = Trim(drD_MK_TEXTILE_GROUP("Std_Qty"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("DEPT")) = False Then D_MK_TEXTILE_GROUP.DEPT = Trim(drD_MK_TEXTILE_GROUP("DEPT"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("SORT_SEQ")) = False Then D_MK_TEXTILE_GROUP.SORT_SEQ = Trim(drD_MK_TEXTILE_GROUP("SORT_SEQ"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("SORT_SEQ1")) = False Then D_MK_TEXTILE_GROUP.SORT_SEQ1 = Trim(drD_MK_TEXTILE_GROUP("SORT_SEQ1"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("INS_DATE")) = False Then D_MK_TEXTILE_GROUP.INS_DATE = Trim(drD_MK_TEXTILE_GROUP("INS_DATE"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("INS_SCODE")) = False Then D_MK_TEXTILE_GROUP.INS_SCODE = Trim(drD_MK_TEXTILE_GROUP("INS_SCODE"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("UP_DATE")) = False Then D_MK_TEXTILE_GROUP.UP_DATE = Trim(drD_MK_TEXTILE_GROUP("UP_DATE"))
            If IsDBNull(drD_MK_TEXTILE_GROUP("UP_SCODE")) = False Then D_MK_TEXTILE_GROUP.UP_SCODE = Trim(drD_MK_TEXTILE_GROUP("UP_SCODE"))

        Catch m_Exception As System.Exception
            ' Unlike the other routines, the message box here has no title naming the routine.
            MsgBox(m_Exception.Message)
        End Try
    End Sub

End Module
