<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P_REPORT
    Inherits Peace.B_PFP0

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.vS1 = New FarPoint.Win.Spread.FpSpread()
        Me.vS1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.PanelP14 = New Peace.PanelP1()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.vS2 = New Peace.SpreadP1()
        Me.vS2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.objSELECTION = New Peace.ComboSelect()
        Me.objCENTERING = New Peace.ComboSelect()
        Me.objORIENTATION = New Peace.ComboSelect()
        Me.objREPEATROWEND = New Peace.TextSelect()
        Me.objMARGINBOTTON = New Peace.TextSelect()
        Me.objMARGINTOP = New Peace.TextSelect()
        Me.objHEIGHT = New Peace.TextSelect()
        Me.objWIDTH = New Peace.TextSelect()
        Me.objPLACES = New Peace.TextSelect()
        Me.objFONTTYPE = New Peace.ComboSelect()
        Me.objFONTSORT = New Peace.ComboSelect()
        Me.objFONTSTYLE = New Peace.ComboSelect()
        Me.objFONT = New Peace.TextSelect()
        Me.btnOK = New Peace.ButtonP1()
        Me.objFONTSIZE = New Peace.TextSelect()
        Me.objROW = New Peace.TextSelect()
        Me.objCOL = New Peace.TextSelect()
        Me.objREPORTNAME = New Peace.TextSelect()
        Me.PanelP16 = New Peace.PanelP1()
        Me.objIMPORTEXCEL = New Peace.ButtonP1()
        Me.LabelP11 = New Peace.LabelP1()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.objREPORTSAVE = New Peace.ButtonP1()
        Me.objREPORTDELETE = New Peace.ButtonP1()
        Me.objPRINT = New Peace.ButtonP1()
        Me.ofdExcel = New System.Windows.Forms.OpenFileDialog()
        Dim InputMap1 As FarPoint.Win.Spread.InputMap = New FarPoint.Win.Spread.InputMap()
        InputMap1.Parent = New FarPoint.Win.Spread.InputMap()
        Me.pnlMain.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.vS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vS1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelP14.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.vS2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vS2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelP16.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.SplitContainer1)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlMain.Size = New System.Drawing.Size(978, 538)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.vS1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelP14)
        Me.SplitContainer1.Size = New System.Drawing.Size(978, 538)
        Me.SplitContainer1.SplitterDistance = 557
        Me.SplitContainer1.TabIndex = 12
        '
        'vS1
        '
        Me.vS1.AccessibleDescription = "fpSpread1, Sheet1, Row 0, Column 0, "
        Me.vS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vS1.Location = New System.Drawing.Point(0, 0)
        Me.vS1.Name = "vS1"
        Me.vS1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.vS1_Sheet1})
        Me.vS1.Size = New System.Drawing.Size(557, 538)
        Me.vS1.TabIndex = 4
        '
        'vS1_Sheet1
        '
        Me.vS1_Sheet1.Reset()
        Me.vS1_Sheet1.SheetName = "Sheet1"
        '
        'PanelP14
        '
        Me.PanelP14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelP14.Controls.Add(Me.SplitContainer2)
        Me.PanelP14.Controls.Add(Me.PanelP16)
        Me.PanelP14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelP14.Location = New System.Drawing.Point(0, 0)
        Me.PanelP14.Name = "PanelP14"
        Me.PanelP14.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelP14.Size = New System.Drawing.Size(417, 538)
        Me.PanelP14.TabIndex = 11
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(1, 85)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.vS2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.objSELECTION)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objCENTERING)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objORIENTATION)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objREPEATROWEND)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objMARGINBOTTON)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objMARGINTOP)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objHEIGHT)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objWIDTH)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objPLACES)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objFONTTYPE)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objFONTSORT)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objFONTSTYLE)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objFONT)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnOK)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objFONTSIZE)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objROW)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objCOL)
        Me.SplitContainer2.Panel2.Controls.Add(Me.objREPORTNAME)
        Me.SplitContainer2.Size = New System.Drawing.Size(415, 452)
        Me.SplitContainer2.SplitterDistance = 137
        Me.SplitContainer2.TabIndex = 13
        '
        'vS2
        '
        Me.vS2.AccessibleDescription = "SpreadP12, Sheet1, Row 0, Column 0, "
        Me.vS2.BackColor = System.Drawing.SystemColors.Control
        Me.vS2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vS2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.vS2.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.vS2.Location = New System.Drawing.Point(0, 0)
        Me.vS2.Name = "vS2"
        Me.vS2.RetainSelectionBlock = False
        Me.vS2.ScrollBarShowMax = False
        Me.vS2.SelectionBlockOptions = CType((FarPoint.Win.Spread.SelectionBlockOptions.Cells Or FarPoint.Win.Spread.SelectionBlockOptions.Rows), FarPoint.Win.Spread.SelectionBlockOptions)
        Me.vS2.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.vS2_Sheet1})
        Me.vS2.Size = New System.Drawing.Size(415, 137)
        Me.vS2.TabIndex = 53
        Me.vS2.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.vS2.TabStripRatio = 0.6R
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.vS2.TextTipAppearance = TipAppearance1
        Me.vS2.VisualStyles = FarPoint.Win.VisualStyles.Off
        InputMap1.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumn)
        InputMap1.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousColumn)
        InputMap1.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToNextRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToNextColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToNextRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToPreviousColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Up, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Down, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToNextRow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToNextColumnVisual)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousPageOfRows)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextPageOfRows)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToPreviousPageOfColumns)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToNextPageOfColumns)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousPageOfRows)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToNextPageOfRows)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageUp, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToPreviousPageOfColumns)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.PageDown, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToNextPageOfColumns)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToFirstColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.End, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToLastColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToFirstCell)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.End, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToLastCell)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToFirstColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.End, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToLastColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Home, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToFirstCell)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.End, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.ExtendToLastCell)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.Control), FarPoint.Win.Spread.SpreadActions.SelectColumn)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Space, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)), FarPoint.Win.Spread.SpreadActions.SelectSheet)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Escape, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.CancelEditing)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.StopEditing)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.Shift), FarPoint.Win.Spread.SpreadActions.MoveToPreviousColumnWrap)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.ClearCell)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.DateTimeNow)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.ShowSubEditor)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Alt), FarPoint.Win.Spread.SpreadActions.ComboShowList)
        InputMap1.Parent.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Alt), FarPoint.Win.Spread.SpreadActions.ComboShowList)
        Me.vS2.SetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused, FarPoint.Win.Spread.OperationMode.Normal, InputMap1)
        '
        'vS2_Sheet1
        '
        Me.vS2_Sheet1.Reset()
        Me.vS2_Sheet1.SheetName = "Sheet1"
        Me.vS2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.vS2_Sheet1.ColumnCount = 2
        Me.vS2_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.DarkBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, True, False, True, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.vS2_Sheet1.ColumnFooter.Columns.Default.Resizable = True
        Me.vS2_Sheet1.ColumnFooter.Columns.Default.SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
        Me.vS2_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.vS2_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.vS2_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.vS2_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.vS2_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "AUTOKEY"
        Me.vS2_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "레포트명"
        Me.vS2_Sheet1.ColumnHeader.Columns.Default.Resizable = True
        Me.vS2_Sheet1.ColumnHeader.Columns.Default.SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
        Me.vS2_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.DarkBlue
        Me.vS2_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.vS2_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.vS2_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered)
        Me.vS2_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered)
        Me.vS2_Sheet1.Columns.Default.Resizable = True
        Me.vS2_Sheet1.Columns.Default.SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
        Me.vS2_Sheet1.Columns.Get(0).CellType = NumberCellType1
        Me.vS2_Sheet1.Columns.Get(0).Label = "AUTOKEY"
        Me.vS2_Sheet1.Columns.Get(0).Visible = False
        TextCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        Me.vS2_Sheet1.Columns.Get(1).CellType = TextCellType1
        Me.vS2_Sheet1.Columns.Get(1).Label = "레포트명"
        Me.vS2_Sheet1.Columns.Get(1).Width = 341.0!
        Me.vS2_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefaultEnhanced"
        Me.vS2_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.vS2_Sheet1.GrayAreaBackColor = System.Drawing.Color.White
        Me.vS2_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.vS2_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.RowHeader.Columns.Get(0).Width = 39.0!
        Me.vS2_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.DarkBlue
        Me.vS2_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.vS2_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.vS2_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.vS2_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.Rows.Default.Resizable = False
        Me.vS2_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.vS2_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.DarkBlue
        Me.vS2_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.vS2_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.vS2_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.vS2_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.vS2_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered)
        Me.vS2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'objSELECTION
        '
        Me.objSELECTION.ButtonTitle = "검색조건"
        Me.objSELECTION.Data = ""
        Me.objSELECTION.Location = New System.Drawing.Point(212, 28)
        Me.objSELECTION.Margin = New System.Windows.Forms.Padding(1)
        Me.objSELECTION.Name = "objSELECTION"
        Me.objSELECTION.Size = New System.Drawing.Size(197, 25)
        Me.objSELECTION.TabIndex = 84
        '
        'objCENTERING
        '
        Me.objCENTERING.ButtonTitle = "인쇄폼정렬"
        Me.objCENTERING.Data = ""
        Me.objCENTERING.Location = New System.Drawing.Point(4, 109)
        Me.objCENTERING.Margin = New System.Windows.Forms.Padding(1)
        Me.objCENTERING.Name = "objCENTERING"
        Me.objCENTERING.Size = New System.Drawing.Size(206, 25)
        Me.objCENTERING.TabIndex = 83
        '
        'objORIENTATION
        '
        Me.objORIENTATION.ButtonTitle = "용지방향"
        Me.objORIENTATION.Data = ""
        Me.objORIENTATION.Location = New System.Drawing.Point(212, 109)
        Me.objORIENTATION.Margin = New System.Windows.Forms.Padding(1)
        Me.objORIENTATION.Name = "objORIENTATION"
        Me.objORIENTATION.Size = New System.Drawing.Size(197, 25)
        Me.objORIENTATION.TabIndex = 82
        '
        'objREPEATROWEND
        '
        Me.objREPEATROWEND.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objREPEATROWEND.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objREPEATROWEND.ButtonTitle = "고정행"
        Me.objREPEATROWEND.Location = New System.Drawing.Point(4, 82)
        Me.objREPEATROWEND.Margin = New System.Windows.Forms.Padding(1)
        Me.objREPEATROWEND.Name = "objREPEATROWEND"
        Me.objREPEATROWEND.Size = New System.Drawing.Size(206, 25)
        Me.objREPEATROWEND.TabIndex = 81
        Me.objREPEATROWEND.TextBoxConnection = Nothing
        Me.objREPEATROWEND.TextBoxSource = Nothing
        Me.objREPEATROWEND.TextBoxSQL = Nothing
        Me.objREPEATROWEND.TextForeColor = System.Drawing.Color.Empty
        Me.objREPEATROWEND.TextMaxLength = 50
        '
        'objMARGINBOTTON
        '
        Me.objMARGINBOTTON.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objMARGINBOTTON.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objMARGINBOTTON.ButtonTitle = "마진 하"
        Me.objMARGINBOTTON.Location = New System.Drawing.Point(212, 82)
        Me.objMARGINBOTTON.Margin = New System.Windows.Forms.Padding(1)
        Me.objMARGINBOTTON.Name = "objMARGINBOTTON"
        Me.objMARGINBOTTON.Size = New System.Drawing.Size(197, 25)
        Me.objMARGINBOTTON.TabIndex = 80
        Me.objMARGINBOTTON.TextBoxConnection = Nothing
        Me.objMARGINBOTTON.TextBoxSource = Nothing
        Me.objMARGINBOTTON.TextBoxSQL = Nothing
        Me.objMARGINBOTTON.TextForeColor = System.Drawing.Color.Empty
        Me.objMARGINBOTTON.TextMaxLength = 50
        '
        'objMARGINTOP
        '
        Me.objMARGINTOP.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objMARGINTOP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objMARGINTOP.ButtonTitle = "마진 상"
        Me.objMARGINTOP.Location = New System.Drawing.Point(212, 55)
        Me.objMARGINTOP.Margin = New System.Windows.Forms.Padding(1)
        Me.objMARGINTOP.Name = "objMARGINTOP"
        Me.objMARGINTOP.Size = New System.Drawing.Size(197, 25)
        Me.objMARGINTOP.TabIndex = 79
        Me.objMARGINTOP.TextBoxConnection = Nothing
        Me.objMARGINTOP.TextBoxSource = Nothing
        Me.objMARGINTOP.TextBoxSQL = Nothing
        Me.objMARGINTOP.TextForeColor = System.Drawing.Color.Empty
        Me.objMARGINTOP.TextMaxLength = 50
        '
        'objHEIGHT
        '
        Me.objHEIGHT.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objHEIGHT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objHEIGHT.ButtonTitle = "HEIGHT"
        Me.objHEIGHT.Location = New System.Drawing.Point(213, 254)
        Me.objHEIGHT.Margin = New System.Windows.Forms.Padding(1)
        Me.objHEIGHT.Name = "objHEIGHT"
        Me.objHEIGHT.Size = New System.Drawing.Size(197, 25)
        Me.objHEIGHT.TabIndex = 78
        Me.objHEIGHT.TextBoxConnection = Nothing
        Me.objHEIGHT.TextBoxSource = Nothing
        Me.objHEIGHT.TextBoxSQL = Nothing
        Me.objHEIGHT.TextForeColor = System.Drawing.Color.Empty
        Me.objHEIGHT.TextMaxLength = 50
        '
        'objWIDTH
        '
        Me.objWIDTH.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objWIDTH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objWIDTH.ButtonTitle = "WIDTH"
        Me.objWIDTH.Location = New System.Drawing.Point(5, 254)
        Me.objWIDTH.Margin = New System.Windows.Forms.Padding(1)
        Me.objWIDTH.Name = "objWIDTH"
        Me.objWIDTH.Size = New System.Drawing.Size(206, 25)
        Me.objWIDTH.TabIndex = 77
        Me.objWIDTH.TextBoxConnection = Nothing
        Me.objWIDTH.TextBoxSource = Nothing
        Me.objWIDTH.TextBoxSQL = Nothing
        Me.objWIDTH.TextForeColor = System.Drawing.Color.Empty
        Me.objWIDTH.TextMaxLength = 50
        '
        'objPLACES
        '
        Me.objPLACES.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objPLACES.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objPLACES.ButtonTitle = "소수점"
        Me.objPLACES.Location = New System.Drawing.Point(213, 200)
        Me.objPLACES.Margin = New System.Windows.Forms.Padding(1)
        Me.objPLACES.Name = "objPLACES"
        Me.objPLACES.Size = New System.Drawing.Size(196, 25)
        Me.objPLACES.TabIndex = 76
        Me.objPLACES.TextBoxConnection = Nothing
        Me.objPLACES.TextBoxSource = Nothing
        Me.objPLACES.TextBoxSQL = Nothing
        Me.objPLACES.TextForeColor = System.Drawing.Color.Empty
        Me.objPLACES.TextMaxLength = 50
        '
        'objFONTTYPE
        '
        Me.objFONTTYPE.ButtonTitle = "타입"
        Me.objFONTTYPE.Data = ""
        Me.objFONTTYPE.Location = New System.Drawing.Point(213, 227)
        Me.objFONTTYPE.Margin = New System.Windows.Forms.Padding(1)
        Me.objFONTTYPE.Name = "objFONTTYPE"
        Me.objFONTTYPE.Size = New System.Drawing.Size(196, 25)
        Me.objFONTTYPE.TabIndex = 75
        '
        'objFONTSORT
        '
        Me.objFONTSORT.ButtonTitle = "정렬"
        Me.objFONTSORT.Data = ""
        Me.objFONTSORT.Location = New System.Drawing.Point(5, 227)
        Me.objFONTSORT.Margin = New System.Windows.Forms.Padding(1)
        Me.objFONTSORT.Name = "objFONTSORT"
        Me.objFONTSORT.Size = New System.Drawing.Size(206, 25)
        Me.objFONTSORT.TabIndex = 74
        '
        'objFONTSTYLE
        '
        Me.objFONTSTYLE.ButtonTitle = "폰트스타일"
        Me.objFONTSTYLE.Data = ""
        Me.objFONTSTYLE.Location = New System.Drawing.Point(5, 200)
        Me.objFONTSTYLE.Margin = New System.Windows.Forms.Padding(1)
        Me.objFONTSTYLE.Name = "objFONTSTYLE"
        Me.objFONTSTYLE.Size = New System.Drawing.Size(206, 25)
        Me.objFONTSTYLE.TabIndex = 73
        '
        'objFONT
        '
        Me.objFONT.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objFONT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objFONT.ButtonTitle = "글꼴"
        Me.objFONT.Location = New System.Drawing.Point(213, 173)
        Me.objFONT.Margin = New System.Windows.Forms.Padding(1)
        Me.objFONT.Name = "objFONT"
        Me.objFONT.Size = New System.Drawing.Size(196, 25)
        Me.objFONT.TabIndex = 72
        Me.objFONT.TextBoxConnection = Nothing
        Me.objFONT.TextBoxSource = Nothing
        Me.objFONT.TextBoxSQL = Nothing
        Me.objFONT.TextForeColor = System.Drawing.Color.Empty
        Me.objFONT.TextMaxLength = 50
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(4, 279)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(405, 28)
        Me.btnOK.TabIndex = 71
        Me.btnOK.Text = "적용"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'objFONTSIZE
        '
        Me.objFONTSIZE.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objFONTSIZE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objFONTSIZE.ButtonTitle = "폰트사이즈"
        Me.objFONTSIZE.Location = New System.Drawing.Point(5, 173)
        Me.objFONTSIZE.Margin = New System.Windows.Forms.Padding(1)
        Me.objFONTSIZE.Name = "objFONTSIZE"
        Me.objFONTSIZE.Size = New System.Drawing.Size(206, 25)
        Me.objFONTSIZE.TabIndex = 70
        Me.objFONTSIZE.TextBoxConnection = Nothing
        Me.objFONTSIZE.TextBoxSource = Nothing
        Me.objFONTSIZE.TextBoxSQL = Nothing
        Me.objFONTSIZE.TextForeColor = System.Drawing.Color.Empty
        Me.objFONTSIZE.TextMaxLength = 50
        '
        'objROW
        '
        Me.objROW.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objROW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objROW.ButtonTitle = "세로"
        Me.objROW.Location = New System.Drawing.Point(4, 55)
        Me.objROW.Margin = New System.Windows.Forms.Padding(1)
        Me.objROW.Name = "objROW"
        Me.objROW.Size = New System.Drawing.Size(206, 25)
        Me.objROW.TabIndex = 69
        Me.objROW.TextBoxConnection = Nothing
        Me.objROW.TextBoxSource = Nothing
        Me.objROW.TextBoxSQL = Nothing
        Me.objROW.TextForeColor = System.Drawing.Color.Empty
        Me.objROW.TextMaxLength = 50
        '
        'objCOL
        '
        Me.objCOL.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objCOL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objCOL.ButtonTitle = "가로"
        Me.objCOL.Location = New System.Drawing.Point(4, 28)
        Me.objCOL.Margin = New System.Windows.Forms.Padding(1)
        Me.objCOL.Name = "objCOL"
        Me.objCOL.Size = New System.Drawing.Size(206, 25)
        Me.objCOL.TabIndex = 68
        Me.objCOL.TextBoxConnection = Nothing
        Me.objCOL.TextBoxSource = Nothing
        Me.objCOL.TextBoxSQL = Nothing
        Me.objCOL.TextForeColor = System.Drawing.Color.Empty
        Me.objCOL.TextMaxLength = 50
        '
        'objREPORTNAME
        '
        Me.objREPORTNAME.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.objREPORTNAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.objREPORTNAME.ButtonTitle = "FILENAME"
        Me.objREPORTNAME.Location = New System.Drawing.Point(4, 1)
        Me.objREPORTNAME.Margin = New System.Windows.Forms.Padding(1)
        Me.objREPORTNAME.Name = "objREPORTNAME"
        Me.objREPORTNAME.Size = New System.Drawing.Size(405, 25)
        Me.objREPORTNAME.TabIndex = 67
        Me.objREPORTNAME.TextBoxConnection = Nothing
        Me.objREPORTNAME.TextBoxSource = Nothing
        Me.objREPORTNAME.TextBoxSQL = Nothing
        Me.objREPORTNAME.TextForeColor = System.Drawing.Color.Empty
        Me.objREPORTNAME.TextMaxLength = 50
        '
        'PanelP16
        '
        Me.PanelP16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelP16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelP16.Controls.Add(Me.objIMPORTEXCEL)
        Me.PanelP16.Controls.Add(Me.LabelP11)
        Me.PanelP16.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelP16.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelP16.Location = New System.Drawing.Point(1, 1)
        Me.PanelP16.Name = "PanelP16"
        Me.PanelP16.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelP16.Size = New System.Drawing.Size(415, 84)
        Me.PanelP16.TabIndex = 12
        '
        'objIMPORTEXCEL
        '
        Me.objIMPORTEXCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objIMPORTEXCEL.Location = New System.Drawing.Point(1, 26)
        Me.objIMPORTEXCEL.Name = "objIMPORTEXCEL"
        Me.objIMPORTEXCEL.Size = New System.Drawing.Size(411, 21)
        Me.objIMPORTEXCEL.TabIndex = 12
        Me.objIMPORTEXCEL.Text = "엑셀불러오기"
        Me.objIMPORTEXCEL.UseVisualStyleBackColor = True
        '
        'LabelP11
        '
        Me.LabelP11.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelP11.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LabelP11.Location = New System.Drawing.Point(1, 1)
        Me.LabelP11.Name = "LabelP11"
        Me.LabelP11.Size = New System.Drawing.Size(411, 25)
        Me.LabelP11.TabIndex = 4
        Me.LabelP11.Text = "그     룹"
        Me.LabelP11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.objREPORTSAVE, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.objREPORTDELETE, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.objPRINT, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 47)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(411, 34)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'objREPORTSAVE
        '
        Me.objREPORTSAVE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objREPORTSAVE.Location = New System.Drawing.Point(3, 3)
        Me.objREPORTSAVE.Name = "objREPORTSAVE"
        Me.objREPORTSAVE.Size = New System.Drawing.Size(131, 28)
        Me.objREPORTSAVE.TabIndex = 11
        Me.objREPORTSAVE.Text = "저장"
        Me.objREPORTSAVE.UseVisualStyleBackColor = True
        '
        'objREPORTDELETE
        '
        Me.objREPORTDELETE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objREPORTDELETE.Location = New System.Drawing.Point(277, 3)
        Me.objREPORTDELETE.Name = "objREPORTDELETE"
        Me.objREPORTDELETE.Size = New System.Drawing.Size(131, 28)
        Me.objREPORTDELETE.TabIndex = 10
        Me.objREPORTDELETE.Text = "삭제"
        Me.objREPORTDELETE.UseVisualStyleBackColor = True
        '
        'objPRINT
        '
        Me.objPRINT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objPRINT.Location = New System.Drawing.Point(140, 3)
        Me.objPRINT.Name = "objPRINT"
        Me.objPRINT.Size = New System.Drawing.Size(131, 28)
        Me.objPRINT.TabIndex = 9
        Me.objPRINT.Text = "미리보기"
        Me.objPRINT.UseVisualStyleBackColor = True
        '
        'ofdExcel
        '
        Me.ofdExcel.Filter = "xls 파일|*.xls|xlsx 파일|*.xlsx|모든 파일|*.*"
        '
        'P_REPORT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(978, 566)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "P_REPORT"
        Me.Text = "[권한설정]"
        Me.pnlMain.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.vS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vS1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelP14.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.vS2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vS2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelP16.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SpreadP11 As SpreadP1
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ofdExcel As System.Windows.Forms.OpenFileDialog
    Private WithEvents vS1 As FarPoint.Win.Spread.FpSpread
    Private WithEvents vS1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents PanelP14 As Peace.PanelP1
    Friend WithEvents PanelP16 As Peace.PanelP1
    Protected Friend WithEvents objIMPORTEXCEL As Peace.ButtonP1
    Friend WithEvents LabelP11 As Peace.LabelP1
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Protected Friend WithEvents objREPORTSAVE As Peace.ButtonP1
    Protected Friend WithEvents objREPORTDELETE As Peace.ButtonP1
    Protected Friend WithEvents objPRINT As Peace.ButtonP1
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents objHEIGHT As Peace.TextSelect
    Friend WithEvents objWIDTH As Peace.TextSelect
    Friend WithEvents objPLACES As Peace.TextSelect
    Friend WithEvents objFONTTYPE As Peace.ComboSelect
    Friend WithEvents objFONTSORT As Peace.ComboSelect
    Friend WithEvents objFONTSTYLE As Peace.ComboSelect
    Friend WithEvents objFONT As Peace.TextSelect
    Friend WithEvents btnOK As Peace.ButtonP1
    Friend WithEvents objFONTSIZE As Peace.TextSelect
    Friend WithEvents objCENTERING As Peace.ComboSelect
    Friend WithEvents objORIENTATION As Peace.ComboSelect
    Friend WithEvents objREPEATROWEND As Peace.TextSelect
    Friend WithEvents objMARGINBOTTON As Peace.TextSelect
    Friend WithEvents objMARGINTOP As Peace.TextSelect
    Friend WithEvents objROW As Peace.TextSelect
    Friend WithEvents objCOL As Peace.TextSelect
    Friend WithEvents objREPORTNAME As Peace.TextSelect
    Friend WithEvents vS2 As Peace.SpreadP1
    Friend WithEvents vS2_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents objSELECTION As Peace.ComboSelect
End Class
