' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' FpSpread, the grid control: its sheets, the active sheet, key maps and the designer settings.
' Painting, mouse and keys, the events, printing and Excel files are in the view part
' (FpSpread.View.vb, Render.vb, Printing.vb, ExcelIO.vb); Open/Save are in SpreadXml.vb.
'
' For the view part (Friend):
'   InitializeView()          partial method run by the constructor (styles, scroll bars ...)
'   Sheets.Count, ActiveSheetIndex (Set switches sheets without raising events)
'   FindAction(keyData)       the action (SpreadActions) bound to a key: WhenFocused map, then
'                             WhenAncestorOfFocused map, each with its Parent chain; Nothing if none
'   BorderStyleValue, HorizontalScrollBarPolicyValue, TabStripPolicyValue, TabStripRatioValue,
'   RetainSelectionBlockValue, SelectionBlockOptionsValue, TextTipAppearanceValue

Namespace FarPoint.Win.Spread

    Partial Public Class FpSpread
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly m_Sheets As SheetViewCollection
        Private m_ActiveSheetIndex As Integer
        Private ReadOnly m_InputMaps As New Dictionary(Of InputMapMode, InputMap)
        Private m_About As String = ""
        Private m_AllowUserFormulas As Boolean
        Friend BorderStyleValue As BorderStyle = BorderStyle.Fixed3D
        Friend HorizontalScrollBarPolicyValue As ScrollBarPolicy = ScrollBarPolicy.AsNeeded
        Friend RetainSelectionBlockValue As Boolean = True
        Private m_ScrollBarShowMax As Boolean = True
        Friend SelectionBlockOptionsValue As SelectionBlockOptions = SelectionBlockOptions.Cells Or SelectionBlockOptions.Rows Or SelectionBlockOptions.Columns
        Friend TabStripPolicyValue As TabStripPolicy = TabStripPolicy.Always
        Friend TabStripRatioValue As Double = 0.5
        Friend TextTipAppearanceValue As TipAppearance
        Private m_VisualStyles As FarPoint.Win.VisualStyles

        Public Sub New()
            m_Sheets = New SheetViewCollection(Me)
            InitializeView()
        End Sub

        Partial Private Sub InitializeView()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public ReadOnly Property Sheets() As SheetViewCollection
            Get
                Return m_Sheets
            End Get
        End Property

        ''' <summary>The sheet shown (Nothing while the control has no sheet).</summary>
        Public ReadOnly Property ActiveSheet() As SheetView
            Get
                If m_Sheets.Count = 0 Then Return Nothing
                Return m_Sheets(Math.Min(Math.Max(m_ActiveSheetIndex, 0), m_Sheets.Count - 1))
            End Get
        End Property

        Public Property ActiveSheetIndex() As Integer
            Get
                Return m_ActiveSheetIndex
            End Get
            Set(ByVal value As Integer)
                m_ActiveSheetIndex = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Back to one empty sheet and default settings (files opened later fill it).</summary>
        Public Sub Reset()
            Do While m_Sheets.Count > 0
                m_Sheets.RemoveAt(m_Sheets.Count - 1)
            Loop
            m_Sheets.Add(New SheetView())
            m_ActiveSheetIndex = 0
            Invalidate()
        End Sub

        Public Function GetInputMap(ByVal mode As InputMapMode) As InputMap
            Dim m As InputMap = Nothing
            ' A mode never set here gets a new, empty map that is stored for later calls, so it
            ' holds no key bindings until some are added; the library's input maps come with its
            ' default key bindings.
            If Not m_InputMaps.TryGetValue(mode, m) Then
                m = New InputMap()
                m_InputMaps(mode) = m
            End If
            Return m
        End Function

        ''' <summary>
        ''' The operationMode argument is ignored in this stub, so each input map mode holds one map
        ''' for all operation modes; the library keeps a separate map for each operation mode.
        ''' </summary>
        Public Sub SetInputMap(ByVal mode As InputMapMode, ByVal operationMode As OperationMode, ByVal map As InputMap)
            m_InputMaps(mode) = map
        End Sub

        Friend Function FindAction(ByVal keyData As Keys) As Object
            Dim a As Object = Nothing
            Dim m As InputMap = Nothing
            If m_InputMaps.TryGetValue(InputMapMode.WhenFocused, m) AndAlso m IsNot Nothing Then a = m.GetAction(keyData)
            If a Is Nothing AndAlso m_InputMaps.TryGetValue(InputMapMode.WhenAncestorOfFocused, m) AndAlso m IsNot Nothing Then a = m.GetAction(keyData)
            Return a
        End Function

        Public Property About() As String
            Get
                Return m_About
            End Get
            Set(ByVal value As String)
                m_About = value
            End Set
        End Property

        Public Property AllowUserFormulas() As Boolean
            Get
                Return m_AllowUserFormulas
            End Get
            Set(ByVal value As Boolean)
                m_AllowUserFormulas = value
            End Set
        End Property

        Public Property BorderStyle() As BorderStyle
            Get
                Return BorderStyleValue
            End Get
            Set(ByVal value As BorderStyle)
                BorderStyleValue = value : Invalidate()
            End Set
        End Property

        Public Property HorizontalScrollBarPolicy() As ScrollBarPolicy
            Get
                Return HorizontalScrollBarPolicyValue
            End Get
            Set(ByVal value As ScrollBarPolicy)
                HorizontalScrollBarPolicyValue = value : Invalidate()
            End Set
        End Property

        ''' <summary>Whether the selection stays shown when the control loses the focus.</summary>
        Public Property RetainSelectionBlock() As Boolean
            Get
                Return RetainSelectionBlockValue
            End Get
            Set(ByVal value As Boolean)
                RetainSelectionBlockValue = value : Invalidate()
            End Set
        End Property

        Public Property ScrollBarShowMax() As Boolean
            Get
                Return m_ScrollBarShowMax
            End Get
            Set(ByVal value As Boolean)
                m_ScrollBarShowMax = value
            End Set
        End Property

        Public Property SelectionBlockOptions() As SelectionBlockOptions
            Get
                Return SelectionBlockOptionsValue
            End Get
            Set(ByVal value As SelectionBlockOptions)
                SelectionBlockOptionsValue = value
            End Set
        End Property

        Public Property TabStripPolicy() As TabStripPolicy
            Get
                Return TabStripPolicyValue
            End Get
            Set(ByVal value As TabStripPolicy)
                TabStripPolicyValue = value : Invalidate()
            End Set
        End Property

        Public Property TabStripRatio() As Double
            Get
                Return TabStripRatioValue
            End Get
            Set(ByVal value As Double)
                TabStripRatioValue = value : Invalidate()
            End Set
        End Property

        Public Property TextTipAppearance() As TipAppearance
            Get
                Return TextTipAppearanceValue
            End Get
            Set(ByVal value As TipAppearance)
                TextTipAppearanceValue = value
            End Set
        End Property

        Public Property VisualStyles() As FarPoint.Win.VisualStyles
            Get
                Return m_VisualStyles
            End Get
            Set(ByVal value As FarPoint.Win.VisualStyles)
                m_VisualStyles = value
            End Set
        End Property
    End Class

End Namespace
