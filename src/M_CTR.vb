''' <summary>
''' Shared form settings and helpers: layout offsets, number formats, default colors, key
''' translation, a modal message dialog, and builders that turn combo and checked-list selections
''' into SQL WHERE fragments. Message text goes into E_MSG, and the button chosen there comes back
''' through a C_Pipe as a _MSG_RESULT. The combo helpers share one convention: a code follows a "["
''' in each item's text. STR2CODE and CBO2CODE extract that code. SQL_MAKE quotes it into an AND
''' clause, but only after CBO_CHK accepts the combo text.
''' </summary>
Module M_CTR
    Public Const cCtrVGap As Integer = 7
    Public Const cCtrHGap As Integer = 5

    Public Const cBtnTop As Integer = 5
    Public Const cBtnLeft As Integer = 5
    Public Const cBtnWidth As Integer = 75
    Public Const cBtnHeight As Integer = 21
    Public Const cChkTop As Integer = 5
    Public Const cCboTop As Integer = 7
    Public Const cTxtTop As Integer = 6
    Public Const cClbTop As Integer = 7
    Public Const cDtpTop As Integer = 6
    Public Const cRdoTop As Integer = 7
    Public Const cRdoLeft As Integer = 5
    Public Const cRdoHeight As Integer = 20

    Public cSJNAME As String = "(주)예시상사"

    ''' <summary>
    ''' Numeric display formats: 1234.5 shows as "1,235" with DEC, "1,234.50" with POINT and
    ''' "1,234.500" with POINT2.
    ''' </summary>
    Public Const DEC = "#,##0"
    Public Const POINT = "#,##0.00"
    Public Const POINT2 = "#,##0.000"

    'Control 관련
    Public Enum _MSG_RESULT
        ''' <summary>
        ''' Numbering starts at 1, so the values run from OK = 1 to Button3 = 10. MsgBoxEx casts the
        ''' dialog's stored return value straight into this enum, so these numbers must match the
        ''' values the dialog stores.
        ''' </summary>
        OK = 1
        Cancel
        Abort
        Retry
        Ignore
        Yes
        No
        Button1
        Button2
        Button3
    End Enum

    Public Enum _MSG_STYLE
        ''' <summary>
        ''' OKOnly is 0 and the values count up to CustomButton = 6. Callers also pass raw numbers,
        ''' such as 0 in MsgLogBox and 1 (OKCancel) in APP_EXIT.
        ''' </summary>
        OKOnly
        OKCancel
        AbortRetryIgnore
        YesNoCancel
        YesNo
        RetryCancel
        CustomButton
        '-- 확인 버튼 하나의 안내 메시지 (OKOnly와 같음)
        MB_OK = OKOnly
        INFO = OKOnly
        MSG_INFO_OK = OKOnly
    End Enum

    Public cEnabledColor As Color = Color.White
    Public cDisabledColor As Color = Color.WhiteSmoke
    Public cGotFocusColor As Color = Color.LemonChiffon
    Public cLostFocusColor As Color = Color.White

    Public cForeColor As Color = Color.Black
    Public cBTOT As Color = Color.LightSkyBlue
    Public cSTOT As Color = Color.SkyBlue
    Public cTTOT As Color = Color.Pink
    Public cGTOT As Color = Color.LightGray

    Public cChangeForeColor As Color = Color.Red

    Public cRPTETOT1 As Color = Color.FromArgb(255, 204, 153)
    Public cRPTETOT2 As Color = Color.FromArgb(204, 255, 255)
    Public cRPTETOT3 As Color = Color.FromArgb(153, 204, 255)
    Public cRPTETOT4 As Color = Color.FromArgb(255, 255, 153)
    Public cRPTETOT5 As Color = Color.FromArgb(204, 204, 255)
    Public cRPTETOT6 As Color = Color.FromArgb(204, 204, 255)
    Public cRPTETOT7 As Color = Color.FromArgb(255, 255, 204)
    Public cRPTETOT8 As Color = Color.FromArgb(252, 228, 214)
    Public cRPTETOT9 As Color = Color.FromArgb(248, 203, 173)
    Public cRPTETOT10 As Color = Color.FromArgb(226, 239, 218)
    Public cRPTETOT11 As Color = Color.FromArgb(248, 203, 173)
    Public cRPTETOT12 As Color = Color.FromArgb(226, 239, 218)

    Public cPnlBackColor = Color.WhiteSmoke

    Public cSprGreyAreaBackColor As Color = Color.White

    Public cSprShadowColor As Color = Color.DarkBlue
    Public cSprShadowDark As Color = Color.Silver
    Public cSprShadowText As Color = Color.White

    Public cSprBackColor As Color = Color.LightGray

    Public cSprHeaderBackColor1 As Color = Color.RoyalBlue
    Public cSprHeaderBackColor2 As Color = Color.DarkBlue
    Public cSprHeaderForeColor As Color = Color.White

    Public cSprCellBackColor As Color = Color.DarkBlue
    Public cSprCellForeColor As Color = Color.Black

    Public cSprGridLineColor As Color = Color.LightGray

    Public cSprSelectionBackColor As Color = Color.Aquamarine
    Public cSprSelectionForeColor As Color = Color.DimGray

    ' EvenBackColor, OddRowBackColor설정을 통해서 Cell단위의 특정 컬러설정
    '  A. 엑셀리포트의 Even행 처럼 보일수 있도록 설정 - 이경우 기본 배경(cSprBackColor)은 하얀색으로 설정하고
    '     EvenBackColor, OddRowBackColor를 LightGray로 똑같이 줌. - 만약 기본 배경이 LightGray일 경우는 하얀색
    '     대신 LightGray를 사용하면 됨. - DoCustomDrawEVENRowBackColor = True 설정
    '  B. Row단위로 3개의 Color를 설정하고자 할경우 OddRowBackColor는 사용되지 않으므로 EvenBackColor는 MOD 0을 OddRowBackColor는 Odd값을
    '     사용하면서 DoCustomDrawEVENRowBackColor = True로 설정
    Public cSprEvenBackColor As Color = Color.White
    Public cSprOddRowBackColor As Color = Color.White


    Public cSprLockBackColor As Color = Color.Linen

    Public cRelation1HeaderColor As Color = Color.RoyalBlue
    Public cRelation2HeaderColor As Color = Color.SteelBlue

    Public cSprRowHeight As Integer = 22

    '---------------------------------------------------------------
    'Desc.  : Enter Key -> Tab key로 변환
    'Note   : DebuggerStepThrough로 디버깅 하기 편하게
    '---------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function SendTab(ByVal KeyCode As Windows.Forms.Keys) As Boolean
        ' Enter, F1 and Tab each send a Tab keystroke to the active window, and the Hanja key
        ' sends Shift+Tab to move backwards. True tells the caller that a keystroke was sent;
        ' False means the key was left alone.
        Select Case KeyCode
            Case Keys.Enter, Keys.F1, Keys.Tab
                SendKeys.Send("{TAB}")
                Return True
            Case Keys.HanjaMode
                SendKeys.Send("+{TAB}")
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Shows E_MSG modally and returns the chosen button. The dialog receives a C_Pipe created with
    ''' 1, and after ShowDialog returns, the pipe's RetValue is cast to _MSG_RESULT. Button1Text to
    ''' Button3Text pass custom captions on to the dialog.
    ''' </summary>
    Public Function MsgBoxEx(ByVal text As String,
                             Optional Buttons As _MSG_STYLE = _MSG_STYLE.OKOnly,
                             Optional Title As Object = Nothing,
                             Optional ByRef ctr As Windows.Forms.Control = Nothing,
                             Optional ByRef err As System.Windows.Forms.ErrorProvider = Nothing,
                             Optional Button1Text As String = "",
                             Optional Button2Text As String = "",
                             Optional Button3Text As String = "") As _MSG_RESULT
        'parameter 와 속성이 다르기때문에 Button1,2,3Text로 넘어온경우에 텍스트를 변경해서 넘겨준다.
        Dim x As C_Pipe
        Dim frm As E_MSG

        x = New C_Pipe(1)
        frm = New E_MSG(x, text, Buttons, Title, ctr, err, Button1Text, Button2Text, Button3Text)

        frm.ShowDialog()

        '2017.02.23 에러 포인트 표기 위해 추가
        If Not IsNothing(ctr) And Not IsNothing(err) Then
            err.SetIconPadding(ctr, -20)
            err.SetError(ctr, text)
            If ctr.Enabled And ctr.Visible Then ctr.Focus()
        End If

        Return CType(x.RetValue, _MSG_RESULT)
    End Function
    ''' <summary>
    ''' Shows an exception's message in the same dialog with style 0 (OKOnly), and discards the
    ''' result.
    ''' </summary>
    Public Sub MsgLogBox(ByRef ex As Exception)
        Dim x As C_Pipe
        Dim frm As E_MSG

        x = New C_Pipe(1)
        frm = New E_MSG(x, ex.Message, 0, Nothing, Nothing, Nothing, String.Empty, String.Empty, String.Empty)

        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets AC.SQL to an AND fragment that filters PreName &amp; CodeName by the combo selection.
    ''' It sets an empty string instead when AC.Data is Nothing, when the text is "X", or when the
    ''' fragment is longer than SqlSize characters.
    ''' </summary>
    Public Sub SQL_MAKE(ByRef AC As MultiSelect,
                        ByVal CodeName As String,
                        Optional ByVal PreName As String = "",
                        Optional SqlSize As Integer = 8000)

        Dim A As Integer
        Dim FS As String
        FS = ""

        If Not AC.Data Is Nothing Then
            ' If the first 10 characters of the text fail CBO_CHK, the routine ends before AC.SQL
            ' is assigned, so its earlier value stays.
            If CBO_CHK(AC.cboText.Text, 10) = False Then Exit Sub

            If AC.cboText.Text <> "X" Then
                ' A selection past index 0 yields one equality on the 6-character code after its
                ' "[". Index 0, or -1 when nothing is selected, falls through to the OR list of
                ' every code.
                If AC.cboText.SelectedIndex > 0 Then
                    FS = " AND " & PreName & CodeName & "='" & Replace(STR2CODE(AC.cboText.SelectedItem.ToString, 6), "'", "''") & "' "
                Else
                    FS = " AND ("
                    '전체인 경우
                    For A = 0 To UBound(AC.Data) - 1
                        If A <> UBound(AC.Data) - 1 Then FS = FS & PreName & CodeName & "='" & Replace(AC.Data(A).CODE, "'", "''") & "' OR "
                        If A = UBound(AC.Data) - 1 Then FS = FS & PreName & CodeName & "='" & Replace(AC.Data(A).CODE, "'", "''") & "') "
                    Next A
                End If
            End If
        End If

        ' The size check applies to every branch; an oversized fragment shows a message and clears
        ' AC.SQL rather than cutting it short.
        If Len(FS) > SqlSize Then
            MsgBoxEx("검색조건 범위가 너무 큽니다.")
            AC.SQL = ""
        Else
            AC.SQL = FS
        End If
    End Sub

    ''' <summary>
    ''' Scans the first B characters of A and returns True as soon as "[" or "]" (codes 91 and 93)
    ''' appears, or at the end if "건" occurred exactly once; otherwise it returns the default False.
    ''' </summary>
    Public Function CBO_CHK(ByVal A As String, ByVal B As Integer) As Boolean
        Const AA As Integer = 1

        Dim BB As String
        Dim CC As Integer
        Dim CNT As Integer

        For CC = AA To B
            BB = Mid(A, CC, 1)

            ' Once CC passes the end of A, Mid returns an empty string, so a short A simply stops
            ' adding to the scan.
            If BB <> "" Then
                ' Under a double-byte ANSI code page, Asc gives negative codes for double-byte
                ' characters, so only those characters are compared with "건".
                If Asc(BB) < 0 Then
                    If BB = "건" Then
                        CNT = CNT + 1
                    End If
                Else
                    If Asc(BB) = 91 Or Asc(BB) = 93 Then
                        Return True
                    End If
                End If
            End If
        Next

        If CNT = 1 Then
            Return True
        End If

    End Function
    ''' <summary>
    ''' Returns, in item order, the CodeLength characters that follow Sep1 in each item. It returns
    ''' Nothing when the combo is empty or CodeLength is below 1. The array starts as {"0"} and
    ''' grows by one per accepted item, so if no item qualifies the caller gets that single "0".
    ''' </summary>
    Public Function CBO2CODE(ByVal AC As ComboBox,
                          ByVal CodeLength As Integer,
                          Optional ByVal Sep1 As String = "[",
                          Optional ByVal Sep2 As String = "]") As String()
        Dim FA As String() = {"0"}
        Dim FB As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0

        If AC.Items.Count < 1 Then Return Nothing
        If CodeLength < 1 Then Return Nothing

        For i = 0 To AC.Items.Count - 1

            j = AC.Items.Item(i).ToString.IndexOf(Sep1)

            ' An item is accepted whenever it contains Sep1. An item without Sep1 (j = -1) is
            ' accepted only if it is at least CodeLength long, and is then read from its first
            ' character.
            If AC.Items.Item(i).ToString.Length >= j + CodeLength + 1 Or j >= 0 Then

                ReDim Preserve FA(FB)
                ' IndexOf is 0-based and Mid is 1-based, so j + 2 is the first character after the
                ' separator.
                FA(FB) = Mid(AC.Items.Item(i).ToString, j + 2, CodeLength)
                FB = FB + 1

            End If
        Next i
        Return FA
    End Function
    Public Function STR2CODE(ByVal Value As String,
                          Optional ByVal CodeLength As Integer = 0,
                          Optional ByVal Sep1 As String = "[",
                          Optional ByVal Sep2 As String = "]") As String

        Dim RET As String = ""
        Dim i As Integer = 0

        ' Empty input or a negative CodeLength returns an empty string.
        If Value = "" Then Return ""
        If CodeLength < 0 Then Return ""

        i = Value.IndexOf(Sep1)

        ' Example: "ABC [1234] X" gives i = 4, so Mid starts at 6 and CodeLength 4 returns "1234".
        ' CodeLength 0 returns the trimmed rest, "1234] X". Without Sep1, i is -1 and extraction
        ' starts at the first character.
        If CodeLength > 0 Then
            If Value.Length >= i + CodeLength + 1 Or i >= 0 Then
                RET = Mid(Value, i + 2, CodeLength)
            End If
        Else
            If Value.Length >= i + 1 Or i >= 0 Then
                RET = Trim(Mid(Value, i + 2))
            End If
        End If

        Return RET

    End Function
    Public Function CHK2SQL(ByVal AC As CheckSelect, _
                        Optional ByVal SqlCodeName As String = "", _
                        Optional ByVal SqlPreName As String = "") As String

        Dim A As String = Nothing
        Dim B As Integer = 0

        ' When nothing is checked, the function returns an empty string, so the caller appends no
        ' condition.
        If AC.clbText.CheckedItems.Count > 0 Then
            A = " ("
            ' The values are item positions plus one, not item text. Checking the first and third
            ' items builds " ('1''3') ", and the Replace turns each pair of quotes into "','",
            ' giving " AND " & SqlPreName & SqlCodeName & " IN ('1','3') ".
            For B = 0 To AC.clbText.Items.Count - 1
                If AC.clbText.GetItemChecked(B) = True Then
                    A = A & "'" & B + 1 & "'"
                End If
            Next
            A = A & ") "
            A = Replace(A, "''", "','")
            A = " AND " & SqlPreName & SqlCodeName & " IN " & A
            Return A
        End If
        Return ""

    End Function
End Module
