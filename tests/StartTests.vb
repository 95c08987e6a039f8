''' <summary>
''' The rules under the start and the report headers: date conversions, the pipe a lookup answers
''' through, and the button that the message box reports back.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub DateConversionsGiveTheReportHeaderTexts()
        ' A string without a day gives an empty header text rather than an error.
        Assert.Equal("2026년 12월 15일 (화)", DATE2STRINGDATE2("2026-12-15"))
        Assert.Equal("", DATE2STRINGDATE2("2026-12"))
        ' Slash-separated dates parse, but an unseparated eight-digit string throws.
        Assert.Equal(#12/15/2026#, STR2DATE("2026/12/15"))
        Assert.ThrowsAny(Of Exception)(Function() STR2DATE("202612"))
        Assert.Equal("20261215", DATE2STR(#12/15/2026#))
        Assert.Equal("", DATE2STR(New Date))
        ' OBJ2MASK trims the text and rounds 1234.4 to 1234 before masking; text that is not a
        ' number comes back unchanged.
        Assert.Equal("1,234", OBJ2MASK(" 1234.4 ", "#,##0"))
        Assert.Equal("12a", OBJ2MASK("12a", "#,##0"))
    End Sub

    <Fact>
    Public Sub PipeKeepsItsKeyValueListInOrder()
        Dim Pipe As New C_Pipe
        ' A RetValue set before any Add counts as an entry, so one Add gives a Count of 2 and
        ' Item(1) is the added pair.
        Pipe.RetValue = "[C001] 거래처"
        Pipe.Add("CODE", "C001")
        Assert.Equal(2, Pipe.Count)
        Assert.Equal("[C001] 거래처", Pipe.RetValue)
        Assert.Equal("C001", Pipe.Item(1).RetValue)
        ' Built with 0, the pipe ignores Add, and its RetValue stays Nothing.
        Dim Empty As New C_Pipe(0)
        Empty.Add("CODE", "C001")
        Assert.Equal(0, Empty.Count)
        Assert.Null(Empty.RetValue)
    End Sub

    <Fact>
    Public Sub MessageBoxReportsThePressedButton()
        Dim Result As _MSG_RESULT
        Try
            ' Answer picks the button the box presses; Nothing takes the default, which is Yes for
            ' YesNo.
            Answer = "취소"
            OnUi(Sub() Result = MsgBoxEx("프로그램을 종료하시겠습니까?", _MSG_STYLE.OKCancel))
            Assert.Equal(_MSG_RESULT.Cancel, Result)
            Answer = "아니오"
            OnUi(Sub() Result = MsgBoxEx("열까요?", _MSG_STYLE.YesNo))
            Assert.Equal(_MSG_RESULT.No, Result)
            Answer = Nothing
            OnUi(Sub() Result = MsgBoxEx("열까요?", _MSG_STYLE.YesNo))
            Assert.Equal(_MSG_RESULT.Yes, Result)
        Finally
            Answer = Nothing
        End Try
        Assert.Contains(Messages, Function(m) m.Contains("열까요?"))
    End Sub
End Class
