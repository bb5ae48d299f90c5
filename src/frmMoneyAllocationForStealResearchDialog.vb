' A modal dialog where the player picks a money amount in steps of 50000 and sees a percentage
' computed from game state and that amount. Every change goes through the Value setter, which
' stores the amount, reformats the value label and recalculates the percentage through
' Format_Probability_Value. That function also writes CurrentProbability and hides the message and
' right arrow near the top of the range. The caller sets MaxValue and, if needed, Value, then
' calls CreateDialog or CreateOKDialog, which block in ShowDialog. It then reads DialogResult,
' Value and CurrentProbability.
Partial Public Class frmMoneyAllocationForStealResearchDialog

#Region "Переменные"

    'Переменные для перемещения окна по форме
    Private m_position As Point
    Private m_currX As Integer
    Private m_currY As Integer
    'Строка
    Private m_string_height As Integer = 203
    ''' <summary>
    ''' Rewritten on every recalculation, capped at 100, so after the dialog closes it holds the
    ''' percentage for the final amount.
    ''' </summary>
    Public CurrentProbability As Double
    ''' <summary>
    ''' Upper bound used only by the right arrow; left at its default of 0, the amount can never be
    ''' raised.
    ''' </summary>
    Public MaxValue As Integer
    Private m_MoneyPerTurn As Long

#End Region

    Public Sub New()
        InitializeComponent()
        ' Wired here rather than with Handles; it fires only on the form's own surface, so
        ' pressing a child label or arrow does not start a drag.
        AddHandler MouseDown, AddressOf Me_MouseDown
    End Sub

