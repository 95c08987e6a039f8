' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the cell types. A cell type turns a cell's value into the text it shows (Format) and typed text
' back into a value (Parse); painting goes through BaseCellType.PaintCell, which a program class
' (SpreadP1.GradientTextCellType) overrides. The default painting is PaintCellCore, a partial
' method the view part of the stand-in supplies.

Imports System.Globalization

Namespace FarPoint.Win.Spread.CellType

    ''' <summary>What every cell type is: something a cell, row, column or style can be given.</summary>
    Public Interface ICellType
    End Interface

    Partial Public Class BaseCellType
        Implements ICellType

        ''' <summary>Paints a cell's content (value) into r with the cell's appearance.</summary>
        Public Overridable Sub PaintCell(ByVal g As Graphics, ByVal r As Rectangle, ByVal appearance As Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
            PaintCellCore(g, r, appearance, value, isSelected, isLocked, zoomFactor)
        End Sub

        Partial Private Sub PaintCellCore(ByVal g As Graphics, ByVal r As Rectangle, ByVal appearance As Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
        End Sub

        ''' <summary>Text shown for a value.</summary>
        Friend Overridable Function Format(ByVal value As Object) As String
            Return CellTypeHelper.GeneralText(value)
        End Function

        ''' <summary>Value stored for typed text.</summary>
        Friend Overridable Function Parse(ByVal text As String) As Object
            Return text
        End Function

        ''' <summary>The type's own name, as the template designer's cell type list shows it.</summary>
        Public Overrides Function ToString() As String
            Return [GetType]().Name
        End Function
    End Class

    Partial Public Class TextCellType
        Inherits BaseCellType

        Private m_WordWrap, m_ShrinkToFit As Boolean
        Private m_TextOrientation As FarPoint.Win.TextOrientation
        Private m_CharacterCasing As CharacterCasing
        Private m_ScrollBars As ScrollBars
        Private m_ButtonAlign As FarPoint.Win.ButtonAlign

        Public Property WordWrap() As Boolean
            Get
                Return m_WordWrap
            End Get
            Set(ByVal value As Boolean)
                m_WordWrap = value
            End Set
        End Property

        ''' <summary>Text too wide for the cell is drawn smaller instead of being cut.</summary>
        Public Property ShrinkToFit() As Boolean
            Get
                Return m_ShrinkToFit
            End Get
            Set(ByVal value As Boolean)
                m_ShrinkToFit = value
            End Set
        End Property

        Public Property TextOrientation() As FarPoint.Win.TextOrientation
            Get
                Return m_TextOrientation
            End Get
            Set(ByVal value As FarPoint.Win.TextOrientation)
                m_TextOrientation = value
            End Set
        End Property

        Public Property CharacterCasing() As CharacterCasing
            Get
                Return m_CharacterCasing
            End Get
            Set(ByVal value As CharacterCasing)
                m_CharacterCasing = value
            End Set
        End Property

        Public Property ScrollBars() As ScrollBars
            Get
                Return m_ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                m_ScrollBars = value
            End Set
        End Property

        Public Property ButtonAlign() As FarPoint.Win.ButtonAlign
            Get
                Return m_ButtonAlign
            End Get
            Set(ByVal value As FarPoint.Win.ButtonAlign)
                m_ButtonAlign = value
            End Set
        End Property

        ''' <summary>How text is placed across the cell for a cell alignment.</summary>
        Protected Overridable Function ToHorizontalAlignment(ByVal alignment As CellHorizontalAlignment) As StringAlignment
            Select Case alignment
                Case CellHorizontalAlignment.Center : Return StringAlignment.Center
                Case CellHorizontalAlignment.Right : Return StringAlignment.Far
                Case Else : Return StringAlignment.Near
            End Select
        End Function

        Friend Overrides Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Return CStr(value)
        End Function
    End Class

    ''' <summary>Numbers with a fixed count of decimals (and thousands separators when asked).</summary>
    Partial Public Class NumberCellType
        Inherits BaseCellType

        Private m_DecimalPlaces As Integer = 2
        Friend ShowSeparator As Boolean

        Public Property DecimalPlaces() As Integer
            Get
                Return m_DecimalPlaces
            End Get
            Set(ByVal value As Integer)
                m_DecimalPlaces = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>Numbers with DecimalPlaces decimals; text (the screens format numbers
        ''' themselves before they set them) is shown as it is.</summary>
        Friend Overrides Function Format(ByVal value As Object) As String
            Dim d As Double
            If TypeOf value Is String OrElse Not CellTypeHelper.TryNumber(value, d) Then Return CellTypeHelper.GeneralText(value)
            Return d.ToString(If(ShowSeparator, "N", "F") & m_DecimalPlaces, CultureInfo.CurrentCulture)
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Dim d As Double
            If Double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return text
        End Function
    End Class

    ''' <summary>The pictures a check box cell shows for each state (Nothing: drawn box).</summary>
    Partial Public Class CheckBoxPicture
        Private m_False, m_FalseDisabled, m_FalsePressed, m_True, m_TrueDisabled, m_TruePressed As Image

        Public Property [False]() As Image
            Get
                Return m_False
            End Get
            Set(ByVal value As Image)
                m_False = value
            End Set
        End Property

        Public Property FalseDisabled() As Image
            Get
                Return m_FalseDisabled
            End Get
            Set(ByVal value As Image)
                m_FalseDisabled = value
            End Set
        End Property

        Public Property FalsePressed() As Image
            Get
                Return m_FalsePressed
            End Get
            Set(ByVal value As Image)
                m_FalsePressed = value
            End Set
        End Property

        Public Property [True]() As Image
            Get
                Return m_True
            End Get
            Set(ByVal value As Image)
                m_True = value
            End Set
        End Property

        Public Property TrueDisabled() As Image
            Get
                Return m_TrueDisabled
            End Get
            Set(ByVal value As Image)
                m_TrueDisabled = value
            End Set
        End Property

        Public Property TruePressed() As Image
            Get
                Return m_TruePressed
            End Get
            Set(ByVal value As Image)
                m_TruePressed = value
            End Set
        End Property
    End Class

    Partial Public Class CheckBoxCellType
        Inherits BaseCellType

        Private ReadOnly m_Picture As New CheckBoxPicture

        Public ReadOnly Property Picture() As CheckBoxPicture
            Get
                Return m_Picture
            End Get
        End Property

        ''' <summary>Checked state of a value (True, a non-zero number, "True"/"1").</summary>
        Friend Shared Function IsChecked(ByVal value As Object) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim d As Double
            If CellTypeHelper.TryNumber(value, d) Then Return d <> 0
            Return String.Equals(CStr(value), "True", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Overrides Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Return If(IsChecked(value), "True", "False")
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return IsChecked(text)
        End Function
    End Class

    ''' <summary>A list to pick from: Items are the texts shown, ItemData the codes; with EditorValue
    ''' ItemData the cell's value is the code of the picked item.</summary>
    Partial Public Class ComboBoxCellType
        Inherits BaseCellType

        Private m_Items As String() = New String() {}
        Private m_ItemData As String() = New String() {}
        Private m_EditorValue As EditorValue

        Public Property Items() As String()
            Get
                Return m_Items
            End Get
            Set(ByVal value As String())
                m_Items = If(value, New String() {})
            End Set
        End Property

        Public Property ItemData() As String()
            Get
                Return m_ItemData
            End Get
            Set(ByVal value As String())
                m_ItemData = If(value, New String() {})
            End Set
        End Property

        Public Property EditorValue() As EditorValue
            Get
                Return m_EditorValue
            End Get
            Set(ByVal value As EditorValue)
                m_EditorValue = value
            End Set
        End Property

        Friend Overrides Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If m_EditorValue = EditorValue.ItemData Then
                Dim i As Integer = Array.IndexOf(m_ItemData, CStr(value))
                If i >= 0 AndAlso i < m_Items.Length Then Return m_Items(i)
            End If
            Return CStr(value)
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            If m_EditorValue = EditorValue.ItemData Then
                Dim i As Integer = Array.IndexOf(m_Items, text)
                If i >= 0 AndAlso i < m_ItemData.Length Then Return m_ItemData(i)
            End If
            Return text
        End Function
    End Class

    ''' <summary>A push button showing the cell's text.</summary>
    Partial Public Class ButtonCellType
        Inherits BaseCellType

        ' Caption when the cell has no value (template attribute ButtonText).
        Friend ButtonText As String
    End Class

    ''' <summary>A cell showing the Image held as its value.</summary>
    Partial Public Class ImageCellType
        Inherits BaseCellType

        Private m_Style As FarPoint.Win.RenderStyle

        Public Property Style() As FarPoint.Win.RenderStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As FarPoint.Win.RenderStyle)
                m_Style = value
            End Set
        End Property

        Friend Overrides Function Format(ByVal value As Object) As String
            If TypeOf value Is Image Then Return ""
            Return MyBase.Format(value)
        End Function
    End Class

End Namespace

Namespace FarPoint.Win.Spread

    ''' <summary>Formatting through a cell type that may be Nothing (general format).</summary>
    Friend Module CellTypeHelper

        Friend Function Format(ByVal ct As CellType.ICellType, ByVal value As Object) As String
            Dim b As CellType.BaseCellType = TryCast(ct, CellType.BaseCellType)
            If b Is Nothing Then Return GeneralText(value)
            Return b.Format(value)
        End Function

        Friend Function Parse(ByVal ct As CellType.ICellType, ByVal text As String) As Object
            Dim b As CellType.BaseCellType = TryCast(ct, CellType.BaseCellType)
            If b Is Nothing Then Return text
            Return b.Parse(text)
        End Function

        ''' <summary>General format: numbers in their shortest form, images and nothing as "".</summary>
        Friend Function GeneralText(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is Image Then Return ""
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                    Return Convert.ToDouble(value).ToString(CultureInfo.CurrentCulture)
                Case TypeCode.Boolean
                    Return If(CBool(value), "True", "False")
            End Select
            Return CStr(value)
        End Function

        ''' <summary>The number a value holds (numbers, or text that reads as one).</summary>
        Friend Function TryNumber(ByVal value As Object, ByRef d As Double) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is Boolean Then Return False
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    d = Convert.ToDouble(value)
                    Return True
                Case TypeCode.String
                    Return Double.TryParse(CStr(value), NumberStyles.Any, CultureInfo.CurrentCulture, d)
            End Select
            Return False
        End Function
    End Module

End Namespace
