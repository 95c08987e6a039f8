''' <summary>
''' Application-wide helpers. JDATE_SET copies SQLServer_Date and SQLServer_Time into Pub.DAT and
''' Pub.TIM, showing any error and returning False. APP_EXIT closes the application, asking first
''' unless QuickExit is True.
''' </summary>
Module M_L_APP

    Public Function JDATE_SET() As Boolean

        Dim SQL As String = ""

        Try
            Pub.DAT = SQLServer_Date()
            Pub.TIM = SQLServer_Time()
            Return True
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function

    Public Sub APP_EXIT(Optional ByVal QuickExit As Boolean = False)

        If QuickExit = False Then
            ' 1 is OKCancel; only OK exits.
            If MsgBoxEx("프로그램을 종료하시겠습니까?", 1, "프로그램 종료") = _MSG_RESULT.OK Then
                Application.Exit()
            End If
        Else
            Application.Exit()
        End If

    End Sub


End Module
