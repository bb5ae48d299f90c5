' Drives the game form's turn flow: the end-of-turn sequence, a funding roll for a revolution, and
' several small UI handlers. BeginGame calls the turn-resolution helpers and database procedures
' in a fixed order. It moves a progress indicator through _animationLimit and _animationStep, then
' either shows the turn's reports or, once GameState.GameResult is decided, ends the game and
' returns to the menu. ShowRevolutionAllocation takes an amount from a dialog, rolls against the
' dialog's probability, writes the success or failure results, then refreshes stats and passes the
' target country to SimulateLeftClick. SelectPageLabel sets _baseX to the chosen label's ID, and a
' repeat click or ResetTurn clears it.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs one funding attempt. blnGameStart selects the variant. At game start it uses special
    ''' events and one set of update templates, with no counter increments and no fatigue. During
    ''' play it uses turn events, the other templates, the counter increments and ApplyFatigue.
    ''' Nothing is written unless the dialog is confirmed with OK.
    ''' </summary>
    Private Sub ShowRevolutionAllocation(ByVal blnGameStart As Boolean)

        Dim intUserMoney As Integer
        Dim cdg As frmMoneyAllocationForRevolutionDialog
        Dim sngSuccess As Double
        Dim intRandom As Integer
        Dim tCountry As RecordSet
        Dim tRivals As RecordSet
        Dim tAllies As RecordSet
        Dim tDonors As RecordSet
        Dim tOrder As RecordSet
        Dim tMembers As RecordSet
        Dim tNeighbours As RecordSet
        Dim dblStability As Double
        Dim dblSupport As Double
        Dim intUnrest As Integer
        Dim intCountryID As Integer
        Dim dblFailure As Double
        Dim intOutcome As Integer
        Dim intSupport As Integer
        Dim intRoll As Integer
        Dim i As Integer


        ' The side's available amount becomes the dialog's MaxValue, so the player cannot allocate
        ' more than this.
        intUserMoney = Database.ExecuteInt(StringTable.GetString(-820919328) & CInt(GameState.Session.GetSide()), Nothing)
        cdg = New frmMoneyAllocationForRevolutionDialog

        cdg.GetTitleLabel().Text = MessageText.GetMessage(MessageText.MessageCode.RevolutionFundingTitle)
        cdg.MaxValue = intUserMoney

        cdg.GetCancelLabel().Text = MessageText.GetMessage(MessageText.MessageCode.Cancel)

        ' DialogResult, CurrentProbability and Value are read right after this call, so the flow
        ' relies on CreateDialog returning only once the player has answered.
        cdg.CreateDialog(cdg.GetTitleLabel().Text, MessageText.GetMessage(MessageText.MessageCode.RevolutionFundingPrompt), StringTable.GetString(-820940428), MessageText.GetMessage(MessageText.MessageCode.OK), False)

        ' The chance is on a 0–100 scale and drives every later roll and bonus in this method, in
        ' both branches.
        sngSuccess = cdg.CurrentProbability

        If cdg.DialogResult = System.Windows.Forms.DialogResult.OK Then

            _currentPhase = GameState.GamePhase.Revolution

            ' A roll of 1–100 succeeds when it is at or below the chance: with a chance of 35,
            ' rolls 1 to 35 succeed, 35 outcomes in 100.
            intRandom = AppHelpers.RandomBetween(1, 100)

            If intRandom <= sngSuccess Then

                tCountry = New RecordSet(StringTable.GetString(-820935102) & SelectedCountry.ID)

                ' The success branch keys its writes on this game-variable country ID, not on
                ' SelectedCountry.
                intCountryID = GameState.GameVariables.GetInt(StringTable.GetString(-820917558), 0, 0, 0)

                Database.ExecuteInTransaction(StringTable.GetString(-820935819) & GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty) & StringTable.GetString(-820935793) & intCountryID, Nothing)
                ' Control shifts 5 points toward the player for the same row, capped at 100 on the
                ' gaining column and floored at 0 on the losing one: 97/3 becomes 100/0.
                Database.IncrementCounterCapped(GameState.GetControlColumn(intCountryID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 5, 100)
                Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(intCountryID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 5, 0)

                ' The membership handling below runs only when this lookup by country and block
                ' returns a row whose group field is nonzero.
                tOrder = New RecordSet(String.Format(StringTable.GetString(-820937637), intCountryID, GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty)))

                If tOrder.RowCount(0) > 0 AndAlso tOrder.GetInt(StringTable.GetString(-820917392), 0, 0, 0) <> 0 Then

                    tMembers = New RecordSet(StringTable.GetString(-820937591) & tOrder.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty))

                    ' Groups with two or fewer member rows get one statement on the group value
                    ' and one statement per member. Larger groups instead have a counter on the
                    ' group lowered by 1.
                    If tMembers.RowCount(0) <= 2 Then

                        Database.ExecuteInTransaction(StringTable.GetString(-820933945) & tOrder.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)

                        For i = 0 To tMembers.RowCount(0) - 1
                            Database.ExecuteInTransaction(StringTable.GetString(-820937516) & tMembers.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                        Next

                    Else

                        Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & tOrder.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)

                        For i = 0 To tMembers.RowCount(0) - 1
                            ' Each member gets its own statement, formatted with a value fetched
                            ' by a separate query on that member's group field plus the member's
                            ' ID.
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), Database.ExecuteString(StringTable.GetString(-820933961) & tMembers.GetString(StringTable.GetString(-820917392), i, 0, String.Empty), Nothing), tMembers.GetString(StringTable.GetString(-820932475), i, 0, String.Empty)), Nothing)
                        Next

                        ' Only the larger-group path then runs a statement on the order row's own
                        ' ID.
                        Database.ExecuteInTransaction(StringTable.GetString(-820937516) & tOrder.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)

                    End If

                End If

                Database.ExecuteProcedure(StringTable.GetString(-820935892))

                ' Each donor row adds its own amount to the gaining control column, capped at 100,
                ' and takes the same amount from the opposing one, floored at 0. With no donor
                ' rows, nothing changes.
                tDonors = New RecordSet(StringTable.GetString(-820937462) & intCountryID)

                If tDonors.RowCount(0) > 0 Then

                    For i = 0 To tDonors.RowCount(0) - 1
                        Database.IncrementCounterCapped(GameState.GetControlColumn(intCountryID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & tDonors.GetString(StringTable.GetString(-820937382), i, 0, String.Empty), tDonors.GetInt(StringTable.GetString(-820937399), i, 0, 0), 100)
                        Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(intCountryID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & tDonors.GetString(StringTable.GetString(-820937382), i, 0, String.Empty), tDonors.GetInt(StringTable.GetString(-820937399), i, 0, 0), 0)
                    Next

                End If

                UpdateCountryStats(AppHelpers.GetEditionType())

                ' The +1 counter adjustment is skipped at game start.
                If Not blnGameStart Then
                    Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                End If

                dblStability = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                dblSupport = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                intUnrest = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)

                ' The bonus grows as the odds shrink. With a 40 chance, stability and support each
                ' gain (100 - 40) / 10 = 6; at 100 they gain 0. Both are capped at 99, and unrest
                ' drops by one but never below 0.
                dblStability += (100 - sngSuccess) / 10
                If dblStability > 99 Then dblStability = 99

                dblSupport += (100 - sngSuccess) / 10
                If dblSupport > 99 Then dblSupport = 99

                intUnrest -= 1
                If intUnrest < 0 Then intUnrest = 0

                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820935864)))

                ' Both phases write the same three values and show event 32; they differ only in
                ' the update template and the event routine.
                If blnGameStart Then

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(dblStability), CInt(dblSupport), intUnrest, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    ShowSpecialEvent(32, 0, StringTable.GetString(-820932258), SelectedCountry.Name)

                Else

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(dblStability), CInt(dblSupport), intUnrest, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    ShowTurnEvent(32, 0, StringTable.GetString(-820932258), SelectedCountry.Name)

                End If

                ' Rivals are rows for the target country and the block opposite the player's block
                ' variable. The neighbour query further down reuses this template with the
                ' player's own block.
                tRivals = New RecordSet(String.Format(StringTable.GetString(-820936155), intCountryID, GetOppositeBlock(GameState.GameVariables.GetInt(StringTable.GetString(-820917622), 0, 0, 0))))

                If tRivals.RowCount(0) > 0 Then

                    For i = 0 To tRivals.RowCount(0) - 1

                        ' The roll is 0–99 and hits when it is below the rival's value read with
                        ' the same key as dblSupport. A value of 30 hits on rolls 0–29.
                        intRoll = AppHelpers.RandomBetween(0, 99)

                        ' A rival's country events are shown before its roll is resolved, and only
                        ' when this scalar check returns nonzero.
                        If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & tRivals.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                            ShowCountryEvents(tRivals.GetInt(StringTable.GetString(-820932475), i, 0, 0))
                        End If

                        If intRoll < tRivals.GetInt(StringTable.GetString(-820908054), i, 0, 0) Then

                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820934384)))
                            ' A hit shows event 17 naming the rival and the target country, then
                            ' runs one statement on the rival. A miss runs a different statement
                            ' and shows no event.
                            ShowTurnEvent(17, tRivals.GetInt(StringTable.GetString(-820932475), i, 0, 0), StringTable.GetString(-820932312), tRivals.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & intCountryID, Nothing))
                            Database.ExecuteInTransaction(StringTable.GetString(-820936014) & tRivals.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                        Else

                            Database.ExecuteInTransaction(StringTable.GetString(-820935992) & tRivals.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                        End If

                    Next

                End If

                ' Every ally row in the target's block gets event 179. The statement after the
                ' loop uses the same block and country ID.
                tAllies = Database.QueryDataSet(String.Format(StringTable.GetString(-820937357), GameState.GetCountryBlock(intCountryID), intCountryID), Nothing)

                With tAllies
                    For i = 0 To .RowCount(0) - 1
                        ShowSpecialEvent(179, .GetInt(StringTable.GetString(-820932475), i, 0, 0), StringTable.GetString(-820937300), .GetString(StringTable.GetString(-820920136), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & intCountryID, Nothing))
                    Next
                End With

                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937311), GameState.GetCountryBlock(intCountryID), intCountryID), Nothing)

                ResetBoardView()

                GameState.RefreshGlobals()

            Else

                ' Failure shows event 93 at game start or event 37 during play, naming the country
                ' held in the same game variable the success branch targets.
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820936277)))

                If blnGameStart Then
                    ShowSpecialEvent(93, 0, StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                Else
                    ShowTurnEvent(37, 0, StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                End If

                ' dblFailure adds a game-variable modifier to the miss chance, so it can exceed
                ' 100. A 60 chance with a modifier of 10 gives 50.
                dblFailure = 100 - sngSuccess + GameState.GameVariables.GetInt(StringTable.GetString(-820934428), 0, 0, 0)
                intOutcome = AppHelpers.RandomBetween(1, 100)

                ' With dblFailure at 50, second rolls of 1–24 during play give event 41 and two
                ' statements. At game start those low rolls fall to the next branch instead.
                If intOutcome < dblFailure / 2 AndAlso Not blnGameStart Then

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820934522)))
                    ShowTurnEvent(41, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetString(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                ElseIf intOutcome < dblFailure / 2 OrElse (intOutcome <= dblFailure AndAlso intOutcome >= dblFailure / 2) Then

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820932348)))

                    If blnGameStart Then

                        ' The game-start path of event 40 reads a different name field and writes
                        ' with a different statement template than the in-play path.
                        ShowSpecialEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937195), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                    Else

                        ShowTurnEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                    End If

                End If

                ' Rolls above dblFailure soften the failure. With a 60 chance, stability rises by
                ' (100 - 60) / 20 = 2 and support by 4, each capped at 99, and unrest drops by one
                ' to no lower than 0. If dblFailure is 100 or more, no roll reaches this.
                If intOutcome > dblFailure Then

                    ' Both branches compute identical values; only the update template differs.
                    If blnGameStart Then

                        dblStability = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                        dblSupport = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                        intUnrest = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)

                        dblStability += (100 - sngSuccess) / 20
                        If dblStability > 99 Then dblStability = 99

                        dblSupport += (100 - sngSuccess) / 10
                        If dblSupport > 99 Then dblSupport = 99

                        intUnrest -= 1
                        If intUnrest < 0 Then intUnrest = 0

                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(dblStability), CInt(dblSupport), intUnrest, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                    Else

                        dblStability = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                        dblSupport = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                        intUnrest = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)

                        dblStability += (100 - sngSuccess) / 20
                        If dblStability > 99 Then dblStability = 99

                        dblSupport += (100 - sngSuccess) / 10
                        If dblSupport > 99 Then dblSupport = 99

                        intUnrest -= 1
                        If intUnrest < 0 Then intUnrest = 0

                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(dblStability), CInt(dblSupport), intUnrest, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                    End If

                End If

                ' On failure, the selected country's control value rises by 20 and is clamped to
                ' 70–99: 40 becomes 70, and 85 becomes 99. The opposing column is written as 100
                ' minus that, so the pair always sums to 100.
                intSupport = Database.ExecuteInt(StringTable.GetString(-820937181) & GameState.GetControlColumn(CInt(SelectedCountry.ID)) & StringTable.GetString(-820937135) & SelectedCountry.ID, Nothing)
                intSupport += 20
                If intSupport < 70 Then intSupport = 70
                If intSupport > 99 Then intSupport = 99

                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), GameState.GetControlColumn(CInt(SelectedCountry.ID)), intSupport, GameState.GetOpposingControlColumn(CInt(SelectedCountry.ID)), 100 - intSupport, SelectedCountry.ID), Nothing)

                ' Same template as the rival query, but with SelectedCountry and the player's own
                ' block.
                tNeighbours = New RecordSet(String.Format(StringTable.GetString(-820936155), SelectedCountry.ID, GameState.GameVariables.GetInt(StringTable.GetString(-820917622), 0, 0, 0)))

                If tNeighbours.RowCount(0) > 0 Then

                    For i = 0 To tNeighbours.RowCount(0) - 1

                        ' The roll works as for rivals: below the row's value gives event 40 and
                        ' the first statement, otherwise event 44 and the second. Unlike the rival
                        ' loop, the country-event check comes after the roll.
                        intRoll = AppHelpers.RandomBetween(0, 99)

                        If intRoll < tNeighbours.GetInt(StringTable.GetString(-820908054), i, 0, 0) Then

                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820932348)))
                            ShowTurnEvent(40, tNeighbours.GetInt(StringTable.GetString(-820932475), i, 0, 0), StringTable.GetString(-820932312), tNeighbours.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & SelectedCountry.ID, Nothing))
                            Database.ExecuteInTransaction(StringTable.GetString(-820936014) & tNeighbours.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                        Else

                            ShowTurnEvent(44, tNeighbours.GetInt(StringTable.GetString(-820932475), i, 0, 0), StringTable.GetString(-820932312), tNeighbours.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & SelectedCountry.ID, Nothing))
                            Database.ExecuteInTransaction(StringTable.GetString(-820935992) & tNeighbours.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                        End If

                        If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & tNeighbours.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                            ShowCountryEvents(tNeighbours.GetInt(StringTable.GetString(-820932475), i, 0, 0))
                        End If

                    Next

                End If

                ' Skipped at game start. The decrement below runs in both phases, but only on
                ' failure.
                If Not blnGameStart Then
                    Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                End If

                Database.DecrementCounter(StringTable.GetString(-820918069), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)

            End If

            ' Fatigue is applied only during play, after either outcome, using the chance chosen
            ' in the dialog.
            If Not blnGameStart Then
                ApplyFatigue(GameState.GameVariables, sngSuccess)
            End If

            ' The allocated cdg.Value is deducted from a side-keyed counter whether the attempt
            ' succeeded or failed.
            Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CInt(GameState.Session.GetSide()), CInt(cdg.Value))

            UpdateCountryStats(AppHelpers.GetEditionType())

            SimulateLeftClick(GameState.GameVariables.GetInt(StringTable.GetString(-820917558), 0, 0, 0))

        End If

    End Sub


    ''' <summary>
    ''' Paint handler that draws a 40×40 selection frame only when the unit has an image and
    ''' _hasSelection is set. DebuggerStepThrough makes the debugger step over it.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub DrawSelectedFlag(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SelectedUnit.Paint

        If GetSelectedUnit().Image Is Nothing Then
        ElseIf _hasSelection = True Then

            e.Graphics.DrawImage(GameState.SelectionFrameImage, New Rectangle(0, 0, 40, 40), 0, 0, 40, 40, GraphicsUnit.Pixel, GameState.FrameAttributes)

        End If

    End Sub


    Private Sub ExpandPanel(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Sets the navigator to a fixed width of 245 pixels; no handler here narrows it again.
        CType(GetGameNavigator(), Control).Width = 245

    End Sub


    Private Sub ResetTurn(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Stops all Ogg tracks and clears _baseX, the ID SelectPageLabel stores for the
        ' highlighted label.
        SoundPlayer.StopAllOggTracks()
        _baseX = 0

    End Sub


    ''' <summary>
    ''' Processes the end of a turn. The dialog can cancel before anything is written. The
    ''' resolution helpers run before the progress-tracked procedure batch, and reports are shown
    ''' only while the game is undecided; otherwise control passes back to the menu.
    ''' </summary>
    Private Sub BeginGame(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The batch procedure list is read before the end-turn dialog, and its row count becomes
        ' the progress limit.
        Dim data As DataSet = Database.QueryDataSet(StringTable.GetString(-820942475), Nothing)
        Dim intReports As Integer = 0
        Dim intIndex As Integer
        Dim blnGameOver As Boolean

        AppHelpers.StartPlayback()

        ' Cancelling here leaves the turn unchanged.
        If ShowEndTurnDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(GameState.MediaFolder, Database.ExecuteString(StringTable.GetString(-820942458) & GameState.GetCurrentPeriod().ToString(), Nothing) & StringTable.GetString(-820907441)), True)

        ResolveMilitaryInterventions()

        Database.ExecuteProcedure(StringTable.GetString(-820942379))
        Database.ExecuteProcedure(StringTable.GetString(-820942341))

        PopulateHistory()
        ResolveTurn()
        ResolveTurnSecondary()
        ResolveTurnPrimary()

        blnGameOver = False

        ' Edition code 1 adds a step. When a queried value exceeds 49, PlayTurn(True) runs and may
        ' decide the game, and ResolveSingleEvent runs only if it did not.
        If AppHelpers.GetEditionCode() = 1 Then

            If Database.ExecuteInt(StringTable.GetString(-820919238) & Database.ExecuteString(StringTable.GetString(-820919227), Nothing), Nothing) > 49 Then
                PlayTurn(True)
                ' TriState.UseDefault marks an undecided game. Any other result skips the rest of
                ' the turn and drops to the end-game code at the bottom.
                blnGameOver = (GameState.GameResult <> TriState.UseDefault)
            End If

            If Not blnGameOver Then
                ResolveSingleEvent()
            End If

        End If

        If Not blnGameOver Then

            RunStartingActions()
            ProcessPendingBattles()
            ResolveTurn2()
            HandleIncomingAttack()
            ReportBattleOutcomes()

            ' _animationLimit holds the batch size while _animationStep advances 1, 2, 3, each
            ' followed by an invalidate of the progress image's area; resetting the limit to 0
            ' ends it. Only the first invalidate is followed by DoEvents, which lets it paint
            ' before the long batch starts.
            _animationLimit = data.Tables(0).Rows.Count
            _animationStep = 1
            Me.Invalidate(New Rectangle(_heroCount, _invalidateTop, GameState.ProgressImage.Width, GameState.ProgressImage.Height))
            Application.DoEvents()

            ' Each row names a procedure, executed in row order.
            For intIndex = 0 To data.Tables(0).Rows.Count - 1
                Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820942316), intIndex, 0, String.Empty))
            Next

            _animationStep = 2
            Me.Invalidate(New Rectangle(_heroCount, _invalidateTop, GameState.ProgressImage.Width, GameState.ProgressImage.Height))

            GenerateRandomRecords()

            _animationStep = 3
            Me.Invalidate(New Rectangle(_heroCount, _invalidateTop, GameState.ProgressImage.Width, GameState.ProgressImage.Height))

            WriteEventReport()

            _animationLimit = 0
            Me.Invalidate(New Rectangle(_heroCount, _invalidateTop, GameState.ProgressImage.Width, GameState.ProgressImage.Height))

            UpdateCountryStats(GameState.Session.GetSide())

            ' The snapshot is taken after all resolution and before any report, so it holds the
            ' finished turn.
            GameState.TurnSnapshot = GameState.CreateSnapshot()
            GameState.RefreshGlobals()

            If GameState.GameResult = TriState.UseDefault Then

                RefreshStatusText()
                Me.Refresh()

                ' When this queried value equals 12, the database file is replaced. Any exception
                ' from that is discarded, so the turn carries on.
                If Database.ExecuteInt(StringTable.GetString(-820919101), Nothing) = 12 Then
                    Try
                        AppHelpers.ReplaceDatabaseFile()
                    Catch ex As Exception
                    End Try
                End If

                LoadCountryImages()

                ' intReports counts how many of the three report calls returned True;
                ' ShowEventDialogs runs only when none did.
                If ShowPendingEvents() Then intReports += 1
                If ShowNuclearReport() Then intReports += 1
                If ShowCombatReport() Then intReports += 1

                If Not GameState.StartupEventShown Then ShowStartupEvent()

                If intReports = 0 Then ShowEventDialogs()

                Database.ExecuteProcedure(StringTable.GetString(-820942332))
                Database.ExecuteProcedure(StringTable.GetString(-820942241))

                ResetBoardView()
                ShowEndTurnSummary()

                ' When the side's queried value is 0 or below, the game-over dialog is shown. The
                ' method still restores the music and exits here without running the end-game code
                ' below.
                If Database.ExecuteInt(StringTable.GetString(-820942217) & GameState.Session.GetSideKey(), Nothing) <= 0 Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820942204)))
                    Application.DoEvents()
                    My.Forms.frmDialogLarge3.CreateDialog(MessageText.GetMessage(MessageText.MessageCode.GameOverTitle), MessageText.GetMessage(MessageText.MessageCode.GameOverText))
                End If

                SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(GameState.MediaFolder, CStr(GameState.CurrentMusicTrack) & StringTable.GetString(-820907441)), True)

                Exit Sub

            End If

        End If

        ' Reached only once the game result is decided. It marks the game ended, hides this form,
        ' and replays a left-button move and click at (253, 557) on the menu form before showing
        ' it.
        GameState.CurrentPhase = GameState.GamePhase2.None
        GameState.GameEnded = True

        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.MediaFolder, StringTable.GetString(-820938489)))

        Me.Hide()

        My.Forms.frmMenu.HandleMouseMove(Nothing, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 253, 557, 0))
        My.Forms.frmMenu.HandleMouseClick(Nothing, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 253, 557, 0))
        My.Forms.frmMenu.Show()

    End Sub


    Private Sub LoadCountryImages()

        Dim tData As RecordSet
        Dim intIndex As Integer
        Dim imgFlag As Image

        ' Shows one dialog per row for the current edition code, in query order.
        tData = Database.QueryDataSet(StringTable.GetString(-820942154) & AppHelpers.GetEditionCode() & StringTable.GetString(-820942051), Nothing)

        For intIndex = 0 To tData.RowCount(0) - 1

            imgFlag = Nothing

            Try
                ' The path is built from Environment.CurrentDirectory, not the executable's
                ' folder. A missing or unreadable flag leaves imgFlag as Nothing, and the dialog
                ' is shown without an image.
                imgFlag = Image.FromFile(AppHelpers.CombinePaths(Environment.CurrentDirectory, StringTable.GetString(-820940534), tData.GetString(StringTable.GetString(-820932418), intIndex, 0, String.Empty) & StringTable.GetString(-820930639)))
            Catch ex As Exception
                imgFlag = Nothing
            End Try

            ' Title and body are both row templates in which three placeholder tokens are replaced
            ' by fields of the same row. Replace leaves the text unchanged when a token is absent.
            AppHelpers.ShowSmallDialog(tData.GetString(StringTable.GetString(-820919920), intIndex, 0, String.Empty).Replace(StringTable.GetString(-820932258), tData.GetString(StringTable.GetString(-820936467), intIndex, 0, String.Empty)).Replace(StringTable.GetString(-820932312), tData.GetString(StringTable.GetString(-820942059), intIndex, 0, String.Empty)).Replace(StringTable.GetString(-820934491), tData.GetString(StringTable.GetString(-820942070), intIndex, 0, String.Empty)), tData.GetString(StringTable.GetString(-820908777), intIndex, 0, String.Empty).Replace(StringTable.GetString(-820932258), tData.GetString(StringTable.GetString(-820936467), intIndex, 0, String.Empty)).Replace(StringTable.GetString(-820932312), tData.GetString(StringTable.GetString(-820942059), intIndex, 0, String.Empty)).Replace(StringTable.GetString(-820934491), tData.GetString(StringTable.GetString(-820942070), intIndex, 0, String.Empty)), MessageText.GetMessage(MessageText.MessageCode.OK), False, imgFlag)

        Next

    End Sub


    ''' <summary>
    ''' Runs each procedure named in the query's rows, in row order, reading the same name column as
    ''' BeginGame's batch. An empty result runs nothing.
    ''' </summary>
    Private Sub PopulateHistory()

        Dim ds As DataSet
        Dim intCounter As Integer

        ds = Database.QueryDataSet(StringTable.GetString(-820942017), Nothing)

        For intCounter = 0 To ds.Tables(0).Rows.Count - 1

            Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(ds, StringTable.GetString(-820942316), intCounter, 0, String.Empty))

        Next

    End Sub


    ''' <summary>
    ''' Click handler for page labels. A label's number is the last two characters of its Name, so
    ''' these names must end in two digits.
    ''' </summary>
    Private Sub SelectPageLabel(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim intLabel As Integer
        Dim intOther As Integer
        Dim lblPage As Label = DirectCast(sender, Label)

        intLabel = CInt(lblPage.Name.Substring(lblPage.Name.Length - 2, 2))

        ' Black labels ignore clicks.
        If lblPage.ForeColor = Color.Black Then
            Exit Sub
        End If

        AppHelpers.StartPlayback()

        ' Clicking the label that is already yellow toggles it off: colors are reset and _baseX is
        ' cleared.
        If lblPage.ForeColor = Color.Yellow Then
            ColorNamedControls()
            _baseX = 0
            Exit Sub
        End If

        ' ColorNamedControls runs before the match is painted, so the yellow set below overrides
        ' whatever color it gives that control.
        ColorNamedControls()

        ' Controls whose first ten name characters equal the given prefix are skipped. Names too
        ' short for either Substring, or without a numeric suffix, count as 0.
        For Each ctl As Control In CType(GetGameNavigator().Pages(StringTable.GetString(-820913152)), Control).Controls

            Try
                If ctl.Name.Substring(0, 10) = StringTable.GetString(-820917970) Then
                    Continue For
                End If
                intOther = CInt(ctl.Name.Substring(ctl.Name.Length - 2, 2))
            Catch ex As Exception
                intOther = 0
            End Try

            If intOther = intLabel Then
                ctl.ForeColor = Color.Yellow
                ' The match turns yellow, and _baseX takes the ID from the DataSet in its Tag, or
                ' 0 by default.
                _baseX = DataSetValues.GetIntOrDefault(DirectCast(ctl.Tag, DataSet), StringTable.GetString(-820932475), 0, 0, 0)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Mouse-move handler that shows a tooltip built from two fields of the label's Tag DataSet
    ''' plus a separator string.
    ''' </summary>
    Private Sub ShowLabelTooltip(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim tData As DataSet
        Dim lblCountry As Label = DirectCast(sender, Label)

        tData = DirectCast(lblCountry.Tag, DataSet)

        ' The static local keeps the last label between calls. It starts as a fresh Label so the
        ' first call never matches, and further moves over the same label return early instead of
        ' reshowing the tooltip.
        Static _highlightLabel As Label = New Label()

        If _highlightLabel Is lblCountry Then
            Exit Sub
        End If

        _highlightLabel = lblCountry

        Try
            ' Shown on GetPage48 for 1500 ms, 16 pixels right of and below the label's location.
            ' _highlightLabel is set before this call, so if showing fails, the tooltip is hidden
            ' and not tried again until the pointer reaches another label.
            GetToolTip().Show(String.Format(StringTable.GetString(-820941998), DataSetValues.GetStringOrDefault(tData, StringTable.GetString(-820937055), 0, 0, String.Empty), StringTable.GetString(-820904728), DataSetValues.GetStringOrDefault(tData, StringTable.GetString(-820940500), 0, 0, String.Empty)), GetPage48(), lblCountry.Location.X + 16, lblCountry.Location.Y + 16, 1500)
        Catch ex As Exception
            GetToolTip().Hide(Me)
        End Try

    End Sub


    ''' <summary>
    ''' Shared handler for three picture boxes: the sender's Name picks which panel gets its stored
    ''' image back, and any other name changes nothing.
    ''' </summary>
    Private Sub UpdatePictureBoxImage(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strName As String = DirectCast(sender, PictureBox).Name

        If strName = StringTable.GetString(-820910020) Then
            GetPicturePanel01().Image = GameState.PanelImage01
        ElseIf strName = StringTable.GetString(-820909993) Then
            GetPicturePanel02().Image = GameState.PanelImage02
        ElseIf strName = StringTable.GetString(-820909970) Then
            GetPicturePanel03().Image = GameState.PanelImage03
        End If

    End Sub


End Class
