' Resolves queued entries in two loops, PlayPrimaryTurns and PlaySecondaryTurns. Each loop reruns
' a stored procedure and handles only the first row it returns, until the procedure returns none.
' For each handled row, the record named by the row is loaded into the shared
' GameState.GameVariables, and PlaySecondaryTurns also loads a second record into
' GameState.TargetVariables. A cost is then charged to the player's side, and a roll of 1 to 100
' is compared with the row's chance, capped at 100. Both outcomes update counters and control
' columns through the Database helpers, announce results with ShowTurnEvent, ShowSpecialEvent or
' ShowCountryEvents and sounds under GameState.SoundPath, and end with ApplyFatigue. Because
' GameVariables is replaced on every pass, any helper that reads it during a pass sees that pass's
' record.
Partial Public Class frmGame
    Inherits Form

#Region "Consequence"
    ''' <summary>
    ''' Each pass reruns the procedure and works only on row 0. The loop therefore ends only once
    ''' the procedure returns no rows, so the statements a pass runs must leave the database in a
    ''' state where the handled row is not returned again, or that row repeats. The block 101 case
    ''' leaves early instead.
    ''' </summary>
    Private Sub PlayPrimaryTurns()
        ' Declared outside the Do so that Loop Until can test the latest result. The final pass,
        ' which has zero rows, skips the If body and only ends the loop.
        Dim rs1 As RecordSet = Nothing
        Do
            rs1 = Database.FillProcedureDataSet(StringTable.GetString(-820936771), New String() {})
            If rs1.GetCount(0) > 0 Then
                Dim ChanceOfRev As Double
                Dim rowBlockID As Integer
                ' Drawn before the block 101 check, so a row that leaves through Exit Do still
                ' uses up one call to AppHelpers.RandomBetween.
                Dim RandomNumber As Integer = AppHelpers.RandomBetween(1, 100)
                ' Replaces the shared GameVariables with the record named by this row. Everything
                ' later in the pass, ApplyFatigue included, reads this record, so no step that
                ' uses it may move above this line.
                GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & rs1.GetString(StringTable.GetString(-820932274), 0, 0, String.Empty), Nothing)
                rowBlockID = rs1.GetInteger(StringTable.GetString(-820934294), 0, 0, 0)
                ' Block 101 gets no roll while IsFrancoInSpain is true. Exit Do leaves this row,
                ' and any after it, for a later call, as PlayTurn does.
                If IsFrancoInSpain() And rowBlockID = 101 Then
                    Exit Do
                End If

                ' Charged only after the block 101 check, so a skipped row costs the player's side
                ' nothing. The amount is read from row 0 of rs1.
                Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & GameState.Rules.GetPlayerSide(), rs1.GetInteger(StringTable.GetString(-820934313), 0, 0, 0))
                ChanceOfRev = rs1.GetDouble(StringTable.GetString(-820932855), 0, 0, 0)
                ' The bonus is added before the cap below, so a chance of 95 with a BlockBonus of
                ' 10 becomes 105 and is then cut to 100.
                If IsHoChiMinhInNorthVietnam() And GameState.GetCountryBlock(rowBlockID) = 2 Then ChanceOfRev += GameState.BlockBonus

                ' Only an upper bound is applied. Against a roll of 1 to 100, a chance of 100
                ' always succeeds and a chance of 0 or less never does.
                If ChanceOfRev > 100 Then
                    ChanceOfRev = 100
                End If

                ' Success needs a roll no higher than the chance. With ChanceOfRev at 65, rolls 1
                ' to 65 succeed, which is 65 in 100.
                If RandomNumber <= ChanceOfRev Then
                    ' rs2 is read before any statement below changes data. Its only use is the
                    ' text passed to ShowTurnEvent(32).
                    Dim rs2 As New RecordSet(StringTable.GetString(-820935102) & rowBlockID)
                    Database.ExecuteInTransaction(StringTable.GetString(-820935819) & GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty) & StringTable.GetString(-820935793) & rowBlockID, Nothing)
                    ' Shifts 5 points toward this block's control column, capped at 100, and 5
                    ' points away from the opposing column, floored at 0. For example, 97 and 3
                    ' become 100 and 0.
                    Database.IncrementCounterCapped(GameState.GetControlColumn(rowBlockID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 5, 100)
                    Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(rowBlockID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 5, 0)
                    Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    ' temp_1 and temp_2 each rise by a tenth of the missing chance and are capped
                    ' at 99, while temp_3 falls by 1 with no floor. With ChanceOfRev at 65 both
                    ' rise by 3.5, so 60 becomes 63.5, which CInt rounds half to even as 64; 59
                    ' would give 62.5, which rounds to 62.
                    Dim temp_1, temp_2 As Double
                    Dim temp_3 As Integer
                    temp_1 = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                    temp_2 = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                    temp_3 = GameState.GameVariables.GetInteger(StringTable.GetString(-820918069), 0, 0, 0)
                    temp_1 += (100 - ChanceOfRev) / 10
                    If temp_1 > 99 Then temp_1 = 99
                    temp_2 += (100 - ChanceOfRev) / 10
                    If temp_2 > 99 Then temp_2 = 99

                    ' The first two values are passed already rounded by CInt, and the record's
                    ' key from GameVariables is the last format argument.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(temp_1), CInt(temp_2), temp_3 - 1, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820935864)}))
                    ShowTurnEvent(32, 0, New String() {StringTable.GetString(-820932258), rs2.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty)})

                    ' rs3 looks up a record for this block and a GameVariables field. The branch
                    ' below runs only when that record exists and its linked key is non-zero.
                    Dim rs3 As New RecordSet(String.Format(StringTable.GetString(-820937637), rowBlockID, GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty)))
                    If rs3.GetCount(0) > 0 AndAlso rs3.GetInteger(StringTable.GetString(-820917392), 0, 0, 0) <> 0 Then
                        Dim rs4 As New RecordSet(StringTable.GetString(-820937591) & rs3.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty))
                        ' The branch depends on the number of rows in rs4. With two or fewer, one
                        ' statement runs on the linked key and then one runs per row. With more,
                        ' the linked key's counter drops by 1, each row gets a statement built
                        ' from a value read for it, and a final statement runs on rs3's own key.
                        If rs4.GetCount(0) <= 2 Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820933945) & rs3.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                            ' With an empty rs4 this loop runs zero times and only the statement
                            ' on the linked key takes effect.
                            For i As Integer = 0 To rs4.GetCount(0) - 1
                                Database.ExecuteInTransaction(StringTable.GetString(-820937516) & rs4.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            Next
                        Else
                            Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & rs3.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)

                            For i As Integer = 0 To rs4.GetCount(0) - 1
                                ' The inner ExecuteString runs once per row before its result is
                                ' formatted into the outer statement, so each row's value is read
                                ' at that moment, after the statements for earlier rows.
                                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), Database.ExecuteString(StringTable.GetString(-820933961) & rs4.GetString(StringTable.GetString(-820917392), i, 0, String.Empty), Nothing), rs4.GetString(StringTable.GetString(-820932475), i, 0, String.Empty)), Nothing)
                            Next
                            Database.ExecuteInTransaction(StringTable.GetString(-820937516) & rs3.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                        End If

                    End If
                    ' rs4a is queried only after this procedure has run, so the per-row shifts
                    ' below follow whatever it changed.
                    Database.ExecuteProcedure(StringTable.GetString(-820935892), New String() {})

                    ' Each rs4a row shifts the control columns of its own key by its own amount,
                    ' within the same bounds of 100 and 0 as the fixed 5-point shift. With no
                    ' rows, nothing changes.
                    Dim rs4a As New RecordSet(StringTable.GetString(-820937462) & rowBlockID)
                    If rs4a.GetCount(0) > 0 Then
                        For i As Integer = 0 To rs4a.GetCount(0) - 1
                            Database.IncrementCounterCapped(GameState.GetControlColumn(rowBlockID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & rs4a.GetString(StringTable.GetString(-820937382), i, 0, String.Empty), rs4a.GetInteger(StringTable.GetString(-820937399), i, 0, 0), 100)
                            Database.DecrementCounterFloored(GameState.GetOpposingControlColumn(rowBlockID), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & rs4a.GetString(StringTable.GetString(-820937382), i, 0, String.Empty), rs4a.GetInteger(StringTable.GetString(-820937399), i, 0, 0), 0)
                        Next
                    End If
                    ' Runs only after every control shift of this pass, both the fixed one and the
                    ' per-row ones.
                    UpdateCountryStats(AppHelpers.GetEditionType())

                    ' Uses the same query text as rs7 in the failure branch, but with
                    ' GetOppositeBlock of the GameVariables value instead of the value itself.
                    Dim rs5 As New RecordSet(String.Format(StringTable.GetString(-820936155), rowBlockID, GetOppositeBlock(GameState.GameVariables.GetInteger(StringTable.GetString(-820917622), 0, 0, 0))))
                    If rs5.GetCount(0) > 0 Then
                        For i As Integer = 0 To rs5.GetCount(0) - 1
                            ' A roll of 0 to 99 compared with the row's value acts as a
                            ' percentage. A value of 30 passes on 0 to 29, so 30 times in 100; 0
                            ' never passes, and 100 or more always does.
                            Dim rowIndex As Integer = AppHelpers.RandomBetween(0, 99)
                            ' This check runs before the roll's outcome is handled, whereas in the
                            ' rs7 loop it runs after.
                            If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & rs5.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(rs5.GetInteger(StringTable.GetString(-820932475), i, 0, 0))
                            End If
                            If rowIndex < rs5.GetInteger(StringTable.GetString(-820908054), i, 0, 0) Then
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820934384)}))
                                ShowTurnEvent(17, rs5.GetInteger(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), rs5.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & rowBlockID, Nothing)})
                                ' The passing and failing rows each get one statement keyed by the
                                ' row's key; the rs7 loop uses these same two statements.
                                Database.ExecuteInTransaction(StringTable.GetString(-820936014) & rs5.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            Else
                                Database.ExecuteInTransaction(StringTable.GetString(-820935992) & rs5.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            End If
                        Next

                    End If

                    ' rs6 is read before the statement at the end of this branch, which takes the
                    ' same two format arguments, so the events show the rows as they were before
                    ' that statement ran.
                    Dim rs6 As RecordSet = Database.QueryDataSet(String.Format(StringTable.GetString(-820937357), GameState.GetCountryBlock(rowBlockID), rowBlockID), Nothing)
                    With rs6
                        For i As Integer = 0 To .GetCount(0) - 1
                            ShowSpecialEvent(179, .GetInteger(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820937300), .GetString(StringTable.GetString(-820920136), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & rowBlockID, Nothing)})
                        Next
                    End With
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937311), GameState.GetCountryBlock(rowBlockID), rowBlockID), Nothing)
                    ' ResetBoardView and GameState.RefreshGlobals run only on success; the failure
                    ' branch ends without them.
                    ResetBoardView()
                    GameState.RefreshGlobals()
                Else
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820936277)}))
                    ' On failure, two counters of the GameVariables record move by 1 before the
                    ' second roll. The second one is the field that success also lowers through
                    ' temp_3.
                    ShowTurnEvent(37, 0, New String() {StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                    Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    Database.DecrementCounter(StringTable.GetString(-820918069), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)

                    ' failChance grows with the missing chance plus a per-record integer.
                    ' ChanceOfRev 40 with a value of 10 gives 70: rolls 1 to 34 fall in the first
                    ' band, 35 to 70 in the second, and 71 to 100 in the third.
                    Dim failChance As Double = 100 - ChanceOfRev + GameState.GameVariables.GetInteger(StringTable.GetString(-820934428), 0, 0, 0)
                    Dim resultRoll As Integer = AppHelpers.RandomBetween(1, 100)
                    ' The three conditions share the same failChance and half, so each roll falls
                    ' in exactly one band. A failChance of 100 or more leaves the third band
                    ' empty, and one of 2 or less leaves the first band empty.
                    If resultRoll < failChance / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820934522)}))
                        ShowTurnEvent(41, GameState.GameVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        ' The first band runs two statements; the second band runs only the second
                        ' of them.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetString(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                    ' The half is a Double, so with failChance 71 the boundary is 35.5: roll 35
                    ' lands in the first band and roll 36 in the second.
                    If resultRoll <= failChance AndAlso resultRoll >= failChance / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820932348)}))
                        ShowTurnEvent(40, GameState.GameVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                    If resultRoll > failChance Then
                        Dim temp_1, temp_2 As Double
                        temp_1 = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                        temp_2 = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                        ' Same update as on success, except that temp_1 rises by only a twentieth
                        ' of the missing chance. ChanceOfRev 40 adds 3 to temp_1 and 6 to temp_2,
                        ' both capped at 99.
                        temp_1 += (100 - ChanceOfRev) / 20
                        If temp_1 > 99 Then
                            temp_1 = 99
                        End If

                        temp_2 += (100 - ChanceOfRev) / 10
                        If temp_2 > 99 Then
                            temp_2 = 99
                        End If
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936789), CInt(temp_1), CInt(temp_2), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If

                    ' Raises the control column by 20 up to a ceiling of 70 and sets the opposing
                    ' column to 100 minus it. For example, 55 becomes 70 with 30 opposite, and 30
                    ' becomes 50 with 50 opposite. Values of 70 or more are left alone, and so is
                    ' the opposing column.
                    Dim controlPercent As Integer = Database.ExecuteInt(StringTable.GetString(-820937181) & GameState.GetControlColumn(rowBlockID) & StringTable.GetString(-820937135) & rowBlockID, Nothing)
                    If controlPercent < 70 Then
                        controlPercent += 20
                        If controlPercent > 70 Then controlPercent = 70
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), GameState.GetControlColumn(rowBlockID), controlPercent, GameState.GetOpposingControlColumn(rowBlockID), 100 - controlPercent, rowBlockID), Nothing)
                    End If

                    ' Each rs7 row rolls as in the rs5 loop, but shows event 40 on a pass or event
                    ' 44 otherwise. The same two per-row statements follow.
                    Dim rs7 As New RecordSet(String.Format(StringTable.GetString(-820936155), rowBlockID, GameState.GameVariables.GetInteger(StringTable.GetString(-820917622), 0, 0, 0)))
                    If rs7.GetCount(0) > 0 Then
                        For i As Integer = 0 To rs7.GetCount(0) - 1
                            Dim rowIndex As Integer = AppHelpers.RandomBetween(0, 99)
                            If rowIndex < rs7.GetInteger(StringTable.GetString(-820908054), i, 0, 0) Then
                                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820932348)}))
                                ShowTurnEvent(40, rs7.GetInteger(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), rs7.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & rowBlockID, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetString(-820936014) & rs7.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            Else
                                ShowTurnEvent(44, rs7.GetInteger(StringTable.GetString(-820932475), i, 0, 0), New String() {StringTable.GetString(-820932312), rs7.GetString(StringTable.GetString(-820919693), i, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & rowBlockID, Nothing)})
                                Database.ExecuteInTransaction(StringTable.GetString(-820935992) & rs7.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)
                            End If
                            ' Here the ShowCountryEvents check runs after the row's statement has
                            ' executed.
                            If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & rs7.GetString(StringTable.GetString(-820932475), i, 0, String.Empty), Nothing)) <> 0 Then
                                ShowCountryEvents(rs7.GetInteger(StringTable.GetString(-820932475), i, 0, 0))
                            End If
                        Next
                    End If
                End If

                ' This runs after both success and failure. It does not run for a row skipped by
                ' Exit Do.
                ApplyFatigue(GameState.GameVariables, ChanceOfRev)
            End If
        Loop Until rs1.GetCount(0) = 0
    End Sub

    ''' <summary>
    ''' Follows the loop shape of PlayPrimaryTurns with its own procedure but has no Exit Do. The
    ''' loop ends only when the procedure returns no rows, and every returned row reaches
    ''' ApplyFatigue.
    ''' </summary>
    Private Sub PlaySecondaryTurns()
        Dim rs1 As RecordSet = Nothing
        Do
            rs1 = Database.FillProcedureDataSet(StringTable.GetString(-820938736), New String() {})
            If rs1.GetCount(0) > 0 Then
                Dim ChanceOfRev As Double
                Dim RandomNumber As Integer = AppHelpers.RandomBetween(1, 100)
                ' Both records come from the same query prefix, keyed by different columns of row
                ' 0. Both shared properties are replaced on every pass.
                GameState.GameVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & rs1.GetString(StringTable.GetString(-820920416), 0, 0, String.Empty), Nothing)
                GameState.TargetVariables = Database.QueryDataSet(StringTable.GetString(-820934172) & rs1.GetString(StringTable.GetString(-820932868), 0, 0, String.Empty), Nothing)
                ' Charged before the roll, so each row costs the player's side whether it succeeds
                ' or fails.
                Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & GameState.Rules.GetPlayerSide(), rs1.GetInteger(StringTable.GetString(-820934313), 0, 0, 0))
                ' There is no block bonus here and only an upper cap, so the chance used is the
                ' row's value cut to 100.
                ChanceOfRev = rs1.GetDouble(StringTable.GetString(-820932855), 0, 0, 0)
                If ChanceOfRev > 100 Then
                    ChanceOfRev = 100
                End If

                If RandomNumber <= ChanceOfRev Then
                    ' On success, the GameVariables record gets the same counter increase and temp
                    ' update as in PlayPrimaryTurns, using the same format statement, before the
                    ' TargetVariables record is touched.
                    Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    Dim temp_1, temp_2 As Double
                    Dim temp_3 As Integer
                    temp_1 = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                    temp_2 = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                    temp_3 = GameState.GameVariables.GetInteger(StringTable.GetString(-820918069), 0, 0, 0)
                    ' With ChanceOfRev at 80, both temp_1 and temp_2 rise by 2, and temp_3 is
                    ' stored one lower.
                    temp_1 += (100 - ChanceOfRev) / 10
                    If temp_1 > 99 Then temp_1 = 99
                    temp_2 += (100 - ChanceOfRev) / 10
                    If temp_2 > 99 Then temp_2 = 99
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(temp_1), CInt(temp_2), temp_3 - 1, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934108), GameState.TargetVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820934084)}))
                    ShowTurnEvent(29, GameState.TargetVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.TargetVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                    ' The statement text that the failure bands run on the GameVariables key is
                    ' run here on the TargetVariables key.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.TargetVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                    ' Only chances below 50 lower ignorance, by a tenth of the missing chance,
                    ' floored at 0. ChanceOfRev 30 subtracts 7, so 20 becomes 13 and 5 becomes 0.
                    ' A chance of 50 or more skips both this update and event 49.
                    If ChanceOfRev < 50 Then
                        Dim ignorance As Double
                        ignorance = GameState.GameVariables.GetDouble(StringTable.GetString(-820937055), 0, 0, 0)
                        ignorance -= (100 - ChanceOfRev) / 10
                        If ignorance < 0 Then ignorance = 0
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820938695), CInt(ignorance), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        ShowTurnEvent(49, GameState.GameVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty)})
                    End If
                    ' Runs only when the target's flag field equals 1 and its linked key is
                    ' positive. The linked counter drops by 1 first, then a count read on that key
                    ' chooses the branch: two statements when the count is under 2, otherwise one
                    ' statement using another value read and reduced by 1.
                    If GameState.TargetVariables.GetInteger(StringTable.GetString(-820934509), 0, 0, 0) = 1 AndAlso GameState.TargetVariables.GetInteger(StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
                        Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)
                        If Database.ExecuteInt(StringTable.GetString(-820933961) & GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) < 2 Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820933945) & GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                            Database.ExecuteInTransaction(StringTable.GetString(-820933857) & GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                        Else
                            ' ExecuteInt is evaluated inside String.Format, so its value is read
                            ' and lowered by 1 before the statement text is built.
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), Database.ExecuteInt(StringTable.GetString(-820933701) & GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) - 1, GameState.TargetVariables.GetString(StringTable.GetString(-820917392), 0, 0, String.Empty)), Nothing)
                        End If
                    End If
                    ' Unlike in PlayPrimaryTurns, success here calls ResetBoardView without
                    ' GameState.RefreshGlobals.
                    ResetBoardView()
                Else
                    ' Runs on the target's key before the second roll, so every failure has this
                    ' effect whichever band follows.
                    Database.ExecuteInTransaction(StringTable.GetString(-820933642) & GameState.TargetVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                    ' The bands work as in PlayPrimaryTurns, and the first two match it statement
                    ' for statement. This failure path does not lower the field that success
                    ' lowers through temp_3.
                    Dim failChance As Double = 100 - ChanceOfRev + GameState.GameVariables.GetInteger(StringTable.GetString(-820934428), 0, 0, 0)
                    Dim resultRoll As Integer = AppHelpers.RandomBetween(1, 100)
                    If resultRoll < failChance / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820934522)}))
                        ShowTurnEvent(41, GameState.GameVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetString(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                    If resultRoll <= failChance AndAlso resultRoll >= failChance / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundPath, StringTable.GetString(-820932348)}))
                        ShowTurnEvent(40, GameState.GameVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                    If resultRoll > failChance Then
                        ' The counter that PlayPrimaryTurns raises on every failure is raised here
                        ' only in the third band. Event 35 names both records.
                        Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                        ShowTurnEvent(35, GameState.TargetVariables.GetInteger(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.TargetVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Dim temp_1, temp_2 As Double
                        temp_1 = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0)
                        temp_2 = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0)
                        ' ChanceOfRev 60 adds 2 to temp_1 and 4 to temp_2, both capped at 99.
                        temp_1 += (100 - ChanceOfRev) / 20
                        If temp_1 > 99 Then
                            temp_1 = 99
                        End If

                        temp_2 += (100 - ChanceOfRev) / 10
                        If temp_2 > 99 Then
                            temp_2 = 99
                        End If
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936789), CInt(temp_1), CInt(temp_2), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If

                End If

                ' With no early exit in this method, this runs once for every row the procedure
                ' returns, after either outcome.
                ApplyFatigue(GameState.GameVariables, ChanceOfRev)
            End If
        Loop Until rs1.GetCount(0) = 0
    End Sub

#End Region
End Class
