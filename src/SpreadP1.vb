' Extends the FarPoint Spread grid with a gradient-painted header cell type, default key bindings
' and Ctrl+C/Ctrl+V copying of a single cell. When the control handle is created, Enter and Right
' are mapped to moving to the next column, and Left to the previous column. Turning UseGradient on
' assigns one shared GradientTextCellType instance to the column headers, row headers and sheet
' corner of the active sheet. The key handler keeps the last copied cell in a Static value that
' persists between key presses.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.InputMap

Public Partial Class SpreadP1
    ''' <summary>
    ''' Paints header cells with a vertical gradient between TopColor and BottomColor, which start
    ''' as cSprHeaderBackColor1 and cSprHeaderBackColor2, and draws string values in
    ''' cSprHeaderForeColor.
    ''' </summary>
    Public Class GradientTextCellType
        Inherits TextCellType
        Private TopColorValue As Color
        Private BottomColorValue As Color

        Public Sub New()
            TopColorValue = cSprHeaderBackColor1
            BottomColorValue = cSprHeaderBackColor2
        End Sub

        Public Property TopColor() As Color
            Get
                Return TopColorValue
            End Get
            Set(ByVal Value As Color)
                TopColorValue = Value
            End Set
        End Property

        Public Property BottomColor() As Color
            Get
                Return BottomColorValue
            End Get
            Set(ByVal Value As Color)
                BottomColorValue = Value
            End Set
        End Property

        'need override this method to change the appearance
        Public Overrides Sub PaintCell(ByVal g As Graphics, ByVal r As Rectangle, ByVal appearance As FarPoint.Win.Spread.Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
            Dim linearBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(r, Me.TopColorValue, Me.BottomColorValue, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            Dim centerBrush As Brush = New SolidBrush(cSprHeaderForeColor)
            ' The gradient fills the whole cell first so that the text is drawn over it. Values
            ' that are not strings get only the gradient, with no text.
            g.FillRectangle(linearBrush, r)
            If TypeOf value Is String Then
                g.DrawString(CStr(value), appearance.Font, centerBrush, New RectangleF(r.X, r.Y, r.Width, r.Height))
                MyBase.TextOrientation = FarPoint.Win.TextOrientation.TextHorizontal
                ToHorizontalAlignment(CellHorizontalAlignment.Center)
            End If
            linearBrush.Dispose()
            centerBrush.Dispose()
        End Sub
    End Class

    Private m_GradientCellType As New SpreadP1.GradientTextCellType
    Private m_UseGradient As Boolean = False
    <System.ComponentModel.Description("기본 [헤더 그라데이션]을 지정합니다."), _
        System.ComponentModel.DefaultValue(False)> _
    Public Property UseGradient() As Boolean
        Set(ByVal Value As Boolean)
            m_UseGradient = Value
            If Value = True Then
                ' Header row 0 across every column, header column 0 across every row and the
                ' corner all get the same instance, so changing its colors affects all of them.
                ' Setting the property to False only stores the flag and leaves the cell types in
                ' place.
                Me.ActiveSheet.ColumnHeader.Cells(0, 0, 0, Me.ActiveSheet.ColumnCount - 1).CellType = m_GradientCellType
                Me.ActiveSheet.RowHeader.Cells(0, 0, Me.ActiveSheet.RowCount - 1, 0).CellType = m_GradientCellType
                Me.ActiveSheet.SheetCornerStyle.CellType = m_GradientCellType
                Me.ActiveSheet.RowHeader.DefaultStyle.HorizontalAlignment = CellHorizontalAlignment.Center
                Me.Invalidate()
            End If
        End Set
        Get
            Return m_UseGradient
        End Get
    End Property

    Private Sub SpreadP1_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        Call SetDefault()
        Call SPR_KEY(Me, Keys.Enter, SpreadActions.MoveToNextColumn)
        Call SPR_KEY(Me, Keys.Left, SpreadActions.MoveToPreviousColumn)
        Call SPR_KEY(Me, Keys.Right, SpreadActions.MoveToNextColumn)
    End Sub

    Private Sub SetDefault()

    End Sub

    Private Sub SpreadP1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim sc_ActiveCol As Integer                                           'x
        Dim sc_ActiveRow As Integer                                       'y
        Static init_data As DATASPACE

        Try
            sc_ActiveCol = CType(sender, SpreadP1).Sheets(0).ActiveColumnIndex
            sc_ActiveRow = CType(sender, SpreadP1).Sheets(0).ActiveRowIndex
            If e.Control Then
                Select Case e.KeyCode
                    Case Keys.C
                        ' Ctrl+C stores both the getData and getCell results for the active cell
                        ' of sheet 0, and Ctrl+V writes them back to the active cell in the same
                        ' order.
                        init_data.NAME = CStr(getData(CType(sender, SpreadP1), sc_ActiveCol, sc_ActiveRow))
                        init_data.CODE = CStr(getCell(CType(sender, SpreadP1), sc_ActiveCol, sc_ActiveRow))
                    Case Keys.V
                        setData(CType(sender, SpreadP1), sc_ActiveCol, sc_ActiveRow, init_data.NAME, "", False)
                        setCell(CType(sender, SpreadP1), sc_ActiveCol, sc_ActiveRow, init_data.CODE, "")
                End Select
            Else
                ' Pressing the 0 key on a cell whose value is a Double sets that value to 0
                ' through setData. An empty cell makes GetType fail, and that exception, like any
                ' other here, is swallowed by the empty Catch.
                If IsNothing(CType(sender, SpreadP1).Sheets(0).Cells(sc_ActiveRow, sc_ActiveCol)) = False Then
                    If CType(sender, SpreadP1).Sheets(0).Cells(sc_ActiveRow, sc_ActiveCol).Value.GetType.Name = "Double" Then
                        Select Case e.KeyCode
                            Case Keys.D0
                                setData(CType(sender, SpreadP1), sc_ActiveCol, sc_ActiveRow, CType(0, Object), "", False)
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
