' Prints the first sheet of a FarPoint spread control, either straight to the printer or through a
' preview. The constructor installs default margins, and the PrintMargin property overrides only
' the sides given as nonzero. PrintColumnRange switches printing to a cell range limited to the
' given columns. Action then builds a PrintInfo from these settings plus its own header title,
' orientation and zoom, attaches it to sheet 0 and prints. Margins and the column range must be
' set before Action for them to take effect.
Imports FarPoint.Win.Spread

Public Class SpreadPrint
    Private _spread As FpSpread = Nothing
    Private _printMargin As PrintMargin = Nothing
    Private _colStart As Integer = 0
    Private _colEnd As Integer = 0
    ''' <summary>
    ''' Stays at the enum's default value until PrintColumnRange sets CellRange, and Action passes
    ''' it on unchanged either way.
    ''' </summary>
    Private _printType As FarPoint.Win.Spread.PrintType = Nothing
    Private Const LEFT_MARGIN As Integer = 10
    Private Const RIGHT_MARGIN As Integer = 10
    Private Const TOP_MARGIN As Integer = 50
    Private Const BOTTOM_MARGIN As Integer = 30
    Private Const FOOTER_MARGIN As Integer = 20

    Public Enum PrintType
        Direct = 0
        Preview
    End Enum
    Public WriteOnly Property PrintMargin() As PrintMargin
        Set(ByVal value As PrintMargin)
            ' Zero means keep the current value, so no side can be set to 0 through this property.
            If (Not (value.Left.Equals(0))) Then
                _printMargin.Left = value.Left
            End If

            If (Not (value.Right.Equals(0))) Then
                _printMargin.Right = value.Right
            End If

            If (Not (value.Top.Equals(0))) Then
                _printMargin.Top = value.Top
            End If

            If (Not (value.Bottom.Equals(0))) Then
                _printMargin.Bottom = value.Bottom
            End If

            If (Not (value.Footer.Equals(0))) Then
                _printMargin.Footer = value.Footer
            End If
        End Set
    End Property
    Public Sub New(ByVal fpSpread As FpSpread)
        _spread = fpSpread
        _printMargin = New PrintMargin()
        _printMargin.Left = LEFT_MARGIN
        _printMargin.Right = RIGHT_MARGIN
        _printMargin.Top = TOP_MARGIN
        _printMargin.Bottom = BOTTOM_MARGIN
        _printMargin.Footer = FOOTER_MARGIN
    End Sub
    Public Sub PrintColumnRange(ByVal colStart As Integer, ByVal colEnd As Integer)
        _colStart = colStart
        _colEnd = colEnd
        ' The column bounds take effect only together with the CellRange print type set here.
        _printType = FarPoint.Win.Spread.PrintType.CellRange
    End Sub
    ' PrintType 값에 따라 인쇄/미리보기 여부.
    Public Sub Action(ByVal headerTitle As String, _
                      ByVal printType As PrintType, _
                      ByVal orientation As PrintOrientation, _
                      ByVal zoomFactor As Single)
        ' PrintInfo의 Header, Footer에 포맷 문자열 설정.
        Dim printInfo As FarPoint.Win.Spread.PrintInfo = Nothing
        Try
            printInfo = New PrintInfo
            With printInfo
                Select Case printType
                    Case PrintType.Direct
                        .Preview = False
                    Case PrintType.Preview
                        .Preview = True
                End Select
                ' The /cl"n" codes in the footer pick their color from this array by index.
                .Colors = New Color() _
                {Color.Green, Color.Aqua, Color.Gold, Color.Indigo, Color.Brown}
                .Header = "/fu1/fn""Book Antiqua"" /fz""14""/fb1 /c" + headerTitle + "/n "
                .Footer = "/cl""3""/fz""10""/l   가나상회/cl""4""/fz""8""/cThis is page /p of /pc /fz""8""/r/cl""0""/dl /tl"
                .JobName = headerTitle
                .ColStart = _colStart
                .ColEnd = _colEnd
                .PrintType = _printType
                .Margin = _printMargin
                .Orientation = orientation
                .ZoomFactor = zoomFactor
            End With
            ' Only sheet 0 is printed, whichever sheet is active.
            _spread.Sheets(0).PrintInfo = printInfo
            _spread.PrintSheet(0)
        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
        Finally
            If printInfo IsNot Nothing Then
                printInfo = Nothing
            End If
        End Try
    End Sub
End Class
