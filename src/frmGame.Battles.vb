' Resolves battles on the game form. ProcessPendingBattles loops over a pending-battle procedure
' and settles one row per pass. A roll against the row's chance picks one of two branches. Each
' branch updates control counters, rolls for units and raises turn events picked by whether the
' player's side is the defending block. HandleIncomingAttack settles one attack row. It first
' loads the attacker and target rows into GameState.GameVariables and GameState.TargetVariables,
' then adjusts counters from them and raises an event. Both methods read and write only through
' Database, StringTable lookups and GameState.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each pass of the loop refetches the pending procedure and resolves only row 0. The loop
    ''' stops only when a fetch returns no rows. Ending therefore depends on the statements run
    ''' during resolution changing what the procedure returns next; otherwise the same row is
    ''' handled again.
    ''' </summary>
    Private Sub ProcessPendingBattles()

        Dim pending As RecordSet = Nothing

        Dim chance As Double
        Dim playerIsDefender As Boolean
        Dim targetCountry As Integer
        Dim targetBlock As Integer
        Dim sourceBlock As Integer
        Dim roll As Integer

        Dim countryInfo As RecordSet
        Dim units As RecordSet
        Dim leaders As RecordSet
        Dim aid As RecordSet
        Dim blockUnits As RecordSet
        Dim related As RecordSet
        Dim survivors As RecordSet

        Dim i As Integer
        Dim survivalRoll As Integer
        Dim armySplit As Integer

        Do

            pending = Database.FillProcedureDataSet(StringTable.GetString(-820937108), New String() {})

            If pending.GetRowCount(0) > 0 Then

                ' The phase is set only when a battle row exists, and nothing in this sub sets it
                ' back.
                _currentPhase = GameState.GamePhase.Battle

                ' The roll starts at 1 and is compared with roll <= chance. Assuming RandomBetween
                ' stays within its bounds, a chance of 100 always succeeds and a chance of 0 or
                ' less never does. For example, a chance of 35 succeeds on rolls 1 to 35.
                roll = AppHelpers.RandomBetween(1, 100)

                targetCountry = pending.GetIntOrDefault(StringTable.GetString(-820933030), 0, 0, 0)

                chance = pending.GetDoubleValue(StringTable.GetString(-820932855), 0, 0, 0.0)
                ' Only the upper end is clamped, so a negative chance acts like zero.
                If chance > 100 Then chance = 100

                sourceBlock = pending.GetIntOrDefault(StringTable.GetString(-820907308), 0, 0, 0)
                ' The defending block is the opposite of the row's source block. playerIsDefender
                ' picks between paired event ids in every branch below.
                targetBlock = GetOppositeBlock(sourceBlock)
                playerIsDefender = GameState.Session.GetPlayerSide() = targetBlock

                ' Exit Sub leaves the whole procedure, not just this battle, so any later pending
                ' rows are not handled in this call.
                If targetCountry = 101 And IsFrancoInSpain() Then Exit Sub

                If roll <= chance Then

                    ' The country row is read before the update that follows, so the name shown in
                    ' the events comes from the row as it was before this battle.
                    countryInfo = New RecordSet(StringTable.GetString(-820935102) & targetCountry)
                    Database.ExecuteInTransaction(StringTable.GetString(-820935819) & targetBlock & StringTable.GetString(-820935793) & targetCountry, Nothing)

                    ' The cap of 100 and floor of 0 are passed here, with a step of 5. For
                    ' example, a control of 97 with an opposing value of 3 would become 100 and 0,
                    ' not 102 and -2.
                    Database.IncrementCounterCapped(GameState.GetControlColumn(targetCountry), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & targetCountry, 5, 100)
                    Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(targetCountry), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & targetCountry, 5, 0)

                    blockUnits = New RecordSet(String.Format(StringTable.GetString(-820937637), targetCountry, targetBlock))

                    ' The related lookup runs only when row 0 exists and its key column is
                    ' nonzero. An empty or zero key skips the whole unit reshuffle.
                    If blockUnits.GetRowCount(0) > 0 AndAlso blockUnits.GetIntOrDefault(StringTable.GetString(-820917392), 0, 0, 0) <> 0 Then

                        related = New RecordSet(StringTable.GetString(-820937591) & blockUnits.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty))

                        ' With at most two related rows, the block's key gets one statement and
                        ' each related row gets another. With more rows, a counter on the block
                        ' key drops by 1 and each related row is rewritten instead.
                        If related.GetRowCount(0) <= 2 Then

                            Database.ExecuteInTransaction(StringTable.GetString(-820933945) & blockUnits.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)

                            For i = 0 To related.GetRowCount(0) - 1
                                Database.ExecuteInTransaction(StringTable.GetString(-820937516) & related.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            Next

                        Else

                            Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & blockUnits.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)

                            For i = 0 To related.GetRowCount(0) - 1
                                ' The inner ExecuteString runs once per related row, so each row
                                ' is written with its own looked-up value as {0} and its own key
                                ' as {1}.
                                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), Database.ExecuteString(StringTable.GetString(-820933961) & related.GetStringOrDefault(StringTable.GetString(-820917392), i, 0, String.Empty), Nothing), related.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty)), Nothing)
                            Next

                            ' This branch reads a different column of blockUnits row 0 than the
                            ' one used as the key above.
                            Database.ExecuteInTransaction(StringTable.GetString(-820937516) & blockUnits.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)

                        End If

                    End If

                    Database.ExecuteProcedure(StringTable.GetString(-820935892), New String() {})

                    aid = New RecordSet(StringTable.GetString(-820937462) & targetCountry)

                    If aid.GetRowCount(0) > 0 Then
                        For i = 0 To aid.GetRowCount(0) - 1
                            ' Each aid row shifts control for the country in its own key column,
                            ' by its own amount, using the same 100 cap and 0 floor. The column
                            ' names still come from targetCountry, not from the aid row. An amount
                            ' of 0 leaves both counters as they were.
                            Database.IncrementCounterCapped(GameState.GetControlColumn(targetCountry), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & aid.GetStringOrDefault(StringTable.GetString(-820937382), i, 0, String.Empty), aid.GetIntOrDefault(StringTable.GetString(-820937399), i, 0, 0), 100)
                            Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(targetCountry), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & aid.GetStringOrDefault(StringTable.GetString(-820937382), i, 0, String.Empty), aid.GetIntOrDefault(StringTable.GetString(-820937399), i, 0, 0), 0)
                        Next
                    End If

                    ' Stats are recomputed only after all control counters for this battle have
                    ' been written.
                    UpdateCountryStats(AppHelpers.GetEditionType())

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820935864)}))

                    If playerIsDefender Then

                        ShowTurnEvent(47, 0, New String() {StringTable.GetString(-820932258), countryInfo.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty)})

                    Else

                        ShowTurnEvent(9, 0, New String() {StringTable.GetString(-820932258), countryInfo.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty)})

                    End If

                    ' These are the source block's units in the target country. Each one gets its
                    ' own roll from 0 to 99 against its own column. A value of 30 takes the first
                    ' branch on rolls 0 to 29; 0 never does, and 100 or more always does.
                    units = New RecordSet(String.Format(StringTable.GetString(-820936155), targetCountry, sourceBlock))

                    If units.GetRowCount(0) > 0 Then

                        For i = 0 To units.GetRowCount(0) - 1

                            survivalRoll = AppHelpers.RandomBetween(0, 99)

                            ' Here the country-event check runs before the unit's statement. In
                            ' the survivors loop it runs after, so the state that check reads
                            ' differs between the two loops.
                            If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & units.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(units.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0))
                            End If

                            If survivalRoll < units.GetIntOrDefault(StringTable.GetString(-820908054), i, 0, 0) Then

                                ' The sound depends only on whether the unit's column equals the
                                ' edition code; the event id depends only on playerIsDefender.
                                If units.GetIntOrDefault(StringTable.GetString(-820917622), i, 0, 0) = AppHelpers.GetEditionCode() Then

                                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820932348)}))

                                Else

                                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820934384)}))

                                End If

                                If playerIsDefender Then

                                    ShowTurnEvent(17, units.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), units.GetStringOrDefault(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                                Else

                                    ShowTurnEvent(43, units.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), units.GetStringOrDefault(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                                End If

                                Database.ExecuteInTransaction(StringTable.GetString(-820936014) & units.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                            Else

                                Database.ExecuteInTransaction(StringTable.GetString(-820935992) & units.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                            End If

                        Next

                    End If

                    ' GetCountryBlock is read after the update at the top of this branch, so the
                    ' leaders query uses the block as it stands now. Every returned row raises its
                    ' own special event.
                    leaders = Database.QueryDataSet(String.Format(StringTable.GetString(-820937357), GameState.GetCountryBlock(targetCountry), targetCountry), Nothing)

                    With leaders
                        For i = 0 To .GetRowCount(0) - 1
                            ShowSpecialEvent(179, .GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820937300), .GetStringOrDefault(StringTable.GetString(-820920136), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})
                        Next
                    End With

                    ' The same block and country arguments as the leaders query are reused, so the
                    ' statement covers the country the events were just shown for.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937311), GameState.GetCountryBlock(targetCountry), targetCountry), Nothing)

                    ' Only the success branch resets the board view.
                    ResetBoardView()

                Else

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820936277)}))

                    If playerIsDefender Then

                        ShowTurnEvent(48, 0, New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                    Else

                        ShowTurnEvent(97, 0, New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                    End If

                    ' The control column is read, 20 is added and the result is clamped to 70 to
                    ' 100. A value of 40 becomes 60, then 70. A value of 65 becomes 85. A value of
                    ' 90 becomes 110, then 100.
                    armySplit = Database.ExecuteInt(StringTable.GetString(-820937181) & GameState.GetControlColumn(targetCountry) & StringTable.GetString(-820937135) & targetCountry, Nothing)
                    armySplit = armySplit + 20

                    If armySplit < 70 Then armySplit = 70
                    If armySplit > 100 Then armySplit = 100

                    ' The opposing column gets 100 - armySplit, so the two always add up to 100;
                    ' for example 85 and 15.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), GameState.GetControlColumn(targetCountry), armySplit, GameState.GetOpposingControlColumn(targetCountry), 100 - armySplit, targetCountry), Nothing)

                    ' This is the same query as the units query, but for the defending block's
                    ' units in the country.
                    survivors = New RecordSet(String.Format(StringTable.GetString(-820936155), targetCountry, targetBlock))

                    If survivors.GetRowCount(0) > 0 Then
                        For i = 0 To survivors.GetRowCount(0) - 1

                            survivalRoll = AppHelpers.RandomBetween(0, 99)

                            If survivalRoll < survivors.GetIntOrDefault(StringTable.GetString(-820908054), i, 0, 0) Then

                                If survivors.GetIntOrDefault(StringTable.GetString(-820917622), i, 0, 0) = AppHelpers.GetEditionCode() Then

                                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820932348)}))

                                Else

                                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820934384)}))

                                End If

                                ' Only a defending player sees these unit events. When the player
                                ' is not the defender, units are still rolled and updated, but
                                ' silently.
                                If playerIsDefender Then

                                    ShowTurnEvent(40, survivors.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), survivors.GetStringOrDefault(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                                End If

                                Database.ExecuteInTransaction(StringTable.GetString(-820936014) & survivors.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                            Else

                                If playerIsDefender Then

                                    ShowTurnEvent(44, survivors.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), survivors.GetStringOrDefault(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & targetCountry, Nothing)})

                                End If

                                Database.ExecuteInTransaction(StringTable.GetString(-820935992) & survivors.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)

                            End If

                            ' This check runs after the unit's statement has executed, so it sees
                            ' the updated row.
                            If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & survivors.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then

                                ShowCountryEvents(survivors.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0))

                            End If

                        Next
                    End If

                End If

            End If

        Loop While pending.GetRowCount(0) <> 0

    End Sub

    ''' <summary>
    ''' Reads one attack row. Strength defaults to 0, and any empty key field ends the sub before
    ''' any shared or database state changes.
    ''' </summary>
    Private Sub HandleIncomingAttack()

        Dim attack As RecordSet = Database.FillProcedureDataSet(StringTable.GetString(-820937072), New String() {})

        Dim strength As Integer
        Dim attackType As String = attack.GetStringOrDefault(StringTable.GetString(-820936467), 0, 0, String.Empty)
        Dim attackerID As String = attack.GetStringOrDefault(StringTable.GetString(-820937026), 0, 0, String.Empty)
        Dim targetID As String = attack.GetStringOrDefault(StringTable.GetString(-820937038), 0, 0, String.Empty)

        strength = attack.GetIntOrDefault(StringTable.GetString(-820934313), 0, 0, 0)

        If attackType = String.Empty Or attackerID = String.Empty Or targetID = String.Empty Then Exit Sub

        ' These shared values are replaced with the attacker and target rows. Any later code that
        ' reads them will see these rows.
        GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820932879) & attackerID, Nothing)
        ' Both rows are fetched by a prefix joined to the id. If an id matches nothing, the row 0
        ' reads below get their defaults.
        GameState.TargetVariables = Database.QueryDataSet(StringTable.GetString(-820932879) & targetID, Nothing)

        ' Strength is subtracted from the counter for the player's side, floored at 0. For
        ' example, 12 minus 20 becomes 0.
        Database.DecrementCounterFloored(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CInt(GameState.Rules.GetPlayerSide()), strength, 0)
        ' The attacker's and target's columns each rise by 2, capped at 99.
        Database.IncrementCounterCapped(StringTable.GetString(-820908054), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & attackerID, 2, 99)
        Database.IncrementCounterCapped(StringTable.GetString(-820937055), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & targetID, 2, 99)

        ' This statement reads a field from GameVariables, so it must follow the assignment of the
        ' attacker row.
        Database.ExecuteInTransaction(StringTable.GetString(-820937001) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty) & StringTable.GetString(-820936975) & targetID, Nothing)

        ' Three fields of the target row fill the query. If it returns any row, one extra
        ' statement runs on the target.
        If Database.QueryDataSet(String.Format(StringTable.GetString(-820936932), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820934509), 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing).GetRowCount(0) > 0 Then
            Database.ExecuteInTransaction(StringTable.GetString(-820936884) & targetID, Nothing)
        End If

        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820936819)}))

        ' A zero in the attacker row's column picks event 7. Otherwise event 8 is used, which also
        ' passes the attacker's name. CInt(targetID) raises an exception for text that is not
        ' numeric, after the database updates above have already run.
        If GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then

            ShowTurnEvent(7, CInt(targetID), New String() {StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & attackType, Nothing)})

        Else

            ShowTurnEvent(8, CInt(targetID), New String() {StringTable.GetString(-820932312), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820936234) & attackType, Nothing)})

        End If

        ' The board view is reset after the event, matching the success branch of
        ' ProcessPendingBattles.
        ResetBoardView()

    End Sub

End Class
