''' <summary>
''' Lets the player choose an amount of money for a covert action against the selected country and
''' shows the resulting chance of success before they proceed or cancel. A caller sets SabotageType
''' and MaxValue, then calls CreateDialog, which fills the labels, computes a first probability and
''' shows the form modally; afterwards the caller reads DialogResult, Value and CurrentProbability.
''' The arrow picture boxes step Value by 50,000, and every assignment to Value reruns
''' CalculateProbability. CalculateProbability first resolves Target through
''' DetermineSabotageTarget, so Target stays -1 until the first calculation. Dragging anywhere on
''' the form moves it, and the labels and arrows swap images to act as buttons.
''' </summary>
Public Class frmMoneyAllocationForSabotageDialog

    ''' <summary>
    ''' Negated click point inside the form, set on MouseDown and added to the screen cursor
    ''' position while dragging.
    ''' </summary>
    Private mouse_location As Point
    Private cursor_x As Int32
    Private cursor_y As Int32

    Private dialogWidth As Integer = 203


    ''' <summary>
    ''' Last probability from CalculateProbability, capped at 100 and stored before the trend
    ''' adjustment used for Target 2.
    ''' </summary>
    Public CurrentProbability As Double
    ''' <summary>
    ''' Upper limit for the right arrow; while it stays 0 the amount can never be raised.
    ''' </summary>
    Public MaxValue As Integer
    ''' <summary>
    ''' Selects which probability text the Value setter and CalculateProbability produce.
    ''' </summary>
    Dim Target As Integer = -1

    ''' <summary>
    ''' Compared against fixed strings in DetermineSabotageTarget; any other value leaves Target as
    ''' it was.
    ''' </summary>
    Public SabotageType As String

    ''' <summary>
    ''' The query text before and after the adviser rank in DetermineSabotageTarget. It did not
    ''' survive decompilation, so these hold none.
    ''' </summary>
    Private rank_data, rank_currency_holder_of_office As String

    ''' <summary>
    ''' Keys of the acting agent's stats read in CalculateProbability. Their text did not survive
    ''' decompilation, so these hold none.
    ''' </summary>
    Private p_ap_advisor_bodyguard_minister_int, p_ap_covert_operations_int, p_ap_advisor_head_of_intelligence_int, p_ap_sabotage_int, p_ap_evil_int As String


    Public Sub New()
        InitializeComponent()
        ' Starts a drag; MouseMove relies on the offset stored by this handler.
        AddHandler Me.MouseDown, AddressOf frmMoneyAllocationForSabotageDialog_MouseDown
    End Sub

    Private Sub frmMoneyAllocationForSabotageDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Enter and Escape reuse the click handlers, which ignore their arguments, so passing
        ' Nothing is enough.
        Select Case e.KeyCode
            Case Keys.Return
                lblProceed_Click(Nothing, Nothing)
            Case Keys.Escape
                lblCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Bepaal of het gaat om infiltratie, moord of revolutie
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DetermineSabotageTarget()
        Dim adviserRank As String = String.Empty
        If SabotageType = "Infiltration" Then
            adviserRank = "Head of Intelligence"
        ElseIf SabotageType = "Assassination" Then
            adviserRank = "Bodyguard"
        ElseIf SabotageType = "Sabotage" Then
            adviserRank = "Propagandist"
        ElseIf SabotageType = "ExtraMilitaryAdviser" Then
            adviserRank = "Political Adviser"
        End If

        ' Only the four adviser types query the database, and the returned integer for the
        ' selected country becomes Target.
        If adviserRank <> String.Empty Then
            Target = Database.ExecuteInt(rank_data & adviserRank & rank_currency_holder_of_office & My.Forms.frmGame.SelectedCountry.ID, Nothing)
        End If

        ' Revolution sets Target without a query.
        If SabotageType = "Revolution" Then
            Target = 3
        End If
    End Sub


    ''' <summary>
    ''' initialiseren
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMoneyAllocationForSabotageDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps a caption already set by CreateDialog and falls back to the OK text only when none
        ' was given.
        If lblProceed.Text = String.Empty Then
            lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        End If

        ' Re-assigning Value runs the setter, which refreshes lblValue and, once Target is 1, 2 or
        ' 3, the probability text.
        Value = Value

        ' Fixed offset from the game window, e.g. a game window at (100, 50) puts the dialog at
        ' (285, 330).
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmMoneyAllocationForSabotageDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Example: a click at (30, 10) inside the form stores (-30, -10); a cursor later at screen
        ' (500, 400) puts the form at (470, 390), keeping the clicked spot under the cursor.
        mouse_location = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' muis verplaatsen zodat ook klikken op andere delen van het venster mogelijk zijn
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmUpgradeChoiceDialog_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        cursor_x = e.X
        cursor_y = e.Y
        ' Repaints the whole form on every mouse move, even without a button held.
        Me.Refresh()

        ' Uses Control.MousePosition because it is in screen coordinates, while e.X and e.Y are
        ' relative to the form.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim p As Point = Control.MousePosition
            p.Offset(mouse_location.X, mouse_location.Y)
            Me.Location = p
        End If
    End Sub

    Public Function GetTitleLabel() As Label
        Return lblTitle
    End Function

    Public Function GetCancelLabel() As Label
        Return lblCancel
    End Function

    ''' <summary>
    ''' Create OK dialog
    ''' </summary>
    ''' <param name="message">text message</param>
    ''' <remarks></remarks>
    Public Sub CreateOKDialog(ByVal message As String)
        ' Sets only the message and computes no probability; ShowDialog blocks until the form
        ' closes.
        lblMessage.Text = message
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal value_label_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        lblTitle.Text = caption
        lblMessage.Text = message
        lblValue.Text = value_label_text
        lblProceed.Text = button_caption

        ' Gives the probability text the same font as the title.
        If (big_fonts) Then
            lblProbability.Font = lblTitle.Font
        End If

        ' Fills the "%%%%" placeholder with CalculateProbability's result: a number for most
        ' targets, a phrase for Target 1. This call also resolves Target, so later Value changes
        ' update the text.
        lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", CalculateProbability())

        ' Blocks until closed; Load then runs and re-assigns Value.
        Me.ShowDialog()
    End Sub

    Private Sub lblProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCancel.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' MouseUp also restores the hover image, because the cursor is still over the label after
    ''' release.
    ''' </summary>
    Private Sub ChangeLabelToMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCancel.MouseEnter, lblProceed.MouseEnter, lblProceed.MouseUp, lblCancel.MouseUp
        CType(sender, Label).Image = lblButtonActive.Image
    End Sub

    Private Sub ChangeLabelToMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.MouseLeave, lblCancel.MouseLeave
        CType(sender, Label).Image = lblButtonNormal.Image
    End Sub

    Private Sub ChangeLabelToMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown
        CType(sender, Label).Image = lblButtonPressed.Image
    End Sub

    Private Sub ChangePictureboxToMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseEnter, picLeftArrow.MouseUp
        CType(sender, PictureBox).Image = lblLeftArrowActive.Image
    End Sub

    Private Sub ChangePictureboxToMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.MouseLeave
        CType(sender, PictureBox).Image = lblLeftArrowNormal.Image
    End Sub

    Private Sub ChangePictureboxToMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeftArrow.MouseDown
        CType(sender, PictureBox).Image = lblLeftArrowPressed.Image
    End Sub

    Private Sub ChangeRightPictureboxToMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseEnter, picRightArrow.MouseUp
        CType(sender, PictureBox).Image = lblRightArrowActive.Image
    End Sub

    Private Sub ChangeRightPictureboxToMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.MouseLeave
        CType(sender, PictureBox).Image = lblRightArrowNormal.Image
    End Sub

    Private Sub ChangeRightPictureboxToMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRightArrow.MouseDown
        CType(sender, PictureBox).Image = lblRightArrowPressed.Image
    End Sub

    Private Sub casher_Left_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.Click
        AppHelpers.StartPlayback()
        ' The amount stops at exactly zero; otherwise each click subtracts 50,000.
        If (_value = 0) Then
            Return
        End If
        _value = _value - 50000
        ' Assigning through the property refreshes the amount and probability labels.
        Value = _value
    End Sub

    Private Sub casher_Right_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.Click
        AppHelpers.StartPlayback()
        ' Example: with MaxValue 120,000 the amount goes 0, 50,000, 100,000, then stays because
        ' 150,000 exceeds the limit.
        If ((_value + 50000) <= MaxValue) Then
            _value = _value + 50000
        End If
        Value = _value
    End Sub

    ''' <summary>
    ''' Backing field, starting at 0; the arrow handlers change it directly and then push it through
    ''' Value.
    ''' </summary>
    Dim _value As Long

    Property Value() As Long
        Get
            Return _value
        End Get
        Set(ByVal value As Long)
            _value = value
            ' The format adds group separators from the current culture, so 150000 shows as
            ' "150,000 €" under an English culture.
            lblValue.Text = value.ToString("#,##0") & " €"
            ' A Target other than 1, 2 or 3, such as the initial -1,
            ' leaves the probability text unchanged.
            Select Case Target
                Case 1
                    ' Cases 1 and 3 use the Probability message and case 2 uses message 92; each
                    ' reruns CalculateProbability, which resolves Target again.
                    lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", CalculateProbability())
                Case 2
                    lblProbability.Text = MessageText.GetMessage(CType(92, MessageText.MessageCode)).Replace("%%%%", CalculateProbability())
                Case 3 ' pro-humans
                    lblProbability.Text = MessageText.GetMessage(MessageText.MessageCode.Probability).Replace("%%%%", CalculateProbability())
            End Select
        End Set
    End Property

    ''' <summary>
    ''' A fast double-click raises DoubleClick instead of a second Click, so this makes the second
    ''' click step the amount as well.
    ''' </summary>
    Private Sub casher_Left_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLeftArrow.DoubleClick
        casher_Left_Click(sender, e)
    End Sub

    Private Sub casher_Right_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRightArrow.DoubleClick
        casher_Right_Click(sender, e)
    End Sub

    Private Function CalculateProbability() As String
        ' Target must be resolved before the Select below; this re-queries the database on each
        ' calculation.
        DetermineSabotageTarget()

        Dim x As Double
        With GameState.GameVariables
            ' Example: values 10, 10, 10, 5 and 80 with Value 100,000 give (15 + 10 + 10) / 2.5 =
            ' 14, plus 10, plus 2 = 26, times 80 / 80 = 26; each 50,000 adds one point before the
            ' multiplier.
            x = ((.GetValue(p_ap_advisor_bodyguard_minister_int, 0, 0, 0) * 1.5 _
                    + .GetValue(p_ap_covert_operations_int, 0, 0, 0) + .GetValue(p_ap_advisor_head_of_intelligence_int, 0, 0, 0)) / 2.5 _
                    + .GetValue(p_ap_sabotage_int, 0, 0, 0) * 2 _
                    + Value / 50000) * (.GetValue(p_ap_evil_int, 0, 0, 0) / 80)
        End With

        ' Only an upper cap is applied here.
        If (x > 100) Then
            x = 100
        End If

        ' Above 99 the message and right arrow are hidden, so no more money can be added.
        If (x > 99) Then
            lblMessage.Visible = False
            picRightArrow.Visible = False
        Else
            lblMessage.Visible = True
            picRightArrow.Visible = True
        End If


        CurrentProbability = x

        Select Case Target
            Case 1
                ' Target 1 returns a text band instead of a number: up to 20, 40, 60 or 80, or
                ' above 80; e.g. 26 gives message 220.
                Select Case x
                    Case Is <= 20
                        Return MessageText.GetMessage(CType(219, MessageText.MessageCode))

                    Case 20.00001 To 40
                        Return MessageText.GetMessage(CType(220, MessageText.MessageCode))

                    Case 40.00001 To 60
                        Return MessageText.GetMessage(CType(221, MessageText.MessageCode))

                    Case 60.00001 To 80
                        Return MessageText.GetMessage(CType(222, MessageText.MessageCode))

                    Case Is > 80
                        Return MessageText.GetMessage(CType(223, MessageText.MessageCode))
                End Select
            Case 2
                ' Example: 26 becomes 20.8 and returns "21" on a falling trend, or 31.2 and "31"
                ' on a rising one; CInt rounds halves to even, so 20.5 gives "20".
                Select Case GameState.LastHalfTrend
                    Case -2, -1
                        x = x * 0.8
                        If (x < 0) Then
                            x = 0
                        End If
                    Case 0
                        ' niets veranderen aangezien dit normaal is
                    Case 1, 2
                        x = x * 1.2
                        If (x > 100) Then
                            x = 100
                        End If
                End Select
                Return CStr(CInt(x))
            Case 3
                Return CStr(CInt(x))
        End Select
        ' Reached for any Target other than 1, 2 or 3, including -1, and returns the rounded
        ' value.
        Return CStr(CInt(x))
    End Function
End Class
