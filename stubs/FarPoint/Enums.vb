' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the enumerations the program names. Numbers follow what the program relies on: T_REPORT stores
' ORIENTATION 1/2 and CENTERING 1/2/3 and the screens assign them straight to PrintInfo, and some
' screens write CType(n, ...) where others name the value (see each enum).

Namespace FarPoint.Win

    Public Enum ButtonAlign
        Right = 1
    End Enum

    ' 0 (unnamed) draws the picture at its own size in the top-left corner; CType(1, RenderStyle)
    ' stands for Stretch in one screen where the others name Stretch.
    Public Enum RenderStyle
        Stretch = 1
        Centered = 2
    End Enum

    Public Enum TextOrientation
        TextHorizontal = 0
    End Enum

    Public Enum VisualStyles
        Auto = 0
        [On] = 1
        Off = 2
        [False] = 3
    End Enum

End Namespace

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General = 0
        Left = 1
        Center = 2
        Right = 3
        Justify = 4
        Distributed = 5
    End Enum

    Public Enum CellVerticalAlignment
        General = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    ' None = 0, Horizontal = 1, Vertical = 2, Both = 3: the stored T_REPORT.CENTERING numbers.
    Public Enum Centering
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
    End Enum

    Public Enum GridLineType
        None = 0
        Flat = 1
        Lowered = 2
    End Enum

    <Flags()> Public Enum GridLines
        Both = 3
    End Enum

    Public Enum HeaderAutoText
        Blank = 1
    End Enum

    Public Enum InputMapMode
        WhenFocused = 0
        WhenAncestorOfFocused = 1
    End Enum

    Public Enum OperationMode
        Normal = 0
        RowMode = 1
        SingleSelect = 2
    End Enum

    Public Enum PdfWriteMode
        [New] = 0
        Overwrite = 1
        NewOrEditDocument = 2
        Normal = 3
    End Enum

    Public Enum PdfWriteTo
        [Default] = 0
        File = 1
    End Enum

    ' CType(0, PrintHeader) stands where others write Inherit, CType(2, ...) where they write Hide.
    ' Inherit, Auto and Default follow the sheet's own header visibility.
    Public Enum PrintHeader
        Inherit = 0
        Show = 1
        Hide = 2
        Auto = 3
        [Default] = 4
    End Enum

    Public Enum PrintNotes
        None = 0
    End Enum

    ' Auto = 0, Portrait = 1, Landscape = 2: the stored T_REPORT.ORIENTATION numbers.
    Public Enum PrintOrientation
        Auto = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Enum PrintPageOrder
        OverThenDown = 2
    End Enum

    Public Enum PrintTitle
        Inherit = 0
        Hide = 2
        Auto = 3
    End Enum

    ' CellRange prints PrintInfo.RowStart..RowEnd / ColStart..ColEnd (End -1 = to the last used).
    Public Enum PrintType
        All = 0
        CellRange = 1
        CurrentPage = 2
    End Enum

    Public Enum ResetOption
        None = 0
        All = 1
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded = 0
        Never = 1
    End Enum

    <Flags()> Public Enum SelectionBlockOptions
        Cells = 1
        Rows = 2
        Columns = 4
    End Enum

    Public Enum SelectionStyles
        SelectionColors = 1
        ColorBorder = 2
        SelectionRenderer = 3
    End Enum

    Public Enum TabStripPolicy
        Always = 0
        Never = 1
    End Enum

End Namespace

Namespace FarPoint.Win.Spread.CellType

    ' 0 (unnamed): the combo cell's value is the item's text.
    Public Enum EditorValue
        ItemData = 2
    End Enum

End Namespace

Namespace FarPoint.Win.Spread.Model

    Public Enum IncludeHeaders
        ColumnHeadersCustomOnly = 2
    End Enum

    ' 0 (unnamed): no merging. Always merges equal neighbouring cells of the column; Restricted only
    ' within the blocks the column to its left merges.
    Public Enum MergePolicy
        Always = 1
        Restricted = 2
    End Enum

    Public Enum ReferenceStyle
        A1 = 0
        R1C1 = 1
    End Enum

    Public Enum SelectionPolicy
        [Single] = 0
    End Enum

    Public Enum SelectionUnit
        Row = 1
    End Enum

    Public Enum SortIndicator
        None = 0
    End Enum

End Namespace
