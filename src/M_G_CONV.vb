''' <summary>
''' Converts between Date values and text. Dates become compact or slash-separated strings, and the
''' default Date of year 1, January 1 becomes an empty string. An 8-digit string, after slashes,
''' dashes and spaces are dropped, becomes a Date or a Korean year, month and day label with a
''' weekday mark. A separate helper trims any object to text and applies a number format when the
''' text is numeric. Output from the culture-dependent helpers follows the current culture's date
''' patterns.
''' </summary>
Module M_G_CONV
#Region "FORMAT"

    '****************************************************
    '숫자 문자열(yyyymmdd)식으로 변환
    '****************************************************
    Public Function DATE2STR(ByVal Value As Date) As String
        If IsNothing(Value) = False Then
            ' The short-date pattern comes from the current culture, so the digits are in yyyymmdd
            ' order only where that pattern is year-month-day.
            Dim s As String = Trim(Value.ToShortDateString())

            s = s.Replace("-", "")
            s = s.Replace("/", "")

            ' "00010101" is how the default, unset Date prints, and it is reported as empty.
            If s = "00010101" Then
                Return ""
            Else
                Return s
            End If
        Else
            Return ""
        End If
    End Function

    '****************************************************
    '스트링(yyyy/mm/dd)식으로 변환
    '****************************************************
    Public Function DATE2STR2(ByVal Value As Date) As String
        If IsNothing(Value) = False Then
            ' The Date is formatted as yyyy/MM/dd independently of the current culture.
            Dim s As String = Value.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
            If s = "0001/01/01" Then
                Return ""
            Else
                Return s
            End If
        Else
            Return ""
        End If
    End Function

    '****************************************************
    '날자형 문자열을 날자변수로 변환
    '****************************************************
    Public Function STR2DATE(ByVal Text As String, Optional ByVal Mask As String = "") As Date
        Dim d As String = ""
        Text = Text.Replace("/", "")
        Text = Text.Replace("-", "")
        Text = Text.Replace(" ", "")

        ' Any length other than 8 leaves d empty, and CDate("") then raises an
        ' InvalidCastException to the caller; a Nothing Text already fails at the first Replace.
        If Text.Length = 8 Then
            d = Mid(Text, 1, 4) & "-"
            d = d & Mid(Text, 5, 2) & "-"
            d = d & Mid(Text, 7, 2)
        End If

        If d <> "" And Mask <> "" Then d = Format(d, Mask)
        Return CDate(d)
    End Function

    '****************************************************
    '객체를 문자열로 변환
    '****************************************************
    Public Function OBJ2MASK(ByVal Value As Object, Optional ByVal Style As String = "") As String
        Dim s As String

        ' Trim turns the object into a string first, so a numeric value passes through a
        ' string-to-Double conversion before Format.
        Value = Trim(Value)
        If IsNumeric(Value) = True AndAlso Style <> "" Then
            s = Format(CDbl(Value), Style)
        Else
            s = Value
        End If

        Return s
    End Function

    '****************************************************
    '날자형 문자열명칭 출력 _년 _월 _일(수)
    '****************************************************
    Public Function DATE2STRINGDATE2(ByVal Text As String, _
                                        Optional ByVal Mask As String = "") As String
        Dim d As String = ""
        Text = Text.Replace("/", "")
        Text = Text.Replace("-", "")
        Text = Text.Replace(" ", "")

        ' Input that is not 8 characters after stripping gives an empty result rather than an
        ' error.
        If Text.Length = 8 Then
            d = Mid(Text, 1, 4) & "년 "
            d = d & Mid(Text, 5, 2) & "월 "
            d = d & Mid(Text, 7, 2) & "일 "
            ' The long weekday name comes from the current culture. Only Korean names match a
            ' case; under any other culture no weekday mark is added.
            Select Case Format(CDate(Mid(Text, 1, 4) & "-" & Mid(Text, 5, 2) & "-" & Mid(Text, 7, 2)), "dddd")
                Case "일요일"
                    d = d & "(일)"
                Case "월요일"
                    d = d & "(월)"
                Case "화요일"
                    d = d & "(화)"
                Case "수요일"
                    d = d & "(수)"
                Case "목요일"
                    d = d & "(목)"
                Case "금요일"
                    d = d & "(금)"
                Case "토요일"
                    d = d & "(토)"
            End Select
        End If

        If d <> "" And Mask <> "" Then d = Format(d, Mask)
        Return d
    End Function

#End Region

End Module
