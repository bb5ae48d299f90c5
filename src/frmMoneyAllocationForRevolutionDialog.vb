' A modal dialog for choosing an amount of money in 50000 steps with arrow images, showing a
' probability figure that is recomputed from game variables, database lookups and the chosen
' amount after every change. Callers set MaxValue and Value, then call CreateDialog or
' CreateOKDialog, which block in ShowDialog until Proceed or Cancel (or Enter or Escape) closes
' the form with OK or Cancel. The Value setter is the single path that redraws the amount and
' probability labels. Each redraw also stores the figure in CurrentProbability. The form has no
' title bar behaviour of its own, so dragging is done by the MouseDown and MouseMove handlers.
Partial Public Class frmMoneyAllocationForRevolutionDialog
    Private _drag_point As Point
    Private _mouse_x As Integer
    Private _mouse_y As Integer
    Private dialog_focus_on As Integer = 203
    Public CurrentProbability As Double
    Public MaxValue As Integer
    Private _value As Long

    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf frmMoneyAllocationForRevolutionDialog_MouseDown
    End Sub

    Private Sub frmMoneyAllocationForRevolutionDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                ' The click handlers ignore sender and e, so passing Nothing gives the same OK or
                ' Cancel result as clicking the labels.
                lblProceed_Click(Nothing, Nothing)
            Case Keys.Escape
                lblCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub frmMoneyAllocationForRevolutionDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.lblProceed.Text = String.Empty Then Me.lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        ' Reassigning the property runs its setter, which redraws the amount and probability
        ' labels. The amount itself stays unchanged.
        Value = Value
        ' The dialog is placed at a fixed offset from the main game form rather than where the
        ' designer put it.
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmMoneyAllocationForRevolutionDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The offset is negated so that adding it to the cursor's screen position in MouseMove
        ' yields the form's new top-left corner.
        _drag_point = New Point(-e.X, -e.Y)
    End Sub

    Private Sub frmMoneyAllocationForRevolutionDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Me._mouse_x = e.X
        Me._mouse_y = e.Y
        ' Records the cursor in client coordinates and repaints on every move, whether or not a
        ' drag is in progress.
        Me.Refresh()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim new_location As Point = MousePosition
            new_location.Offset(Me._drag_point.X, Me._drag_point.Y)
            Me.Location = new_location
        End If
    End Sub

    Public Function GetTitleLabel() As Label
        Return lblTitle
    End Function

    Public Function GetCancelLabel() As Label
        Return lblCancel
    End Function

    Public Sub CreateOKDialog(ByVal message As String)
        Me.lblMessage.Text = message
        ' Only the message is set here, so the title, value and button texts stay as they were
        ' before.
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal value_label_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        Me.lblTitle.Text = caption
        Me.lblMessage.Text = message
        ' When Load runs on first showing, it reassigns Value, so this text and the probability
        ' text are replaced by the formatted amount and a freshly computed figure.
        Me.lblValue.Text = value_label_text
        Me.lblProceed.Text = button_caption
        If big_fonts Then
            ' Reuses the title's font rather than creating a new one.
            Me.lblProbability.Font = Me.lblTitle.Font
        End If
        ' The Probability message is shared by the money dialogs, so they all fill its one placeholder, "%%%%".
        Me.lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", getCurrentProbability().ToString)
        Me.ShowDialog()
    End Sub

    Private Sub lblProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        ' On a modal form, setting DialogResult and closing makes ShowDialog return this value to
        ' the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lblProceed_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseUp, lblProceed.MouseEnter, lblCancel.MouseUp, lblCancel.MouseEnter
        ' MouseUp is handled too, so the image returns from pressed to active while the cursor is
        ' still over the label.
        DirectCast(sender, Label).Image = Me.lblButtonActive.Image
    End Sub

    Private Sub lblCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
        DirectCast(sender, Label).Image = Me.lblButtonNormal.Image
    End Sub

    Private Sub lblProceed_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
        DirectCast(sender, Label).Image = Me.lblButtonPressed.Image
    End Sub

    Private Sub picLeftArrow_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseUp, picLeftArrow.MouseEnter
        DirectCast(sender, PictureBox).Image = Me.lblLeftArrowActive.Image
    End Sub

    Private Sub picLeftArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseLeave
        DirectCast(sender, PictureBox).Image = Me.lblLeftArrowNormal.Image
    End Sub

    Private Sub picLeftArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeftArrow.MouseDown
        DirectCast(sender, PictureBox).Image = Me.lblLeftArrowPressed.Image
    End Sub

    Private Sub picRightArrow_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseUp, picRightArrow.MouseEnter
        DirectCast(sender, PictureBox).Image = Me.lblRightArrowActive.Image
    End Sub

    Private Sub picRightArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseLeave
        DirectCast(sender, PictureBox).Image = Me.lblRightArrowNormal.Image
    End Sub

    Private Sub picRightArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRightArrow.MouseDown
        DirectCast(sender, PictureBox).Image = Me.lblRightArrowPressed.Image
    End Sub

    Private Sub picLeftArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.Click
        AppHelpers.StartPlayback()
        ' At zero the click still plays the sound but changes nothing; otherwise one 50000 step is
        ' removed and the setter redraws.
        If Me._value = 0 Then Exit Sub
        Me._value -= 50000
        Me.Value = Me._value
    End Sub

    Private Sub picRightArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picRightArrow.Click
        AppHelpers.StartPlayback()
        ' With MaxValue 120000 and an amount of 100000, 150000 exceeds the limit, so the amount
        ' stays; the setter still runs and recomputes the probability.
        If Me._value + 50000 <= Me.MaxValue Then
            Me._value += 50000
        End If
        Me.Value = Me._value
    End Sub

    Public Property Value() As Long
        Get
            Return Me._value
        End Get
        Set(ByVal Value As Long)
            Me._value = Value
            ' The spaces in the format are literal group separators, so 1250000 is shown as "1 250
            ' 000$".
            Me.lblValue.Text = Value.ToString("### ### ##0") & "$"
            Me.lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", getCurrentProbability())
        End Set
    End Property

    Private Sub picLeftArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.DoubleClick
        ' Forwarding the double-click means the second of two quick clicks still takes a step
        ' instead of being lost.
        picLeftArrow_Click(sender, e)
    End Sub

    Private Sub picRightArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.DoubleClick
        picRightArrow_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Computes the figure from several game variables and two database integers keyed by the
    ''' militia_count value, then caps it at 100. Within the bracketed sum, each 50000 of the chosen
    ''' amount adds 1, so 150000 adds 3. That sum is then scaled by one more game variable divided
    ''' by 80, which leaves it unchanged when that variable is 80.
    ''' </summary>
    Private Function getCurrentProbability() As String
        Dim militia_count As Integer
        Dim rebels_count_influence_needed As Double
        With GameState.GameVariables
            militia_count = .GetIntValue(StringTable.GetString(-820917558), 0, 0, 0)
            rebels_count_influence_needed = ((100 - Database.ExecuteInt(StringTable.GetString(-820937181) & GameState.GetControlColumn(militia_count) & StringTable.GetString(-820937135) & CStr(militia_count), Nothing)) / _
                Math.Pow(Database.ExecuteInt(StringTable.GetString(-820947610) & CStr(militia_count), Nothing), 0.1) + _
                (.GetIntValue(StringTable.GetString(-820908054), 0, 0, 0) + .GetIntValue(StringTable.GetString(-820932775), 0, 0, 0) + .GetDoubleValue(StringTable.GetString(-820941610), 0, 0, 0.0)) / 10 + _
                Me._value / 50000 + .GetIntValue(StringTable.GetString(-820934428), 0, 0, 0) / 2) * _
                (.GetIntValue(StringTable.GetString(-820940500), 0, 0, 0) / 80)
            If My.Forms.frmGame.IsHoChiMinhInNorthVietnam() And GameState.GetCountryBlock(militia_count) = 2 Then rebels_count_influence_needed += GameState.BlockBonus
        End With
        ' Above 99 the message and the right arrow are hidden, so no further money can be added
        ' once the figure is effectively certain.
        If rebels_count_influence_needed > 100 Then rebels_count_influence_needed = 100
        If rebels_count_influence_needed > 99 Then
            Me.lblMessage.Visible = False
            Me.picRightArrow.Visible = False
        Else
            Me.lblMessage.Visible = True
            Me.picRightArrow.Visible = True
        End If
        Me.CurrentProbability = rebels_count_influence_needed
        ' CInt rounds to the nearest even integer on halves, so 98.5 shows as 98 and 99.5 as 100,
        ' while CurrentProbability keeps the unrounded value.
        Return CStr(CInt(rebels_count_influence_needed))
    End Function

End Class
