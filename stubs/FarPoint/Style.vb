' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' StyleInfo (a set of cell formatting settings, each one set or inherited) and Appearance (what a
' cell type is given to paint with).

Namespace FarPoint.Win.Spread

    ''' <summary>Formatting of a cell, row, column or area default. A setting left unset (Nothing)
    ''' is inherited: cell, then row, then column, then the area's DefaultStyle.</summary>
    Partial Public Class StyleInfo
        Friend BackColorValue As Color?
        Friend ForeColorValue As Color?
        Friend FontValue As Font
        Friend CellTypeValue As CellType.ICellType
        Friend HAlignValue As CellHorizontalAlignment?
        Friend VAlignValue As CellVerticalAlignment?
        Friend LockedValue As Boolean?
        Friend BorderValue As FarPoint.Win.IBorder
        Friend PaddingValue As FarPoint.Win.Inset
        Friend NoteIndicatorColorValue As Color?
        Friend ParentValue As String
        Friend VisualStylesValue As FarPoint.Win.VisualStyles?
        ' Sheet to repaint when a setting changes (Nothing for styles not shown yet).
        Friend Owner As SheetView

        Public Property BackColor() As Color
            Get
                Return If(BackColorValue, Color.Empty)
            End Get
            Set(ByVal value As Color)
                BackColorValue = value : Touch()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return If(ForeColorValue, Color.Empty)
            End Get
            Set(ByVal value As Color)
                ForeColorValue = value : Touch()
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return FontValue
            End Get
            Set(ByVal value As Font)
                FontValue = value : Touch()
            End Set
        End Property

        Public Property CellType() As CellType.ICellType
            Get
                Return CellTypeValue
            End Get
            Set(ByVal value As CellType.ICellType)
                CellTypeValue = value : Touch()
            End Set
        End Property

        Public Property HorizontalAlignment() As CellHorizontalAlignment
            Get
                Return If(HAlignValue, CellHorizontalAlignment.General)
            End Get
            Set(ByVal value As CellHorizontalAlignment)
                HAlignValue = value : Touch()
            End Set
        End Property

        Public Property VerticalAlignment() As CellVerticalAlignment
            Get
                Return If(VAlignValue, CellVerticalAlignment.General)
            End Get
            Set(ByVal value As CellVerticalAlignment)
                VAlignValue = value : Touch()
            End Set
        End Property

        Public Property Locked() As Boolean
            Get
                Return If(LockedValue, False)
            End Get
            Set(ByVal value As Boolean)
                LockedValue = value : Touch()
            End Set
        End Property

        Public Property NoteIndicatorColor() As Color
            Get
                Return If(NoteIndicatorColorValue, Color.Red)
            End Get
            Set(ByVal value As Color)
                NoteIndicatorColorValue = value
            End Set
        End Property

        ''' <summary>Name of the named style this one is based on (kept as given).</summary>
        Public Property Parent() As String
            Get
                Return ParentValue
            End Get
            Set(ByVal value As String)
                ParentValue = value
            End Set
        End Property

        Public Property VisualStyles() As FarPoint.Win.VisualStyles
            Get
                Return If(VisualStylesValue, FarPoint.Win.VisualStyles.Auto)
            End Get
            Set(ByVal value As FarPoint.Win.VisualStyles)
                VisualStylesValue = value
            End Set
        End Property

        Private Sub Touch()
            If Owner IsNot Nothing Then Owner.Changed()
        End Sub

        Friend Function Copy() As StyleInfo
            Dim s As StyleInfo = DirectCast(MemberwiseClone(), StyleInfo)
            s.Owner = Nothing
            If PaddingValue IsNot Nothing Then s.PaddingValue = PaddingValue.Copy()
            Return s
        End Function

        ''' <summary>Takes every setting still unset here from p.</summary>
        Friend Sub FillFrom(ByVal p As StyleInfo)
            If p Is Nothing Then Return
            If BackColorValue Is Nothing Then BackColorValue = p.BackColorValue
            If ForeColorValue Is Nothing Then ForeColorValue = p.ForeColorValue
            If FontValue Is Nothing Then FontValue = p.FontValue
            If CellTypeValue Is Nothing Then CellTypeValue = p.CellTypeValue
            If HAlignValue Is Nothing Then HAlignValue = p.HAlignValue
            If VAlignValue Is Nothing Then VAlignValue = p.VAlignValue
            If LockedValue Is Nothing Then LockedValue = p.LockedValue
            If BorderValue Is Nothing Then BorderValue = p.BorderValue
            If PaddingValue Is Nothing Then PaddingValue = p.PaddingValue
            If NoteIndicatorColorValue Is Nothing Then NoteIndicatorColorValue = p.NoteIndicatorColorValue
            If ParentValue Is Nothing Then ParentValue = p.ParentValue
            If VisualStylesValue Is Nothing Then VisualStylesValue = p.VisualStylesValue
        End Sub

        Friend Function FontOnly() As StyleInfo
            Dim s As New StyleInfo
            s.FontValue = FontValue
            Return s
        End Function
    End Class

    ''' <summary>What a cell type paints with: the cell's resolved font, colours and alignment.</summary>
    Partial Public Class Appearance
        Private ReadOnly m_Font As Font
        ''' <summary>
        ''' In this stub only Font is public, and ForeColor, BackColor and the alignments are Friend
        ''' read-only fields fixed from the style when the object is built, whereas Spread's
        ''' Appearance exposes its colours as public properties that can be set.
        ''' </summary>
        Friend ReadOnly ForeColor As Color
        Friend ReadOnly BackColor As Color
        Friend ReadOnly HorizontalAlignment As CellHorizontalAlignment
        Friend ReadOnly VerticalAlignment As CellVerticalAlignment

        Friend Sub New(ByVal style As StyleInfo)
            m_Font = style.FontValue
            ForeColor = If(style.ForeColorValue, SystemColors.WindowText)
            BackColor = If(style.BackColorValue, Color.Empty)
            HorizontalAlignment = If(style.HAlignValue, CellHorizontalAlignment.General)
            VerticalAlignment = If(style.VAlignValue, CellVerticalAlignment.General)
        End Sub

        Public ReadOnly Property Font() As Font
            Get
                Return m_Font
            End Get
        End Property
    End Class

End Namespace
