' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' PrintInfo, the print settings of a sheet (a plain settings object: PrintSheet reads it), its
' margins and the smart print rules.

Namespace FarPoint.Win.Spread

    ''' <summary>Page margins in pixels (Header/Footer: space kept for the header/footer text).</summary>
    Public Class PrintMargin
        Private m_Left, m_Top, m_Right, m_Bottom, m_Footer As Integer
        Friend Header As Integer

        Public Property Left() As Integer
            Get
                Return m_Left
            End Get
            Set(ByVal value As Integer)
                m_Left = value
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return m_Top
            End Get
            Set(ByVal value As Integer)
                m_Top = value
            End Set
        End Property

        Public Property Right() As Integer
            Get
                Return m_Right
            End Get
            Set(ByVal value As Integer)
                m_Right = value
            End Set
        End Property

        Public Property Bottom() As Integer
            Get
                Return m_Bottom
            End Get
            Set(ByVal value As Integer)
                m_Bottom = value
            End Set
        End Property

        Public Property Footer() As Integer
            Get
                Return m_Footer
            End Get
            Set(ByVal value As Integer)
                m_Footer = value
            End Set
        End Property
    End Class

    ''' <summary>Print settings of a sheet. Row/column ends of -1 mean "to the last used".</summary>
    Partial Public Class PrintInfo
        Public Property Orientation As PrintOrientation = PrintOrientation.Auto
        Public Property Centering As Centering = Centering.None
        Public Property PrintType As PrintType = PrintType.All
        Public Property PageOrder As PrintPageOrder = PrintPageOrder.OverThenDown
        Public Property Margin As PrintMargin = New PrintMargin
        Public Property ZoomFactor As Single = 1
        Public Property FirstPageNumber As Integer = 1
        Public Property PageStart As Integer = -1
        Public Property PageEnd As Integer = -1
        Public Property RowStart As Integer = 0
        Public Property RowEnd As Integer = -1
        Public Property ColStart As Integer = 0
        Public Property ColEnd As Integer = -1
        Public Property RepeatRowStart As Integer = -1
        Public Property RepeatRowEnd As Integer = -1
        Public Property RepeatColStart As Integer = -1
        Public Property RepeatColEnd As Integer = -1
        Public Property BestFitCols As Boolean
        Public Property BestFitRows As Boolean
        Public Property Preview As Boolean
        Public Property ShowPrintDialog As Boolean
        Public Property ShowBorder As Boolean = True
        Public Property ShowGrid As Boolean = True
        Public Property ShowColor As Boolean = True
        Public Property ShowShadows As Boolean = True
        Public Property ShowColumnHeader As PrintHeader = PrintHeader.Inherit
        Public Property ShowRowHeader As PrintHeader = PrintHeader.Inherit
        Public Property ShowColumnFooter As PrintHeader = PrintHeader.Inherit
        Public Property ShowColumnFooterEachPage As Boolean = True
        Public Property ShowColumnHeaders As Boolean
        Public Property ShowRowHeaders As Boolean
        Public Property ShowTitle As PrintTitle = PrintTitle.Inherit
        Public Property ShowSubtitle As PrintTitle = PrintTitle.Inherit
        Public Property UseMax As Boolean = True
        Public Property UseSmartPrint As Boolean
        Public Property SmartPrintPagesTall As Integer = 1
        Public Property SmartPrintPagesWide As Integer = 1
        Public Property SmartPrintRules As SmartPrintRulesCollection = New SmartPrintRulesCollection
        Public Property Opacity As Integer = 255
        Public Property PrintNotes As PrintNotes = PrintNotes.None
        Public Property PrintShapes As Boolean = True
        Public Property PrintToPdf As Boolean
        Public Property PdfWriteMode As PdfWriteMode = PdfWriteMode.[New]
        Public Property PdfWriteTo As PdfWriteTo = PdfWriteTo.[Default]
        Public Property Header As String = ""
        Public Property Footer As String = ""
        Public Property HeaderHeight As Integer = -1
        Public Property FooterHeight As Integer = -1
        Public Property JobName As String = ""
        ''' <summary>Pictures the header/footer code /g"n" draws.</summary>
        Public Property Images As Image()
        ''' <summary>Colours the header/footer code /cl"n" selects.</summary>
        Public Property Colors As Color()
    End Class

    ''' <summary>A rule smart printing tries to make the sheet fit its pages.</summary>
    Public MustInherit Class SmartPrintRule
        Friend ReadOnly ResetOption As ResetOption

        Friend Sub New(ByVal resetOption As ResetOption)
            Me.ResetOption = resetOption
        End Sub
    End Class

    ''' <summary>Shrink from StartFactor down to EndFactor by Interval until the sheet fits.</summary>
    Public Class ScaleRule
        Inherits SmartPrintRule

        Friend ReadOnly StartFactor, EndFactor, Interval As Single

        Public Sub New(ByVal resetOption As ResetOption, ByVal startFactor As Single, ByVal endFactor As Single, ByVal interval As Single)
            MyBase.New(resetOption)
            Me.StartFactor = startFactor : Me.EndFactor = endFactor : Me.Interval = interval
        End Sub
    End Class

    ''' <summary>Fit column widths to their contents.</summary>
    Public Class BestFitColumnRule
        Inherits SmartPrintRule

        Public Sub New(ByVal resetOption As ResetOption)
            MyBase.New(resetOption)
        End Sub
    End Class

    ''' <summary>Turn the page to landscape when that makes the sheet fit.</summary>
    Public Class LandscapeRule
        Inherits SmartPrintRule

        Public Sub New(ByVal resetOption As ResetOption)
            MyBase.New(resetOption)
        End Sub
    End Class

    Public Class SmartPrintRulesCollection
        Friend ReadOnly List As New List(Of SmartPrintRule)

        Public Function Add(ByVal rule As SmartPrintRule) As Integer
            List.Add(rule)
            Return List.Count - 1
        End Function
    End Class

End Namespace