#Region "Процедуры и события"

    'Нажатие клавиш: Return (Enter),
    Private Sub Me_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        'Это мы не проверяем, потому что не активные кнопки могут применяться
        Select Case e.KeyCode
            ' Both keys go through the click handlers, which ignore their arguments, so keyboard
            ' and mouse give the same sound, result and close.
            Case Keys.Enter
                lblProceed_Click(Nothing, Nothing)

            Case Keys.Escape
                lblCancel_Click(Nothing, Nothing)

        End Select
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' CreateOKDialog never sets this caption, so that path falls back to the OK text here.
        If lblProceed.Text = String.Empty Then lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        ' Running the setter refreshes the value label, the percentage text and the arrow and
        ' message visibility before the form is shown. It also replaces any text CreateDialog put
        ' into lblValue.
        Value = Value
        'Размещение окна в определенном месте
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        'Позволяем окну "шевелиться"
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        m_position = New Point(-e.X, -e.Y)
    End Sub

    'Процедура для перемещения окна по форме
    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        m_currX = e.X
        m_currY = e.Y

        ' Repaints on every move, even when no button is held.
        Me.Refresh()

        If e.Button = MouseButtons.Left Then

            Dim pt As Point

            ' MousePosition is in screen coordinates, unlike e.X and e.Y.
            pt = MousePosition

            ' Example: a grab at client (30,10) stored (-30,-10); with the cursor at screen
            ' (500,400) the form moves to (470,390), keeping the grab point under the cursor.
            pt.Offset(m_position.X, m_position.Y)

            Me.Location = pt

        End If
    End Sub

    ''' <summary>
    ''' The one label CreateDialog leaves alone, which the caller fills before it.
    ''' </summary>
    Public Function GetCaptionLabel() As Label
        ' This is the cancel button's label, so text set through it becomes that button's caption.
        Return lblCancel
    End Function

    Public Sub CreateOKDialog(ByVal message As String)

        ' Only the message is set; the title keeps its designer text, and Load still overwrites
        ' the value and percentage labels.
        lblMessage.Text = message
        ShowDialog()

    End Sub


    'Процедура создания диалога
    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal value_label_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)

        lblTitle.Text = caption
        lblMessage.Text = message
        lblValue.Text = value_label_text
        ' Because this caption is set before ShowDialog, Load's OK fallback applies only when
        ' button_caption is empty.
        lblProceed.Text = button_caption
        ' Uses the title's font for the percentage line.
        If big_fonts = True Then
            lblProbability.Font = lblTitle.Font
        End If
        ' The Probability message is shared by the money dialogs, so they all fill its one placeholder, "%%%%",
        ' with the rounded percentage.
        lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", Format_Probability_Value().ToString())

        'Отображаем диалог
        ShowDialog()

    End Sub

    'Процедура нажатия кнопки ОК / и при этом передача значений
    Private Sub lblProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        ' ShowDialog returns this value to the caller once the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'Процедура нажатия кнопки Cancel / и при этом передача значений
    Private Sub lblCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    'Процедуры для отображения кнопок - Active
    Private Sub lblButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseUp, lblProceed.MouseEnter, lblCancel.MouseUp, lblCancel.MouseEnter
        ' MouseUp is handled too, so releasing over a button goes from the pressed image back to
        ' the active one.
        DirectCast(sender, Label).Image = lblButtonActive.Image
    End Sub

    'Процедуры для отображения кнопок - Normal
    Private Sub lblButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
        DirectCast(sender, Label).Image = lblButtonNormal.Image
    End Sub

    'Процедуры для отображения кнопок - Pressed
    Private Sub lblButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
        DirectCast(sender, Label).Image = lblButtonPressed.Image
    End Sub

    'Процедуры нажатия кнопок для перехода назад выбор числа денег
    Private Sub picLeftArrow_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseUp, picLeftArrow.MouseEnter
        DirectCast(sender, PictureBox).Image = lblLeftArrowActive.Image
    End Sub

    Private Sub picLeftArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseLeave
        DirectCast(sender, PictureBox).Image = lblLeftArrowNormal.Image
    End Sub

    Private Sub picLeftArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeftArrow.MouseDown
        DirectCast(sender, PictureBox).Image = lblLeftArrowPressed.Image
    End Sub

    'Процедуры нажатия кнопок для перехода дальше выбор числа денег
    Private Sub picRightArrow_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseUp, picRightArrow.MouseEnter
        DirectCast(sender, PictureBox).Image = lblRightArrowActive.Image
    End Sub

    Private Sub picRightArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseLeave
        DirectCast(sender, PictureBox).Image = lblRightArrowNormal.Image
    End Sub

    Private Sub picRightArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRightArrow.MouseDown
        DirectCast(sender, PictureBox).Image = lblRightArrowPressed.Image
    End Sub

    'Уменьшение числа
    Private Sub picLeftArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.Click

        AppHelpers.StartPlayback()

        'Минимум денег может быть 0 (за функцией carret не следим)
        If m_MoneyPerTurn = 0 Then
            Exit Sub
        End If

        m_MoneyPerTurn -= 50000

        Value = m_MoneyPerTurn

    End Sub

    'Увеличение числа
    Private Sub picRightArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.Click

        AppHelpers.StartPlayback()

        ' Example: with MaxValue 120000 and amount 100000, 150000 exceeds the limit, so the amount
        ' stays at 100000. There is no partial step up to the maximum.
        If m_MoneyPerTurn + 50000 <= MaxValue Then m_MoneyPerTurn += 50000

        ' Assigned even when unchanged, so the labels and percentage are always refreshed after a
        ' click.
        Value = m_MoneyPerTurn


    End Sub

    Public Property Value() As Long
        Get
            Return m_MoneyPerTurn
        End Get
        Set(ByVal newValue As Long)
            m_MoneyPerTurn = newValue
            ' The thousands separator follows the current culture.
            lblValue.Text = newValue.ToString("#,##0") + " ‡-"
            ' Recalculated on each set, so the amount and the percentage shown never disagree.
            lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", Format_Probability_Value())
        End Set
    End Property

    Private Sub picLeftArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.DoubleClick
        ' Routes a fast second click to the same step, so quick clicking keeps changing the
        ' amount.
        picLeftArrow_Click(sender, e)
    End Sub

    Private Sub picRightArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.DoubleClick
        picRightArrow_Click(sender, e)
    End Sub

    Private Function Format_Probability_Value() As String
        Dim dTurn As Integer
        Dim tech_change_probability As Double

        With GameState.GameVariables
            dTurn = .get_int("turn_double", 0, 0, 0)
            ' The three modifiers are summed, multiplied by 1.7 and divided by the square root of
            ' the selected country's tech level. Value/50000 and half the researcher count are
            ' added, and the total is scaled by sci_mult/80. Five times the difference between the
            ' player's and the target's government science boost is then added; the two 1.0 terms
            ' cancel. Example: with sci_mult 80, each 50000 adds one point.
            tech_change_probability = ((GameState.GameVariables.map_get_double("science_change_probability_modifier", 0, 0, 0.0) _
                + GameState.GameVariables.map_get_double("attack_research_probability_modifier", 0, 0, 0.0) _
                + GameState.GameVariables.map_get_double("defence_research_probability_modifier", 0, 0, 0.0)) * 1.7 _
                / Database.ExecuteDouble("planet_tech_level_map" & My.Forms.frmGame.SelectedCountry.ID, Nothing) ^ 0.5 _
                + Value / 50000.0 _
                + GameState.GameVariables.map_get_double("number_of_researchers_double", 0, 0, 0.0) / 2.0) _
                * (GameState.GameVariables.map_get_double("sci_mult", 0, 0, 0.0) / 80.0) _
                + (1.0 + Database.ExecuteDouble("empire_avg_sci_boost_map" & GameState.GameVariables.get_int("empire_real_norm_govt_type", 0, 0, 0), Nothing) _
                - (1.0 + Database.ExecuteDouble("empire_avg_sci_boost_map" & GameState.TargetVariables.get_int("empire_real_norm_govt_type", 0, 0, 0), Nothing))) * 5.0
        End With

        ' Only the upper end is capped; a negative total passes through unchanged.
        If tech_change_probability > 100 Then
            tech_change_probability = 100
        End If

        ' Above 99 the right arrow and message are hidden, so the amount cannot be pushed further.
        ' A later drop restores them.
        If tech_change_probability > 99 Then
            lblMessage.Visible = False
            picRightArrow.Visible = False

        Else
            lblMessage.Visible = True
            picRightArrow.Visible = True
        End If

        CurrentProbability = tech_change_probability

        ' CInt rounds half to even, so 98.5 shows as 98 and 99.5 as 100.
        Return CStr(CInt(tech_change_probability))

    End Function

#End Region

End Class
