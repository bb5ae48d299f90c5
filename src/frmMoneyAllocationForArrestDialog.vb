''' <summary>
''' Lets the player pick an amount in steps of 50000, up to MaxValue, and shows a probability that
''' is recomputed each time the amount changes. CreateDialog or CreateOKDialog fills the labels and
''' opens the form modally. The arrow pictures change _value and push it through the Value setter,
''' which reformats lblValue and calls GetArrestProbability. That function also stores its capped
''' result in CurrentProbability and toggles lblMessage and the right arrow. Proceed and Cancel, by
''' click or by Enter/Escape, set DialogResult and close, so callers read Value and
''' CurrentProbability after ShowDialog returns.
''' </summary>
Public Class frmMoneyAllocationForArrestDialog
    ''' <summary>
    ''' Negated click point inside the form, so adding it to the screen cursor position gives the
    ''' form's new top-left corner.
    ''' </summary>
    Private pos As Point
    Private deltaX As Integer
    Private deltaY As Integer
    Private INITIAL_DIALOG_HEIGHT As Integer = 155 + 48
    ''' <summary>
    ''' Last total from GetArrestProbability, capped at 100 but not rounded, unlike the displayed
    ''' figure.
    ''' </summary>
    Public CurrentProbability As Double
    ''' <summary>
    ''' Ceiling for the right arrow; while it stays 0, the right arrow can never raise the amount.
    ''' </summary>
    Public MaxValue As Integer
    Private _value As Int64
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf frmMoneyAllocationForArrestDialog_MouseDown
    End Sub
    ''' <summary>
    ''' Bound to KeyUp despite its name; Enter and Escape reuse the click handlers so the sound and
    ''' DialogResult match a mouse click.
    ''' </summary>
    Private Sub frmMoneyAllocationForArrestDialog_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                Me.lblProceed_Click(Nothing, Nothing)
            Case Keys.Escape
                Me.lblCancel_Click(Nothing, Nothing)
        End Select
    End Sub
    Private Sub frmMoneyAllocationForArrestDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' CreateDialog runs before ShowDialog raises Load, so a caption it supplied is kept and
        ' only an empty one gets the default.
        If lblProceed.Text = String.Empty Then
            lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.ProceedButton)
        End If
        ' Reruns the setter, so at load lblValue and lblProbability are rebuilt from the current
        ' amount, replacing any text CreateDialog put there.
        Value = Value
        ' Places the dialog at a fixed offset from the main game form.
        Left = My.Forms.frmGame.Left + 185
        Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmMoneyAllocationForArrestDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pos = New Point(-e.X, -e.Y)
    End Sub
    Private Sub frmMoneyAllocationForArrestDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        deltaX = e.X
        deltaY = e.Y
        Me.Refresh()

        ' Example: clicked at (30,10) inside the form with the cursor now at screen (500,400),
        ' giving a form location of (470,390).
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim curPos As Point = System.Windows.Forms.Control.MousePosition
            curPos.Offset(pos.X, pos.Y)
            Me.Location = curPos
        End If
    End Sub
    ''' <summary>
    ''' Exposes the cancel label so callers can adjust it before showing the dialog.
    ''' </summary>
    Public Function GetCancelLabel() As Label
        Return lblCancel
    End Function
    ''' <summary>
    ''' Sets only the message text; Load still supplies the proceed caption if it is empty.
    ''' </summary>
    Public Sub CreateOKDialog(ByVal message As String)
        lblMessage.Text = message
        ShowDialog()
    End Sub
    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal value_label_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        lblTitle.Text = caption
        lblMessage.Text = message
        lblValue.Text = value_label_text
        lblProceed.Text = button_caption

        ' With big_fonts the probability label borrows the title's font.
        If big_fonts = True Then
            lblProbability.Font = lblTitle.Font
        End If
        ' The Probability message is shared by the money dialogs, so they all fill its one placeholder, "%%%%".
        lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", GetArrestProbability().ToString())
        ShowDialog()
    End Sub


    ''' <summary>
    ''' ShowDialog returns to the caller once Close runs, with the OK result set just before.
    ''' </summary>
    Private Sub lblProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub lblCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Despite the names, this handler shows the active image on hover and after release, lblActive
    ''' restores the normal image on leave, and lblPressed shows the pressed one while held.
    ''' </summary>
    Private Sub lblNormal(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseUp, lblProceed.MouseEnter, lblCancel.MouseUp, lblCancel.MouseEnter
        CType(sender, Label).Image = Me.lblButtonActive.Image
    End Sub

    Private Sub lblActive(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
        CType(sender, Label).Image = lblButtonNormal.Image
    End Sub

    Private Sub lblPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
        CType(sender, Label).Image = lblButtonPressed.Image
    End Sub

#Region "left arrow"
    ''' <summary>
    ''' Same three-image hover/leave/press scheme as the buttons, applied to the arrows.
    ''' </summary>
    Private Sub picLeftArrow_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseUp, picLeftArrow.MouseEnter
        CType(sender, PictureBox).Image = Me.lblLeftArrowActive.Image
    End Sub
    Private Sub picLeftArrow_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseLeave
        CType(sender, PictureBox).Image = lblLeftArrowNormal.Image
    End Sub
    Private Sub picLeftArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeftArrow.MouseDown
        CType(sender, PictureBox).Image = lblLeftArrowPressed.Image
    End Sub
