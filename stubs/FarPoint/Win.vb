' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the FarPoint.Win types (borders, insets, pictures, the windowless element behind sheet shapes).

Imports System.Drawing.Drawing2D

Namespace FarPoint.Win

    ''' <summary>A cell border: the space it takes inside the cell and how it paints itself.</summary>
    Public Interface IBorder
        ReadOnly Property Inset() As Inset
        Sub Paint(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
    End Interface

    ''' <summary>Space on each side of a cell (padding, border widths). A class, so that
    ''' Cells(...).CellPadding.Top = 0 writes through to the cells it came from.</summary>
    Public Class Inset
        Private m_Left, m_Top, m_Right, m_Bottom As Integer
        ' Set by Cell.CellPadding: applies a changed inset back to the cells of the range.
        Friend Changed As Action(Of Inset)

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            m_Left = left : m_Top = top : m_Right = right : m_Bottom = bottom
        End Sub

        Public Property Left() As Integer
            Get
                Return m_Left
            End Get
            Set(ByVal value As Integer)
                m_Left = value : Notify()
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return m_Top
            End Get
            Set(ByVal value As Integer)
                m_Top = value : Notify()
            End Set
        End Property

        Public Property Right() As Integer
            Get
                Return m_Right
            End Get
            Set(ByVal value As Integer)
                m_Right = value : Notify()
            End Set
        End Property

        Public Property Bottom() As Integer
            Get
                Return m_Bottom
            End Get
            Set(ByVal value As Integer)
                m_Bottom = value : Notify()
            End Set
        End Property

        Private Sub Notify()
            If Changed IsNot Nothing Then Changed(Me)
        End Sub

        Friend Function Copy() As Inset
            Return New Inset(m_Left, m_Top, m_Right, m_Bottom)
        End Function
    End Class

    ''' <summary>One side of a ComplexBorder: colour, line width and dash style.</summary>
    Public Class ComplexBorderSide
        Friend ReadOnly Color As Color
        Friend ReadOnly Width As Integer
        Friend ReadOnly DashStyle As DashStyle

        Public Sub New(ByVal color As Color, ByVal width As Integer, ByVal dashStyle As DashStyle)
            Me.Color = color : Me.Width = width : Me.DashStyle = dashStyle
        End Sub
    End Class

    ''' <summary>A border with its own line on each side (a side may be Nothing: no line).</summary>
    Public Class ComplexBorder
        Implements IBorder

        Friend ReadOnly LeftSide, TopSide, RightSide, BottomSide As ComplexBorderSide

        Public Sub New(ByVal left As ComplexBorderSide, ByVal top As ComplexBorderSide, ByVal right As ComplexBorderSide, ByVal bottom As ComplexBorderSide)
            LeftSide = left : TopSide = top : RightSide = right : BottomSide = bottom
        End Sub

        Public ReadOnly Property Inset() As Inset Implements IBorder.Inset
            Get
                Return New Inset(W(LeftSide), W(TopSide), W(RightSide), W(BottomSide))
            End Get
        End Property

        Private Shared Function W(ByVal s As ComplexBorderSide) As Integer
            If s Is Nothing Then Return 0
            Return s.Width
        End Function

        Public Sub Paint(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements IBorder.Paint
            ' Lines lie inside the cell rectangle and a wider line grows inwards, one pixel per unit.
            Line(g, LeftSide, x, y, x, y + height - 1, 1, 0)
            Line(g, TopSide, x, y, x + width - 1, y, 0, 1)
            Line(g, RightSide, x + width - 1, y, x + width - 1, y + height - 1, -1, 0)
            Line(g, BottomSide, x, y + height - 1, x + width - 1, y + height - 1, 0, -1)
        End Sub

        Private Shared Sub Line(ByVal g As Graphics, ByVal s As ComplexBorderSide, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal dx As Integer, ByVal dy As Integer)
            If s Is Nothing OrElse s.Width <= 0 OrElse s.Color.A = 0 Then Return
            Using p As New Pen(s.Color, 1)
                p.DashStyle = s.DashStyle
                For i As Integer = 0 To s.Width - 1
                    g.DrawLine(p, x1 + dx * i, y1 + dy * i, x2 + dx * i, y2 + dy * i)
                Next
            End Using
        End Sub
    End Class

    ''' <summary>A picture with the way it is fitted into its rectangle.</summary>
    Partial Public Class Picture
        Private m_Style As RenderStyle
        Friend ReadOnly Image As Image
        ' File name the picture was read from (templates: relative to the template's folder).
        Friend SourceFile As String

        Public Sub New(ByVal image As Image)
            Me.Image = image
        End Sub

        Public Property Style() As RenderStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As RenderStyle)
                m_Style = value
            End Set
        End Property

        ''' <summary>Rectangle the image takes inside bounds for its Style.</summary>
        Friend Function Place(ByVal bounds As Rectangle) As Rectangle
            If Image Is Nothing Then Return Rectangle.Empty
            Select Case m_Style
                Case RenderStyle.Stretch
                    Return bounds
                Case RenderStyle.Centered
                    Return New Rectangle(bounds.X + (bounds.Width - Image.Width) \ 2, bounds.Y + (bounds.Height - Image.Height) \ 2, Image.Width, Image.Height)
                Case Else
                    Return New Rectangle(bounds.X, bounds.Y, Image.Width, Image.Height)
            End Select
        End Function
    End Class

    ''' <summary>An element drawn on the sheet without a window of its own; sheet shapes are these.</summary>
    Partial Public Class ElementWindowless
        Private m_BackgroundImage As Picture

        Public Property BackgroundImage() As Picture
            Get
                Return m_BackgroundImage
            End Get
            Set(ByVal value As Picture)
                m_BackgroundImage = value
                Changed()
            End Set
        End Property

        Friend Overridable Sub Changed()
        End Sub
    End Class

End Namespace
