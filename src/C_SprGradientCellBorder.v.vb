' Two IBorder implementations for FarPoint Spread cells: the grid reads Inset to reserve space and
' calls Paint with the cell rectangle. C_SprUnderLineBorder can paint a wrapped border and then
' draws red underlines on alternate pixel rows at the cell bottom. C_SprGradientCellBorder paints
' four edge bands from one diagonal gradient. Both fix their inset in the constructor, so it does
' not change between paints.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class C_SprUnderLineBorder
    Implements FarPoint.Win.IBorder


    ''' <summary>
    ''' At least one underline is required. The bottom inset is the larger of the wrapped border's
    ''' bottom and 2*count-1 pixels, which is room for count one-pixel lines with one-pixel gaps; 3
    ''' underlines need 5 pixels. Without a wrapped border the other sides are zero.
    ''' </summary>
    Public Sub New(ByVal underlineCount As Integer, ByVal baseBorder As FarPoint.Win.IBorder)
        If underlineCount < 1 Then
            Throw New ArgumentException()
        End If
        Dim baseInset As FarPoint.Win.Inset

        If IsNothing(baseBorder) Then
            baseInset = New FarPoint.Win.Inset(0, 0, 0, 0)
        Else

            baseInset = baseBorder.Inset
        End If
        Me.underlineCount = underlineCount
        Me.baseBorder = baseBorder

        m_inset = New FarPoint.Win.Inset(baseInset.Left, baseInset.Top, baseInset.Right, Math.Max(baseInset.Bottom, 2 * underlineCount - 1))
    End Sub

    Public ReadOnly Property Inset() As FarPoint.Win.Inset Implements FarPoint.Win.IBorder.Inset
        Get
            Return m_inset
        End Get
    End Property

    Public Sub Paint(ByVal g As Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements FarPoint.Win.IBorder.Paint
        If width <= 0 Or height <= 0 Then
            Return
        End If

        ' k is the band height, clamped to the cell height. The white band is painted first, then
        ' the wrapped border, then the lines, so the lines end up on top. Lines start at the
        ' bottom pixel row and step up two rows while k is positive: with y=0, height=10 and two
        ' underlines, k=3, the band covers rows 7 to 9 and lines go at rows 9 and 7.
        Dim k As Integer = Math.Min(2 * underlineCount - 1, height)
        Dim lineWidth As Integer = width
        Dim lineStartX As Integer = x + (width - lineWidth) / 2
        Dim startY As Object = y + height - k
        g.FillRectangle(Brushes.White, x, startY, width, k)
        If Not IsNothing(baseBorder) Then
            baseBorder.Paint(g, x, y, width, height)
        End If
        Do While k > 0
            g.FillRectangle(Brushes.Red, lineStartX, startY + k - 1, lineWidth, 1)
            k = k - 2
        Loop
    End Sub


    Private underlineCount As Integer
    Private baseBorder As FarPoint.Win.IBorder
    Private m_inset As FarPoint.Win.Inset

End Class

Public Class C_SprGradientCellBorder
    Implements FarPoint.Win.IBorder

    Public Sub New(ByVal Color1 As Color, ByVal Color2 As Color, ByVal width As Integer)
        ' The inset is 3 on every side whatever band width is passed in.
        m_inset = New FarPoint.Win.Inset(3, 3, 3, 3)
        m_Color1 = Color1
        m_Color2 = Color2
        m_Width = width
    End Sub

    Public ReadOnly Property Inset() As FarPoint.Win.Inset Implements FarPoint.Win.IBorder.Inset
        Get
            Return m_inset
        End Get
    End Property

    Public Sub Paint(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements FarPoint.Win.IBorder.Paint
        If width <= 0 Or height <= 0 Then
            Return
        End If

        ' Band thickness is clamped to the cell size so a narrow cell is not overdrawn.
        Dim recWidth As Integer = Math.Min(m_Width, width)
        Dim recHeight As Integer = Math.Min(m_Width, height)

        Dim br As LinearGradientBrush
        ' The brush spans the whole cell rather than each band, so all four bands show one
        ' continuous gradient from Color1 at top-left to Color2 at bottom-right.
        Dim obRect As Rectangle = New Rectangle(x, y, width, height)
        br = New LinearGradientBrush(obRect, m_Color1, m_Color2, Drawing2D.LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(br, x, y, recWidth, height)
        g.FillRectangle(br, x, y, width, recHeight)

        g.FillRectangle(br, x + width - recWidth, y, recWidth, height)
        g.FillRectangle(br, x, y + height - recHeight, width, recHeight)

        br.Dispose()
    End Sub

    Private m_inset As FarPoint.Win.Inset
    Private m_Color1 As Color
    Private m_Color2 As Color
    Private m_Width As Integer
End Class
