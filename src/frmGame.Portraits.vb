' Manages the portrait picture boxes on the game form: it blanks and repaints a fixed set of
' twenty panels, plays a short animated sprite across the form, and handles clicks and hovers on
' executive and agent portraits. A click on a filled executive portrait selects it and fills the
' detail page from the RecordSet stored in the portrait's Tag. It then adds the portrait's choice
' labels. When _assassinationMode is set and the portrait belongs to the other side, the click
' goes on to a funding dialog, a random roll, database updates and a replayed map click. The hover
' handlers read the same _assassinationMode, _canSelectAlly and _canSelectRival flags to decide
' when to show the custom cursor, and the leave handlers put the default cursor back.
Partial Public Class frmGame
    Inherits Form

    ''' <summary>
    ''' Sets Image to Nothing on twenty panels, so every one of them shows empty afterwards. The
    ''' list and its order match RefreshPortraits, so a panel added to one method usually belongs in
    ''' the other as well.
    ''' </summary>
    Private Sub ClearPortraits()
        GetPicturePanel08().Image = Nothing
        GetPicturePanel15().Image = Nothing
        GetPicturePanel23().Image = Nothing
        GetPicturePanel12().Image = Nothing
        GetPicturePanel16().Image = Nothing
        GetPicturePanel19().Image = Nothing

        GetPicturePanel06().Image = Nothing
        GetPicturePanel04().Image = Nothing
        GetPicturePanel21().Image = Nothing
        GetPicturePanel13().Image = Nothing
        GetPicturePanel14().Image = Nothing
        GetPicturePanel09().Image = Nothing
        GetPicturePanel22().Image = Nothing
        GetPicturePanel05().Image = Nothing
        GetPicturePanel11().Image = Nothing
        GetPicturePanel18().Image = Nothing
        GetPicturePanel07().Image = Nothing

        GetPicturePanel17().Image = Nothing
        GetPicturePanel10().Image = Nothing
        GetPicturePanel20().Image = Nothing

    End Sub
    ''' <summary>
    ''' Forces an immediate repaint of the same twenty panels that ClearPortraits blanks, in the
    ''' same order.
    ''' </summary>
    Private Sub RefreshPortraits()
        GetPicturePanel08().Refresh()
        GetPicturePanel15().Refresh()
        GetPicturePanel23().Refresh()
        GetPicturePanel12().Refresh()
        GetPicturePanel16().Refresh()
        GetPicturePanel19().Refresh()

        GetPicturePanel06().Refresh()
        GetPicturePanel04().Refresh()
        GetPicturePanel21().Refresh()
        GetPicturePanel13().Refresh()
        GetPicturePanel14().Refresh()
        GetPicturePanel09().Refresh()
        GetPicturePanel22().Refresh()
        GetPicturePanel05().Refresh()
        GetPicturePanel11().Refresh()
        GetPicturePanel18().Refresh()
        GetPicturePanel07().Refresh()

        GetPicturePanel17().Refresh()
        GetPicturePanel10().Refresh()
        GetPicturePanel20().Refresh()

    End Sub
    ''' <summary>
    ''' Draws a 96x96 composite straight onto the form's surface 116 times, moving it up-left by 3
    ''' px horizontally and down by 1 px per step. It blocks the UI thread for at least 116 × 50 ms,
    ''' about 5.8 seconds, and lets other messages through with DoEvents between frames.
    ''' </summary>
    Private Sub PlayIntroAnimation()
        Dim frame As Bitmap
        Dim xtheGraphics As Graphics
        Dim neonFrame As Integer
        neonFrame = 0

        ' Drawing goes through a Graphics tied to the form's window handle rather than a Paint
        ' event. What is drawn here is not kept, so any repaint of the form draws over it.
        xtheGraphics = System.Drawing.Graphics.FromHwnd(Me.Handle)
        ' One reusable 96x96 buffer: each pass overwrites it with a background crop and then the
        ' neon overlay before it is copied to the form.
        frame = New Bitmap(96, 96)

        ' The range 0 to 115 gives 116 frames. The destination runs from (400,200) at xi=0 to
        ' (55,315) at xi=115.
        For xi As Integer = 0 To 115
            Dim currentg As Graphics = System.Drawing.Graphics.FromImage(frame)
            ' The crop from RandomisedExecutivesImage starts at (400-3xi, 160+xi), which is 40 px
            ' above the destination point used on the form. At xi=10, for example, the crop starts
            ' at (370,170) while the frame is drawn at (370,210).
            currentg.DrawImage(GameState.RandomisedExecutivesImage, New Rectangle(0, 0, 96, 96), 400 - xi * 3, 200 + xi * 1 - 40, 96, 96, GraphicsUnit.Pixel)

            Dim theBarrageWrittenOnCurrentG As Graphics = System.Drawing.Graphics.FromImage(frame)
            ' Selects a 96-px-wide cell of ExecutivesNeonImage by its column: neonFrame 3 reads
            ' source x = 288. The strip therefore needs at least 8 × 96 = 768 px of width for
            ' neonFrame values up to 7.
            theBarrageWrittenOnCurrentG.DrawImage(GameState.ExecutivesNeonImage, New Rectangle(0, 0, 96, 96), 96 * neonFrame, 0, 96, 96, GraphicsUnit.Pixel, GameState.NeonAttributes)

            ' Copies the finished buffer to the form at the moving position, applying
            ' NeonAttributes a second time at this step.
            xtheGraphics.DrawImage(frame, New Rectangle(400 - xi * 3, 200 + xi * 1, 96, 96), 0, 0, 96, 96, GraphicsUnit.Pixel, GameState.NeonAttributes)
            currentg.Dispose() : theBarrageWrittenOnCurrentG.Dispose()
            ' The sleep sets the frame rate. DoEvents then processes pending input and paint
            ' messages, so other handlers can run in the middle of the animation.
            System.Threading.Thread.Sleep(50)
            Application.DoEvents()

            ' The cell index runs 0,1,…,7 and then wraps to 1, not 0, so cell 0 appears only on
            ' the first pass and cells 1 to 7 repeat after that.
            neonFrame = neonFrame + 1
            If neonFrame = 8 Then neonFrame = 1
        Next
        xtheGraphics.Dispose() : frame.Dispose()
    End Sub

    ''' <summary>
    ''' Shared click handler for the six executive portraits. It returns early on an empty slot,
    ''' shows the executive's details and choice labels, and in assassination mode runs the whole
    ''' funded attempt against an opposing executive.
    ''' </summary>
    Private Sub OnPortraitClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picKissinger.Click, picPope.Click, picHoover.Click, picFidel.Click, _
        picMao.Click, picChe.Click
        Dim picture As PictureBox
        Dim executive As RecordSet
        Dim executiveSide As GameState.PlayerSide
        Dim countryLabel As Label
        Dim penalty As Integer
        Dim dialog As frmMoneyAllocationForAssassinationDialog
        Dim xBribeProbability As Double
        Dim roll As Integer

        picture = CType(sender, PictureBox)
        ' An empty portrait slot has no Image, and the click is ignored before any sound,
        ' selection or page change happens.
        If picture.Image Is Nothing Then Exit Sub

        AppHelpers.StartPlayback()

        ' Selection order: all twenty panels are repainted first, and only the selected unit is
        ' repainted again after _hasSelection is set to True.
        SetSelectedUnit(picture)

        RefreshPortraits()

        _hasSelection = True
        GetSelectedUnit().Refresh()

        ' The portrait's Tag must hold the executive's RecordSet. The side field read from it is
        ' cast straight to PlayerSide and defaults to 0 when the field is missing.
        executive = CType(picture.Tag, RecordSet)
        executiveSide = CType(executive.GetIntValue(StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)

        GetGameNavigator().SelectedPage = GetPage17()

        ' Choice labels from an earlier click may sit on either of two pages, so each label is
        ' removed from both. The list is then emptied before new labels are added below.
        For Each countryLabel In _countryLabels
            GetPage17().Controls.Remove(countryLabel)
            GetGamePage02().Controls.Remove(countryLabel)
        Next
        _countryLabels.Clear()

        ' Reset on every click before any choice label is added, so each click starts from the
        ' same offset.
        _panelOffset = 245

        GetPictureBox33().Image = picture.Image
        GetLabel21().Text = MessageText.GetMessage(MessageCode.Ability)
        GetLabel20().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820920136), 0, 0, String.Empty)
        GetLabel192().Text = MessageText.GetMessage(MessageCode.Origin)
        GetLabel18().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820940486), 0, 0, String.Empty)
        GetLabel302().Text = MessageText.GetMessage(MessageCode.CoupEffect)
        GetLabel29().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820908054), 0, 0, String.Empty)
        GetLabel31().Text = MessageText.GetMessage(MessageCode.Group)
        GetLabel282().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820940500), 0, 0, String.Empty)
        ' The label text comes from a scalar query built by appending one of the executive's
        ' string fields to a fixed query prefix.
        GetLabel24().Text = CStr(Database.ExecuteScalar(StringTable.GetString(-820919715) & DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
        GetLabel23().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820934428), 0, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageCode.Damage).ToLower
        GetActionNameLabel().Text = MessageText.GetMessage(MessageCode.ActionName)
        GetLabel22().Text = DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820932775), 0, 0, String.Empty)
        GetReplaceLabel().Text = MessageText.GetMessage(MessageCode.CanReplace)
        ' Shows the localised Yes or No text for a boolean field that defaults to False when it is
        ' missing.
        GetLabel26().Text = CStr(IIf(DataSetValues.GetBoolOrDefault(executive, StringTable.GetString(-820939510), 0, 0, False), MessageText.GetMessage(MessageCode.Yes), MessageText.GetMessage(MessageCode.No)))

        ' Choice labels are built only when this field equals exactly 1. For any other value,
        ' including the default 0, no labels are added and the option area stays empty after the
        ' clear above.
        If DataSetValues.GetIntOrDefault(executive, StringTable.GetString(-820932475), 0, 0, 0) = 1 Then
            ' Every condition must hold for the True branch: the player is on the Cia side,
            ' IsStateActive passes, and two integer fields are both above 0. If either field is 0
            ' or missing, the Else branch runs instead.
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cia AndAlso IsStateActive(executive) AndAlso DataSetValues.GetIntOrDefault(executive, StringTable.GetString(-820918069), 0, 0, 0) > 0 AndAlso DataSetValues.GetIntOrDefault(executive, StringTable.GetString(-820934428), 0, 0, 0) > 0 Then
                ' Both branches add the same six options in the same order and differ only in the
                ' Boolean passed. The Radio entry is the only one that also depends on a random
                ' check.
                AddChoiceLabel(GameState.OptionId.AutoAssassination, True)
                AddChoiceLabel(GameState.OptionId.CoupOpposition, True)
                AddChoiceLabel(GameState.OptionId.Propaganda, True)
                AddChoiceLabel(GameState.OptionId.InciteViolence, True)
                AddChoiceLabel(GameState.OptionId.Assassination, True)
                If IsRandomRollPassed(executive) Then
                    AddChoiceLabel(GameState.OptionId.Radio, True)
                Else
                    AddChoiceLabel(GameState.OptionId.Radio, False)
                End If
            Else
                AddChoiceLabel(GameState.OptionId.AutoAssassination, False)
                AddChoiceLabel(GameState.OptionId.CoupOpposition, False)
                AddChoiceLabel(GameState.OptionId.Propaganda, False)
                AddChoiceLabel(GameState.OptionId.InciteViolence, False)
                AddChoiceLabel(GameState.OptionId.Assassination, False)
                AddChoiceLabel(GameState.OptionId.Radio, False)
            End If
        End If

        ' Builds this label from a query prefix plus the same field that gates the option list
        ' above, so it is set whether or not options were added.
        GetLabel502().Text = Database.ExecuteScalar(StringTable.GetString(-820940511) & DataSetValues.GetStringOrDefault(executive, StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing).ToString

        ' The rest runs only in assassination mode. Clicking a portrait of the player's own side
        ' clears the mode and returns, so one click on a friendly portrait cancels the attempt.
        If _assassinationMode Then
            If GameState.Session.GetPlayerSide() <> executiveSide Then
                ' The player's side is appended as an integer to the query, and the result becomes
                ' the dialog's MaxValue, the upper limit on what can be allotted.
                penalty = Database.ExecuteInt(StringTable.GetString(-820919328) & CInt(GameState.Session.GetPlayerSide()), Nothing)

                ' SelectedExecutive is set before the dialog opens, and all the outcome code
                ' further down reads the target through it rather than through the local variable.
                GameState.SelectedExecutive = executive
                dialog = New frmMoneyAllocationForAssassinationDialog

                With dialog
                    .fWeAreTryingToAssassinateAHero = True
                    .MaxValue = penalty
                    .GetDonationLabel().Text = MessageText.GetMessage(MessageCode.DonationPrompt)
                    .CreateDialog(MessageText.GetMessage(MessageCode.AssassinationTitle), MessageText.GetMessage(MessageCode.AssassinationPrompt), StringTable.GetString(-820940428), MessageText.GetMessage(MessageCode.Ok), False)

                    ' The success chance is read from the dialog right after CreateDialog returns
                    ' and is then used as a percentage against rolls of 1 to 100.
                    xBribeProbability = .CurrentProbability
                End With

                ' Only OK spends money and resolves the attempt. Cancel returns below with
                ' _assassinationMode still True, so the next portrait click starts another
                ' attempt.
                If dialog.DialogResult = Windows.Forms.DialogResult.OK Then
                    roll = AppHelpers.RandomBetween(1, 100)

                    ' Deducts the amount entered in the dialog from the player's side, then
                    ' refreshes that side's country statistics before the roll is resolved.
                    Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CInt(GameState.Session.GetPlayerSide()), CInt(dialog.Value))
                    UpdateCountryStats(GameState.Session.GetPlayerSide())

                    _assassinationMode = False

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820932348)}))

                    ' Steps _fontHeight through 1 to 7: after 7 it goes to 8 and is reset to 1 at
                    ' once.
                    _fontHeight = _fontHeight + 1
                    If _fontHeight > 7 Then _fontHeight = 1
                    ' Success is roll ≤ xBribeProbability. With a probability of 60, any roll from
                    ' 1 to 60 succeeds and 61 to 100 fails.
                    If roll <= xBribeProbability Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820934084)}))
                        Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)

                        Dim xHumanRightsViolationBonusToCia As Double
                        Dim xCIAEscalatedMessagePopularUK As Double
                        Dim xOldAutoAssassinations As Integer

                        ' These three values are read from GameState.GameVariables, while the
                        ' event text and the field updates below use SelectedExecutive.
                        xHumanRightsViolationBonusToCia = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0#)
                        xCIAEscalatedMessagePopularUK = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0#)
                        xOldAutoAssassinations = GameState.GameVariables.GetIntValue(StringTable.GetString(-820918069), 0, 0, 0)

                        ' Both values go up by a tenth of the failure chance and are capped at 99.
                        ' With p=60 each rises by 4, so 96 becomes 99 rather than 100.
                        xHumanRightsViolationBonusToCia = xHumanRightsViolationBonusToCia + ((100.0# - xBribeProbability) / 10.0#)
                        If xHumanRightsViolationBonusToCia > 99 Then xHumanRightsViolationBonusToCia = 99
                        xCIAEscalatedMessagePopularUK = xCIAEscalatedMessagePopularUK + ((100.0# - xBribeProbability) / 10.0#)
                        If xCIAEscalatedMessagePopularUK > 99 Then xCIAEscalatedMessagePopularUK = 99
                        ' The counter drops by one but never below zero, so a value of 0 stays 0.
                        xOldAutoAssassinations = xOldAutoAssassinations - 1
                        If xOldAutoAssassinations < 0 Then xOldAutoAssassinations = 0

                        ' CInt rounds half to even when the values are formatted into the update,
                        ' so 97.5 is stored as 98 and 96.5 as 96.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(xHumanRightsViolationBonusToCia), CInt(xCIAEscalatedMessagePopularUK), xOldAutoAssassinations, GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934108), GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)

                        Dim xnewaa As Integer
                        xnewaa = GameState.SelectedExecutive.GetIntValue(StringTable.GetString(-820935478), 0, 0, 0)
                        ' The event id is taken from a field of the target executive, and the
                        ' array supplies alternating placeholder and replacement strings for the
                        ' event text.
                        ShowSpecialEvent(xnewaa, GameState.SelectedExecutive.GetIntValue(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935431), GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        ResetBoardView()

                        ' When this scalar query returns -2, a small dialog is shown with an image
                        ' loaded from a path under the current working directory, and then a
                        ' stored procedure is run.
                        If Database.ExecuteInt(StringTable.GetString(-820919227), Nothing) = -2 Then
                            AppHelpers.ShowSmallDialog(Database.ExecuteString(StringTable.GetString(-820940434), Nothing), Database.ExecuteString(StringTable.GetString(-820940384), Nothing), MessageText.GetMessage(MessageCode.Ok), False, Image.FromFile(AppHelpers.CombinePaths(New String() {Environment.CurrentDirectory, StringTable.GetString(-820940534), StringTable.GetString(-820940258)})))
                            Database.ExecuteProcedure(StringTable.GetString(-820940276), New String() {})
                        End If
                    Else
                        ' On a failed attempt this statement runs before the second roll, so it
                        ' applies whichever of the three outcomes follows.
                        Database.ExecuteInTransaction(StringTable.GetString(-820933642) & GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                        Dim xTotalMoneyGovIsOfferingToDefectionAndAssassination As Double
                        Dim xAdditionalPaymentProbabilityTenPercentOfThis As Integer

                        ' Threshold t = 100 - p plus an integer field of GameVariables. With p=60
                        ' and a field of 20, t is 60.
                        xTotalMoneyGovIsOfferingToDefectionAndAssassination = 100.0# - xBribeProbability + GameState.GameVariables.GetIntValue(StringTable.GetString(-820934428), 0, 0, 0)
                        xAdditionalPaymentProbabilityTenPercentOfThis = AppHelpers.RandomBetween(1, 100)

                        ' A fresh roll r from 1 to 100 falls into exactly one of three bands: r <
                        ' t/2, t/2 ≤ r ≤ t, or r > t. With t=60, r=25 lands in the first band, 45
                        ' in the second and 75 in the third.
                        If xAdditionalPaymentProbabilityTenPercentOfThis < (xTotalMoneyGovIsOfferingToDefectionAndAssassination / 2.0#) Then
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820934522)}))
                            ShowTurnEvent(GameState.SelectedExecutive.GetIntValue(StringTable.GetString(-820935417), 0, 0, 0), GameState.GameVariables.GetIntValue(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringValue(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetStringValue(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetStringValue(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If

                        ' Middle band: shows turn event 40 and then runs the same follow-up update
                        ' as the first band, without the first band's extra update.
                        If (xAdditionalPaymentProbabilityTenPercentOfThis <= xTotalMoneyGovIsOfferingToDefectionAndAssassination) AndAlso (xAdditionalPaymentProbabilityTenPercentOfThis >= (xTotalMoneyGovIsOfferingToDefectionAndAssassination / 2.0#)) Then
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820932348)}))
                            ShowTurnEvent(40, GameState.GameVariables.GetIntValue(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringValue(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If

                        ' Highest band. If t is 0, every roll from 1 to 100 lands here.
                        If xAdditionalPaymentProbabilityTenPercentOfThis > xTotalMoneyGovIsOfferingToDefectionAndAssassination Then
                            Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820936542)}))
                            Dim xHumanRightsViolationBonusToCia As Double
                            Dim xCIAEscalatedMessagePopularUK As Double
                            Dim xOldAutoAssassinations As Integer

                            ShowSpecialEvent(35, GameState.SelectedExecutive.GetIntValue(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringValue(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.SelectedExecutive.GetStringValue(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringValue(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            xHumanRightsViolationBonusToCia = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0#)
                            xCIAEscalatedMessagePopularUK = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0#)
                            xOldAutoAssassinations = GameState.GameVariables.GetIntValue(StringTable.GetString(-820918069), 0, 0, 0)
                            ' In this band the first value rises by a twentieth of the failure
                            ' chance, not a tenth: with p=60 it gains 2 while the second value
                            ' gains 4. Both are capped at 99, and the counter is floored at 0 as
                            ' on success.
                            xHumanRightsViolationBonusToCia = xHumanRightsViolationBonusToCia + ((100.0# - xBribeProbability) / 20.0#)
                            If xHumanRightsViolationBonusToCia > 99 Then xHumanRightsViolationBonusToCia = 99
                            xCIAEscalatedMessagePopularUK = xCIAEscalatedMessagePopularUK + ((100.0# - xBribeProbability) / 10.0#)
                            If xCIAEscalatedMessagePopularUK > 99 Then xCIAEscalatedMessagePopularUK = 99
                            xOldAutoAssassinations = xOldAutoAssassinations - 1
                            If xOldAutoAssassinations < 0 Then xOldAutoAssassinations = 0
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(xHumanRightsViolationBonusToCia), CInt(xCIAEscalatedMessagePopularUK), xOldAutoAssassinations, GameState.GameVariables.GetStringValue(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                    End If

                    ' Runs after every resolved attempt, success or failure, using the same
                    ' probability that drove the roll.
                    ApplyFatigue(GameState.GameVariables, xBribeProbability)

                    ' Sends a synthetic left click to the map handler at coordinates looked up for
                    ' SelectedCountry.ID, so the map is processed as if the user had clicked that
                    ' country.
                    OnMapClick(Nothing, New MouseEventArgs(MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & SelectedCountry.ID, Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & SelectedCountry.ID, Nothing), 0))
                ElseIf dialog.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    ' Leaves assassination mode unchanged. Any other dialog result also ends the
                    ' handler without spending money.
                    Exit Sub
                End If
            Else
                _assassinationMode = False
                Exit Sub

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the custom cursor over an executive portrait only while assassination mode is on, the
    ''' slot is filled and the executive belongs to the other side. Otherwise the cursor is left as
    ''' it is.
    ''' </summary>
    Private Sub OnPortraitHover(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picKissinger.MouseEnter, picPope.MouseEnter, picHoover.MouseEnter, picFidel.MouseEnter, _
        picMao.MouseEnter, picChe.MouseEnter
        Dim picture As PictureBox

        picture = CType(sender, PictureBox)
        If _assassinationMode AndAlso picture.Image IsNot Nothing Then
            Dim executiveSide As GameState.PlayerSide

            ' The side is read from a new RecordSet built from the Tag, and a missing field gives
            ' 0, which is then compared as a PlayerSide.
            executiveSide = CType(DataSetValues.GetIntOrDefault(New RecordSet(CType(picture.Tag, RecordSet)), StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)

            If GameState.Session.GetPlayerSide() <> executiveSide Then
                CType(sender, PictureBox).Cursor = New Cursor(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820940227)}))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always restores the default cursor on leave, whatever cursor the hover handler set.
    ''' </summary>
    Private Sub OnPortraitLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picKissinger.MouseLeave, picPope.MouseLeave, picHoover.MouseLeave, picFidel.MouseLeave, _
        picMao.MouseLeave, picChe.MouseLeave
        CType(sender, PictureBox).Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Hover handler for the fourteen agent portraits, seven roles in red and blue. Three separate
    ''' checks each switch to the custom cursor for a filled portrait of the other side: one for
    ''' ally selection, one for rival selection and one for assassination mode.
    ''' </summary>
    Private Sub UpdatePortraitCursors(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picSpyRed.MouseEnter, picSpyBlue.MouseEnter, picAssassinRed.MouseEnter, picAssassinBlue.MouseEnter, _
        picPoliticalExpertRed.MouseEnter, picPoliticalExpertBlue.MouseEnter, picTechnologyExpertRed.MouseEnter, picTechnologyExpertBlue.MouseEnter, _
        picResourceExpertRed.MouseEnter, picResourceExpertBlue.MouseEnter, picFinancialExpertRed.MouseEnter, picFinancialExpertBlue.MouseEnter, _
        picMilitaryExpertRed.MouseEnter, picMilitaryExpertBlue.MouseEnter
        Dim picture As PictureBox
        Dim executiveSide As GameState.PlayerSide

        picture = CType(sender, PictureBox)       'Cast the object back to a picbox
        ' The three checks do not exclude each other. When more than one flag is set, each passing
        ' check assigns the same cursor again.
        If _canSelectAlly AndAlso picture.Image IsNot Nothing Then
            executiveSide = CType(DataSetValues.GetIntOrDefault(New RecordSet(CType(picture.Tag, RecordSet)), StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)

            If GameState.Session.GetPlayerSide() <> executiveSide Then
                CType(sender, PictureBox).Cursor = New Cursor(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820940227)}))
            End If
        End If

        If _canSelectRival AndAlso picture.Image IsNot Nothing Then
            executiveSide = CType(DataSetValues.GetIntOrDefault(New RecordSet(CType(picture.Tag, RecordSet)), StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)
            If GameState.Session.GetPlayerSide() <> executiveSide Then
                CType(sender, PictureBox).Cursor = New Cursor(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820940227)}))
            End If
        End If

        If _assassinationMode AndAlso picture.Image IsNot Nothing Then
            executiveSide = CType(DataSetValues.GetIntOrDefault(New RecordSet(CType(picture.Tag, RecordSet)), StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)
            If GameState.Session.GetPlayerSide() <> executiveSide Then
                CType(sender, PictureBox).Cursor = New Cursor(AppHelpers.CombinePaths(New String() {GameState.ResourceDirectory, StringTable.GetString(-820940227)}))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Counterpart to UpdatePortraitCursors for the same fourteen agent boxes. It always restores
    ''' the default cursor.
    ''' </summary>
    Private Sub OnPortraitCursorReset(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles picSpyRed.MouseLeave, picSpyBlue.MouseLeave, picAssassinRed.MouseLeave, picAssassinBlue.MouseLeave, _
        picPoliticalExpertRed.MouseLeave, picPoliticalExpertBlue.MouseLeave, picTechnologyExpertRed.MouseLeave, picTechnologyExpertBlue.MouseLeave, _
        picResourceExpertRed.MouseLeave, picResourceExpertBlue.MouseLeave, picFinancialExpertRed.MouseLeave, picFinancialExpertBlue.MouseLeave, _
        picMilitaryExpertRed.MouseLeave, picMilitaryExpertBlue.MouseLeave
        CType(sender, PictureBox).Cursor = Cursors.Default
    End Sub
End Class
