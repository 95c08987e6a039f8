' Base form whose five toolbar split buttons and F5 through F9 keys all route to one overridable
' handler, tlbMain_Click, which receives the button that was chosen. Alt+X closes the form through
' the exit button, and loading runs M_L_CTRL.FRM_SET only outside the designer.
Imports System.Windows.Forms

Public Class B_PFP0

  Protected prg As E_PRG

  Private Sub B_PFP0_Load(sender As Object, e As EventArgs) _
  Handles MyBase.Load
    ' Skipping the setup in design mode keeps it from running while the form is open in the
    ' designer.
    If Me.DesignMode = False Then
      M_L_CTRL.FRM_SET(Me)
    End If
  End Sub


  Private Sub tbuSub3_Click(sender As Object, e As EventArgs) _
  Handles tbuSub3.Click
    Me.Close()
  End Sub


  Private Sub B_PFP_KeyDown(sender As Object, e As KeyEventArgs) _
  Handles Me.KeyDown
    ' Each function key acts only when its button is both visible and enabled, so hiding or
    ' disabling a button also disables its shortcut.
    Select Case e.KeyCode
      Case Keys.X   '// ALT + X (종료)
        If e.Alt = True Then tbuSub3.PerformClick()
      Case Keys.F5  '// 입력
        If tsbMain1.Visible = True And tsbMain1.Enabled = True Then tlbMain_Click(tsbMain1)
      Case Keys.F6  '// 조회
        If tsbMain2.Visible = True And tsbMain2.Enabled = True Then tlbMain_Click(tsbMain2)
      Case Keys.F7  '// 변경
        If tsbMain3.Visible = True And tsbMain3.Enabled = True Then tlbMain_Click(tsbMain3)
      Case Keys.F8  '// 삭제
        If tsbMain4.Visible = True And tsbMain4.Enabled = True Then tlbMain_Click(tsbMain4)
      Case Keys.F9  '// 인쇄
        If tsbMain5.Visible = True And tsbMain5.Enabled = True Then tlbMain_Click(tsbMain5)
    End Select
  End Sub

  Private Sub tsbMain1_ButtonClick(sender As Object, e As EventArgs) _
  Handles tsbMain1.ButtonClick _
        , tsbMain2.ButtonClick _
        , tsbMain3.ButtonClick _
        , tsbMain4.ButtonClick _
        , tsbMain5.ButtonClick

    ' The cast holds because every event listed above comes from a split button.
    Dim btn As ToolStripSplitButton = CType(sender, ToolStripSplitButton)
    tlbMain_Click(btn)

  End Sub

  ''' <summary>
  ''' Empty here, so nothing happens until a derived form overrides it and checks which button it
  ''' was given.
  ''' </summary>
  Public Overridable Sub tlbMain_Click(btn As ToolStripSplitButton)

  End Sub

End Class
