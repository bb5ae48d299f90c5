''' <summary>
''' A modal dialog that asks whether to pay a bribe and shows a sum computed from game variables.
''' Callers use CreateDialog or CreateOKDialog, which block in ShowDialog until OK or Cancel sets
''' DialogResult. Labels act as buttons and copy their images from hidden template labels on hover,
''' press and leave. The borderless window can be dragged with the left mouse button, and Enter and
''' Escape map to OK and Cancel.
''' </summary>
Public Class frmMoneyAllocationForBribeDialog

    Private offset As Point
    Private startPositionX As Integer
    Private startPositionY As Integer
    Private offsetY As Integer = 203

    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf frmMoneyAllocationForBribeDialog_MouseDown
    End Sub

    Private Sub OnKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode

            ' Routes keys to the same handlers as the labels, passing Nothing because those
            ' handlers never read their arguments.
            Case Keys.Enter : btnOK_Click(Nothing, Nothing)
            Case Keys.Escape : btnCancel_Click(Nothing, Nothing)

        End Select
    End Sub

    Private Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Fills the default OK caption only when neither CreateDialog nor the designer set one.
        If lblProceed.Text = String.Empty Then lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.OKWord)
        ' Places the dialog relative to the game window: a game window at (100,50) puts it at
        ' (285,330).
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmMoneyAllocationForBribeDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Example: a click at (20,10) inside the form, with the cursor later at (500,300) on
        ' screen, moves the form to (480,290).
        offset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub OnMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        startPositionX = e.X
        startPositionY = e.Y
        Me.Refresh()
        ' Only a left-button drag moves the form.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim location As Point = MousePosition
            location.Offset(offset.X, offset.Y)
            Me.Location = location
        End If
    End Sub

    Public Function GetCancelLabel() As Label
        Return lblCancel
    End Function

    Public Sub CreateOKDialog(ByVal message As String)
        ' Only the message changes, so the title and captions keep whatever was set earlier.
        lblProbability.Text = message
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, _
                            ByVal button_caption As String, _
                            Optional ByVal big_fonts As Boolean = False)
        lblTitle.Text = caption
        lblProceed.Text = button_caption
        If big_fonts Then
            ' With big_fonts, the message uses the title's font.
            lblProbability.Font = lblTitle.Font
        End If
        ' Each "%" in the message is replaced by the computed bribe sum.
        lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.BribeSumQuestion).Replace("%", GetBribeSum())
        Me.ShowDialog()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EnteredButton(ByVal sender As Object, ByVal e As EventArgs) Handles lblCancel.MouseEnter, lblProceed.MouseEnter, lblCancel.MouseUp, lblProceed.MouseUp
        ' MouseUp also restores the hover image after a press, because the cursor is still over
        ' the label.
        DirectCast(sender, Label).Image = Me.lblButtonActive.Image
    End Sub

    Private Sub LeftButton(ByVal sender As Object, ByVal e As EventArgs) Handles lblCancel.MouseLeave, lblProceed.MouseLeave
        DirectCast(sender, Label).Image = Me.lblButtonNormal.Image
    End Sub

    Private Sub PressedButton(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblCancel.MouseDown, lblProceed.MouseDown
        DirectCast(sender, Label).Image = Me.lblButtonPressed.Image
    End Sub

    Private Function GetBribeSum() As String
        Dim result As Double
        With GameState.TargetVariables
            ' Example: target improvements adding to 1, a thief skill of 4 (4^1.5=8), a global
            ' improvement of 2 and a difficulty of 80 give 1*600*8/2*1=2400, so the sum is 122400.
            result = (.GetValue("BonusAntiSpyChanceImprovement", 0, 0, 0.0) + .GetValue("UnitsAntiSpyChanceImprovement", 0, 0, 0.0)) * 600 * _
                (Math.Pow(.GetValue("ThiefSkillInCombat", 0, 0, 0.0), 3.0 / 2) / GameState.GameVariables.GetValue("UnitsAntiSpyChanceImprovement", 0, 0, 0.0)) * _
                (.GetValue("SpyDifficulty", 0, 0, 0.0) / 80)
            result = result + 120000
        End With
        ' CInt rounds half to even, so 2.5 becomes 2.
        Return CInt(result).ToString("0")
    End Function

    Public ReadOnly Property Value() As Integer
        Get
            ' Recomputes the sum on each read and converts the whole-number string back to
            ' Integer.
            Return GetBribeSum()
        End Get
    End Property
End Class
