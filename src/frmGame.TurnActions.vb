' Resolves the per-turn actions of five unit categories; each category has a stored procedure
' named after it that supplies the next unit to act. RunTurnAction calls that procedure again and
' again. For each unit it rolls against the unit's kill count, loads the unit's row into the
' shared GameState.GameVariables, and writes the outcome to the hrt and unit tables. On a hit it
' raises a production share and the unit's attack and defence. On a miss it may lower efficiency
' or grant a bonus. ApplyFatigue then reads the same GameVariables snapshot, and RunAllTurnActions
' fixes the order in which the categories run.
Option Strict On

Imports System.Drawing.Drawing2D
Imports MediaPlayer
Imports AxWMPLib
Imports System.Drawing.Imaging
Imports System.Text

Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Processes every unit the named procedure returns for one category. procedureName must be one
    ''' of the five category strings; it selects the stored procedure, the sound, the hrt column and
    ''' the label.
    ''' </summary>
    Private Sub RunTurnAction(ByVal procedureName As String)
        Dim unitSet As RecordSet = Nothing, unitLabel As String = String.Empty
        Dim unitId As String, unitName As String, killCount As Integer?, roll As Integer
        Dim hrtSet As RecordSet, defense As Double?, psy As Integer, attack As Double?, otherShare As Integer, mainShare As Integer, otherColumn As String, mainColumn As String
        Dim failChance As Double?, failRoll As Integer, bonusDefense As Double?, bonusAttack As Double?
        Dim expNone As Integer, baseShare As Double, stockShare As Double, divisor As Double

        ' For any other procedure name, unitLabel stays String.Empty; it fills the {type}
        ' placeholder in events 28 and 34.
        Select Case procedureName
            Case "Light Infantry" : unitLabel = MessageText.GetMessage(MessageText.MessageCode.LightInfantry)
            Case "Medium Infantry" : unitLabel = MessageText.GetMessage(MessageText.MessageCode.MediumInfantry)
            Case "Mechanized Infantry" : unitLabel = MessageText.GetMessage(MessageText.MessageCode.MechanizedInfantry)
            Case "Armored Infantry" : unitLabel = MessageText.GetMessage(MessageText.MessageCode.ArmoredInfantry)
            Case "Rocket Artillery" : unitLabel = MessageText.GetMessage(MessageText.MessageCode.RocketArtillery)
        End Select

        ' The procedure runs afresh on each pass, and only its first row is used. The loop ends
        ' when the procedure returns no rows or when a row is skipped by the test below.
        Do
            unitSet = Database.FillProcedureDataSet(procedureName, New String() {})
            If unitSet.GetRowCount(0) > 0 Then
                unitId = unitSet.GetString("ID", 0, 0, String.Empty)
                unitName = unitSet.GetString("NAME", 0, 0, String.Empty)
                killCount = unitSet.GetNullableInt("KILL_COUNT", 0, 0, 0)
                ' VB's And binds tighter than Or, so the de_Gaulle test is one group. None of
                ' these operands short-circuit, so IsDeGaulleInFrance runs on every pass. A
                ' skipped row ends the loop, as in ExecuteAction.
                If unitId = String.Empty Or unitName = String.Empty Or Not killCount.HasValue Or unitLabel = "Medium Infantry" And unitName = "de_Gaulle" And IsDeGaulleInFrance() Then Exit Do
                ' Capping at 100 keeps killCount a percentage. With a value of 100, any roll from
                ' 1 to 100 succeeds, so the failure branch always sees killCount of 99 or less.
                If killCount > 100 Then killCount = 100
                roll = AppHelpers.RandomBetween(1, 100)
                ' GameVariables is loaded before any update of this pass, so every later read,
                ' including those in ApplyFatigue, sees the unit's values as they stood before
                ' this turn's writes.
                GameState.GameVariables = Database.QueryDataSet("SELECT * FROM profects WHERE UNIT_ID = " & unitId, Nothing)
                ' The success chance is killCount percent; for example, killCount 70 succeeds on
                ' rolls 1 through 70.
                If roll <= killCount Then
                    Select Case procedureName
                        Case "Light Infantry" : SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "icon_efficiency3.png"}))
                        Case "Medium Infantry" : SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "icon_efficiency5.png"}))
                        Case "Mechanized Infantry" : SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "icon_efficiency4.png"}))
                        Case "Armored Infantry" : SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "icon_efficiency1.png"}))
                        Case "Rocket Artillery" : SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "icon_efficiency2.png"}))
                    End Select
                    hrtSet = Database.QueryDataSet("HRT_" & unitName, Nothing)
                    Select Case procedureName
                        Case "Light Infantry"
                            ' The new share adds killCount percent of the stock to the current
                            ' value, rounded by CInt. For example, INF 10, INF_STOCK 40 and
                            ' killCount 50 give 10 + 0.4 × 50 = 30.
                            Database.ExecuteInTransaction("UPDATE hrt SET INF = " & CInt(hrtSet.GetDouble("INF", 0, 0, 0) + hrtSet.GetDouble("INF_STOCK", 0, 0, 0) / 100 * killCount) & "  WHERE COUNTRY = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)
                        Case "Medium Infantry"
                            ' The dp flag decides which column gains: MEC when HC_GERMANY is 1,
                            ' otherwise INF. The other column loses the same amount.
                            If Database.ExecuteInt("SELECT HC_GERMANY FROM dp WHERE ID = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing) = 1 Then
                                mainColumn = "MEC" : otherColumn = "INF"
                            Else
                                mainColumn = "INF" : otherColumn = "MEC"
                            End If
                            mainShare = hrtSet.GetInt(mainColumn, 0, 0, 0)
                            otherShare = hrtSet.GetInt(otherColumn, 0, 0, 0)
                            baseShare = mainShare
                            stockShare = otherShare / 100
                            divisor = 4 'от доступного стока(по дефолту забрать 25%)
                            ' The other column is used as a percentage of the main one. For
                            ' example, main 60, other 40 and killCount 100 give 60 + 0.4 × (100 /
                            ' 4) = 70.
                            mainShare = CInt(baseShare + stockShare * (killCount / divisor))
                            ' The two shares are rewritten so that they always total 100; with the
                            ' example above, the other column becomes 30.
                            otherShare = 100 - mainShare
                            Database.ExecuteInTransaction(String.Format("UPDATE hrt SET {0}={1},{2}={3}  WHERE COUNTRY ={4}", mainColumn, mainShare, otherColumn, otherShare, GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty)), Nothing)
                        Case "Mechanized Infantry"
                            Database.ExecuteInTransaction("UPDATE hrt SET MEC = " & CInt(hrtSet.GetDouble("MEC", 0, 0, 0) + hrtSet.GetDouble("MEC_STOCK", 0, 0, 0) / 100 * killCount) & "  WHERE COUNTRY = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)
                        Case "Armored Infantry"
                            Database.ExecuteInTransaction("UPDATE hrt SET ARM = " & CInt(hrtSet.GetDouble("ARM", 0, 0, 0) + hrtSet.GetDouble("ARM_STOCK", 0, 0, 0) / 100 * killCount) & "  WHERE COUNTRY = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)
                        Case "Rocket Artillery"
                            Database.ExecuteInTransaction("UPDATE hrt SET ART = " & CInt(hrtSet.GetDouble("ART", 0, 0, 0) + hrtSet.GetDouble("ART_STOCK", 0, 0, 0) / 100 * killCount) & "  WHERE COUNTRY = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)
                    End Select
                    ' These four procedures run after the hrt update and before the board and
                    ' country stats are refreshed, so the refresh reflects their results.
                    Database.ExecuteProcedure(StringTable.GetString(-820936703), New String() {})
                    Database.ExecuteProcedure(StringTable.GetString(-820936669), New String() {})
                    Database.ExecuteProcedure(StringTable.GetString(-820936577), New String() {})
                    Database.ExecuteProcedure(StringTable.GetString(-820936549), New String() {})
                    ResetBoardView()
                    UpdateCountryStats(AppHelpers.GetEditionType())
                    ' This raises the unit's COUNT_AWARD in the awards table, passing 1 as the
                    ' adjustment.
                    Database.AdjustCounter("COUNT_AWARD", "awards", "ID = " & GameState.GameVariables.GetString("ID", 0, 0, String.Empty), 1)
                    attack = GameState.GameVariables.GetDouble("ATAK", 0, 0, 0)
                    defense = GameState.GameVariables.GetDouble("DEFENS", 0, 0, 0)
                    psy = GameState.GameVariables.GetInt("PSY", 0, 0, 0)
                    ' A lower kill count gives a larger gain. For example, killCount 80 adds 2 to
                    ' attack and to defence, each capped at 99, and then CInt rounds the result.
                    attack = attack + (100 - killCount) / 10
                    If attack > 99 Then attack = 99
                    defense = defense + (100 - killCount) / 10
                    If defense > 99 Then defense = 99
                    ' PSY is written back as one less than its loaded value, with no lower bound
                    ' applied here.
                    Database.ExecuteInTransaction(String.Format("UPDATE unit SET ATAK={0},DEFENS={1},PSY={2} WHERE ID={3}", CInt(attack), CInt(defense), psy - 1, GameState.GameVariables.GetString("ID", 0, 0, String.Empty)), Nothing)
                    ' ShowTurnEvent receives the event number, the unit ID and an array of
                    ' alternating placeholder and replacement pairs.
                    ShowTurnEvent(28, GameState.GameVariables.GetInt("ID", 0, 0, 0), New String() {"{unit}", GameState.GameVariables.GetString("Name", 0, 0, String.Empty), "{place}", Database.ExecuteString("SELECT PLACE FROM dp WHERE ID = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing), "{type}", unitLabel})
                Else
                    ' This branch is the miss. The roll for it is separate from the first one, and
                    ' EXP_NONE widens the band of bad outcomes.
                    expNone = GameState.GameVariables.GetInt("EXP_NONE", 0, 0, 0)
                    ' For example, killCount 30 and EXP_NONE 10 give failChance 80. Rolls 1 to 39
                    ' hit the lower half, rolls 40 to 80 give the warning, and rolls 81 to 100
                    ' give the bonus. With failChance 100 or more, the bonus cannot happen.
                    failChance = (100 - killCount) + expNone
                    failRoll = AppHelpers.RandomBetween(1, 100)
                    If failRoll < failChance / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "efficiency_down.wav"}))
                        ShowTurnEvent(41, GameState.GameVariables.GetInt("ID", 0, 0, 0), New String() {"{unit}", GameState.GameVariables.GetString("Name", 0, 0, String.Empty), "{place}", Database.ExecuteString("SELECT PLACE FROM dp WHERE ID = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)}) 'у юнита уменьшилась эффективность
                        ' Placeholder {3} is 1, so DEFENS becomes its loaded value minus 1.
                        ' EXP_NONE is written back with its loaded value, and the next statement
                        ' also lowers EFFICIENCY by 1.
                        Database.ExecuteInTransaction(String.Format("UPDATE unit SET DEFENS = {0} - {3}, EXP_NONE = {1} WHERE ID = {2}", GameState.GameVariables.GetString("DEFENS", 0, 0, String.Empty), GameState.GameVariables.GetString("EXP_NONE", 0, 0, String.Empty), GameState.GameVariables.GetString("ID", 0, 0, String.Empty), 1), Nothing)
                        Database.ExecuteInTransaction(String.Format("UPDATE unit SET EFFICIENCY = EFFICIENCY - 1 WHERE ID = {0}", GameState.GameVariables.GetString("ID", 0, 0, String.Empty)), Nothing)
                    End If
                    ' The nested test admits only rolls from failChance / 2 to failChance. This
                    ' keeps the warning band apart from the lower half handled above, so at most
                    ' one of the three outcomes runs.
                    If failRoll <= failChance Then
                        If failRoll >= failChance / 2 Then
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, "efficiency_warning.wav"}))
                            ShowTurnEvent(40, GameState.GameVariables.GetInt("ID", 0, 0, 0), New String() {"{unit}", GameState.GameVariables.GetString("Name", 0, 0, String.Empty), "{place}", Database.ExecuteString("SELECT PLACE FROM dp WHERE ID = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing)}) 'у юнита уменьшилась эффективность
                            Database.ExecuteInTransaction(String.Format("UPDATE unit SET EFFICIENCY = EFFICIENCY - 1 WHERE ID = {0}", GameState.GameVariables.GetString("ID", 0, 0, String.Empty)), Nothing)
                        End If
                    End If
                    ' A roll above failChance is the escape case: it earns a COUNT_AWARD_E award
                    ' and raises attack and defence.
                    If failRoll > failChance Then
                        Database.AdjustCounter("COUNT_AWARD_E", "awards", "ID = " & GameState.GameVariables.GetString("ID", 0, 0, String.Empty), 1)
                        ShowTurnEvent(34, GameState.GameVariables.GetInt("ID", 0, 0, 0), New String() {"{unit}", GameState.GameVariables.GetString("Name", 0, 0, String.Empty), "{place}", Database.ExecuteString("SELECT PLACE FROM dp WHERE ID = " & GameState.GameVariables.GetString("COUNTRY", 0, 0, String.Empty), Nothing), "{type}", unitLabel})
                        bonusAttack = GameState.GameVariables.GetDouble("ATAK", 0, 0, 0)
                        bonusDefense = GameState.GameVariables.GetDouble("DEFENS", 0, 0, 0)
                        ' Attack gains half as much as defence here. For example, killCount 60
                        ' adds 2 to attack and 4 to defence, each capped at 99.
                        bonusAttack = bonusAttack + (100 - killCount) / 20
                        If bonusAttack > 99 Then bonusAttack = 99
                        bonusDefense = bonusDefense + (100 - killCount) / 10
                        If bonusDefense > 99 Then bonusDefense = 99
                        Database.ExecuteInTransaction(String.Format("UPDATE unit SET ATAK={0},DEFENS={1} WHERE ID={2}", CInt(bonusAttack), CInt(bonusDefense), GameState.GameVariables.GetString("ID", 0, 0, String.Empty)), Nothing)
                    End If
                End If
                ' ApplyFatigue runs after the hit, the miss and every other outcome, and always
                ' receives the capped killCount.
                ApplyFatigue(GameState.GameVariables, CDbl(killCount))
            End If
        Loop While unitSet.GetRowCount(0) <> 0
    End Sub

    ''' <summary>
    ''' Runs the categories in a fixed order. Each category's loop finishes before the next starts,
    ''' so later categories see the hrt and unit changes made by earlier ones.
    ''' </summary>
    Private Sub RunAllTurnActions()
        RunTurnAction("Light Infantry")
        RunTurnAction("Armored Infantry")
        RunTurnAction("Mechanized Infantry")
        RunTurnAction("Rocket Artillery")
        RunTurnAction("Medium Infantry")
    End Sub

    ''' <summary>
    ''' Lowers the hrt water value when nDeff is below 50, but only if the unit still has a profects
    ''' row. The profects table is queried again here rather than read from unitData.
    ''' </summary>
    Private Sub ApplyFatigue(ByVal unitData As RecordSet, ByVal nDeff As Double)

        Dim s As Double

        ' Any exception from the queries, updates or event display is caught and ignored, so
        ' fatigue never stops the caller's loop.
        Try
            If Database.QueryDataSet("SELECT * FROM profects WHERE UNIT_ID = " & unitData.GetString("ID", 0, 0, String.Empty), Nothing).GetRowCount(0) <> 0 Then
                If nDeff < 50 Then
                    s = unitData.GetDouble("water", 0, 0, 0)
                    ' For example, water 20 and nDeff 30 give 20 - (70 / 10) = 13. The result
                    ' never drops below 1.
                    s -= (100 - nDeff) / 10
                    If s < 1 Then s = 1
                    Database.ExecuteInTransaction(String.Format("UPDATE hrt SET water={0} WHERE ID={1}", CInt(s), unitData.GetString("ID", 0, 0, String.Empty)), Nothing)
                    ' Event 49 fires only when the unit's loaded EXP_NONE equals POS_CHANGE in trp
                    ' row 12.
                    If unitData.GetInt("EXP_NONE", 0, 0, 0) = Database.ExecuteInt("SELECT POS_CHANGE FROM trp WHERE ID = 12", Nothing) Then
                        ShowTurnEvent(49, unitData.GetInt("ID", 0, 0, 0), New String() {"{unit}", unitData.GetString("Name", 0, 0, String.Empty)})
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Adds nUDFC to i and caps the sum at 99, with no lower bound. For example, 95 + 7 gives 99,
    ''' and -3 + 1 gives -2.
    ''' </summary>
    Private Function AddCapped(ByVal i As Integer, ByVal nUDFC As Integer) As Integer
        i = i + nUDFC
        If i > 99 Then i = 99
        AddCapped = i
    End Function

    ''' <summary>
    ''' Returns the form's SelectedUnit field as it stands, which may be Nothing.
    ''' </summary>
    Private Function GetSelectedUnit() As PictureBox
        Return SelectedUnit
    End Function

End Class
