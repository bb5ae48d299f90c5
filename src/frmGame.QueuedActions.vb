' Resolves actions read from stored procedure results by rolling each against a success chance and
' writing the outcome through Database. ResolveTurnPrimary and ResolveTurnSecondary loop until
' their procedure returns no rows, and on each pass they replace the shared
' GameState.GameVariables and GameState.TargetVariables. ResolveTurn2 handles a single row and
' charges its cost last. All three follow one shape: a success roll, then on failure a second roll
' split into low, middle and top bands by a threshold, each band with its own sound, ShowTurnEvent
' message and statements. Success and the top band both raise two stats capped at 99 and lower a
' turns-left count floored at 0, then write all three in one formatted statement.
Imports System.Data.OleDb
Imports System.Resources


Partial Public Class frmGame
    Inherits Form

    ''' <summary>
    ''' Resolves one queued action from a single procedure result. It rolls the action against its
    ''' success chance and writes the outcome. Unlike the looping resolvers, it charges the action
    ''' cost only at the end and applies no fatigue. When GetRowCount(0) is zero or below it returns before
    ''' charging anything.
    ''' </summary>
    Private Sub ResolveTurn2()
        Dim turnData As RecordSet = Nothing
        Dim turnCount As Integer

        turnCount = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(GameState.Rules.GetPlayerSide()), Nothing)
        ' Only the first row of this procedure result is read below, so any further rows are
        ' ignored by this method.
        turnData = Database.FillProcedureDataSet(StringTable.GetString(-820934332))
        ' An empty result returns before GameVariables is loaded and before any roll, sound or
        ' event, so none of those happen either.
        If turnData.GetRowCount(0) <= 0 Then
            Return
        End If

        Dim sectionIdText As String
        Dim successChance As Double
        Dim actionCost As Integer
        Dim troopId As String
        Dim pendingEvent As String

        ' Each field is read with the fallback given as the last argument: String.Empty for text
        ' and 0 for numbers.
        sectionIdText = turnData.GetStringOrDefault(StringTable.GetString(-820932274), 0, 0, String.Empty)
        troopId = turnData.GetStringOrDefault(StringTable.GetString(-820934294), 0, 0, String.Empty)
        ' Only the upper bound is clamped. A stored chance of 130 becomes 100 and passes every
        ' roll up to 100. A negative chance is kept as it is, and every roll of 1 or more fails
        ' against it.
        successChance = turnData.GetDoubleValue(StringTable.GetString(-820932855), 0, 0, 0)
        If successChance > 100 Then
            successChance = 100
        End If
        ' actionCost is held until the final DecrementCounter, which runs after success and after
        ' every failure band alike.
        actionCost = turnData.GetIntOrDefault(StringTable.GetString(-820934313), 0, 0, 0)

        Dim iSectionId As Integer

        ' CInt needs sectionIdText to hold numeric text. The string form is still used to build
        ' the statements below, while this Integer is passed to the event calls.
        iSectionId = CInt(sectionIdText)

        ' GameState.GameVariables is replaced here, so anything that reads it after this call sees
        ' this section's row.
        GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820932879) & sectionIdText, Nothing)

        Dim pSectionName As String
        Dim pTroopName As String

        pSectionName = GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty)
        ' The troop name comes from a separate scalar query keyed by the raw troopId text.
        pTroopName = Database.ExecuteString(StringTable.GetString(-820919715) & troopId, Nothing)

        Dim roll As Integer

        ' The test is roll <= successChance, so with chance 70 a roll of 70 succeeds and a roll of
        ' 71 goes to the failure branch.
        roll = AppHelpers.RandomBetween(1, 100)
        If roll <= successChance Then
            ' Success raises this counter by 1 on the row keyed by the section id. The top failure
            ' band raises a different counter on the same row.
            Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & sectionIdText, 1)

            Dim firstStat As Double, secondStat As Double
            Dim turnsLeft As Integer

            firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
            secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
            turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
            ' Both stats grow by a tenth of the missing chance. With chance 70 each rises by 3, so
            ' 50 becomes 53, and 97 would reach 100 and be capped at 99. With chance 75 the rise
            ' is 2.5, and CInt rounds 52.5 to the even value 52 when the statement is formatted.
            firstStat += (100 - successChance) / 10
            If firstStat > 99 Then
                firstStat = 99
            End If
            secondStat += (100 - successChance) / 10
            If secondStat > 99 Then
                secondStat = 99
            End If
            ' A turns-left value of 0 stays 0 instead of going to -1.
            turnsLeft -= 1
            If turnsLeft < 0 Then
                turnsLeft = 0
            End If
            ' The format string takes the first stat, the second stat, turns left and the key, in
            ' that order. Every stat write in this file uses the same pattern.
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, sectionIdText), Nothing)

            ' In Visual Basic a Nothing string compares equal to String.Empty, so a Nothing result
            ' also takes the Else branch with events 22 or 23. Those are the same events the top
            ' failure band shows.
            pendingEvent = GetPendingEventName()
            If pendingEvent <> String.Empty Then
                ' A zero in this GameVariables field selects the short message with only the troop name. Any
                ' other value adds the section name.
                If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                    ' After the event id and section id, the arguments alternate: a StringTable
                    ' string, then the value that goes with it.
                    ShowTurnEvent(11, iSectionId, StringTable.GetString(-820932258), pTroopName)
                Else
                    ShowTurnEvent(12, iSectionId, StringTable.GetString(-820932312), pSectionName, StringTable.GetString(-820932258), pTroopName)
                End If

                ' The session's side key and the pending event name are concatenated between two
                ' table strings. This statement runs before the procedure on the next line.
                Database.ExecuteInTransaction(StringTable.GetString(-820934250) & GameState.Session.GetSideKey() & StringTable.GetString(-820934223) & pendingEvent, Nothing)
                ' This procedure runs only on the pending-event path of a success.
                Database.ExecuteProcedure(StringTable.GetString(-820934177))
            Else
                If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                    ShowTurnEvent(22, iSectionId, StringTable.GetString(-820932258), pTroopName)
                Else
                    ShowTurnEvent(23, iSectionId, StringTable.GetString(-820932312), pSectionName, StringTable.GetString(-820932258), pTroopName)
                End If
            End If
        Else
            Dim failThreshold As Double
            Dim failRoll As Integer

            ' The failure roll is split into three bands by a threshold: the missing chance plus a
            ' modifier read from GameVariables. With chance 70 and modifier 10 the threshold is 40. Rolls
            ' below 20 fall in the low band, 20 to 40 in the middle band, and above 40 in the top
            ' band. With a threshold of 35, half is 17.5, so the low band ends at 17 and the
            ' middle band runs from 18 to 35. A threshold of 100 or more leaves the top band empty
            ' for rolls up to 100.
            failThreshold = 100 - successChance + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
            failRoll = AppHelpers.RandomBetween(1, 100)

            ' The three band tests are separate If blocks, not ElseIf. For any threshold of zero
            ' or more they never overlap, so exactly one band runs for each roll.
            If failRoll < (failThreshold / 2) Then
                ' Each band plays its own sound. The file name comes from StringTable and is
                ' joined to GameState.DataPath.
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934522)))
                ShowTurnEvent(14, iSectionId, StringTable.GetString(-820932312), pSectionName, StringTable.GetString(-820932258), pTroopName)
                ' Only the low band writes this row from GameVariables's two fields, and it does so before
                ' the country events are shown.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934568), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                ' ShowCountryEvents runs before the closing statement in both the low and middle
                ' bands.
                ShowCountryEvents(iSectionId)
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), sectionIdText), Nothing)
            End If

            ' The middle band ends with the same closing statement as the low band, but it does
            ' not first write the row from GameVariables.
            If failRoll <= failThreshold AndAlso failRoll >= (failThreshold / 2) Then
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934384)))
                ShowTurnEvent(13, iSectionId, StringTable.GetString(-820932312), pSectionName, StringTable.GetString(-820932258), pTroopName)
                ShowCountryEvents(iSectionId)
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), sectionIdText), Nothing)
            End If

            If failRoll > failThreshold Then
                ' This is the only failure band that changes a counter. It raises a different
                ' counter from the one success raises, on the same section row.
                Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & sectionIdText, 1)
                If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                    ShowTurnEvent(22, iSectionId, StringTable.GetString(-820932258), pTroopName)
                Else
                    ShowTurnEvent(23, iSectionId, StringTable.GetString(-820932312), pSectionName, StringTable.GetString(-820932258), pTroopName)
                End If

                Dim firstStat As Double, secondStat As Double
                Dim turnsLeft As Integer

                firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
                secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
                turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                ' On this path the first stat grows by only a twentieth of the missing chance.
                ' With chance 60 the first stat rises by 2 and the second by 4.
                firstStat += (100 - successChance) / 20
                If firstStat > 99 Then
                    firstStat = 99
                End If
                secondStat += (100 - successChance) / 10
                If secondStat > 99 Then
                    secondStat = 99
                End If
                turnsLeft -= 1
                If turnsLeft < 0 Then
                    turnsLeft = 0
                End If
                ' The top band writes the stats after showing its event, while success writes them
                ' before its events.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, sectionIdText), Nothing)
            End If
        End If

        ' The cost is charged after the outcome, whatever it was, against the row keyed by
        ' GameState.Rules.GetPlayerSide().
        Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(GameState.Rules.GetPlayerSide()), actionCost)
    End Sub
    ''' <summary>
    ''' Processes queued actions until the procedure result reports GetRowCount(0) as zero. Each pass reloads
    ''' GameState.GameVariables and GameState.TargetVariables from the action's two keys. It charges the cost before rolling
    ''' and applies fatigue after any outcome.
    ''' </summary>
    Private Sub ResolveTurnPrimary()
        Dim actionData As RecordSet = Nothing

        ' The loop ends only when a fresh call to this procedure returns zero rows.
        Do
            actionData = Database.FillProcedureDataSet(StringTable.GetString(-820934202))
            If actionData.GetRowCount(0) <= 0 Then
                ' Continue Do jumps straight to the Loop While test, so a zero in GetRowCount(0) ends the
                ' loop without touching GameVariables or TargetVariables.
                Continue Do
            End If

            ' The phase is set only once a row is found, so an empty first result leaves
            ' _currentPhase as it was.
            _currentPhase = GameState.GamePhase.QueuedAction
            Dim roll As Integer

            ' The success roll is drawn before GameVariables is loaded and before the cost is
            ' charged. Neither of those steps reads it.
            roll = AppHelpers.RandomBetween(1, 100)

            Dim successChance As Double
            ' GameVariables and TargetVariables are shared GameState fields that are replaced for every action.
            ' ApplyFatigue at the end of the pass reads this pass's GameVariables.
            GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & actionData.GetStringOrDefault(StringTable.GetString(-820920416), 0, 0, String.Empty), Nothing)
            ' TargetVariables uses the same query text as GameVariables but is keyed by the action
            ' row's other id field.
            GameState.TargetVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & actionData.GetStringOrDefault(StringTable.GetString(-820932868), 0, 0, String.Empty), Nothing)
            ' The cost comes from the action row and is charged to the player side's row before
            ' the roll is compared, so a failed action still pays.
            Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(GameState.Rules.GetPlayerSide()), actionData.GetIntOrDefault(StringTable.GetString(-820934313), 0, 0, 0))
            successChance = actionData.GetDoubleValue(StringTable.GetString(-820932855), 0, 0, 0)
            If successChance > 100 Then
                successChance = 100
            End If

            If roll <= successChance Then
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934084)))
                ' Success keys the counter and the stat write on GameVariables's id. The message
                ' and the follow-up writes take their fields from TargetVariables.
                Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)

                Dim firstStat As Double, secondStat As Double
                Dim turnsLeft As Integer

                firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
                secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
                turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                firstStat += (100 - successChance) / 10
                If firstStat > 99 Then
                    firstStat = 99
                End If
                secondStat += (100 - successChance) / 10
                If secondStat > 99 Then
                    secondStat = 99
                End If
                turnsLeft -= 1
                If turnsLeft < 0 Then
                    turnsLeft = 0
                End If

                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                ' TargetVariables was read before these writes. The event text below therefore uses the values
                ' loaded at the start of the pass.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934108), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)

                ' A zero selects event 3. Any other value selects event 4, which adds a third pair
                ' carrying GameVariables's name.
                If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                    ShowTurnEvent(3, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                Else
                    ShowTurnEvent(4, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820934491), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty))
                End If

                ' Here the closing statement is keyed by TargetVariables's id. The failure bands
                ' run the same statement keyed by GameVariables's id.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                ' This block runs only when the first TargetVariables field is exactly 1 and the
                ' second field, used as a key, is above 0. A missing key reads as 0 and skips the
                ' block.
                If GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820934509), 0, 0, 0) = 1 AndAlso GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
                    Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)
                    ' The count from this query picks the branch. Below 2, two keyed statements
                    ' run. At 2 or more, the value is rewritten as one less than a second query's
                    ' result.
                    If Database.ExecuteInt(StringTable.GetString(-820933961) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) < 2 Then
                        Database.ExecuteInTransaction(StringTable.GetString(-820933945) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                        Database.ExecuteInTransaction(StringTable.GetString(-820933857) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                    Else
                        Dim newCount As Integer

                        ' If the second query returns 5, newCount is 4, and it is formatted into
                        ' the statement together with the same key.
                        newCount = Database.ExecuteInt(StringTable.GetString(-820933701) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) - 1
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), newCount, GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty)), Nothing)
                    End If
                End If

                ' ResetBoardView is called only on success.
                ResetBoardView()
            Else
                ' Runs on every failure, before the band roll, against TargetVariables's row.
                Database.ExecuteInTransaction(StringTable.GetString(-820933642) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)

                Dim failThreshold As Double
                Dim failRoll As Integer

                ' The threshold is worked out again for each action from this pass's chance and
                ' GameVariables's modifier. With chance 70 and modifier 0 it is 30, so rolls 1 to
                ' 14 fall in the low band, 15 to 30 in the middle band and 31 to 100 in the top
                ' band.
                failThreshold = 100 - successChance + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
                failRoll = AppHelpers.RandomBetween(1, 100)

                If failRoll < (failThreshold / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934522)))
                    ShowTurnEvent(14, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    ' Unlike ResolveTurn2's low band, this write passes three GameVariables fields
                    ' plus a literal 1, and no ShowCountryEvents call follows.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If

                ' The middle band shows event 13 and runs only the closing statement, with no
                ' counter change and no stat write.
                If failRoll <= failThreshold AndAlso failRoll >= (failThreshold / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934384)))
                    ShowTurnEvent(13, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If

                ' The top band is the only failure band that changes stats. The counter it raises
                ' is the second name, on GameVariables's row.
                If failRoll > failThreshold Then
                    Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                        ' The top band reports against TargetVariables's id and section but names GameVariables's troop.
                        ShowTurnEvent(24, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    Else
                        ShowTurnEvent(25, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    End If

                    Dim firstStat As Double, secondStat As Double
                    Dim turnsLeft As Integer

                    firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
                    secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
                    turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                    ' The growth matches ResolveTurn2's top band: a twentieth of the missing
                    ' chance for the first stat and a tenth for the second.
                    firstStat += (100 - successChance) / 20
                    If firstStat > 99 Then
                        firstStat = 99
                    End If
                    secondStat += (100 - successChance) / 10
                    If secondStat > 99 Then
                        secondStat = 99
                    End If
                    turnsLeft -= 1
                    If turnsLeft < 0 Then
                        turnsLeft = 0
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If
            End If

            ' ApplyFatigue runs once per non-empty pass, after whichever branch ran, with this
            ' pass's GameVariables and clamped chance. A pass that hits Continue Do skips it.
            ApplyFatigue(GameState.GameVariables, successChance)
        Loop While actionData.GetRowCount(0) <> 0
    End Sub
    ''' <summary>
    ''' Follows the same flow as ResolveTurnPrimary, with these differences. TargetVariables comes from a
    ''' different query. Success shows a special event whose id is read from TargetVariables and ends with its
    ''' own statement. The low failure band also takes its event id from TargetVariables.
    ''' </summary>
    Private Sub ResolveTurnSecondary()
        Dim actionData As RecordSet = Nothing

        Do
            ' The loop works as in ResolveTurnPrimary but is driven by a different procedure.
            actionData = Database.FillProcedureDataSet(StringTable.GetString(-820935531))
            If actionData.GetRowCount(0) <= 0 Then
                Continue Do
            End If
            _currentPhase = GameState.GamePhase.QueuedAction
            Dim roll As Integer

            roll = AppHelpers.RandomBetween(1, 100)

            Dim successChance As Double
            ' GameVariables uses the same query as in ResolveTurnPrimary. Only the TargetVariables
            ' query changes.
            GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & actionData.GetStringOrDefault(StringTable.GetString(-820920416), 0, 0, String.Empty), Nothing)
            ' This query differs from the one in ResolveTurnPrimary, so TargetVariables's fields here come from
            ' another source even though the same keys are read below.
            GameState.TargetVariables = Database.QueryDataSet(StringTable.GetString(-820935502) & actionData.GetStringOrDefault(StringTable.GetString(-820932868), 0, 0, String.Empty), Nothing)
            ' As in ResolveTurnPrimary, the cost is charged before the outcome is known.
            Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(GameState.Rules.GetPlayerSide()), actionData.GetIntOrDefault(StringTable.GetString(-820934313), 0, 0, 0))
            successChance = actionData.GetDoubleValue(StringTable.GetString(-820932855), 0, 0, 0)
            If successChance > 100 Then
                successChance = 100
            End If

            ' On success the sound plays only after the counter and the two writes.
            ' ResolveTurnPrimary plays it before them.
            If roll <= successChance Then
                Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)

                Dim firstStat As Double, secondStat As Double
                Dim turnsLeft As Integer

                firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
                secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
                turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                firstStat += (100 - successChance) / 10
                If firstStat > 99 Then
                    firstStat = 99
                End If
                secondStat += (100 - successChance) / 10
                If secondStat > 99 Then
                    secondStat = 99
                End If
                turnsLeft -= 1
                If turnsLeft < 0 Then
                    turnsLeft = 0
                End If

                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934108), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)

                Dim specialEventId As Integer

                ' A missing field gives event id 0 through the fallback.
                specialEventId = GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820935478), 0, 0, 0)

                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934084)))

                ' The section text comes from a field other than the one ResolveTurnPrimary uses,
                ' and the troop name is looked up from TargetVariables, not GameVariables.
                ShowSpecialEvent(specialEventId, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))

                ' Success here ends with this statement instead of the one ResolveTurnPrimary
                ' uses, still keyed by TargetVariables's id.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935431), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                ' As in ResolveTurnPrimary, the board view is reset only after success.
                ResetBoardView()
            Else
                ' Every failure first runs this statement keyed by TargetVariables's id, before
                ' the band roll.
                Database.ExecuteInTransaction(StringTable.GetString(-820933642) & GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)

                Dim failThreshold As Double
                Dim failRoll As Integer

                ' The band arithmetic matches ResolveTurnPrimary. With chance 40 and modifier 20
                ' the threshold is 80, so rolls 1 to 39 are low, 40 to 80 middle and 81 to 100
                ' top.
                failThreshold = 100 - successChance + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
                failRoll = AppHelpers.RandomBetween(1, 100)

                If failRoll < (failThreshold / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934522)))
                    ' The event id comes from TargetVariables rather than being fixed, so what the low band
                    ' shows depends on the target's data.
                    ShowTurnEvent(GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820935417), 0, 0, 0), GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    ' The rest of the low band matches ResolveTurnPrimary: the three-field write,
                    ' then the closing statement keyed by GameVariables's id.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If

                If failRoll <= failThreshold AndAlso failRoll >= (failThreshold / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934384)))
                    ShowTurnEvent(13, GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If

                ' This top band differs from ResolveTurnPrimary only in the field its events 24
                ' and 25 read the section text from.
                If failRoll > failThreshold Then
                    Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                        ShowTurnEvent(24, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    Else
                        ShowTurnEvent(25, GameState.TargetVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0), StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
                    End If

                    Dim firstStat As Double, secondStat As Double
                    Dim turnsLeft As Integer

                    firstStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0)
                    secondStat = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0)
                    turnsLeft = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                    ' With chance 40 the first stat rises by 3 and the second by 6 before the caps
                    ' at 99 apply.
                    firstStat += (100 - successChance) / 20
                    If firstStat > 99 Then
                        firstStat = 99
                    End If
                    secondStat += (100 - successChance) / 10
                    If secondStat > 99 Then
                        secondStat = 99
                    End If
                    turnsLeft -= 1
                    If turnsLeft < 0 Then
                        turnsLeft = 0
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(firstStat), CInt(secondStat), turnsLeft, GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                End If
            End If

            ' ApplyFatigue is called after both outcomes, as in ResolveTurnPrimary. A pass that
            ' hits Continue Do skips it.
            ApplyFatigue(GameState.GameVariables, successChance)
        Loop While actionData.GetRowCount(0) <> 0
    End Sub

End Class
