' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' FpSpread.Open / FpSpread.Save in the stand-in's own XML format (the report templates use it).
'
' <?xml version="1.0" encoding="utf-8"?>
' <FpSpread ActiveSheetIndex="0">
'   <Sheet Name="Sheet1" RowCount="60" ColumnCount="12" DefaultRowHeight="20" DefaultColumnWidth="64"
'          FontName="굴림" FontSize="9" ColumnHeaderVisible="True" RowHeaderVisible="True"
'          GridShowVertical="True" GridShowHorizontal="True">
'     <Column Index="0" Width="80" Visible="True" Label="A"/>
'     <Row Index="0" Height="30" Visible="True" Label="1"/>
'     <Cell Row="0" Column="0" RowSpan="1" ColumnSpan="6" Value="제목" ValueType="String" Formula=""
'           FontName="굴림" FontSize="16" FontStyle="Bold" ForeColor="#000000" BackColor="#FFFFFF"
'           HAlign="Center" VAlign="Center" Border="All" BorderColor="#000000" Locked="True"
'           CellType="Number" DecimalPlaces="0" ShowSeparator="True" WordWrap="True" Items="a;b;c"
'           ButtonText="..."/>
'     <Shape Name="rectangle1" Left="600" Top="10" Width="120" Height="60" Picture="SIGN.PNG" PictureStyle="Stretch"/>
'     <PrintInfo Orientation="Landscape" Centering="Horizontal" MarginTop="20" MarginBottom="20" MarginLeft="20"
'                MarginRight="20" MarginHeader="0" MarginFooter="0" ShowGrid="False" ShowBorder="False"
'                ShowColor="True" ShowColumnHeaders="False" ShowRowHeaders="False" RepeatRowStart="-1"
'                RepeatRowEnd="-1" ZoomFactor="1" Header="" Footer=""/>
'   </Sheet>
' </FpSpread>
'
' Every attribute but Index (Column/Row) and Row/Column (Cell) is optional; sizes are pixels.
' - FontStyle: "Regular" or a comma list of Bold, Italic, Underline, Strikeout.
' - Colours: #RRGGBB, #AARRGGBB or a known colour name.
' - HAlign: General|Left|Center|Right|Justify|Distributed; VAlign: General|Top|Center|Bottom.
' - Border: "All" or a comma list of Left,Top,Right,Bottom (thin lines in BorderColor, default black).
' - CellType: General|Text|Number|CheckBox|ComboBox|Button|Image; left out, it follows from the
'   other attributes (DecimalPlaces/ShowSeparator: Number, Items: ComboBox, ButtonText: Button,
'   WordWrap/ShrinkToFit: Text). FontName/FontSize left out on a cell, row or column: the sheet's.
' - ValueType: String (default)|Double|Int32|Boolean|DateTime (any System type code name is read,
'   e.g. Decimal, Int64); DateTime values are ISO 8601; numbers use "." as decimal point.
' - Shape Picture: a file name relative to the XML file's folder.
' Attributes added by the stand-in (all optional):
' - The style attributes of Cell (FontName ... ButtonText) may also stand on Sheet (the sheet's
'   DefaultStyle), Column and Row (that column's / row's style).
' - Cell: Padding="l,t,r,b", ShrinkToFit="True", ItemData="1;2;3" and EditorValue="ItemData" (combo),
'   ImageStyle (RenderStyle of an Image cell), ValueType="Image" (Value = base64 PNG).
' - Sheet: RowHeaderWidth, ColumnHeaderHeight, FrozenRowCount, FrozenColumnCount, Protect.
' - Column: Merge="Always|Restricted" (SetColumnMerge).
' - PrintInfo: every other PrintInfo setting of a plain type by its property name (PrintType,
'   RowStart, ShowColumnHeader, UseSmartPrint, SmartPrintPagesWide ...).
' Open replaces the sheets with those of the file (reusing the SheetView objects it has); a file
' that is missing or not in this format throws (FileNotFoundException, XmlException,
' InvalidDataException) and leaves the sheets as they were. Save(file, dataOnly:=True) writes
' values and sizes only; Save(file, False) keeps the formatting too. A shape's picture not read
' from a file next to the XML is written there as <xml name>_<shape name>.png.

Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread

    Partial Public Class FpSpread

        ''' <summary>Loads a file written in the stand-in's XML format; True when it was read.</summary>
        Public Function Open(ByVal fileName As String) As Boolean
            Dim path As String = SpreadXml.LocalPath(fileName)
            If Not File.Exists(path) Then Throw New FileNotFoundException("File not found: " & fileName, fileName)
            Dim doc As New XmlDocument()
            doc.Load(path)
            Dim root As XmlElement = doc.DocumentElement
            If root Is Nothing OrElse root.Name <> "FpSpread" Then Throw New InvalidDataException("Not a spread file: " & fileName)
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            ' Read everything into new sheets first, so that a broken file changes nothing.
            Dim loaded As New List(Of SheetView)
            For Each el As XmlElement In root.SelectNodes("Sheet")
                Dim s As New SheetView()
                SpreadXml.ReadSheet(el, s, folder)
                loaded.Add(s)
            Next
            If loaded.Count = 0 Then Throw New InvalidDataException("No sheet in " & fileName)
            Do While m_Sheets.Count > loaded.Count
                m_Sheets.RemoveAt(m_Sheets.Count - 1)
            Loop
            For i As Integer = 0 To loaded.Count - 1
                If i < m_Sheets.Count Then
                    m_Sheets(i).TakeFrom(loaded(i))
                Else
                    m_Sheets.Add(loaded(i))
                End If
            Next
            m_ActiveSheetIndex = Math.Min(Math.Max(SpreadXml.Int(root, "ActiveSheetIndex", 0), 0), m_Sheets.Count - 1)
            Invalidate()
            Return True
        End Function

        ''' <summary>Writes the sheets to a file in the stand-in's XML format; with dataOnly False
        ''' the formatting, spans, shapes and print settings too.</summary>
        Public Function Save(ByVal fileName As String, ByVal dataOnly As Boolean) As Boolean
            Dim path As String = SpreadXml.LocalPath(fileName)
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim root As XmlElement = doc.CreateElement("FpSpread")
            doc.AppendChild(root)
            root.SetAttribute("ActiveSheetIndex", CStr(m_ActiveSheetIndex))
            For i As Integer = 0 To m_Sheets.Count - 1
                root.AppendChild(SpreadXml.WriteSheet(doc, m_Sheets(i), dataOnly, folder, IO.Path.GetFileNameWithoutExtension(path)))
            Next
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New System.Text.UTF8Encoding(False)}
            Using w As XmlWriter = XmlWriter.Create(path, settings)
                doc.Save(w)
            End Using
            Return True
        End Function
    End Class

    Partial Public Class SheetView
        ''' <summary>Takes over the whole content of another sheet (used by Open to refill a sheet
        ''' the program already holds).</summary>
        Friend Sub TakeFrom(ByVal s As SheetView)
            RowAxis = s.RowAxis : ColAxis = s.ColAxis
            ColumnHeaderRowAxis = s.ColumnHeaderRowAxis : RowHeaderColAxis = s.RowHeaderColAxis : ColumnFooterRowAxis = s.ColumnFooterRowAxis
            DataArea = New CellArea(Me, AreaKind.Data)
            Spans = s.Spans : ColumnMerge = s.ColumnMerge
            Shapes = s.Shapes
            For Each sh As DrawingSpace.PSShape In Shapes
                sh.Owner = Me
            Next
            GridShowHorizontal = s.GridShowHorizontal : GridShowVertical = s.GridShowVertical
            Selection.ClearSelection()
            SetActiveCell(0, 0)
            m_DefaultStyle = s.m_DefaultStyle : m_DefaultStyle.Owner = Me
            ' The header objects keep the designer's settings; what the file says of them is taken.
            m_ColumnHeader.Visible = s.m_ColumnHeader.Visible
            m_RowHeader.Visible = s.m_RowHeader.Visible
            m_SheetName = s.m_SheetName
            m_FrozenRowCount = s.m_FrozenRowCount : m_FrozenColumnCount = s.m_FrozenColumnCount
            m_Protect = s.m_Protect
            m_PrintInfo = s.m_PrintInfo
            Changed()
        End Sub
    End Class

    ''' <summary>Reading and writing the parts of the XML format.</summary>
    Friend Module SpreadXml

        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>A path the file system here takes: backslashes become slashes where they are
        ''' not separators (file names the program builds as StartupPath &amp; "\name.xml").</summary>
        Friend Function LocalPath(ByVal fileName As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c Then Return fileName.Replace("\"c, "/"c)
            Return fileName
        End Function

#Region "Attribute helpers"
        Friend Function Int(ByVal el As XmlElement, ByVal name As String, ByVal def As Integer) As Integer
            If Not el.HasAttribute(name) Then Return def
            Return CInt(Math.Round(Double.Parse(el.GetAttribute(name), NumberStyles.Float, Inv)))
        End Function

        Private Function Num(ByVal el As XmlElement, ByVal name As String, ByVal def As Single) As Single
            If Not el.HasAttribute(name) Then Return def
            Return Single.Parse(el.GetAttribute(name), NumberStyles.Float, Inv)
        End Function

        Private Function Bool(ByVal el As XmlElement, ByVal name As String, ByVal def As Boolean) As Boolean
            If Not el.HasAttribute(name) Then Return def
            Return Boolean.Parse(el.GetAttribute(name))
        End Function

        Private Function Str(ByVal el As XmlElement, ByVal name As String) As String
            If Not el.HasAttribute(name) Then Return Nothing
            Return el.GetAttribute(name)
        End Function

        Private Function ParseEnum(Of T As Structure)(ByVal text As String) As T
            Return CType([Enum].Parse(GetType(T), text.Trim(), True), T)
        End Function

        Private Function ParseColor(ByVal text As String) As Color
            text = text.Trim()
            If text.StartsWith("#") Then
                Dim v As UInteger = UInteger.Parse(text.Substring(1), NumberStyles.HexNumber, Inv)
                If text.Length <= 7 Then v = v Or &HFF000000UI
                Return Color.FromArgb(BitConverter.ToInt32(BitConverter.GetBytes(v), 0))
            End If
            Dim c As Color = Color.FromName(text)
            If Not c.IsKnownColor Then Throw New InvalidDataException("Unknown colour: " & text)
            Return c
        End Function

        Private Function ColorText(ByVal c As Color) As String
            If c.A = 255 Then Return "#" & (c.ToArgb() And &HFFFFFF).ToString("X6")
            Return "#" & c.ToArgb().ToString("X8")
        End Function

        ''' <summary>The family a font was asked for (a machine without it substitutes another).</summary>
        Private Function FontName(ByVal f As Font) As String
            Return If(String.IsNullOrEmpty(f.OriginalFontName), f.Name, f.OriginalFontName)
        End Function

        Private Function Fmt(ByVal v As Single) As String
            Return v.ToString("R", Inv)
        End Function
#End Region

#Region "Reading"
        Friend Sub ReadSheet(ByVal el As XmlElement, ByVal s As SheetView, ByVal folder As String)
            s.BeginInit()
            If el.HasAttribute("Name") Then s.SheetName = el.GetAttribute("Name")
            s.RowAxis.DefaultItem.Size = Num(el, "DefaultRowHeight", SheetView.DefaultRowHeight)
            s.ColAxis.DefaultItem.Size = Num(el, "DefaultColumnWidth", SheetView.DefaultColumnWidth)
            s.ColumnHeaderRowAxis.DefaultItem.Size = Num(el, "ColumnHeaderHeight", s.ColumnHeaderRowAxis.DefaultItem.Size)
            s.RowHeaderColAxis.DefaultItem.Size = Num(el, "RowHeaderWidth", s.RowHeaderColAxis.DefaultItem.Size)
            s.RowCount = Int(el, "RowCount", SheetView.DefaultRowCount)
            s.ColumnCount = Int(el, "ColumnCount", SheetView.DefaultColumnCount)
            s.ColumnHeaderVisible = Bool(el, "ColumnHeaderVisible", True)
            s.RowHeader.Visible = Bool(el, "RowHeaderVisible", True)
            s.GridShowVertical = Bool(el, "GridShowVertical", True)
            s.GridShowHorizontal = Bool(el, "GridShowHorizontal", True)
            s.FrozenRowCount = Int(el, "FrozenRowCount", 0)
            s.FrozenColumnCount = Int(el, "FrozenColumnCount", 0)
            s.Protect = Bool(el, "Protect", False)
            ReadStyle(el, s.DefaultStyle, Control.DefaultFont)
            Dim sheetFont As Font = If(s.DefaultStyle.FontValue, Control.DefaultFont)

            For Each c As XmlElement In el.SelectNodes("Column")
                Dim i As Integer = Int(c, "Index", -1)
                If i < 0 Then Throw New InvalidDataException("Column without Index")
                ReadAxisItem(c, s.ColAxis.Item(i, True), "Width", sheetFont)
                If c.HasAttribute("Merge") Then s.SetColumnMerge(i, ParseEnum(Of MergePolicy)(c.GetAttribute("Merge")))
            Next
            For Each r As XmlElement In el.SelectNodes("Row")
                Dim i As Integer = Int(r, "Index", -1)
                If i < 0 Then Throw New InvalidDataException("Row without Index")
                ReadAxisItem(r, s.RowAxis.Item(i, True), "Height", sheetFont)
            Next
            For Each c As XmlElement In el.SelectNodes("Cell")
                Dim row As Integer = Int(c, "Row", -1), col As Integer = Int(c, "Column", -1)
                If row < 0 OrElse col < 0 Then Throw New InvalidDataException("Cell without Row/Column")
                Dim d As CellData = s.DataArea.GetCell(row, col, True)
                If c.HasAttribute("Value") Then d.Value = ReadValue(c.GetAttribute("Value"), If(Str(c, "ValueType"), "String"))
                If c.HasAttribute("Formula") AndAlso c.GetAttribute("Formula") <> "" Then d.Formula = c.GetAttribute("Formula")
                Dim st As New StyleInfo
                If ReadStyle(c, st, sheetFont) Then d.Style = st
                Dim rs As Integer = Int(c, "RowSpan", 1), cs As Integer = Int(c, "ColumnSpan", 1)
                If rs > 1 OrElse cs > 1 Then s.AddSpanCell(row, col, rs, cs)
            Next
            For Each sh As XmlElement In el.SelectNodes("Shape")
                Dim p As New DrawingSpace.PSShape(If(Str(sh, "Name"), ""))
                p.Left = Int(sh, "Left", 0) : p.Top = Int(sh, "Top", 0)
                p.Width = Int(sh, "Width", 0) : p.Height = Int(sh, "Height", 0)
                p.Owner = s
                If sh.HasAttribute("Picture") AndAlso sh.GetAttribute("Picture") <> "" Then
                    Dim pic As New FarPoint.Win.Picture(LoadImage(IO.Path.Combine(folder, LocalPath(sh.GetAttribute("Picture")))))
                    pic.SourceFile = sh.GetAttribute("Picture")
                    If sh.HasAttribute("PictureStyle") Then pic.Style = ParseEnum(Of FarPoint.Win.RenderStyle)(sh.GetAttribute("PictureStyle"))
                    p.BackgroundImage = pic
                End If
                s.Shapes.Add(p)
            Next
            Dim pe As XmlElement = TryCast(el.SelectSingleNode("PrintInfo"), XmlElement)
            If pe IsNot Nothing Then s.PrintInfo = ReadPrintInfo(pe)
            s.EndInit()
        End Sub

        Private Sub ReadAxisItem(ByVal el As XmlElement, ByVal it As AxisItem, ByVal sizeName As String, ByVal baseFont As Font)
            it.Size = Num(el, sizeName, it.Size)
            it.Visible = Bool(el, "Visible", True)
            If el.HasAttribute("Label") Then it.Label = el.GetAttribute("Label")
            Dim st As New StyleInfo
            If ReadStyle(el, st, baseFont) Then it.Style = st
        End Sub

        Private Function ReadValue(ByVal text As String, ByVal valueType As String) As Object
            Select Case valueType
                Case "String" : Return text
                Case "DateTime" : Return DateTime.Parse(text, Inv, DateTimeStyles.RoundtripKind)
                Case "Image" : Return LoadImage(New MemoryStream(Convert.FromBase64String(text)))
                Case Else
                    Dim t As Type = Type.GetType("System." & valueType, False)
                    If t Is Nothing Then Throw New InvalidDataException("Unknown ValueType: " & valueType)
                    Return Convert.ChangeType(text, t, Inv)
            End Select
        End Function

        ''' <summary>Reads the style attributes into st; False when the element has none. Font name
        ''' and size not given come from baseFont (the sheet's font for cells, rows and columns).</summary>
        Private Function ReadStyle(ByVal el As XmlElement, ByVal st As StyleInfo, ByVal baseFont As Font) As Boolean
            Dim any As Boolean = False
            If el.HasAttribute("FontName") OrElse el.HasAttribute("FontSize") OrElse el.HasAttribute("FontStyle") Then
                Dim fs As FontStyle = FontStyle.Regular
                If el.HasAttribute("FontStyle") Then
                    For Each part As String In el.GetAttribute("FontStyle").Split(","c)
                        If part.Trim() <> "" Then fs = fs Or ParseEnum(Of FontStyle)(part)
                    Next
                End If
                st.FontValue = New Font(If(Str(el, "FontName"), baseFont.Name), Num(el, "FontSize", baseFont.Size), fs)
                any = True
            End If
            If el.HasAttribute("ForeColor") Then st.ForeColorValue = ParseColor(el.GetAttribute("ForeColor")) : any = True
            If el.HasAttribute("BackColor") Then st.BackColorValue = ParseColor(el.GetAttribute("BackColor")) : any = True
            If el.HasAttribute("HAlign") Then st.HAlignValue = ParseEnum(Of CellHorizontalAlignment)(el.GetAttribute("HAlign")) : any = True
            If el.HasAttribute("VAlign") Then st.VAlignValue = ParseEnum(Of CellVerticalAlignment)(el.GetAttribute("VAlign")) : any = True
            If el.HasAttribute("Locked") Then st.LockedValue = Bool(el, "Locked", False) : any = True
            If el.HasAttribute("Border") Then st.BorderValue = ReadBorder(el.GetAttribute("Border"), If(Str(el, "BorderColor"), "#000000")) : any = True
            If el.HasAttribute("Padding") Then
                Dim p() As String = el.GetAttribute("Padding").Split(","c)
                If p.Length <> 4 Then Throw New InvalidDataException("Padding needs four numbers")
                st.PaddingValue = New FarPoint.Win.Inset(CInt(p(0)), CInt(p(1)), CInt(p(2)), CInt(p(3)))
                any = True
            End If
            If el.HasAttribute("CellType") OrElse CellTypeName(el) <> "General" Then st.CellTypeValue = ReadCellType(el) : any = True
            Return any
        End Function

        Private Function ReadBorder(ByVal sides As String, ByVal colorText As String) As FarPoint.Win.IBorder
            Dim c As Color = ParseColor(colorText)
            Dim l, t, r, b As FarPoint.Win.ComplexBorderSide
            For Each part As String In sides.Split(","c)
                Dim side As New FarPoint.Win.ComplexBorderSide(c, 1, Drawing2D.DashStyle.Solid)
                Select Case part.Trim().ToLowerInvariant()
                    Case "all" : l = side : t = side : r = side : b = side
                    Case "left" : l = side
                    Case "top" : t = side
                    Case "right" : r = side
                    Case "bottom" : b = side
                    Case "", "none"
                    Case Else : Throw New InvalidDataException("Unknown border side: " & part)
                End Select
            Next
            If l Is Nothing AndAlso t Is Nothing AndAlso r Is Nothing AndAlso b Is Nothing Then Return Nothing
            Return New FarPoint.Win.ComplexBorder(l, t, r, b)
        End Function

        ''' <summary>The CellType attribute, or the type its other attributes imply when it is left
        ''' out (DecimalPlaces: Number, Items: ComboBox, ButtonText: Button, WordWrap/ShrinkToFit: Text).</summary>
        Private Function CellTypeName(ByVal el As XmlElement) As String
            If el.HasAttribute("CellType") Then Return el.GetAttribute("CellType")
            If el.HasAttribute("DecimalPlaces") OrElse el.HasAttribute("ShowSeparator") Then Return "Number"
            If el.HasAttribute("Items") Then Return "ComboBox"
            If el.HasAttribute("ButtonText") Then Return "Button"
            If el.HasAttribute("WordWrap") OrElse el.HasAttribute("ShrinkToFit") Then Return "Text"
            Return "General"
        End Function

        Private Function ReadCellType(ByVal el As XmlElement) As ICellType
            Select Case CellTypeName(el)
                Case "General", "" : Return Nothing
                Case "Text"
                    Return New TextCellType With {.WordWrap = Bool(el, "WordWrap", False), .ShrinkToFit = Bool(el, "ShrinkToFit", False)}
                Case "Number"
                    Dim n As New NumberCellType With {.DecimalPlaces = Int(el, "DecimalPlaces", 2)}
                    n.ShowSeparator = Bool(el, "ShowSeparator", False)
                    Return n
                Case "CheckBox" : Return New CheckBoxCellType
                Case "ComboBox"
                    Dim cb As New ComboBoxCellType
                    If el.HasAttribute("Items") Then cb.Items = el.GetAttribute("Items").Split(";"c)
                    If el.HasAttribute("ItemData") Then cb.ItemData = el.GetAttribute("ItemData").Split(";"c)
                    If el.HasAttribute("EditorValue") Then cb.EditorValue = ParseEnum(Of EditorValue)(el.GetAttribute("EditorValue"))
                    Return cb
                Case "Button"
                    Dim bt As New ButtonCellType
                    bt.ButtonText = Str(el, "ButtonText")
                    Return bt
                Case "Image"
                    Dim im As New ImageCellType
                    If el.HasAttribute("ImageStyle") Then im.Style = ParseEnum(Of FarPoint.Win.RenderStyle)(el.GetAttribute("ImageStyle"))
                    Return im
                Case Else
                    Throw New InvalidDataException("Unknown CellType: " & el.GetAttribute("CellType"))
            End Select
        End Function

        Private Function ReadPrintInfo(ByVal el As XmlElement) As PrintInfo
            Dim pi As New PrintInfo
            pi.Margin.Top = Int(el, "MarginTop", 0) : pi.Margin.Bottom = Int(el, "MarginBottom", 0)
            pi.Margin.Left = Int(el, "MarginLeft", 0) : pi.Margin.Right = Int(el, "MarginRight", 0)
            pi.Margin.Header = Int(el, "MarginHeader", 0) : pi.Margin.Footer = Int(el, "MarginFooter", 0)
            For Each p As Reflection.PropertyInfo In GetType(PrintInfo).GetProperties()
                If Not el.HasAttribute(p.Name) OrElse Not p.CanWrite Then Continue For
                Dim text As String = el.GetAttribute(p.Name)
                Dim t As Type = p.PropertyType
                If t.IsEnum Then
                    p.SetValue(pi, [Enum].Parse(t, text, True), Nothing)
                ElseIf t Is GetType(String) OrElse t Is GetType(Boolean) OrElse t Is GetType(Integer) OrElse t Is GetType(Single) Then
                    p.SetValue(pi, Convert.ChangeType(text, t, Inv), Nothing)
                End If
            Next
            Return pi
        End Function

        Private Function LoadImage(ByVal path As String) As Image
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                Return LoadImage(fs)
            End Using
        End Function

        ''' <summary>An image copied out of the stream, so no file stays open.</summary>
        Private Function LoadImage(ByVal stream As Stream) As Image
            Using img As Image = Image.FromStream(stream)
                Return New Bitmap(img)
            End Using
        End Function
#End Region

#Region "Writing"
        Friend Function WriteSheet(ByVal doc As XmlDocument, ByVal s As SheetView, ByVal dataOnly As Boolean, ByVal folder As String, ByVal baseName As String) As XmlElement
            Dim el As XmlElement = doc.CreateElement("Sheet")
            el.SetAttribute("Name", If(s.SheetName, ""))
            el.SetAttribute("RowCount", CStr(s.RowCount))
            el.SetAttribute("ColumnCount", CStr(s.ColumnCount))
            el.SetAttribute("DefaultRowHeight", Fmt(s.RowAxis.DefaultItem.Size))
            el.SetAttribute("DefaultColumnWidth", Fmt(s.ColAxis.DefaultItem.Size))
            If Not dataOnly Then
                If s.DefaultStyle.FontValue IsNot Nothing Then
                    el.SetAttribute("FontName", FontName(s.DefaultStyle.FontValue))
                    el.SetAttribute("FontSize", Fmt(s.DefaultStyle.FontValue.Size))
                End If
                el.SetAttribute("ColumnHeaderVisible", CStr(s.ColumnHeaderVisible))
                el.SetAttribute("RowHeaderVisible", CStr(s.RowHeader.Visible))
                el.SetAttribute("GridShowVertical", CStr(s.GridShowVertical))
                el.SetAttribute("GridShowHorizontal", CStr(s.GridShowHorizontal))
                el.SetAttribute("ColumnHeaderHeight", Fmt(s.ColumnHeaderRowAxis.DefaultItem.Size))
                el.SetAttribute("RowHeaderWidth", Fmt(s.RowHeaderColAxis.DefaultItem.Size))
                If s.FrozenRowCount <> 0 Then el.SetAttribute("FrozenRowCount", CStr(s.FrozenRowCount))
                If s.FrozenColumnCount <> 0 Then el.SetAttribute("FrozenColumnCount", CStr(s.FrozenColumnCount))
                If s.Protect Then el.SetAttribute("Protect", "True")
                Dim ds As StyleInfo = s.DefaultStyle.Copy()
                ds.FontValue = Nothing    ' written above as FontName/FontSize
                WriteStyle(el, ds)
            End If

            For i As Integer = 0 To Math.Min(s.ColAxis.StoredCount, s.ColumnCount) - 1
                Dim it As AxisItem = s.ColAxis.Item(i)
                Dim merge As MergePolicy = 0
                Dim merged As Boolean = s.ColumnMerge.TryGetValue(i, merge) AndAlso Not dataOnly
                If it Is Nothing AndAlso Not merged Then Continue For
                Dim c As XmlElement = doc.CreateElement("Column")
                c.SetAttribute("Index", CStr(i))
                If it IsNot Nothing Then WriteAxisItem(c, it, "Width", dataOnly)
                If merged Then c.SetAttribute("Merge", merge.ToString())
                el.AppendChild(c)
            Next
            For i As Integer = 0 To Math.Min(s.RowAxis.StoredCount, s.RowCount) - 1
                Dim it As AxisItem = s.RowAxis.Item(i)
                If it Is Nothing OrElse (it.Size < 0 AndAlso it.Visible AndAlso it.Label Is Nothing AndAlso it.Style Is Nothing) Then Continue For
                Dim r As XmlElement = doc.CreateElement("Row")
                r.SetAttribute("Index", CStr(i))
                WriteAxisItem(r, it, "Height", dataOnly)
                el.AppendChild(r)
            Next

            ' Cells: every stored cell with a value, formula or style, and every span's anchor.
            Dim anchors As New Dictionary(Of Long, CellRange)
            If Not dataOnly Then
                For Each sp As CellRange In s.Spans
                    anchors(CLng(sp.Row) << 20 Or sp.Column) = sp
                Next
            End If
            For r As Integer = 0 To Math.Min(s.RowAxis.StoredCount, s.RowCount) - 1
                Dim it As AxisItem = s.RowAxis.Item(r)
                Dim cols As New SortedSet(Of Integer)
                If it IsNot Nothing AndAlso it.Cells IsNot Nothing Then cols.UnionWith(it.Cells.Keys)
                For Each k As Long In anchors.Keys
                    If CInt(k >> 20) = r Then cols.Add(CInt(k And &HFFFFF))
                Next
                For Each c As Integer In cols
                    If c >= s.ColumnCount Then Continue For
                    Dim d As CellData = s.DataArea.GetCell(r, c)
                    Dim sp As CellRange = Nothing
                    anchors.TryGetValue(CLng(r) << 20 Or c, sp)
                    Dim ce As XmlElement = doc.CreateElement("Cell")
                    ce.SetAttribute("Row", CStr(r))
                    ce.SetAttribute("Column", CStr(c))
                    If sp IsNot Nothing Then
                        ce.SetAttribute("RowSpan", CStr(sp.RowCount))
                        ce.SetAttribute("ColumnSpan", CStr(sp.ColumnCount))
                    End If
                    If d IsNot Nothing Then
                        WriteValue(ce, d.Value)
                        If Not String.IsNullOrEmpty(d.Formula) Then ce.SetAttribute("Formula", d.Formula)
                        If Not dataOnly AndAlso d.Style IsNot Nothing Then WriteStyle(ce, d.Style)
                    End If
                    If ce.Attributes.Count > 2 Then el.AppendChild(ce)
                Next
            Next

            If Not dataOnly Then
                For Each sh As DrawingSpace.PSShape In s.Shapes
                    Dim se As XmlElement = doc.CreateElement("Shape")
                    se.SetAttribute("Name", If(sh.Name, ""))
                    se.SetAttribute("Left", CStr(sh.Left)) : se.SetAttribute("Top", CStr(sh.Top))
                    se.SetAttribute("Width", CStr(sh.Width)) : se.SetAttribute("Height", CStr(sh.Height))
                    Dim pic As FarPoint.Win.Picture = sh.BackgroundImage
                    If pic IsNot Nothing AndAlso pic.Image IsNot Nothing Then
                        se.SetAttribute("Picture", PictureFile(pic, folder, baseName & "_" & sh.Name & ".png"))
                        If pic.Style <> 0 Then se.SetAttribute("PictureStyle", pic.Style.ToString())
                    End If
                    el.AppendChild(se)
                Next
                el.AppendChild(WritePrintInfo(doc, s.PrintInfo))
            End If
            Return el
        End Function

        Private Sub WriteAxisItem(ByVal el As XmlElement, ByVal it As AxisItem, ByVal sizeName As String, ByVal dataOnly As Boolean)
            If it.Size >= 0 Then el.SetAttribute(sizeName, Fmt(it.Size))
            If Not it.Visible Then el.SetAttribute("Visible", "False")
            If it.Label IsNot Nothing Then el.SetAttribute("Label", it.Label)
            If Not dataOnly AndAlso it.Style IsNot Nothing Then WriteStyle(el, it.Style)
        End Sub

        Private Sub WriteValue(ByVal el As XmlElement, ByVal v As Object)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return
            If TypeOf v Is Image Then
                Using ms As New MemoryStream()
                    DirectCast(v, Image).Save(ms, Imaging.ImageFormat.Png)
                    el.SetAttribute("Value", Convert.ToBase64String(ms.ToArray()))
                End Using
                el.SetAttribute("ValueType", "Image")
                Return
            End If
            Dim tc As TypeCode = Type.GetTypeCode(v.GetType())
            Select Case tc
                Case TypeCode.String, TypeCode.Char
                    el.SetAttribute("Value", CStr(v))
                Case TypeCode.DateTime
                    el.SetAttribute("Value", DirectCast(v, DateTime).ToString("o", Inv))
                    el.SetAttribute("ValueType", "DateTime")
                Case TypeCode.Double
                    el.SetAttribute("Value", DirectCast(v, Double).ToString("R", Inv))
                    el.SetAttribute("ValueType", "Double")
                Case TypeCode.Single
                    el.SetAttribute("Value", DirectCast(v, Single).ToString("R", Inv))
                    el.SetAttribute("ValueType", "Single")
                Case TypeCode.Object, TypeCode.Empty, TypeCode.DBNull
                    el.SetAttribute("Value", v.ToString())
                Case Else
                    el.SetAttribute("Value", Convert.ToString(v, Inv))
                    el.SetAttribute("ValueType", tc.ToString())
            End Select
        End Sub

        Private Sub WriteStyle(ByVal el As XmlElement, ByVal st As StyleInfo)
            If st.FontValue IsNot Nothing Then
                el.SetAttribute("FontName", FontName(st.FontValue))
                el.SetAttribute("FontSize", Fmt(st.FontValue.Size))
                el.SetAttribute("FontStyle", st.FontValue.Style.ToString().Replace(" ", ""))
            End If
            If st.ForeColorValue.HasValue Then el.SetAttribute("ForeColor", ColorText(st.ForeColorValue.Value))
            If st.BackColorValue.HasValue AndAlso Not st.BackColorValue.Value.IsEmpty Then el.SetAttribute("BackColor", ColorText(st.BackColorValue.Value))
            If st.HAlignValue.HasValue Then el.SetAttribute("HAlign", st.HAlignValue.Value.ToString())
            If st.VAlignValue.HasValue Then el.SetAttribute("VAlign", st.VAlignValue.Value.ToString())
            If st.LockedValue.HasValue Then el.SetAttribute("Locked", CStr(st.LockedValue.Value))
            Dim cb As FarPoint.Win.ComplexBorder = TryCast(st.BorderValue, FarPoint.Win.ComplexBorder)
            If cb IsNot Nothing Then
                Dim sides As New List(Of String)
                Dim col As FarPoint.Win.ComplexBorderSide = Nothing
                For Each p As KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide) In New KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide)() {
                        New KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide)("Left", cb.LeftSide), New KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide)("Top", cb.TopSide),
                        New KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide)("Right", cb.RightSide), New KeyValuePair(Of String, FarPoint.Win.ComplexBorderSide)("Bottom", cb.BottomSide)}
                    If p.Value IsNot Nothing AndAlso p.Value.Width > 0 Then
                        sides.Add(p.Key)
                        If col Is Nothing Then col = p.Value
                    End If
                Next
                If sides.Count > 0 Then
                    el.SetAttribute("Border", If(sides.Count = 4, "All", String.Join(",", sides.ToArray())))
                    el.SetAttribute("BorderColor", ColorText(col.Color))
                End If
            End If
            If st.PaddingValue IsNot Nothing Then
                Dim p As FarPoint.Win.Inset = st.PaddingValue
                el.SetAttribute("Padding", p.Left & "," & p.Top & "," & p.Right & "," & p.Bottom)
            End If
            If st.CellTypeValue IsNot Nothing Then WriteCellType(el, st.CellTypeValue)
        End Sub

        Private Sub WriteCellType(ByVal el As XmlElement, ByVal ct As ICellType)
            If TypeOf ct Is TextCellType Then
                Dim t As TextCellType = DirectCast(ct, TextCellType)
                el.SetAttribute("CellType", "Text")
                If t.WordWrap Then el.SetAttribute("WordWrap", "True")
                If t.ShrinkToFit Then el.SetAttribute("ShrinkToFit", "True")
            ElseIf TypeOf ct Is NumberCellType Then
                Dim n As NumberCellType = DirectCast(ct, NumberCellType)
                el.SetAttribute("CellType", "Number")
                el.SetAttribute("DecimalPlaces", CStr(n.DecimalPlaces))
                If n.ShowSeparator Then el.SetAttribute("ShowSeparator", "True")
            ElseIf TypeOf ct Is CheckBoxCellType Then
                el.SetAttribute("CellType", "CheckBox")
            ElseIf TypeOf ct Is ComboBoxCellType Then
                Dim cb As ComboBoxCellType = DirectCast(ct, ComboBoxCellType)
                el.SetAttribute("CellType", "ComboBox")
                el.SetAttribute("Items", String.Join(";", cb.Items))
                If cb.ItemData.Length > 0 Then el.SetAttribute("ItemData", String.Join(";", cb.ItemData))
                If cb.EditorValue = EditorValue.ItemData Then el.SetAttribute("EditorValue", "ItemData")
            ElseIf TypeOf ct Is ButtonCellType Then
                el.SetAttribute("CellType", "Button")
                If DirectCast(ct, ButtonCellType).ButtonText IsNot Nothing Then el.SetAttribute("ButtonText", DirectCast(ct, ButtonCellType).ButtonText)
            ElseIf TypeOf ct Is ImageCellType Then
                el.SetAttribute("CellType", "Image")
                If DirectCast(ct, ImageCellType).Style <> 0 Then el.SetAttribute("ImageStyle", DirectCast(ct, ImageCellType).Style.ToString())
            End If
        End Sub

        ''' <summary>File name (relative to the XML's folder) the picture is written as: its own
        ''' source file when that lies in the folder, else a PNG written there.</summary>
        Private Function PictureFile(ByVal pic As FarPoint.Win.Picture, ByVal folder As String, ByVal fallback As String) As String
            If Not String.IsNullOrEmpty(pic.SourceFile) AndAlso File.Exists(IO.Path.Combine(folder, LocalPath(pic.SourceFile))) Then Return pic.SourceFile
            For Each ch As Char In IO.Path.GetInvalidFileNameChars()
                fallback = fallback.Replace(ch, "_"c)
            Next
            pic.Image.Save(IO.Path.Combine(folder, fallback), Imaging.ImageFormat.Png)
            Return fallback
        End Function

        Private Function WritePrintInfo(ByVal doc As XmlDocument, ByVal pi As PrintInfo) As XmlElement
            Dim el As XmlElement = doc.CreateElement("PrintInfo")
            For Each p As Reflection.PropertyInfo In GetType(PrintInfo).GetProperties()
                Dim t As Type = p.PropertyType
                If Not p.CanRead OrElse Not p.CanWrite Then Continue For
                If Not (t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Boolean) OrElse t Is GetType(Integer) OrElse t Is GetType(Single)) Then Continue For
                Dim v As Object = p.GetValue(pi, Nothing)
                If v Is Nothing Then Continue For
                el.SetAttribute(p.Name, Convert.ToString(v, Inv))
            Next
            el.SetAttribute("MarginTop", CStr(pi.Margin.Top)) : el.SetAttribute("MarginBottom", CStr(pi.Margin.Bottom))
            el.SetAttribute("MarginLeft", CStr(pi.Margin.Left)) : el.SetAttribute("MarginRight", CStr(pi.Margin.Right))
            el.SetAttribute("MarginHeader", CStr(pi.Margin.Header)) : el.SetAttribute("MarginFooter", CStr(pi.Margin.Footer))
            Return el
        End Function
#End Region

    End Module

End Namespace
