' Shows a modal panel with a money amount and a percentage worked out for frmGame.SelectedCountry,
' and returns OK or Cancel to the caller. CreateDialog fills its labels by calling
' GetPressureProbabilityCorrection and GetNeededMoney, which query the database and store their
' raw results in CurrentProbability and CurrentMoneyNeeded before ShowDialog blocks. Callers read
' those fields after the dialog returns. Enter and Escape go through the same handlers as the
' Proceed and Cancel labels, and dragging the form body moves the window.
Partial Public Class frmMoneyAllocationForMilitaryInterventionDialog

  Private mouse_location As Point
  Private tx As Integer, ty As Integer
  Private txold As Integer = 203
  ''' <summary>
  ''' Set only inside CreateDialog; CreateOKDialog leaves it and CurrentMoneyNeeded at their
  ''' previous values.
  ''' </summary>
  Public CurrentProbability As Double
  Public CurrentMoneyNeeded As Double

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Wired here instead of with Handles; it must run before a left-drag MouseMove so that
    ' mouse_location holds the grab offset.
    AddHandler Me.MouseDown, AddressOf frmCustomDialog_MouseDown
  End Sub

  Private Sub frmCustomDialog_KeyUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
    Select Case e.KeyCode
      Case Keys.Enter
        ' Passing Nothing is harmless because both click handlers ignore their arguments.
        lblProceed_Click(Nothing, Nothing)
      Case Keys.Escape
        lblCancel_Click(Nothing, Nothing)
    End Select
  End Sub
  Private Sub frmCustomDialog_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Places the dialog at a fixed offset from frmGame's top-left corner, not centred.
    Left = frmGame.Left + 185
    Top = frmGame.Top + 280
    Focus()
  End Sub


  ''' <summary>
  ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
  ''' </summary>
  Private Sub frmCustomDialog_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' Negated client point, e.g. a grab at (30,10) gives (-30,-10), so a cursor at screen
    ' (500,400) puts the form at (470,390).
    mouse_location = New Point(-e.X, -e.Y)
  End Sub

  Private Sub frmCustomDialog_MouseMove(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
    tx = e.X : ty = e.Y
    Refresh()
    If e.Button = Windows.Forms.MouseButtons.Left Then
      Dim mouse_pos As Point = MousePosition
      mouse_pos.Offset(mouse_location.X, mouse_location.Y)
      Location = mouse_pos
    End If
  End Sub
  Public Sub CreateOKDialog(ByVal message As String)
    lblMessage.Text = message
    ShowDialog()
  End Sub
  Public Sub CreateDialog(ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
    lblTitle.Text = MessageText.GetMessage(CType(130, MessageCode))
    ' The placeholder becomes the integer percentage, computed before the dialog opens.
    lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace(StringTable.GetString(-820946388), GetPressureProbabilityCorrection.ToString)
    lblMessage.Text = MessageText.GetMessage(CType(131, MessageCode)).Replace(StringTable.GetString(-820947903), GetNeededMoney)
    lblProceed.Text = button_caption
    If big_fonts Then
      lblProbability.Font = lblTitle.Font
    End If
    lblCancel.Text = MessageText.GetMessage(MessageText.MessageCode.Cancel)

    ' Blocks until Proceed or Cancel sets DialogResult and closes the form.
    ShowDialog()
  End Sub
  Private Sub lblProceed_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
    AppHelpers.StartPlayback()
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub
  Private Sub lblCancel_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lblCancel.Click
    AppHelpers.StartPlayback()
    DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub
  ''' <summary>
  ''' MouseUp also restores the active image, because the cursor is still over the label after a
  ''' press.
  ''' </summary>
  Private Sub lblProceed_MouseEnter(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseEnter, lblCancel.MouseEnter, lblProceed.MouseUp, lblCancel.MouseUp
    CType(Sender, Label).Image = lblButtonActive.Image
  End Sub
  Private Sub lblProceed_MouseLeave(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
    CType(Sender, Label).Image = lblButtonNormal.Image
  End Sub
  Private Sub lblProceed_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
    CType(Sender, Label).Image = lblButtonPressed.Image
  End Sub
  Private Function GetNeededMoney() As String
    Dim ret_val As Double
    Dim c As Country = frmGame.SelectedCountry
    ' The queried value is scaled, e.g. 3 becomes 750000.
    ret_val = Database.ExecuteDouble(StringTable.GetString(-820947863) & c.ID, Nothing) * 250000.0
    ' The cost is halved only when Government is 1 and the second query returns this country's ID,
    ' e.g. 750000 becomes 375000.
    If c.Government = 1 Then
      If Database.ExecuteInt(StringTable.GetString(-820947787), Nothing) = CInt(c.ID) Then
        ret_val /= 2.0
      End If
    End If
    CurrentMoneyNeeded = ret_val
    Return ret_val.ToString(StringTable.GetString(-820906988))
  End Function
  Private Function GetPressureProbabilityCorrection() As String
    Dim ret_val As Double
    Dim c As Country = frmGame.SelectedCountry
    ' Computes 100 + A/20 − (80 − B), where A and B are the two query results; e.g. A=200 and B=50
    ' give 100 + 10 − 30 = 80.
    ret_val = 100 + Database.ExecuteDouble(StringTable.GetString(-820947771) & c.ID, Nothing) / 20.0 - (80 - Database.ExecuteDouble(StringTable.GetString(-820947689) & GameState.GetControlColumn(CInt(c.ID)) & StringTable.GetString(-820947707) & c.ID, Nothing))
    ' Clamped to the range 1–100 before it is stored.
    If ret_val > 100 Then ret_val = 100
    If ret_val < 1 Then ret_val = 1
    CurrentProbability = ret_val
    ' CInt uses banker's rounding, so 80.5 displays as 80 while CurrentProbability keeps 80.5.
    Return CStr(CInt(ret_val))
  End Function

End Class
