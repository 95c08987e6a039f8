''' <summary>
''' Provides shared helpers for WinForms screens built from custom controls (TextSelect, MaskSelect,
''' CheckSelect, SpreadP1): it fills, clears, enables and validates input controls, opens MDI child
''' forms without duplicating them, shows a progress window, and sets up toolstrips, combos and
''' autocomplete. Controls are matched by their runtime type name, so only exact types are handled,
''' and the container loops touch direct children only, not nested ones. Validation helpers report
''' through M_CTR.MsgBoxEx and focus the offending control only when it is enabled and visible.
''' PRINT_HAN turns an amount into a Korean numeral string ending in the 원정 suffix.
''' </summary>
Module M_L_CTRL
    Public Sub MSK_SET(ByRef ctr As MaskSelect, ByVal Value As String, ByVal Mask As String)
        ' The mask is applied only when it is non-blank, so passing Nothing or spaces keeps the
        ' control's current mask.
        If IsNothing(Mask) <> True AndAlso Trim(Mask) <> "" Then ctr.TextMask = Mask
        If Value <> "" Then
            ' '#' placeholders become '0' before formatting, e.g. mask "###-##" is passed to
            ' OBJ2MASK as "000-00"; an empty Value leaves Text untouched.
            Dim sMask As String = If(Mask, "").Replace("#", "0")
            ctr.Text = M_G_CONV.OBJ2MASK(Value, sMask)
        End If
    End Sub

    ''' <summary>
    ''' Defaults disable every direct child while keeping it visible; nested children inherit only
    ''' through their container.
    ''' </summary>
    Public Sub CTR_ENABLE(ByRef pnl As Control, Optional ByVal xEN As Boolean = False, Optional ByVal xVI As Boolean = True)
        Dim ctr As System.Windows.Forms.Control
        For Each ctr In pnl.Controls
            ctr.Enabled = xEN
            ctr.Visible = xVI
        Next ctr
    End Sub

    Public Sub CTR_CLEAR(ByRef frm As System.Windows.Forms.Form)
        Dim ctr As System.Windows.Forms.Control
        For Each ctr In frm.Controls
            Dim sTYP = ctr.GetType.Name
            Select Case sTYP
                ' Matching is on GetType.Name, so subclasses of these controls are skipped.
                Case "TextSelect"
                    Dim txt As TextSelect = CType(ctr, TextSelect)
                    txt.Data = ""
                Case "MaskSelect"
                    Dim msk As MaskSelect = CType(ctr, MaskSelect)
                    ' The mask is saved and put back after DataClear so the control keeps the same
                    ' mask once its data is cleared.
                    Dim sMASK As String = msk.TextMask
                    msk.DataClear()
                    msk.TextMask = sMASK
            End Select
        Next ctr
    End Sub

    Public Sub CTR_CLEAR(ByRef pnl As Panel)
        Dim ctr As System.Windows.Forms.Control
        For Each ctr In pnl.Controls
            Dim sTYP = ctr.GetType.Name
            Select Case sTYP
                Case "TextSelect"
                    Dim txt As TextSelect = CType(ctr, TextSelect)
                    ' The Panel variant also empties the inner text box and Code, which the Form
                    ' and GroupBox variants leave as they are.
                    txt.txtText.Text = ""
                    txt.Data = ""
                    txt.Code = ""
                Case "MaskSelect"
                    Dim msk As MaskSelect = CType(ctr, MaskSelect)
                    Dim sMASK As String = msk.TextMask
                    msk.DataClear()
                    msk.TextMask = sMASK
            End Select
        Next ctr
    End Sub

    Public Sub CTR_CLEAR(ByRef grp As GroupBox)
        Dim ctr As System.Windows.Forms.Control
        For Each ctr In grp.Controls
            Dim sTYP = ctr.GetType.Name
            Select Case sTYP
                Case "TextSelect"
                    Dim txt As TextSelect = CType(ctr, TextSelect)
                    txt.Data = ""
                Case "MaskSelect"
                    Dim msk As MaskSelect = CType(ctr, MaskSelect)
                    Dim sMASK As String = msk.TextMask
                    msk.DataClear()
                    msk.TextMask = sMASK
            End Select
        Next ctr
    End Sub

    Public Function ISUD_SET(ByRef frm As B_ISUD0, ByVal w As M_L_VAR._JOB, Optional ByVal Title As String = "") As Boolean
        ' The title is replaced first, so the mode suffix is appended to the new title; calling
        ' again without a Title appends a second suffix.
        If Title <> "" Then frm.Text = Title
        Select Case w
            Case M_L_VAR._JOB.INSERT
                frm.Text = frm.Text & " - INSERT"
                frm.pnlMiddle.Enabled = True
                ' INSERT and SEARCH hide btnBL1, while UPDATE and DELETE show it; every mode
                ' enables pnlMiddle.
                frm.btnBL1.Visible = False
            Case M_L_VAR._JOB.SEARCH
                frm.Text = frm.Text & " - SEARCH"
                frm.pnlMiddle.Enabled = True
                frm.btnBL1.Visible = False
            Case M_L_VAR._JOB.UPDATE
                frm.Text = frm.Text & " - UPDATE"
                frm.pnlMiddle.Enabled = True
                frm.btnBL1.Visible = True
            Case M_L_VAR._JOB.DELETE
                frm.Text = frm.Text & " - DELETE"
                frm.pnlMiddle.Enabled = True
                frm.btnBL1.Visible = True
        End Select
    End Function

    Public Function FRM_EXIST(ByRef frmM As System.Windows.Forms.Form, ByVal FormName As String, Optional ByVal Multi As Boolean = False) As Boolean
        Dim f As System.Windows.Forms.Form
        If Multi = False Then
            ' Searches the forms owned by the form that contains frmM and compares class names,
            ' not instances or captions.
            For Each f In frmM.FindForm.OwnedForms
                If f.GetType.Name.ToString = FormName Then
                    Return (True)
                End If
            Next
            Return (False)
        Else
            '-- 중복 ADSI 가능
        End If
    End Function

    Public Function FRM_SHOW(ByRef frmBase As System.Windows.Forms.Form, ByRef frmNew As System.Windows.Forms.Form, ByVal Name As String, Optional ByVal Multi As Boolean = False) As Boolean
        Dim f As System.Windows.Forms.Form
        Dim bln_open As Boolean = False
        If Multi = False Then
            ' An MDI child of the same class is activated instead of opening frmNew, which then
            ' stays unshown.
            For Each f In frmBase.FindForm.MdiChildren
                If f.GetType.Name.ToString = frmNew.GetType.Name.ToString Then
                    bln_open = True
                    f.Activate()
                    f.Focus()
                    Return (True)
                End If
            Next
            If bln_open = False Then
                ' frmNew becomes a child of frmBase itself, and Name is used as its caption.
                frmNew.MdiParent = frmBase
                frmNew.Text = Name
                frmNew.Show()
                frmNew.Focus()
                Return (True)
            End If
        Else
            '-- 중복 ADSI 가능
            frmNew.MdiParent = frmBase
            frmNew.Text = Name
            frmNew.Show()
            frmNew.Focus()
            Return (True)
        End If
    End Function

    Public Sub FRM_SET(ByRef frm As System.Windows.Forms.Form)
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        With frm
            .Top = 0
            .Left = 0
            ' Size is the primary screen minus a fixed margin, e.g. 1920x1080 gives a 1670x930
            ' window at the top-left corner.
            .Height = ScreenHeight - 150
            .Width = ScreenWidth - 250
        End With
    End Sub

    Public Sub PRG_SET(ByRef prg As E_PRG, ByRef Base As System.Windows.Forms.Form, Optional ByVal MaxValue As Integer = 100)
        ' prg is ByRef, so the caller's variable receives the new progress window, starting at 0
        ' of MaxValue.
        prg = Nothing
        prg = New E_PRG(MaxValue, 0, "DATA LOADING...")
        '-- 부모 지정
        prg.Parent = Base
        prg.StartPosition = FormStartPosition.CenterParent
        prg.TopMost = True
        prg.Show()
    End Sub

    Public Function PRG_VALUE(ByRef prg As E_PRG, ByVal Value As Integer) As Boolean
        ' Calls made before PRG_SET, or after the caller cleared prg, are ignored.
        If Not (prg Is Nothing) Then prg.Value = Value
    End Function

    Public Function OBJ_CHK(ByVal Name As String, ByVal ctrDATA As CheckSelect, Optional ByVal errCtr As System.Windows.Forms.ErrorProvider = Nothing) As Boolean
        Dim bln_Chk As Boolean = False
        Dim sMsg As String = "[" & Name & "]는/은 반드시 하나 이상을 선택해야 합니다."

        ' Passes only when at least one item in the checked list is ticked.
        If ctrDATA.clbText.CheckedItems.Count > 0 Then bln_Chk = True
        If bln_Chk = False Then
            M_CTR.MsgBoxEx(sMsg, MsgBoxStyle.OkOnly, , ctrDATA, errCtr)
            If ctrDATA.Enabled = True And ctrDATA.Visible = True Then ctrDATA.Focus()
            Return (False)
        Else
            '-- 수정
            If Microsoft.VisualBasic.IsNothing(errCtr) = False Then errCtr.Dispose()
            Return (True)
        End If
    End Function

    Public Function OBJ_CHK(ByVal Name As String, ByVal ctrDATA As System.Windows.Forms.Control, Optional ByVal errCtr As System.Windows.Forms.ErrorProvider = Nothing, Optional ByVal NotEmpty As Boolean = True) As Boolean
        '-- True: Not Empty
        '-- False: Empty or not exist Empty
        Dim bln_Empty As Boolean = False : Dim sCode As String = ""
        Dim bln_Sing As Boolean = False : Dim sData As String = ""

        Dim sMsg1 As String = "[" & Name & "]는/은 필수 입력사항 입니다. 확인 바랍니다."
        Dim sMsg2 As String = "[" & Name & "]에 잘못된 인용부호 '가 입력되었습니다."

        '-- 값 설정
        sData = "" : sCode = ""
        ' Each known control type supplies its value from a different property; any other control
        ' falls back to Text.
        Select Case ctrDATA.GetType.Name
            Case "MaskedTextBoxP1"
                Dim msk As MaskedTextBoxP1 = CType(ctrDATA, MaskedTextBoxP1)
                sData = Trim(msk.Text)
            Case "NumericSelect"
                Dim num As NumericSelect = CType(ctrDATA, NumericSelect)
                sData = Trim(num.Data)
            Case "TextSelect"
                Dim txt As TextSelect = CType(ctrDATA, TextSelect)
                sData = Trim(txt.Data)
                sCode = Trim(txt.Code)
            Case "MaskSelect"
                Dim msk As MaskSelect = CType(ctrDATA, MaskSelect)
                sData = Trim(msk.Data)
                ' Mask literals and placeholders are stripped, so an untouched mask such as
                ' "___-__" counts as empty.
                sData = sData.Replace("-", "")
                sData = sData.Replace("_", "")
            Case Else
                sData = Trim(ctrDATA.Text)
        End Select

        '-- 수정
        If Microsoft.VisualBasic.IsNothing(errCtr) = False Then errCtr.Dispose()
        '-- 비어있음 체크 & 경고 메시지
        If sData <> "" Then bln_Empty = True
        If InStr(sData, "'") <= 0 Then bln_Sing = True
        ' NotEmpty = True runs only the required-value check, while NotEmpty = False runs only the
        ' apostrophe check.
        If NotEmpty = True Then
            If bln_Empty = False Then
                M_CTR.MsgBoxEx(sMsg1, M_CTR._MSG_STYLE.OKOnly, , ctrDATA, errCtr)
                If ctrDATA.Enabled = True And ctrDATA.Visible = True Then ctrDATA.Focus()
                Return (False)
            End If
        Else
            If bln_Sing = False Then
                M_CTR.MsgBoxEx(sMsg2, M_CTR._MSG_STYLE.OKOnly, , ctrDATA, errCtr)
                If ctrDATA.Enabled = True And ctrDATA.Visible = True Then ctrDATA.Focus()
                Return (False)
            End If
        End If
        '-- 수정
        Return (True)
    End Function

    Public Function OBJ_CHK(ByVal Name As String, ByRef ctrDATA As SpreadP1, ByVal Col As Integer, Optional ByVal errCtr As System.Windows.Forms.ErrorProvider = Nothing, Optional ByVal NotEmpty As Boolean = True) As Boolean
        '-- True: Not Empty
        '-- False: Empty or not exist Empty
        Dim bln_Empty As Boolean = False
        Dim bln_Sing As Boolean = False


        Dim sMsg1 As String = "[" & Name & "]는/은 필수 입력사항 입니다. 확인 바랍니다."
        Dim sMsg2 As String = "[" & Name & "]에 잘못된 인용부호 '가 입력되었습니다."

        Dim i As Integer = 0
        '-- 수정
        If IsNothing(errCtr) = False Then errCtr.Dispose()
        ' Scans every row of column Col for an apostrophe; it returns False only when the grid is
        ' enabled and visible, otherwise the scan goes on to later rows.
        For i = 0 To ctrDATA.ActiveSheet.RowCount - 1
            If InStr(M_SPREAD.getData(ctrDATA, Col, i), "'") > 0 Then
                M_CTR.MsgBoxEx(sMsg2, MsgBoxStyle.OkOnly, , ctrDATA, errCtr)
                If ctrDATA.Enabled = True And ctrDATA.Visible = True Then
                    ctrDATA.ActiveSheet.SetActiveCell(i, Col)
                    ctrDATA.Focus() : Return (False)
                End If
            End If
        Next
        Return (True)
    End Function

    Public Sub OBJ_AUTOCOMPLETE(ByRef ctr As System.Windows.Forms.TextBox, ByVal value() As String, Optional ByVal Use As Boolean = True)
        Try
            If Use = True Then
                ctr.AutoCompleteSource = AutoCompleteSource.CustomSource
                ctr.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' AddRange appends, so repeated calls keep adding to the existing suggestion list.
                ctr.AutoCompleteCustomSource.AddRange(value)
            End If
        Catch ex As Exception
            M_CTR.MsgLogBox(ex)
        End Try
    End Sub

    Public Function OBJ_AUTOCOMPLETE(ByRef ctr As TextSelect, ByVal SQL As String, ByVal conn As System.Data.SqlClient.SqlConnection) As Boolean
        Try
            ' An empty SQL changes nothing and still returns True; False means an exception was
            ' logged.
            If SQL <> "" Then
                ctr.TextBoxAutoComplete = True
                ctr.TextBoxConnection = conn
                ctr.TextBoxSQL = SQL
                ctr.SetAutoComplete()
            End If
            Return (True)
        Catch ex As Exception
            M_CTR.MsgLogBox(ex)
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Defaults leave the button visible but disabled.
    ''' </summary>
    Public Sub BTN_SET(ByRef btn As System.Windows.Forms.Button, ByVal Text As String, Optional ByVal Visible As Boolean = True, Optional ByVal Enable As Boolean = False)
        btn.Text = Text
        btn.Visible = Visible
        btn.Enabled = Enable
    End Sub

    Public Sub TLS_SET(ByRef tls As System.Windows.Forms.ToolStrip, Optional ByVal Visible() As Boolean = Nothing, Optional ByVal Enabled() As Boolean = Nothing, Optional ByVal Text() As String = Nothing)
        Try
            Dim i, obs_i As Integer : i = 0 : obs_i = 0
            For i = 0 To tls.Items.Count - 1
                ' Characters 4 to 6 of the item name select the kind, e.g. "tlsMain1" gives "Mai".
                Dim sMain As String = Mid(tls.Items(i).Name, 4, 3)
                Select Case sMain
                    '-- 여기부터 A 부분
                    Case "Mai"
                        ' Only "Mai" items consume array entries, in toolbar order, so each
                        ' supplied array needs one entry per such item; a short array throws an
                        ' exception that is logged.
                        If Visible Is Nothing = False Then tls.Items(i).Visible = Visible(obs_i)
                        If Enabled Is Nothing = False Then tls.Items(i).Enabled = Enabled(obs_i)
                        If Text Is Nothing = False Then
                            ' A blank text entry keeps the item's current caption.
                            If Trim(Text(obs_i)) <> "" Then tls.Items(i).Text = Text(obs_i)
                        End If
                        obs_i = obs_i + 1
                        '-- 여기는 서브 부분
                    Case "Sub"

                End Select
            Next
        Catch ex As Exception
            M_CTR.MsgLogBox(ex)
        End Try
    End Sub

    Public Function CMS_CHK(ByVal sender As Object) As String
        Try
            ' Late binding reads Text from any sender type; a sender without it is logged and
            ' Nothing is returned.
            Dim tsb As Object = sender : Return (tsb.text)
        Catch ex As Exception
            M_CTR.MsgLogBox(ex) : Return (Nothing)
        End Try
    End Function

    Public Sub CBO_SET(ByVal AC As System.Windows.Forms.ComboBox, ByVal value() As String)
        AC.Items.Clear()
        '-- 수정
        AC.Items.AddRange(value)
    End Sub

    Public Sub CBO_SET(ByRef AC As SpreadP1, ByVal col As Integer, ByVal value() As String, Optional ByVal Inc As Integer = 0, Optional ByVal DefaultValue As Integer = 0)
        Dim cbo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim i As Integer = 0

        ' Items gets an array sized to value, and ItemData gets a separate array of the same size.
        Dim itemData(UBound(value)) As String
        cbo.Items = itemData
        itemData = New String(UBound(value)) {}
        cbo.ItemData = itemData

        For i = 0 To UBound(value)
            cbo.Items.SetValue(value(i), i)
            ' Item data numbers the entries from Inc, e.g. Inc = 10 with two values gives "10" and
            ' "11"; with EditorValue.ItemData these numbers are what the cell stores.
            cbo.ItemData.SetValue(CStr(Inc), i)
            Inc = Inc + 1
        Next
        cbo.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
        AC.Sheets(0).Columns(col).CellType = cbo

        ' Every row in the column starts with the display text value(DefaultValue).
        AC.Sheets(0).Cells(0, col, AC.Sheets(0).RowCount - 1, col).Text = value(DefaultValue)
    End Sub

    Public Function PRINT_HAN(ByVal strTOT As Double) As String
        Dim il As Long
        Dim strResult As String
        Dim strSu As String : Dim strLen As String : Dim strCh As String
        Dim lngLen As Long

        Dim i As Long : Dim Cnt As Long : Dim Cnt0 As Long
        Dim strHan1() As String : Dim strHan2() As String

        ReDim strHan1(10) : ReDim strHan2(9)

        strHan2(0) = "" : strHan2(1) = "일" : strHan2(2) = "이" : strHan2(3) = "삼" : strHan2(4) = "사" : strHan2(5) = "오" : strHan2(6) = "육" : strHan2(7) = "칠" : strHan2(8) = "팔" : strHan2(9) = "구"
        strHan1(0) = "" : strHan1(1) = "" : strHan1(2) = "십" : strHan1(3) = "백" : strHan1(4) = "천" : strHan1(5) = "만" : strHan1(6) = "십" : strHan1(7) = "백" : strHan1(8) = "천" : strHan1(9) = "억" : strHan1(10) = "십"

        ' The sign is removed and the fraction truncated, so -1234.7 is handled as "1234"; the
        ' sign is restored from the original text at the end.
        strSu = Int(Replace(CStr(strTOT), "-", ""))
        strLen = Len(Trim(strSu))
        lngLen = strLen
        i = 0 : Cnt = 0 : Cnt0 = 0
        Dim TEMP1 As String
        ' il is the place value of the current digit, counting down from the highest place, and it
        ' indexes the unit names in strHan1.
        For il = lngLen To 1 Step -1
            i = i + 1
            strCh = Val(Mid(strSu, i, 1))
            If strCh <> 0 Then
                TEMP1 = TEMP1 & (CStr(strHan2(strCh)) & CStr(strHan1(il)))
            ElseIf (il = 5 Or il = 9) Then
                If Cnt0 < 3 Then
                    TEMP1 = TEMP1 & (CStr(strHan2(strCh)) & CStr(strHan1(il)))
                Else
                    TEMP1 = TEMP1 & (CStr(strHan2(strCh)) & CStr(strHan1(1)))
                End If
            Else
                ' Cnt0 counts skipped zeros over the whole number and is never reset; e.g. 1200
                ' gives 일천이백 원정.
                Cnt0 = Cnt0 + 1
            End If
        Next
        If Mid(CStr(strTOT), 1, 1) = "-" Then
            strResult = "-" & TEMP1 & " 원정"
        Else
            strResult = TEMP1 & " 원정"
        End If
        Return strResult

    End Function
End Module