#End Region
#Region "right arrow"

    Private Sub picRightArrow_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseUp, picRightArrow.MouseEnter
        CType(sender, PictureBox).Image = Me.lblRightArrowActive.Image
    End Sub
    Private Sub picRightArrow_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseLeave
        CType(sender, PictureBox).Image = lblRightArrowNormal.Image
    End Sub
    Private Sub picRightArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRightArrow.MouseDown
        CType(sender, PictureBox).Image = lblRightArrowPressed.Image
    End Sub
#End Region
    Private Sub lblLeftArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.Click
        AppHelpers.StartPlayback()

        ' At exactly 0 the click only plays the sound and the labels are not refreshed.
        If _value = 0 Then Exit Sub

        _value -= 50000
        Value = _value
    End Sub

    Private Sub lblRightArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.Click

        AppHelpers.StartPlayback()
        ' Adds a step only if the result stays within MaxValue. Example: MaxValue 120000 and
        ' amount 100000 gives 150000, which is too high, so the amount stays at 100000.
        If _value + 50000 <= MaxValue Then
            _value += 50000
        End If
        Value = _value
    End Sub
    ''' <summary>
    ''' The setter stores the amount and refreshes both labels from it.
    ''' </summary>
    Public Property Value() As Int64
        Get
            Return _value
        End Get
        Set(ByVal val As Int64)
            _value = val
            ' Spaces in the pattern are literals, so digits are grouped in threes separated by
            ' spaces.
            lblValue.Text = val.ToString("### ### ##0") & " рублей"
            ' GetArrestProbability runs on every set and also updates CurrentProbability and the
            ' visibility of lblMessage and the right arrow.
            lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", GetArrestProbability())
        End Set
    End Property
    Private Sub picLeftArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.DoubleClick
        lblLeftArrow_Click(sender, e)
    End Sub

    Private Sub picRightArrow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.DoubleClick
        lblRightArrow_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Example: current authority sum equal to the base sum gives 20. An amount of 100000 adds 2,
    ''' making 22. Power 80 gives a factor of 1. Corruption equal to its base adds 1, so the total
    ''' is 23.
    ''' </summary>
    Private Function GetArrestProbability() As String
        Dim params As RecordSet = GameState.GameVariables
        Dim will As Integer = params.GetAsInteger("arrester_will", 0, 0, 0)
        ' The /2 here and in the base sum cancel, so only the ratio of current to base authority
        ' counts, scaled to 20.
        Dim authority As Double = (params.GetAsDouble("authority_us", 0, 0, 0) + params.GetAsDouble("authority_opposition", 0, 0, 0) + params.GetAsDouble("authority_them", 0, 0, 0)) / 2
        Dim scaled_authority As Double = authority * 20 / ((GameState.BaseVariables.GetAsDouble("authority_us", 0, 0, 0) + GameState.BaseVariables.GetAsDouble("authority_opposition", 0, 0, 0) + GameState.BaseVariables.GetAsDouble("authority_them", 0, 0, 0)) / 2)
        Dim coeff1 As Double = scaled_authority + _value / 50000
        Dim power As Double = params.GetAsInteger("power", 0, 0, 0)
        Dim coeff2 As Double = power / 80
        Dim total As Double = coeff1 * coeff2
        ' Each unit of corruption above its base adds 5. Example: 0.3 against a base of 0.1 gives
        ' 1 + 0.2*5 = 2.
        Dim corruption_coefficient As Double = 1 + (params.GetAsDouble("corruption_level", 0, 0, 0) - GameState.BaseVariables.GetAsDouble("corruption_level", 0, 0, 0)) * 5

        total += corruption_coefficient
        ' The database coefficient applies only when the player's side, as an integer, equals the
        ' selected country's Government.
        If CInt(GameState.Session.GetPlayerSide()) = My.Forms.frmGame.SelectedCountry.Government Then
            Dim has_adherents As Boolean
            ' A missing base value or any exception reading it counts as having no adherents.
            Try
                If Not GameState.BaseVariables.GetObjectAsDouble("dictator_adherents", 0, 0, 0).HasValue Then
                    has_adherents = False
                Else
                    has_adherents = True
                End If
            Catch ex As Exception
                has_adherents = False
            End Try
            If Not has_adherents Then
                total += Database.ExecuteInt("get_dictator_adherents_coefficient", Nothing)
            End If
        End If
        params = Nothing
        ' After capping, a total above 99 hides the message and the right arrow. For example, 99.6
        ' hides them and shows 100, while 99.4 keeps them and shows 99.
        If total > 100 Then total = 100
        If total > 99 Then
            lblMessage.Visible = False
            picRightArrow.Visible = False
        Else
            lblMessage.Visible = True
            picRightArrow.Visible = True
        End If

        CurrentProbability = total
        ' CInt rounds half to even, so 22.5 displays as 22.
        Return CInt(total)
    End Function

End Class
