' Runs the repeated turn loop for the form, where each pass is one attempt by the next queued
' side, read from a stored procedure whose row supplies a team, a target id (held in Prestige) and
' a success level. A random roll against that level picks the success or failure branch. Each
' branch writes control, counters and event rows through Database and shows events, all keyed on
' the row that the pass loads into the shared GameState.GameVariables. The special and normal
' turns follow the same path but call different procedures, statements and event ids. The loop
' stops on a pass that finds no usable row, or once the procedure returns no rows.
Partial Public Class frmGame
    Inherits Form

    Private Sub PlayTurn(ByVal specialTurn As Boolean)

        ' Holds the result of the current pass, and the loop condition at the bottom reads its row
        ' count.
        Dim dt As RecordSet = Nothing
        Dim PrimaryTeam As String = String.Empty
        Dim Prestige As String = String.Empty
        ' Level and PrimaryLevel start at -1 so the guard below can treat -1 as no value.
        Dim Level As Integer = -1
        Dim PrimaryLevel As Integer = -1

        ' The phase is set once, before any pass runs, so every event shown by the loop sees the
        ' playing phase.
        _currentPhase = GameState.GamePhase.Playing

        ' Each pass handles one queued turn. The loop leaves early through Exit Sub when the
        ' loaded row is unusable.
        Do

            If specialTurn = True Then
                ' Special turns call their own procedure and never read PrimaryLevel, so it keeps
                ' -1 for the whole call.
                dt = Database.FillProcedureDataSet(StringTable.GetText(-820937704), New String() {})
                PrimaryTeam = dt.GetString(StringTable.GetText(-820913139), 0, 0, String.Empty)
                Prestige = dt.GetString(StringTable.GetText(-820936467), 0, 0, String.Empty)
                Level = dt.GetInt(StringTable.GetText(-820932855), 0, 0, 0)

            Else
                dt = Database.FillProcedureDataSet(StringTable.GetText(-820937668), New String() {})
                PrimaryTeam = dt.GetString(StringTable.GetText(-820932274), 0, 0, String.Empty)
                Prestige = dt.GetString(StringTable.GetText(-820934294), 0, 0, String.Empty)
                Level = dt.GetInt(StringTable.GetText(-820932855), 0, 0, 0)
                PrimaryLevel = dt.GetInt(StringTable.GetText(-820934313), 0, 0, 0)

            End If

            ' In VB And binds tighter than Or, so this reads as: empty Prestige, or empty team, or
            ' Level -1, or (normal turn and PrimaryLevel -1), or (Prestige equals the fixed text
            ' and IsFrancoInSpain). Plain Or does not short-circuit, so every test runs, including
            ' IsFrancoInSpain.
            If Prestige = String.Empty Or PrimaryTeam = String.Empty Or Level = -1 Or Not specialTurn And PrimaryLevel = -1 Or Prestige = StringTable.GetText(-820937695) And IsFrancoInSpain() Then Exit Sub

            ' The bonus applies only when the target's block is 2. The cap on the next line clips
            ' the sum, so Level 95 plus a bonus of 10 gives 100, not 105.
            If IsHoChiMinhInNorthVietnam() And GameState.GetCountryBlock(CInt(Prestige)) = 2 Then Level = CInt(Level + GameState.BlockBonus)
            If Level > 100 Then Level = 100

            If dt.RowCount(0) > 0 Then

                ' The roll succeeds when luck is at or below Level, so a higher Level widens the
                ' winning range. At Level 60, rolls 1 to 60 succeed.
                Dim luck As Integer = AppHelpers.RandomBetween(1, 100)

                If specialTurn = True Then
                    ' This replaces the shared GameVariables row. Every read from it for the rest
                    ' of the pass refers to the team loaded here.
                    GameState.GameVariables = Database.QueryDataSet(StringTable.GetText(-820935502) & PrimaryTeam, Nothing)
                Else
                    GameState.GameVariables = Database.QueryDataSet(StringTable.GetText(-820934172) & PrimaryTeam, Nothing)
                End If

                If luck <= Level Then

                    ' actorId keys most of the success branch: control columns, alliance,
                    ' influence and ally lookups.
                    Dim actorId As Integer = GameState.GameVariables.GetInt(StringTable.GetText(-820917558), 0, 0, 0)
                    Dim actorData As New RecordSet(StringTable.GetText(-820935102) & CStr(actorId))

                    Database.ExecuteInTransaction(StringTable.GetText(-820935819) & GameState.GameVariables.GetString(StringTable.GetText(-820917622), 0, 0, String.Empty) & StringTable.GetText(-820935793) & CStr(actorId), Nothing)
                    ' These two calls move 5 points of control toward the actor's side. The first
                    ' is capped at 100 and the opposing column is floored at 0.
                    Database.IncrementCounterCapped(GameState.GetControlColumn(actorId), StringTable.GetText(-820936140), StringTable.GetText(-820932003) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), 5, 100)
                    Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(actorId), StringTable.GetText(-820936140), StringTable.GetText(-820932003) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), 5, 0)
                    If Not specialTurn Then
                        Database.AdjustCounter(StringTable.GetText(-820932805), StringTable.GetText(-820932821), StringTable.GetText(-820932003) & GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty), 1)
                    End If

                    Dim HomeTeamLastWon As Double = GameState.GameVariables.GetDouble(StringTable.GetText(-820932775), 0, 0, 0.0)
                    Dim AwayTeamLastWon As Double = GameState.GameVariables.GetDouble(StringTable.GetText(-820908054), 0, 0, 0.0)
                    Dim SharesMadeBeforeHT As Integer = GameState.GameVariables.GetInt(StringTable.GetText(-820918069), 0, 0, 0)

                    ' Both values grow by (100 - Level) / 10 and are capped at 99. At Level 70
                    ' each gains 3.0, so a lower Level gives a bigger rise.
                    HomeTeamLastWon += (100 - Level) / 10
                    If HomeTeamLastWon > 99 Then HomeTeamLastWon = 99
                    AwayTeamLastWon += (100 - Level) / 10
                    If AwayTeamLastWon > 99 Then AwayTeamLastWon = 99
                    ' The counter drops by one but never goes below zero.
                    SharesMadeBeforeHT = SharesMadeBeforeHT - 1
                    If SharesMadeBeforeHT < 0 Then SharesMadeBeforeHT = 0

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820935864)}))

                    If specialTurn Then
                        ' CInt rounds half to even here. With Level 75 the step is 2.5, so 40
                        ' becomes 42.5, which is written as 42.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820936477), CInt(HomeTeamLastWon), CInt(AwayTeamLastWon), SharesMadeBeforeHT, GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        ShowSpecialEvent(92, CInt(PrimaryTeam), New String() {StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & CStr(actorId), Nothing), StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820920136), 0, 0, String.Empty)})
                    Else
                        Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820932787), CInt(HomeTeamLastWon), CInt(AwayTeamLastWon), SharesMadeBeforeHT, GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        ' A zero value in this column picks event 9 with target 0. Any other value
                        ' picks event 10 aimed at PrimaryTeam with the extra name argument.
                        If GameState.GameVariables.GetInt(StringTable.GetText(-820934473), 0, 0, 0) = 0 Then
                            ShowTurnEvent(9, 0, New String() {StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & CStr(actorId), Nothing)})
                        Else
                            ShowTurnEvent(10, CInt(PrimaryTeam), New String() {StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & CStr(actorId), Nothing), StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820920136), 0, 0, String.Empty)})
                        End If
                    End If

                    ' Looks up the actor's alliance link using actorId and the block string from
                    ' GameVariables. A missing row or an id of 0 skips the whole alliance step.
                    Dim allianceData As New RecordSet(String.Format(StringTable.GetText(-820937637), actorId, GameState.GameVariables.GetString(StringTable.GetText(-820917622), 0, 0, String.Empty)))
                    If allianceData.RowCount(0) > 0 AndAlso allianceData.GetInt(StringTable.GetText(-820917392), 0, 0, 0) <> 0 Then
                        Dim members As New RecordSet(StringTable.GetText(-820937591) & allianceData.GetString(StringTable.GetText(-820917392), 0, 0, String.Empty))
                        ' With two members or fewer, a statement runs on the alliance id and then
                        ' one statement per member. Larger alliances instead lose one from a
                        ' counter, have each member updated with a value looked up per member, and
                        ' then get a single statement on this link's id.
                        If members.RowCount(0) <= 2 Then
                            Database.ExecuteInTransaction(StringTable.GetText(-820933945) & allianceData.GetString(StringTable.GetText(-820917392), 0, 0, String.Empty), Nothing)
                            For i As Integer = 0 To members.RowCount(0) - 1
                                Database.ExecuteInTransaction(StringTable.GetText(-820937516) & members.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)
                            Next
                        Else
                            Database.DecrementCounter(StringTable.GetText(-820933999), StringTable.GetText(-820934009), StringTable.GetText(-820932003) & allianceData.GetString(StringTable.GetText(-820917392), 0, 0, String.Empty), 1)
                            For i As Integer = 0 To members.RowCount(0) - 1
                                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820933824), Database.ExecuteString(StringTable.GetText(-820933961) & members.GetString(StringTable.GetText(-820917392), i, 0, String.Empty), Nothing), members.GetString(StringTable.GetText(-820932475), i, 0, String.Empty)), Nothing)
                            Next
                            Database.ExecuteInTransaction(StringTable.GetText(-820937516) & allianceData.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty), Nothing)
                        End If
                    End If

                    ' A parameterless procedure runs between the alliance writes and the influence
                    ' lookup, so any rows it changes are visible to the reads that follow.
                    Database.ExecuteProcedure(StringTable.GetText(-820935892), New String() {})

                    ' Each influence row moves control toward the actor by that row's own amount,
                    ' with the same 100 cap and 0 floor used for the fixed 5 above.
                    Dim influenceData As New RecordSet(StringTable.GetText(-820937462) & CStr(actorId))
                    If influenceData.RowCount(0) > 0 Then
                        For i As Integer = 0 To influenceData.RowCount(0) - 1
                            Database.IncrementCounterCapped(GameState.GetControlColumn(actorId), StringTable.GetText(-820936140), StringTable.GetText(-820932003) & influenceData.GetString(StringTable.GetText(-820937382), i, 0, String.Empty), influenceData.GetInt(StringTable.GetText(-820937399), i, 0, 0), 100)
                            Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(actorId), StringTable.GetText(-820936140), StringTable.GetText(-820932003) & influenceData.GetString(StringTable.GetText(-820937382), i, 0, String.Empty), influenceData.GetInt(StringTable.GetText(-820937399), i, 0, 0), 0)
                        Next
                    End If

                    ' Called only after every control change in this branch has been written.
                    UpdateCountryStats(AppHelpers.GetEditionType())

                    ' Enemy countries are those tied to actorId in the block opposite the one
                    ' stored in GameVariables.
                    Dim enemyCountries As New RecordSet(String.Format(StringTable.GetText(-820936155), actorId, GetOppositeBlock(GameState.GameVariables.GetInt(StringTable.GetText(-820917622), 0, 0, 0))))
                    If enemyCountries.RowCount(0) > 0 Then
                        For i As Integer = 0 To enemyCountries.RowCount(0) - 1
                            ' The roll is compared with < against the row's column, so a value of
                            ' 30 accepts rolls 0 through 29 and a value of 0 never fires.
                            Dim eventRoll As Integer = AppHelpers.RandomBetween(0, 99)
                            ' In this loop the country events are shown before the roll's outcome
                            ' is written. The target loop in the failure branch shows them after.
                            If CInt(Database.ExecuteScalar(StringTable.GetText(-820936090) & enemyCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(enemyCountries.GetInt(StringTable.GetText(-820932475), i, 0, 0))
                            End If
                            If eventRoll < enemyCountries.GetInt(StringTable.GetText(-820908054), i, 0, 0) Then
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820932348)}))
                                ShowTurnEvent(43, enemyCountries.GetInt(StringTable.GetText(-820932475), i, 0, 0), New String() {StringTable.GetText(-820932312), enemyCountries.GetString(StringTable.GetText(-820919693), i, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & CStr(actorId), Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetText(-820936014) & enemyCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)
                            Else
                                Database.ExecuteInTransaction(StringTable.GetText(-820935992) & enemyCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)
                            End If
                        Next
                    End If

                    ' Every country in the actor's block, found with actorId, gets event 179. The
                    ' single statement after the loop then runs once for the whole block.
                    Dim allies As RecordSet = Database.QueryDataSet(String.Format(StringTable.GetText(-820937357), GameState.GetCountryBlock(actorId), actorId), Nothing)
                    With allies
                        For i As Integer = 0 To .RowCount(0) - 1
                            ShowSpecialEvent(179, .GetInt(StringTable.GetText(-820932475), i, 0, 0), New String() {StringTable.GetText(-820937300), .GetString(StringTable.GetText(-820920136), i, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & CStr(actorId), Nothing)})
                        Next
                    End With
                    Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820937311), GameState.GetCountryBlock(actorId), actorId), Nothing)
                    ' The view and the globals are refreshed only after all success writes, so
                    ' they reflect the final state of this pass.
                    ResetBoardView()
                    GameState.RefreshGlobals()

                Else

                    ' The failure event is chosen the same way as on success: special turns get
                    ' event 93, and normal turns get event 20 or 21 depending on the same zero
                    ' test.
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820936277)}))
                    If specialTurn Then
                        ShowSpecialEvent(93, CInt(PrimaryTeam), New String() {StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820920136), 0, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                    ElseIf GameState.GameVariables.GetInt(StringTable.GetText(-820934473), 0, 0, 0) = 0 Then
                        ShowTurnEvent(20, 0, New String() {StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                    Else
                        ShowTurnEvent(21, CInt(PrimaryTeam), New String() {StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820919693), 0, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                    End If

                    ' change grows as Level falls. With Level 60 and a stored value of 10, change
                    ' is 50.
                    Dim change As Double = 100 - Level + GameState.GameVariables.GetInt(StringTable.GetText(-820934428), 0, 0, 0)
                    Dim num As Integer = AppHelpers.RandomBetween(1, 100)

                    ' With change 50, a normal turn lands here on rolls 1 to 24. Special turns
                    ' skip this branch, so those low rolls fall through to the next test instead.
                    If num < change / 2 AndAlso Not specialTurn Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820934522)}))
                        ShowTurnEvent(14, GameState.GameVariables.GetInt(StringTable.GetText(-820932475), 0, 0, 0), New String() {StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820919693), 0, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820935680), GameState.GameVariables.GetString(StringTable.GetText(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetText(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), 1), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820932182), GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                    ElseIf num < change / 2 OrElse (num <= change AndAlso num >= change / 2) Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820934384)}))
                        If specialTurn Then
                            ShowSpecialEvent(89, GameState.GameVariables.GetInt(StringTable.GetText(-820932475), 0, 0, 0), New String() {StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820920136), 0, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820937195), GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        Else
                            ShowTurnEvent(13, GameState.GameVariables.GetInt(StringTable.GetText(-820932475), 0, 0, 0), New String() {StringTable.GetText(-820932312), GameState.GameVariables.GetString(StringTable.GetText(-820919693), 0, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & GameState.GameVariables.GetString(StringTable.GetText(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820932182), GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                    End If

                    ' Rolls above change (51 to 100 when change is 50) raise both values. When
                    ' change reaches 100 or more, this block can't run.
                    If num > change Then
                        Dim HomeTeamLastWon As Double = GameState.GameVariables.GetDouble(StringTable.GetText(-820932775), 0, 0, 0.0)
                        Dim AwayTeamLastWon As Double = GameState.GameVariables.GetDouble(StringTable.GetText(-820908054), 0, 0, 0.0)
                        Dim SharesMadeBeforeHT As Integer = GameState.GameVariables.GetInt(StringTable.GetText(-820918069), 0, 0, 0)
                        ' Here the first value rises by only (100 - Level) / 20 and the second by
                        ' / 10. At Level 60 that is +2 and +4, both capped at 99.
                        HomeTeamLastWon += (100 - Level) / 20
                        If HomeTeamLastWon > 99 Then HomeTeamLastWon = 99
                        AwayTeamLastWon += (100 - Level) / 10
                        If AwayTeamLastWon > 99 Then AwayTeamLastWon = 99
                        SharesMadeBeforeHT = SharesMadeBeforeHT - 1
                        If SharesMadeBeforeHT < 0 Then SharesMadeBeforeHT = 0
                        If specialTurn Then
                            Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820936477), CInt(HomeTeamLastWon), CInt(AwayTeamLastWon), SharesMadeBeforeHT, GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        Else
                            Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820932787), CInt(HomeTeamLastWon), CInt(AwayTeamLastWon), SharesMadeBeforeHT, GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                    End If

                    ' The target's support in its own control column is read, raised by 20, then
                    ' clamped to 70..99. A stored 40 becomes 70 and 85 becomes 99.
                    Dim support As Integer = Database.ExecuteInt(StringTable.GetText(-820937181) & GameState.GetControlColumn(CInt(Prestige)) & StringTable.GetText(-820937135) & Prestige, Nothing)
                    support = support + 20
                    If support < 70 Then support = 70
                    If support > 99 Then support = 99
                    ' The opposing column gets 100 - support, so the pair always sums to 100, for
                    ' example 70 and 30.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820934972), GameState.GetControlColumn(CInt(Prestige)), support, GameState.GetOpposingControlColumn(CInt(Prestige)), 100 - support, Prestige), Nothing)

                    ' Uses the same query text as the enemy lookup, but keyed on Prestige and on
                    ' the block in GameVariables itself, not its opposite.
                    Dim targetCountries As New RecordSet(String.Format(StringTable.GetText(-820936155), Prestige, GameState.GameVariables.GetInt(StringTable.GetText(-820917622), 0, 0, 0)))
                    If targetCountries.RowCount(0) > 0 Then
                        For i As Integer = 0 To targetCountries.RowCount(0) - 1
                            Dim eventRoll As Integer = AppHelpers.RandomBetween(0, 99)
                            ' A hit shows event 40 and a miss shows event 44. Each outcome writes
                            ' the same two per-country statements used in the enemy loop.
                            If eventRoll < targetCountries.GetInt(StringTable.GetText(-820908054), i, 0, 0) Then
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetText(-820934384)}))
                                ShowTurnEvent(40, targetCountries.GetInt(StringTable.GetText(-820932475), i, 0, 0), New String() {StringTable.GetText(-820932312), targetCountries.GetString(StringTable.GetText(-820919693), i, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & Prestige, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetText(-820936014) & targetCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)
                            Else
                                ShowTurnEvent(44, targetCountries.GetInt(StringTable.GetText(-820932475), i, 0, 0), New String() {StringTable.GetText(-820932312), targetCountries.GetString(StringTable.GetText(-820919693), i, 0, String.Empty), StringTable.GetText(-820932258), Database.ExecuteString(StringTable.GetText(-820919715) & Prestige, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetText(-820935992) & targetCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)
                            End If
                            If CInt(Database.ExecuteScalar(StringTable.GetText(-820936090) & targetCountries.GetString(StringTable.GetText(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(targetCountries.GetInt(StringTable.GetText(-820932475), i, 0, 0))
                            End If
                        Next
                    End If

                    ' Only normal turns touch these counters. On special turns GameVariables holds a
                    ' leader, whose id does not key this table.
                    If Not specialTurn Then
                        Database.AdjustCounter(StringTable.GetText(-820934339), StringTable.GetText(-820932821), StringTable.GetText(-820932003) & GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty), 1)
                        ' Uses the same column key that was read into SharesMadeBeforeHT, so a
                        ' normal failed turn lowers it once more here.
                        Database.DecrementCounter(StringTable.GetText(-820918069), StringTable.GetText(-820932821), StringTable.GetText(-820932003) & GameState.GameVariables.GetString(StringTable.GetText(-820932475), 0, 0, String.Empty), 1)
                    End If

                End If

                ' Fatigue is applied after either branch, using the Level after the bonus and the
                ' cap of 100.
                If Not specialTurn Then
                    ApplyFatigue(GameState.GameVariables, Level)
                End If
                ' Runs once per pass on both success and failure of a normal turn. On special
                ' turns PrimaryLevel is never read and keeps -1, so nothing is taken.
                If Not specialTurn Then Database.DecrementCounter(StringTable.GetText(-820934356), StringTable.GetText(-820934366), StringTable.GetText(-820932003) & CStr(CInt(GameState.Session.GetPlayerSide())), PrimaryLevel)

            End If
        Loop While dt.RowCount(0) <> 0

    End Sub

End Class
