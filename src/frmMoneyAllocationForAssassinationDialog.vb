' A modal dialog lets the player pick a ruble amount in steps of 50,000 and shows a success
' probability that is recomputed from game state whenever the amount changes. Callers set
' fWeAreTryingToAssassinateAHero and MaxValue, then call CreateDialog, which fills the labels,
' computes the first probability and blocks in ShowDialog. The caller then reads the outcome from
' DialogResult, Value and CurrentProbability. The amount is kept only as text in lblValue: the
' Value setter formats it, and the getter and arrow handlers parse it back.
Option Explicit On

Public Class frmMoneyAllocationForAssassinationDialog

    ''' <summary>
    ''' Holds the negated click position inside the form, so adding it to the screen cursor position
    ''' gives the form's new top-left corner.
    ''' </summary>
    Private AnchorPoint As Point
    Private BaseX As Integer
    Private BaseY As Integer
    Private WindowWidth As Integer = 203
    ''' <summary>
    ''' Clamped result of the last calculation, kept as a Double before CInt rounds it for display.
    ''' </summary>
    Public CurrentProbability As Double
    ''' <summary>
    ''' Only the right arrow checks this bound; while it stays 0, stepping up never raises the
    ''' amount.
    ''' </summary>
    Public MaxValue As Integer
    ''' <summary>
    ''' Must be set before CreateDialog, because it hides the amount controls and subtracts the hero
    ''' level from the probability.
    ''' </summary>
    Public fWeAreTryingToAssassinateAHero As Boolean = False

    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf Form_MouseDown
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            ' Passing Nothing works because both click handlers ignore sender and e.
            Case Keys.Enter : lblProceed_Click(Nothing, Nothing)
            Case Keys.Escape : lblCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs inside ShowDialog, after CreateDialog has set the caption, so the Yes text is
        ' used only when an empty button caption was passed.
        If lblProceed.Text = String.Empty Then lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.Yes)

        ' Places the dialog at a fixed offset from the game window's top-left corner, in screen
        ' coordinates.
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        AnchorPoint = New Point(-e.X, -e.Y)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Dim Offset As Point


        BaseX = e.X
        BaseY = e.Y

        Me.Refresh()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Example: a click at (10,20) inside the form stores (-10,-20), so a cursor at screen
            ' (500,400) moves the form to (490,380) and keeps the grabbed point under the cursor.
            Offset = Control.MousePosition
            Offset.Offset(AnchorPoint.X, AnchorPoint.Y)
            Me.Location = Offset
        End If
    End Sub

    ''' <summary>
    ''' The one label CreateDialog leaves alone, which the country-target caller fills before it.
    ''' </summary>
    Public Function GetPromptLabel() As Label
        Return lblCancel
    End Function

    ''' <summary>
    ''' The same label as GetPromptLabel, filled by the hero-target caller.
    ''' </summary>
    Public Function GetDonationLabel() As Label
        Return lblCancel
    End Function

    ''' <summary>
    ''' Sets only the message, so the title, value and probability keep whatever text they already
    ''' hold.
    ''' </summary>
    Public Sub CreateOKDialog(ByVal message As String)
        lblMessage.Text = message
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal value_label_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        lblTitle.Text = caption
        lblMessage.Text = message
        lblValue.Text = value_label_text
        lblProceed.Text = button_caption
        ' Copies the title's font so the probability line shows in the larger face.
        If big_fonts Then lblProbability.Font = lblTitle.Font
        ' The Probability message is shared by the money dialogs, so they all fill its one placeholder, "%%%%".
        ' fWeAreTryingToAssassinateAHero must be set before this call, since the probability is
        ' computed here with it.
        lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", CalculateProbabilityPercentage.ToString)

        ' Runs after the probability has been computed, so in hero mode the message is hidden even
        ' when the calculation had just shown it.
        If fWeAreTryingToAssassinateAHero Then
            picLeftArrow.Visible = False
            picRightArrow.Visible = False
            lblValue.Visible = False
            lblMessage.Visible = False
        End If

        Me.ShowDialog()
    End Sub

    Private Sub lblProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()

        ' DialogResult is set before Close so that the caller's ShowDialog returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub lblCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lblProceed_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseEnter, lblProceed.MouseUp, lblCancel.MouseEnter, lblCancel.MouseUp
        ' MouseUp is handled too, so the active image comes back after a press while the cursor is
        ' still over the label.
        CType(sender, Label).Image = lblButtonActive.Image
    End Sub

    Private Sub lblProceed_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
        CType(sender, Label).Image = lblButtonNormal.Image
    End Sub

    Private Sub lblProceed_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
        CType(sender, Label).Image = lblButtonPressed.Image
    End Sub

    Private Sub Label2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseEnter, picLeftArrow.MouseUp
        CType(sender, PictureBox).Image = lblLeftArrowActive.Image
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseLeave
        CType(sender, PictureBox).Image = lblLeftArrowNormal.Image
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeftArrow.MouseDown
        CType(sender, PictureBox).Image = lblLeftArrowPressed.Image
    End Sub

    Private Sub RightArrow_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseEnter, picRightArrow.MouseUp
        CType(sender, PictureBox).Image = lblRightArrowActive.Image
    End Sub

    Private Sub RightArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseLeave
        CType(sender, PictureBox).Image = lblRightArrowNormal.Image
    End Sub

    Private Sub RightArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRightArrow.MouseDown
        CType(sender, PictureBox).Image = lblRightArrowPressed.Image
    End Sub

    Private Sub btnStepDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.Click
        AppHelpers.StartPlayback()
        Dim tempValue As Long
        ' Strips the " Rub" suffix and separators, so "1,250,000 Rub" parses to 1250000;
        ' unparsable text leaves 0.
        Long.TryParse(lblValue.Text.Replace(" Rub", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty), tempValue)
        ' An amount of 0, or text that cannot be parsed, is left unchanged; any other amount is
        ' lowered by one step.
        If tempValue = 0 Then Exit Sub
        tempValue = tempValue - 50000
        Value = tempValue
    End Sub
    Private Sub btnStepUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.Click
        AppHelpers.StartPlayback()
        Dim tempValue As Long
        Long.TryParse(lblValue.Text.Replace(" Rub", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty), tempValue)
        ' Example: with MaxValue 1,000,000 an amount of 980,000 stays put, because 1,030,000 is
        ' over the bound; the setter still runs and refreshes the probability.
        If tempValue + 50000 <= MaxValue Then tempValue = tempValue + 50000
        Value = tempValue
    End Sub


    Public Property Value() As Long
        Get
            Dim tempValue As Long
            Long.TryParse(lblValue.Text.Replace(" Rub", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty), tempValue)
            Return tempValue
        End Get
        Set(ByVal Value As Long)
            ' The invariant culture's N0 format groups digits with commas, for example 1250000
            ' becomes "1,250,000 Rub", which the parsers strip again.
            lblValue.Text = Value.ToString("N0", System.Globalization.CultureInfo.InvariantCulture) & " Rub"
            ' The label text is written first because the calculation reads the amount back
            ' through the Value getter.
            lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", CalculateProbabilityPercentage.ToString)
        End Set
    End Property

    ''' <summary>
    ''' A double click also raises Click, so a fast double click steps twice.
    ''' </summary>
    Private Sub picRightArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.DoubleClick
        btnStepUp_Click(sender, e)
    End Sub

    Private Sub picLeftArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.DoubleClick
        btnStepDown_Click(sender, e)
    End Sub

    Private Function CalculateProbabilityPercentage() As Integer

        Dim result As Double
        Dim fHasValue As Boolean
        Dim tempHeroLevel As Integer
        With GameState.GameVariables

            ' Volunteers3 and Volunteers4 are scaled by the own-to-target Totals ratio and by 0.8,
            ' then one point per 50,000 rubles is added, and the sum is scaled by ID7/80; five
            ' times the difference between own and enemy incident counts is then added. Example:
            ' 10 volunteers, equal Totals, 100,000 rubles, ID7 80, incidents 2 and 1 give
            ' (8+2)*1+5 = 15.
            result = ((.GetValue("Volunteers3", 0, 0, 0) + .GetValue("Volunteers4", 0, 0, 0)) * (.GetValue("Totals", 0, 0, 0) / GameState.TargetVariables.GetValue("Totals", 0, 0, 0)) * 0.8 + Me.Value / 50000) * (.GetValue("ID7", 0, 0, 0) / 80) + (1 + Database.ExecuteInt("QUERY_ASSASSINATION_INCIDENTS_OWN " & CStr(.GetValue("Country", 0, 0, 0)), Nothing) - (1 + Database.ExecuteInt("QUERY_ASSASSINATION_INCIDENTS_ENEMY " & CStr(GameState.TargetVariables.GetValue("Country", 0, 0, 0)), Nothing))) * 5

            ' The defense bonus is added only when the player's side governs the selected country
            ' and the target's Volunteers15 is null or cannot be read.
            If CInt(GameState.Session.GetPlayerSide()) = My.Forms.frmGame.SelectedCountry.Government Then
                Try
                    If Not GameState.TargetVariables.GetNullableValue("Volunteers15", 0, 0, 0).HasValue Then
                        fHasValue = False
                    Else
                        fHasValue = True
                    End If
                Catch ex As Exception
                    fHasValue = False
                End Try
                If Not fHasValue Then
                    result += Database.ExecuteInt("QUERY_DEFENSE", Nothing)
                End If
            End If

        End With

        If fWeAreTryingToAssassinateAHero Then
            Try
                ' A failing query counts as level 0, so no hero penalty is applied.
                tempHeroLevel = Database.ExecuteInt("QUERY_HERO_LEVEL", Nothing)
            Catch ex As Exception
                tempHeroLevel = 0
            End Try
            result -= tempHeroLevel
        End If

        ' Clamps the result to 1..100, so -7 becomes 1 and 130 becomes 100.
        If result > 100 Then result = 100
        If result < 1 Then result = 1

        ' A side effect of the calculation: the message label is hidden only at the 100 cap.
        If result = 100 Then
            lblMessage.Visible = False
        Else
            lblMessage.Visible = True
        End If

        CurrentProbability = result

        ' CInt rounds half to even, so 42.5 shows as 42 while CurrentProbability keeps 42.5.
        Return CInt(result)

    End Function


End Class
