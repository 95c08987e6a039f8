' Wraps SQL Server access in helpers that catch every exception, pass it to M_CTR.MsgLogBox, and
' return False or Nothing instead of throwing. The connection helper builds its connection string
' from the settings in M_L_VAR.Pub and opens the SqlConnection it is given. The login and clock
' helpers then query through the shared M_L_VAR.cn, which must already be open. The procedure
' helpers turn a procedure name and a ParamArray into "EXEC name @P0, @P1 ..." with one bound
' parameter per argument, while the SQL helpers run text as given. Both kinds return either a live
' SqlDataReader or a DataSet filled by a SqlDataAdapter.
Imports System.Data.SqlClient

Module M_G_DB
#Region "SQLSERVER"

    Public Function SQLServer_Connection(ByRef cn As SqlConnection, _
                                         Optional ByRef cn2 As SqlConnection = Nothing, _
                                         Optional ByVal cn2Use As Boolean = True) As Boolean
        Try
            ' cn must be an existing instance. Its connection string is overwritten on each call
            ' with the server, database, user and password from M_L_VAR.Pub and a 120-second
            ' connect timeout.
            cn.ConnectionString = "Data Source=" & M_L_VAR.Pub.SER & _
                              ";Initial Catalog=" & M_L_VAR.Pub.DBS & _
                              ";User ID=" & M_L_VAR.Pub.IDS & _
                              ";Password=" & M_L_VAR.Pub.PWS & _
                              ";Connect Timeout=" & 120 & ";"
            ' A failure to open, such as a wrong server or login, is logged and reported as False.
            cn.Open()

            Return True
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return False
        End Try
    End Function
    '****************************************************
    'SQLSERVER 계정
    '****************************************************
    Public Function SQLServer_Name() As String
        Dim cmd As SqlCommand
        Dim sql As String

        Try
            sql = "SELECT SYSTEM_USER AS SQL_NAME"
            cmd = New SqlCommand(sql, M_L_VAR.cn)

            ' SYSTEM_USER yields the login name the session is connected as.
            Return cmd.ExecuteScalar()
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        End Try
    End Function
    '****************************************************
    'SQLSERVER 현재 날자/시간
    '****************************************************
    Public Function SQLServer_Now() As String

        Dim cmd As SqlCommand
        Dim sql As String

        Try
            sql = "SELECT GETDATE() AS SQL_DATE"
            cmd = New SqlCommand(sql, M_L_VAR.cn)

            Dim arglist As String

            ' Assigning the scalar DateTime to a String converts it with the current culture, and
            ' the FormatDateTime calls below convert it back, so the result depends on that
            ' culture's patterns.
            arglist = cmd.ExecuteScalar()
            ' Joins the short date without dashes, the short time without colons, and the last two
            ' characters of the long time. With a yyyy-MM-dd date pattern, an HH:mm time pattern
            ' and a long time ending in seconds, this gives 14 digits, year through seconds.
            arglist = Replace(FormatDateTime(arglist, DateFormat.ShortDate), "-", "", , , CompareMethod.Binary) & _
                      Replace(FormatDateTime(arglist, DateFormat.ShortTime), ":", "", , , CompareMethod.Binary) & _
                      Right(FormatDateTime(arglist, DateFormat.LongTime), 2)

            Return arglist
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        End Try
    End Function
    '****************************************************
    'SQLSERVER 현재 날자 
    '****************************************************
    Public Function SQLServer_Date() As String
        Dim cmd As SqlCommand
        Dim sql As String

        Try
            sql = " SELECT GETDATE() AS SQL_DATE "
            cmd = New SqlCommand(sql, M_L_VAR.cn)

            ' The custom yyyyMMdd format applied to the returned DateTime gives 8 digits with no
            ' separators.
            Return Format(cmd.ExecuteScalar(), "yyyyMMdd")
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        End Try
    End Function

    '****************************************************
    'SQLSERVER 현재 시간
    '****************************************************
    Public Function SQLServer_Time() As String
        Dim cmd As SqlCommand
        Dim sql As String

        Try
            sql = " SELECT GETDATE() AS SQL_DATE "
            cmd = New SqlCommand(sql, M_L_VAR.cn)

            ' HH is the 24-hour clock, so 14:05:09 on the server comes back as "140509".
            Return Format(cmd.ExecuteScalar(), "HHmmss")
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        End Try
    End Function
    '****************************************************
    'SQLSERVER 현재 날자/시간 글자로 
    '****************************************************
    Public Function SQLServer_Now_Word() As String
        Dim cmd As SqlCommand
        Dim sql As String


        Dim ret_date As String
        Dim ret_time As String

        ' Any exception here is shown and logged, and the function returns Nothing.
        Try

            ret_date = SQLServer_Date()
            ' If SQLServer_Date failed and returned Nothing, Trim yields an empty string, and only
            ' the literal markers remain in the label.
            ret_date = Mid(Trim(ret_date), 1, 4) & "년 " & _
                       Mid(Trim(ret_date), 5, 2) & "월 " & _
                       Mid(Trim(ret_date), 7, 2) & "일 "
            ret_time = SQLServer_Time()

            ' DATEPART(WEEKDAY) numbering follows the server session's DATEFIRST setting; under
            ' the default US setting 1 is Sunday, which is the day the (일) branch labels.
            sql = " SELECT CASE WHEN(DATEPART(WEEKDAY, GETDATE()) = '1') THEN '(일)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '2') THEN '(월)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '3') THEN '(화)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '4') THEN '(수)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '5') THEN '(목)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '6') THEN '(금)'  "
            sql = sql & "     WHEN(DATEPART(WEEKDAY, GETDATE()) = '7') THEN '(토)' END + ' ' + "
            ' Style 25 renders "yyyy-mm-dd hh:mi:ss.mmm", so characters 12 to 16 are the 24-hour
            ' hh:mi. The combined result reads like "yyyy년 MM월 dd일 (수) 14:05".
            sql = sql & " SUBSTRING(CONVERT(NVARCHAR(20), GETDATE(), 25), 12, 5) "
            cmd = New SqlCommand(sql, M_L_VAR.cn)

            ret_time = cmd.ExecuteScalar()
            SQLServer_Now_Word = ret_date & ret_time
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "PRC"
    Public Function PrcDR(ByVal ProcName As String, _
                          ByRef Con As SqlConnection, _
                          ByVal ParamArray Param() As Object) As SqlDataReader
        Dim cmd As SqlCommand
        Dim i As Integer
        Dim sql As String

        Try
            sql = "EXEC " & ProcName
            cmd = New SqlCommand("", Con)
            If IsNothing(Param) = False Then
                ' With Param = {5, "A"} this builds "EXEC name @P0,  @P1 " with @P0 = "5" and @P1
                ' = "A". With no extra arguments the array is empty and UBound is -1, so the loop
                ' is skipped and the text is just "EXEC name".
                For i = 0 To UBound(Param)
                    If i <> UBound(Param) Then
                        sql = sql & " @P" & i & ", "
                    Else
                        sql = sql & " @P" & i & " "
                    End If
                    ' Prefixing "" converts every argument to a string: Nothing becomes an empty
                    ' string, and numbers and dates are sent as text for the server to convert.
                    cmd.Parameters.AddWithValue("@P" & i, "" & Param(i))
                Next
            End If


            cmd.CommandText = sql
            ' The reader stays open on Con and belongs to the caller, who has to close it before
            ' the connection can run another command, unless the connection allows multiple active
            ' result sets.
            Return cmd.ExecuteReader
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        Finally
            ' Clearing the local variable after Return only drops this reference; the reader
            ' already returned keeps working.
            cmd = Nothing
        End Try
    End Function

    Public Function PrcDS(ByVal ProcName As String, _
                          ByRef Con As SqlConnection, _
                          ByVal ParamArray Param() As Object) As DataSet
        Dim cmd As SqlDataAdapter = New SqlDataAdapter
        Dim tmpDs As DataSet = New DataSet
        Dim i As Integer
        Dim sql As String

        Try
            sql = "EXEC " & ProcName
            cmd.SelectCommand = New SqlCommand("", Con)
            If IsNothing(Param) = False Then
                For i = 0 To UBound(Param)
                    If i <> UBound(Param) Then
                        sql = sql & " @P" & i & ", "
                    Else
                        sql = sql & " @P" & i & " "
                    End If
                    cmd.SelectCommand.Parameters.AddWithValue("@P" & i, "" & Param(i))
                Next
            End If

            cmd.SelectCommand.CommandText = sql
            ' Fill opens Con itself when it is closed and closes it again afterwards. The results
            ' land in a table named "SP".
            cmd.Fill(tmpDs, "SP")
            Return tmpDs
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        Finally
            cmd = Nothing
            ' Setting tmpDs to Nothing here does not affect the DataSet already handed back by
            ' Return.
            tmpDs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Works like PrcDS, except the last argument keeps its own type instead of being turned into a
    ''' string, so a typed value such as a number, date or byte array can go in the final position.
    ''' </summary>
    Public Function PrcDS_M(ByVal ProcName As String, _
                      ByRef Con As SqlConnection, _
                      ByVal ParamArray Param() As Object) As DataSet
        Dim cmd As SqlDataAdapter = New SqlDataAdapter
        Dim tmpDs As DataSet = New DataSet
        Dim i As Integer
        Dim sql As String

        Try
            sql = "EXEC " & ProcName
            cmd.SelectCommand = New SqlCommand("", Con)
            If IsNothing(Param) = False Then
                For i = 0 To UBound(Param)
                    If i <> UBound(Param) Then
                        sql = sql & " @P" & i & ", "
                        cmd.SelectCommand.Parameters.AddWithValue("@P" & i, "" & Param(i))
                    Else
                        sql = sql & " @P" & i & " "
                        cmd.SelectCommand.Parameters.AddWithValue("@P" & i, Param(i))
                    End If
                Next
            End If

            cmd.SelectCommand.CommandText = sql
            cmd.Fill(tmpDs, "SP")
            Return tmpDs
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        Finally
            cmd = Nothing
            tmpDs = Nothing
        End Try
    End Function
#End Region

#Region "SQL"
    Public Function SqlDR(ByVal SQL As String, ByRef Con As SqlConnection) As SqlDataReader
        Dim cmd As SqlCommand

        Try
            cmd = New SqlCommand(SQL, Con)
            ' SQL runs exactly as passed, so any values in it must already be written into the
            ' text by the caller.
            Return cmd.ExecuteReader
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        Finally
            cmd = Nothing
        End Try
    End Function

    Public Function SqlDS(ByVal SQL As String, ByRef Con As SqlConnection) As DataSet
        Dim cmd As SqlDataAdapter = New SqlDataAdapter
        Dim tmpDs As DataSet = New DataSet

        Try
            cmd.SelectCommand = New SqlCommand(SQL, Con)
            ' Rows go into a table named "T1".
            cmd.Fill(tmpDs, "T1")
            Return tmpDs
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Return Nothing
        Finally
            cmd = Nothing
            tmpDs = Nothing
        End Try
    End Function
#End Region
End Module
