' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the setup the form designers give (key maps and their actions, skins, grid lines, tip
' appearance). Each keeps what it is given; the view part reads the key maps to move the active
' cell.

Namespace FarPoint.Win.Spread

    ''' <summary>A key with its modifier keys.</summary>
    Public Class Keystroke
        Friend ReadOnly KeyCode As Keys
        Friend ReadOnly Modifiers As Keys

        Public Sub New(ByVal keyCode As Keys, ByVal modifiers As Keys)
            Me.KeyCode = keyCode : Me.Modifiers = modifiers
        End Sub

        Friend ReadOnly Property KeyData() As Keys
            Get
                Return KeyCode Or Modifiers
            End Get
        End Property
    End Class

    ''' <summary>Keystrokes bound to actions; a key not bound here is looked up in Parent.</summary>
    Public Class InputMap
        Private m_Parent As InputMap
        Private ReadOnly m_Map As New Dictionary(Of Keys, Object)

        Public Property Parent() As InputMap
            Get
                Return m_Parent
            End Get
            Set(ByVal value As InputMap)
                m_Parent = value
            End Set
        End Property

        Public Sub Put(ByVal keystroke As Keystroke, ByVal action As Object)
            m_Map(keystroke.KeyData) = action
        End Sub

        ''' <summary>The action bound to a key (with modifiers), here or in a parent; Nothing if none.</summary>
        Friend Function GetAction(ByVal keyData As Keys) As Object
            Dim a As Object = Nothing
            If m_Map.TryGetValue(keyData, a) Then Return a
            If m_Parent IsNot Nothing AndAlso m_Parent IsNot Me Then Return m_Parent.GetAction(keyData)
            Return Nothing
        End Function
    End Class

    ''' <summary>The actions a key can be bound to; each is known by its Name.</summary>
    Public Class SpreadActions
        Friend ReadOnly Name As String

        Private Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function

        Public Shared ReadOnly CancelEditing As Object = New SpreadActions("CancelEditing")
        Public Shared ReadOnly ClearCell As Object = New SpreadActions("ClearCell")
        Public Shared ReadOnly ComboShowList As Object = New SpreadActions("ComboShowList")
        Public Shared ReadOnly DateTimeNow As Object = New SpreadActions("DateTimeNow")
        Public Shared ReadOnly ExtendToFirstCell As Object = New SpreadActions("ExtendToFirstCell")
        Public Shared ReadOnly ExtendToFirstColumn As Object = New SpreadActions("ExtendToFirstColumn")
        Public Shared ReadOnly ExtendToLastCell As Object = New SpreadActions("ExtendToLastCell")
        Public Shared ReadOnly ExtendToLastColumn As Object = New SpreadActions("ExtendToLastColumn")
        Public Shared ReadOnly ExtendToNextColumnVisual As Object = New SpreadActions("ExtendToNextColumnVisual")
        Public Shared ReadOnly ExtendToNextPageOfColumns As Object = New SpreadActions("ExtendToNextPageOfColumns")
        Public Shared ReadOnly ExtendToNextPageOfRows As Object = New SpreadActions("ExtendToNextPageOfRows")
        Public Shared ReadOnly ExtendToNextRow As Object = New SpreadActions("ExtendToNextRow")
        Public Shared ReadOnly ExtendToPreviousColumnVisual As Object = New SpreadActions("ExtendToPreviousColumnVisual")
        Public Shared ReadOnly ExtendToPreviousPageOfColumns As Object = New SpreadActions("ExtendToPreviousPageOfColumns")
        Public Shared ReadOnly ExtendToPreviousPageOfRows As Object = New SpreadActions("ExtendToPreviousPageOfRows")
        Public Shared ReadOnly ExtendToPreviousRow As Object = New SpreadActions("ExtendToPreviousRow")
        Public Shared ReadOnly MoveToFirstCell As Object = New SpreadActions("MoveToFirstCell")
        Public Shared ReadOnly MoveToFirstColumn As Object = New SpreadActions("MoveToFirstColumn")
        Public Shared ReadOnly MoveToLastCell As Object = New SpreadActions("MoveToLastCell")
        Public Shared ReadOnly MoveToLastColumn As Object = New SpreadActions("MoveToLastColumn")
        Public Shared ReadOnly MoveToNextColumn As Object = New SpreadActions("MoveToNextColumn")
        Public Shared ReadOnly MoveToNextColumnVisual As Object = New SpreadActions("MoveToNextColumnVisual")
        Public Shared ReadOnly MoveToNextColumnWrap As Object = New SpreadActions("MoveToNextColumnWrap")
        Public Shared ReadOnly MoveToNextPageOfColumns As Object = New SpreadActions("MoveToNextPageOfColumns")
        Public Shared ReadOnly MoveToNextPageOfRows As Object = New SpreadActions("MoveToNextPageOfRows")
        Public Shared ReadOnly MoveToNextRow As Object = New SpreadActions("MoveToNextRow")
        Public Shared ReadOnly MoveToPreviousColumn As Object = New SpreadActions("MoveToPreviousColumn")
        Public Shared ReadOnly MoveToPreviousColumnVisual As Object = New SpreadActions("MoveToPreviousColumnVisual")
        Public Shared ReadOnly MoveToPreviousColumnWrap As Object = New SpreadActions("MoveToPreviousColumnWrap")
        Public Shared ReadOnly MoveToPreviousPageOfColumns As Object = New SpreadActions("MoveToPreviousPageOfColumns")
        Public Shared ReadOnly MoveToPreviousPageOfRows As Object = New SpreadActions("MoveToPreviousPageOfRows")
        Public Shared ReadOnly MoveToPreviousRow As Object = New SpreadActions("MoveToPreviousRow")
        Public Shared ReadOnly ScrollToNextColumnVisual As Object = New SpreadActions("ScrollToNextColumnVisual")
        Public Shared ReadOnly ScrollToPreviousColumnVisual As Object = New SpreadActions("ScrollToPreviousColumnVisual")
        Public Shared ReadOnly SelectColumn As Object = New SpreadActions("SelectColumn")
        Public Shared ReadOnly SelectFirstItem As Object = New SpreadActions("SelectFirstItem")
        Public Shared ReadOnly SelectLastItem As Object = New SpreadActions("SelectLastItem")
        Public Shared ReadOnly SelectNextItem As Object = New SpreadActions("SelectNextItem")
        Public Shared ReadOnly SelectNextPageOfItems As Object = New SpreadActions("SelectNextPageOfItems")
        Public Shared ReadOnly SelectPreviousItem As Object = New SpreadActions("SelectPreviousItem")
        Public Shared ReadOnly SelectPreviousPageOfItems As Object = New SpreadActions("SelectPreviousPageOfItems")
        Public Shared ReadOnly SelectSheet As Object = New SpreadActions("SelectSheet")
        Public Shared ReadOnly ShowSubEditor As Object = New SpreadActions("ShowSubEditor")
        Public Shared ReadOnly StopEditing As Object = New SpreadActions("StopEditing")
    End Class

    ''' <summary>A named set of sheet colours given by the designer (kept as given).</summary>
    Public Class SheetSkin
        Friend ReadOnly Name As String
        Friend ReadOnly BackColor, CellBackColor, CellForeColor, GridLineColor As Color
        Friend ReadOnly GridLines As GridLines
        Friend ReadOnly HeaderBackColor As Color
        ''' <summary>
        ''' Every colour, flag and string after the header colour is kept only in this one untyped
        ''' array, in argument order: 20 items from the longer constructor and 10 from the shorter.
        ''' The public SheetSkin keeps each of these settings under its own name instead.
        ''' </summary>
        Friend ReadOnly Rest As Object()

        Public Sub New(ByVal name As String, ByVal backColor As Color, ByVal cellBackColor As Color, ByVal cellForeColor As Color, ByVal gridLineColor As Color, ByVal gridLines As GridLines,
                       ByVal headerBackColor As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal c4 As Color, ByVal c5 As Color, ByVal c6 As Color, ByVal c7 As Color, ByVal c8 As Color,
                       ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal b4 As Boolean, ByVal b5 As Boolean, ByVal b6 As Boolean, ByVal b7 As Boolean, ByVal b8 As Boolean,
                       ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String, ByVal s5 As String)
            Me.New(name, backColor, cellBackColor, cellForeColor, gridLineColor, gridLines, headerBackColor,
                   New Object() {c2, c3, c4, c5, c6, c7, c8, b1, b2, b3, b4, b5, b6, b7, b8, s1, s2, s3, s4, s5})
        End Sub

        Public Sub New(ByVal name As String, ByVal backColor As Color, ByVal cellBackColor As Color, ByVal cellForeColor As Color, ByVal gridLineColor As Color, ByVal gridLines As GridLines,
                       ByVal headerBackColor As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal c4 As Color, ByVal c5 As Color, ByVal c6 As Color,
                       ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal b4 As Boolean, ByVal b5 As Boolean)
            Me.New(name, backColor, cellBackColor, cellForeColor, gridLineColor, gridLines, headerBackColor,
                   New Object() {c2, c3, c4, c5, c6, b1, b2, b3, b4, b5})
        End Sub

        Private Sub New(ByVal name As String, ByVal backColor As Color, ByVal cellBackColor As Color, ByVal cellForeColor As Color, ByVal gridLineColor As Color, ByVal gridLines As GridLines,
                        ByVal headerBackColor As Color, ByVal rest As Object())
            Me.Name = name : Me.BackColor = backColor : Me.CellBackColor = cellBackColor : Me.CellForeColor = cellForeColor
            Me.GridLineColor = gridLineColor : Me.GridLines = gridLines : Me.HeaderBackColor = headerBackColor : Me.Rest = rest
        End Sub
    End Class

    ''' <summary>How a header grid line is drawn.</summary>
    Public Class GridLine
        Friend ReadOnly Type As GridLineType

        Public Sub New(ByVal type As GridLineType)
            Me.Type = type
        End Sub
    End Class

    ''' <summary>Colours and font of the text tips.</summary>
    Public Class TipAppearance
        Public Property BackColor As Color = SystemColors.Info
        Public Property ForeColor As Color = SystemColors.InfoText
        Public Property Font As Font
    End Class

End Namespace
