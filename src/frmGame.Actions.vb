' Resolves queued military aid requests, a single special aid event and military interventions for
' the game form, each by reading a row from a stored procedure, capping its chance at 100, rolling
' against it and writing success or failure effects through Database calls.
' GameState.GameVariables is shared state: ExecuteAction and ResolveSingleEvent replace it with
' the acting hero's row before reading stats, and it stays replaced afterwards. Display refreshes
' (ResetBoardView, UpdateCountryStats) and event popups (ShowTurnEvent, ShowSpecialEvent) follow
' the writes. RunStartingActions fixes the order of the five aid types, with PlayTurn(False)
' before the last one.
Partial Public Class frmGame
    Inherits Form

    ''' <summary>
    ''' Resolves every pending request of one aid type. Each pass reruns the procedure named by
    ''' actionName, rolls against the row's chance, applies the success or failure effects, then
    ''' charges cost. The loop ends when GetRowCount(0) returns 0 or when a row has an empty key or zero
    ''' chance.
    ''' </summary>
    Private Sub ExecuteAction(ByVal actionName As String)
        ' Declared outside the loop because Loop Until reads it after the body, including after
        ' Exit Do is skipped on a normal pass.
        Dim requests As RecordSet = Nothing
        Dim unitName As String = String.Empty
        ' Set once before the loop, so every pass for this aid type runs under the same phase.
        _currentPhase = GameState.GamePhase.MilitaryAid
        ' Maps the procedure name to a localized unit label used in event texts; an unmatched name
        ' leaves unitName empty, and those events then show an empty label.
        Select Case actionName
            Case StringTable.GetString(-820935375)
                unitName = MessageText.GetMessage(MessageText.MessageCode.khukri)
            Case StringTable.GetString(-820935341)
                unitName = MessageText.GetMessage(MessageText.MessageCode.hussar)
            Case StringTable.GetString(-820935315)
                unitName = MessageText.GetMessage(MessageText.MessageCode.javelin)
            Case StringTable.GetString(-820935278)
                unitName = MessageText.GetMessage(MessageText.MessageCode.cuirassier)
            Case StringTable.GetString(-820935245)
                unitName = MessageText.GetMessage(MessageText.MessageCode.royalGuard)
        End Select
        Do
            ' The procedure is rerun on every pass with no parameters and only row 0 is read, so
            ' the writes of the previous pass decide which request comes next.
            requests = Database.FillProcedureDataSet(actionName, New String() {})
            If requests.GetRowCount(0) > 0 Then
                Dim targetKey As String = requests.GetStringOrDefault(StringTable.GetString(-820932274), 0, 0, String.Empty)
                Dim partnerKey As String = requests.GetStringOrDefault(StringTable.GetString(-820934294), 0, 0, String.Empty)
                Dim chance As Integer = requests.GetIntOrDefault(StringTable.GetString(-820932855), 0, 0, 0)
                Dim cost As Integer = requests.GetIntOrDefault(StringTable.GetString(-820934313), 0, 0, 0)
                ' Or evaluates all three tests; any one of them leaves the loop at once even if
                ' more rows remain, and no cost or fatigue is charged for that row.
                If targetKey = String.Empty Or partnerKey = String.Empty Or chance = 0 Then
                    Exit Do
                Else
                    ' Capping keeps the (100 - chance) terms below from going negative and makes a
                    ' chance of 100 succeed on any roll up to 100.
                    If chance > 100 Then
                        chance = 100
                    End If
                    Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
                    ' Replaces the shared hero row; every later stat, id and name read in this
                    ' pass, and ApplyFatigue, uses this target's data.
                    GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & targetKey, Nothing)
                    If roll <= chance Then
                        Select Case actionName
                            Case StringTable.GetString(-820935375)
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820935220)}))
                            Case StringTable.GetString(-820935341)
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820935184)}))
                            Case StringTable.GetString(-820935315)
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820935148)}))
                            Case StringTable.GetString(-820935278)
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820935116)}))
                            Case StringTable.GetString(-820935245)
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820935073)}))
                        End Select
                        ' The partner's row supplies both the inputs of the effect formula and the
                        ' partner name shown in the success event.
                        Dim partnerRow As RecordSet = Database.QueryDataSet(StringTable.GetString(-820935102) & partnerKey, Nothing)
                        Dim actionCase As String = actionName
                        If actionCase = StringTable.GetString(-820935375) Then
                            ' Precedence gives base + (bonus / 100) * chance, in floating point,
                            ' then CInt rounds to nearest with halves to even; e.g. base 40, bonus
                            ' 20, chance 50 gives 40 + 0.2 * 50 = 50, written for the target's id.
                            Database.ExecuteInTransaction(StringTable.GetString(-820935019) & CInt(partnerRow.GetDoubleValue(StringTable.GetString(-820934998), 0, 0, 0.0) + partnerRow.GetDoubleValue(StringTable.GetString(-820934954), 0, 0, 0.0) / 100 * chance) & StringTable.GetString(-820926118) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                        ElseIf actionCase = StringTable.GetString(-820935341) Then
                            Dim secondaryColumn As String
                            Dim primaryColumn As String
                            ' The integer result picks which of the two columns is raised and
                            ' which takes the remainder, so the same formula serves either
                            ' ordering.
                            If Database.ExecuteInt(StringTable.GetString(-820917348) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing) = 1 Then
                                primaryColumn = StringTable.GetString(-820905469)
                                secondaryColumn = StringTable.GetString(-820905441)
                            Else
                                primaryColumn = StringTable.GetString(-820905441)
                                secondaryColumn = StringTable.GetString(-820905469)
                            End If
                            Dim primaryValue As Integer = partnerRow.GetIntOrDefault(primaryColumn, 0, 0, 0)
                            Dim secondaryValue As Integer = partnerRow.GetIntOrDefault(secondaryColumn, 0, 0, 0)
                            ' Moves a quarter-chance share of the secondary value into the
                            ' primary; e.g. primary 60, secondary 40, chance 80 gives 60 + 0.4 *
                            ' 20 = 68.
                            primaryValue = CInt(primaryValue + secondaryValue / 100 * (chance / 4))
                            ' Derived rather than read, so the written pair always sums to 100;
                            ' with the example above it becomes 32.
                            secondaryValue = 100 - primaryValue
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), primaryColumn, primaryValue, secondaryColumn, secondaryValue, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                        ElseIf actionCase = StringTable.GetString(-820935315) Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820934908) & CInt(partnerRow.GetDoubleValue(StringTable.GetString(-820934827), 0, 0, 0.0) + partnerRow.GetDoubleValue(StringTable.GetString(-820934787), 0, 0, 0.0) / 100 * chance) & StringTable.GetString(-820926118) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                        ElseIf actionCase = StringTable.GetString(-820935278) Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820934801) & CInt(partnerRow.GetDoubleValue(StringTable.GetString(-820934722), 0, 0, 0.0) + partnerRow.GetDoubleValue(StringTable.GetString(-820934748), 0, 0, 0.0) / 100 * chance) & StringTable.GetString(-820926118) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                        ElseIf actionCase = StringTable.GetString(-820935245) Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820934700) & CInt(partnerRow.GetDoubleValue(StringTable.GetString(-820934677), 0, 0, 0.0) + partnerRow.GetDoubleValue(StringTable.GetString(-820936687), 0, 0, 0.0) / 100 * chance) & StringTable.GetString(-820926118) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                        End If
                        ' Four follow-up procedures run in this fixed order after the effect write
                        ' and before the board and stats are redrawn from their results.
                        Database.ExecuteProcedure(StringTable.GetString(-820936703), New String() {})
                        Database.ExecuteProcedure(StringTable.GetString(-820936669), New String() {})
                        Database.ExecuteProcedure(StringTable.GetString(-820936577), New String() {})
                        Database.ExecuteProcedure(StringTable.GetString(-820936549), New String() {})
                        ResetBoardView()
                        UpdateCountryStats(AppHelpers.GetEditionType())
                        ' Counts one more success for the acting hero, keyed on the hero id
                        ' column.
                        Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                        Dim cunning As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0)
                        Dim charisma As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0)
                        Dim relationship As Integer = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                        ' Low-chance successes pay more: chance 70 adds 3 to both stats; a value
                        ' of 98 would reach 101 and is clamped to 99.
                        cunning = cunning + ((100 - chance) / 10)
                        If cunning > 99 Then cunning = 99
                        charisma = charisma + ((100 - chance) / 10)
                        If charisma > 99 Then charisma = 99
                        ' Each success costs one relationship point, never going below 0.
                        relationship = relationship - 1
                        If relationship < 0 Then relationship = 0
                        ' CInt rounds the fractional stat gains when the values are written.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(cunning), CInt(charisma), relationship, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        ' A zero in this field selects event 1, naming partner and unit; otherwise
                        ' event 2 also names the hero.
                        If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                            ShowTurnEvent(1, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932258), partnerRow.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820936527), unitName})
                        Else
                            ShowTurnEvent(2, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), partnerRow.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820936527), unitName})
                        End If
                    Else
                        ' The failure band widens with a lower chance and with the hero's
                        ' modifier; e.g. chance 60 and modifier 10 give 50.
                        Dim failThreshold As Double = 100 - chance + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
                        Dim failRoll As Integer = AppHelpers.RandomBetween(1, 100)
                        ' With threshold 50, rolls below 25 land here (event 14); the three tests
                        ' on failRoll are disjoint and together cover every value, so exactly one
                        ' branch runs per failure.
                        If failRoll < failThreshold / 2 Then
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820934522)}))
                            ShowTurnEvent(14, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            ' Only this lowest band runs this extra formatted update, built from
                            ' three of the hero's columns and a literal 1.
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                        ' With threshold 50, rolls 25 to 50 give event 13; an odd threshold such
                        ' as 45 splits at 22.5, so 22 goes to the lower band and 23 here.
                        If failRoll <= failThreshold AndAlso failRoll >= failThreshold / 2 Then
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820934384)}))
                            ShowTurnEvent(13, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            ' Same hero-keyed update as the lower band, without that band's extra
                            ' write.
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                        ' Rolls above the threshold count as a failure that still earns stat
                        ' gains, and the counter call records it for the hero.
                        If failRoll > failThreshold Then
                            Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820936542)}))
                            If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                                ShowTurnEvent(18, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820936527), unitName})
                            Else
                                ShowTurnEvent(19, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820936527), unitName})
                            End If
                            Dim cunning As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0)
                            Dim charisma As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0)
                            Dim relationship As Integer = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                            ' Cunning grows at half the charisma rate here; chance 60 gives
                            ' cunning +2 and charisma +4, both clamped to 99.
                            cunning = cunning + ((100 - chance) / 20)
                            If cunning > 99 Then cunning = 99
                            charisma = charisma + ((100 - chance) / 10)
                            If charisma > 99 Then charisma = 99
                            relationship = relationship - 1
                            If relationship < 0 Then relationship = 0
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(cunning), CInt(charisma), relationship, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                    End If
                    ' Fatigue and cost are charged once per pass, after success or any failure
                    ' band, but not when the row is rejected above.
                    ApplyFatigue(GameState.GameVariables, chance)
                    ' The cost is deducted from a counter row keyed on a different GameVariables
                    ' column than the hero id used for the stats.
                    Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), cost)
                    ' Redrawn again so the cost deduction shows, in addition to the redraw done
                    ' inside the success branch.
                    UpdateCountryStats(AppHelpers.GetEditionType())
                End If
            End If
        Loop Until requests.GetRowCount(0) = 0
    End Sub

    ''' <summary>
    ''' Runs the five aid types in a fixed order, each draining its own queue; PlayTurn(False) runs
    ''' between the fourth and the type labelled with the hussar message.
    ''' </summary>
    Private Sub RunStartingActions()
        ExecuteAction(StringTable.GetString(-820935375))
        ExecuteAction(StringTable.GetString(-820935278))
        ExecuteAction(StringTable.GetString(-820935315))
        ExecuteAction(StringTable.GetString(-820935245))
        PlayTurn(False)
        ExecuteAction(StringTable.GetString(-820935341))
    End Sub

    Private Sub ResolveSingleEvent()
        ' Handles at most one request per call; there is no loop, unlike ExecuteAction.
        Dim chosenRequest As RecordSet = Database.FillProcedureDataSet(StringTable.GetString(-820936500), New String() {})
        ' With no pending request the phase and GameVariables are left untouched.
        If chosenRequest.GetRowCount(0) = 0 Then Exit Sub

        _currentPhase = GameState.GamePhase.MilitaryAid
        Dim hero As String = chosenRequest.GetStringOrDefault(StringTable.GetString(-820913139), 0, 0, String.Empty)
        Dim partnerHero As String = chosenRequest.GetStringOrDefault(StringTable.GetString(-820936467), 0, 0, String.Empty)
        Dim requestBid As Integer = chosenRequest.GetIntOrDefault(StringTable.GetString(-820932855), 0, 0, 0)
        ' Only the upper bound is capped; a bid of 0 is not rejected and goes straight to the
        ' roll.
        If requestBid > 100 Then requestBid = 100
        Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
        ' Loads the hero through a different query prefix than ExecuteAction, but later reads use
        ' the same column names.
        GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820935502) & hero, Nothing)
        If roll <= requestBid Then
            Dim partnerHeroDataRow As RecordSet = Database.QueryDataSet(StringTable.GetString(-820935102) & partnerHero, Nothing)
            Dim secondaryColumn As String
            Dim primaryColumn As String
            ' Same column-order switch as the hussar branch of ExecuteAction, so both paths split
            ' the pair identically.
            If Database.ExecuteInt(StringTable.GetString(-820917348) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing) = 1 Then
                primaryColumn = StringTable.GetString(-820905469)
                secondaryColumn = StringTable.GetString(-820905441)
            Else
                primaryColumn = StringTable.GetString(-820905441)
                secondaryColumn = StringTable.GetString(-820905469)
            End If
            Dim primaryValue As Integer = partnerHeroDataRow.GetIntOrDefault(primaryColumn, 0, 0, 0)
            Dim secondaryValue As Integer = partnerHeroDataRow.GetIntOrDefault(secondaryColumn, 0, 0, 0)
            ' Uses the bid as the chance; e.g. primary 50, secondary 50, bid 40 gives 50 + 0.5 *
            ' 10 = 55, with 45 left for the secondary column.
            primaryValue = CInt(primaryValue + secondaryValue / 100 * (requestBid / 4))
            secondaryValue = 100 - primaryValue
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), primaryColumn, primaryValue, secondaryColumn, secondaryValue, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
            ' Unlike ExecuteAction, success here runs no follow-up procedures, success counter,
            ' fatigue or cost.
            UpdateCountryStats(AppHelpers.GetEditionType())
            Dim cunning As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0)
            Dim charisma As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0)
            Dim relationship As Integer = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
            ' Bid 70 adds 3 to both stats before the 99 clamp; the write uses a different format
            ' string than ExecuteAction.
            cunning = cunning + ((100 - requestBid) / 10)
            If cunning > 99 Then cunning = 99
            charisma = charisma + ((100 - requestBid) / 10)
            If charisma > 99 Then charisma = 99
            relationship = relationship - 1
            If relationship < 0 Then relationship = 0
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(cunning), CInt(charisma), relationship, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
            ' Event 90 names the hero, the partner and the hussar unit label, which is fixed here
            ' rather than looked up from a request type.
            ShowSpecialEvent(90, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), partnerHeroDataRow.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820936527), MessageText.GetMessage(MessageText.MessageCode.hussar)})
        Else
            ' Same band formula as ExecuteAction; e.g. bid 40 and modifier 5 give 65, but there is
            ' no separate lower half-band.
            Dim failThreshold As Double = 100 - requestBid + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
            Dim failRoll As Integer = AppHelpers.RandomBetween(1, 100)
            ' Here a failRoll at or below the threshold gives event 89. The branch at 201
            ' covers everything above it, so exactly one of the two runs.
            If failRoll <= failThreshold Then
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths({GameState.DataPath, StringTable.GetString(-820934084)}))
                ShowSpecialEvent(89, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936374), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
            End If
            If failRoll > failThreshold Then
                ShowSpecialEvent(91, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820936527), MessageText.GetMessage(MessageText.MessageCode.hussar)})
                Dim cunning As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0)
                Dim charisma As Double = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0)
                Dim relationship As Integer = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                ' Cunning gains half the charisma amount; bid 40 gives cunning +3 and charisma +6,
                ' both clamped to 99.
                cunning = cunning + ((100 - requestBid) / 20)
                If cunning > 99 Then cunning = 99
                charisma = charisma + ((100 - requestBid) / 10)
                If charisma > 99 Then charisma = 99
                relationship = relationship - 1
                If relationship < 0 Then relationship = 0
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(cunning), CInt(charisma), relationship, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
            End If
        End If
    End Sub

    Private Sub ResolveMilitaryInterventions()
        Dim moneyLimit As Integer = Database.ExecuteInt(StringTable.GetString(-820919328) & CInt(GameState.Session.GetPlayerSide()), Nothing)
        Dim moneyExpenditure As Double
        Dim countryId As String
        Dim interventions As RecordSet
        Dim moneyLimitDialog As New frmMoneyAllocationForMilitaryInterventionDialog()
        Do
            ' The queue is re-read on every pass; only row 0 is resolved each time.
            interventions = Database.FillProcedureDataSet(StringTable.GetString(-820936304), New String() {})
            If interventions.GetRowCount(0) > 0 Then
                ' Read as Double, so the roll comparison below works on the capped fractional
                ' chance.
                Dim chance As Double = interventions.GetDoubleValue(StringTable.GetString(-820932855), 0, 0, 0.0)
                If chance > 100 Then chance = 100
                countryId = interventions.GetStringOrDefault(StringTable.GetString(-820933030), 0, 0, String.Empty)
                moneyExpenditure = interventions.GetDoubleValue(StringTable.GetString(-820936272), 0, 0, 0.0)
                ' An empty country id ends the whole method, skipping the allied-control
                ' adjustments and the click for that row.
                If countryId = String.Empty Then
                    Exit Sub
                End If
                ' The expenditure is charged before the roll, so it is spent on both success and
                ' failure.
                Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CInt(GameState.Rules.GetPlayerSide()), CInt(moneyExpenditure))
                _currentPhase = GameState.GamePhase.MilitaryIntervention
                Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
                If roll <= chance Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820936277)}))
                    ShowTurnEvent(15, 0, New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & countryId, Nothing)})
                    SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, CStr(GameState.SoundTheme) & StringTable.GetString(-820907441)}), True)
                    ' Control is only raised, never lowered: 55 becomes 70 with the opposing
                    ' column set to 30, while 85 is left as it is.
                    If Database.ExecuteInt(String.Format(StringTable.GetString(-820936220), GameState.GetControlColumn(CInt(countryId)), countryId), Nothing) < 70 Then
                        Database.UpdateIntField(GameState.GetControlColumn(CInt(countryId)), StringTable.GetString(-820936140), 70, StringTable.GetString(-820932003) & countryId)
                        Database.UpdateIntField(GameState.GetOpposingControlColumn(CInt(countryId)), StringTable.GetString(-820936140), 30, StringTable.GetString(-820932003) & countryId)
                    End If
                    ' Builds the result set directly from a query formatted with the country id
                    ' and the player's side.
                    Dim affectedHeroes As New RecordSet(String.Format(StringTable.GetString(-820936155), countryId, CInt(GameState.Session.GetPlayerSide())))
                    If affectedHeroes.GetRowCount(0) > 0 Then
                        For heroIndex As Integer = 0 To affectedHeroes.GetRowCount(0) - 1
                            ' Drawn per hero, with 0 to 99 bounds and a strict less-than below,
                            ' unlike the 1 to 100 rolls compared with <= elsewhere.
                            Dim heroRoll As Integer = AppHelpers.RandomBetween(0, 99)
                            ' A nonzero scalar for this hero shows that hero's country events
                            ' before the roll outcome is shown.
                            If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & affectedHeroes.GetStringOrDefault(StringTable.GetString(-820932475), heroIndex, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(affectedHeroes.GetIntOrDefault(StringTable.GetString(-820932475), heroIndex, 0, 0))
                            End If
                            ' The hero's column value is the success threshold: a value of 30
                            ' means rolls 0 to 29 give event 42 and its update, any other roll
                            ' gives event 96 and a different update.
                            If heroRoll < affectedHeroes.GetIntOrDefault(StringTable.GetString(-820908054), heroIndex, 0, 0) Then
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820934084)}))
                                ShowTurnEvent(42, affectedHeroes.GetIntOrDefault(StringTable.GetString(-820932475), heroIndex, 0, 0), New String() {StringTable.GetString(-820932312), affectedHeroes.GetStringOrDefault(StringTable.GetString(-820919693), heroIndex, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & countryId, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetString(-820936014) & affectedHeroes.GetStringOrDefault(StringTable.GetString(-820932475), heroIndex, 0, String.Empty), Nothing)
                            Else
                                ShowTurnEvent(96, affectedHeroes.GetIntOrDefault(StringTable.GetString(-820932475), heroIndex, 0, 0), New String() {StringTable.GetString(-820932312), affectedHeroes.GetStringOrDefault(StringTable.GetString(-820919693), heroIndex, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & countryId, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetString(-820935992) & affectedHeroes.GetStringOrDefault(StringTable.GetString(-820932475), heroIndex, 0, String.Empty), Nothing)
                            End If
                        Next
                    End If
                    ResetBoardView()
                    ' Sets this field to 12 for the country only after a successful intervention.
                    Database.UpdateIntField(StringTable.GetString(-820935927), StringTable.GetString(-820936140), 12, StringTable.GetString(-820932003) & countryId)
                    Database.ExecuteProcedure(StringTable.GetString(-820935892), New String() {})
                    UpdateCountryStats(GameState.Rules.GetPlayerSide())
                Else
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820935864)}))
                    ShowTurnEvent(95, 0, New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & countryId, Nothing)})
                    ' A failed intervention writes one update keyed on both the player's side and
                    ' the country.
                    Database.ExecuteInTransaction(StringTable.GetString(-820935819) & CInt(GameState.Session.GetPlayerSide()) & StringTable.GetString(-820935793) & countryId, Nothing)
                    UpdateCountryStats(GameState.Rules.GetPlayerSide())
                End If
                ' Runs after success or failure, for every ally row the formatted query returns
                ' for this side and country.
                Dim allies As RecordSet = Database.QueryDataSet(String.Format(StringTable.GetString(-820935716), GameState.Rules.GetSideKey(), countryId), Nothing)
                For allyIndex As Integer = 0 To allies.GetRowCount(0) - 1
                    ' Each ally loses 3 control, floored at 0, and the opposing column gains 3,
                    ' capped at 100; e.g. 2 becomes 0 and 99 becomes 100.
                    Database.DecrementCounterFloored(GameState.GetControlColumn(CInt(countryId)), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & allies.GetStringOrDefault(StringTable.GetString(-820932475), allyIndex, 0, String.Empty), 3, 0)
                    Database.IncrementCounterCapped(GameState.GetOpposingControlColumn(CInt(countryId)), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & allies.GetStringOrDefault(StringTable.GetString(-820932475), allyIndex, 0, String.Empty), 3, 100)
                Next
                ' Clicks the country on the board after each intervention, before the next queue
                ' row is fetched.
                SimulateLeftClick(CInt(countryId))
            End If
        Loop Until interventions.GetRowCount(0) = 0
    End Sub
End Class
