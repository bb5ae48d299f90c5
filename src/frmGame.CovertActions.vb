' Resolves two covert actions that the current player aims at SelectedCountry: a sabotage of one
' of five kinds and a military intervention. Each method opens a money-allocation dialog and reads
' the success probability it reports. It then rolls 1 to 100 against that probability and applies
' the outcome through Database SQL assembled from StringTable text. Sounds and turn or special
' events are played or shown, and the board and country stats are refreshed. Both methods share
' SelectedCountry, GameState.GameVariables and the form field _currentPhase, which is set before
' the roll. Both dispose their dialog at the end.
Option Strict On

Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call shows one sabotage dialog and, if the player confirms, resolves the whole action.
    ''' isSpecialEvent picks ShowSpecialEvent and a separate set of update templates, and it skips
    ''' both counter adjustments and ApplyFatigue. If sabotageType matches none of the five keys,
    ''' message stays empty and no type-specific sound or field update runs. The procedures, defence
    ''' changes, events and money deduction below still run.
    ''' </summary>
    Private Sub ResolveSabotage(ByVal sabotageType As String, ByVal isSpecialEvent As Boolean)
        ' The player's available money is used only as the dialog's MaxValue. The amount actually
        ' spent is read back from the dialog's Value at the end.
        Dim moneyForSabotage As Integer = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(CInt(GameState.Session.GetCurrentPlayer())), Nothing)
        Dim frmMoneyAllocation As New frmMoneyAllocationForSabotageDialog
        Dim probability As Double
        Dim message As String = String.Empty
        ' The message chosen here is the dialog's title text. It is also the last argument of
        ' every success and full-failure event below, so those events name the chosen sabotage.
        Select Case sabotageType
            Case StringTable.GetString(-820917821)
                message = MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationToArrestTroubleMakers)
            Case StringTable.GetString(-820917705)
                message = MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationToEnforceImportExportTax)
            Case StringTable.GetString(-820917653)
                message = MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationToEnforceEducationalCampaign)
            Case StringTable.GetString(-820917670)
                message = MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationToPropagandizeTheMasses)
            Case StringTable.GetString(-820917747)
                message = MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationToUrbanDevelopment)
        End Select
        frmMoneyAllocation.GetTitleLabel().Text = message
        frmMoneyAllocation.SabotageType = sabotageType
        frmMoneyAllocation.MaxValue = moneyForSabotage
        frmMoneyAllocation.GetCancelLabel().Text = MessageText.GetMessage(MessageText.MessageCode.StrMonetaryUnit)
        ' DialogResult, CurrentProbability and Value are all read from the dialog after this call.
        frmMoneyAllocation.CreateDialog(frmMoneyAllocation.GetTitleLabel().Text, MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationForSabotageDialogCaption), StringTable.GetString(-820940428), MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationForSabotageDialogPrompt), False)

        ' The probability is read even if the dialog was cancelled, but it is only used inside the
        ' OK branch. It is a percentage compared against a 1 to 100 roll.
        probability = frmMoneyAllocation.CurrentProbability

        If frmMoneyAllocation.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' The phase is set before the roll, so it holds for success and failure alike.
            _currentPhase = GameState.GamePhase.Sabotage
            Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
            ' Success needs roll <= probability. For example, a probability of 60 succeeds on
            ' rolls 1 to 60. A probability of 0 or below never succeeds, and 100 or above always
            ' does.
            If roll <= probability Then
                Select Case sabotageType
                    Case StringTable.GetString(-820917821)
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820935220)}))
                    Case StringTable.GetString(-820917705)
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820935184)}))
                    Case StringTable.GetString(-820917653)
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820935148)}))
                    Case StringTable.GetString(-820917670)
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820935116)}))
                    Case StringTable.GetString(-820917747)
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820935073)}))
                End Select
                ' One row is read for the selected country. Every field below is read from row 0,
                ' falling back to 0 when it is missing.
                Dim countryData As RecordSet = Database.QueryDataSet(StringTable.GetString(-820935102) & SelectedCountry.ID, Nothing)
                Select Case sabotageType
                    Case StringTable.GetString(-820917821)
                        ' Precedence makes the new value current + other / 100 * probability. For
                        ' example, with 40 and 50 and a probability of 60, that is 40 + 0.5 * 60 =
                        ' 70. CInt rounds the result to the nearest integer before it is
                        ' concatenated into the update.
                        Database.ExecuteInTransaction(StringTable.GetString(-820935019) & CStr(CInt(countryData.GetDouble(StringTable.GetString(-820934998), 0, 0, 0.0) + countryData.GetDouble(StringTable.GetString(-820934954), 0, 0, 0.0) / 100 * probability)) & StringTable.GetString(-820926118) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                    Case StringTable.GetString(-820917705)
                        Dim fieldA As String
                        Dim fieldB As String
                        ' An integer query keyed by the game variable decides which of two country
                        ' fields is raised. A result of 1 makes the first field the gainer. Any
                        ' other result swaps the two roles.
                        If Database.ExecuteInt(StringTable.GetString(-820917348) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing) = 1 Then
                            fieldA = StringTable.GetString(-820905469)
                            fieldB = StringTable.GetString(-820905441)
                        Else
                            fieldA = StringTable.GetString(-820905441)
                            fieldB = StringTable.GetString(-820905469)
                        End If
                        Dim levelA As Integer = countryData.GetInt(fieldA, 0, 0, 0)
                        Dim levelB As Integer = countryData.GetInt(fieldB, 0, 0, 0)
                        ' The gaining field takes a share of the other field equal to a quarter of
                        ' the probability, and levelB = 100 - levelA keeps the pair summing to
                        ' 100. For example, 30 and 70 at a probability of 40 gives 30 + 70 / 100 *
                        ' 10 = 37 and 63.
                        levelA = CInt(levelA + levelB / 100 * (probability / 4))
                        levelB = 100 - levelA
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934972), fieldA, levelA, fieldB, levelB, GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    Case StringTable.GetString(-820917653)
                        ' This uses the same current-plus-scaled-other formula as the first case,
                        ' on its own pair of fields.
                        Database.ExecuteInTransaction(StringTable.GetString(-820934908) & CStr(CInt(countryData.GetDouble(StringTable.GetString(-820934827), 0, 0, 0.0) + countryData.GetDouble(StringTable.GetString(-820934787), 0, 0, 0.0) / 100 * probability)) & StringTable.GetString(-820926118) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                    Case StringTable.GetString(-820917670)
                        Database.ExecuteInTransaction(StringTable.GetString(-820934801) & CStr(CInt(countryData.GetDouble(StringTable.GetString(-820934722), 0, 0, 0.0) + countryData.GetDouble(StringTable.GetString(-820934748), 0, 0, 0.0) / 100 * probability)) & StringTable.GetString(-820926118) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                    Case StringTable.GetString(-820917747)
                        Database.ExecuteInTransaction(StringTable.GetString(-820934700) & CStr(CInt(countryData.GetDouble(StringTable.GetString(-820934677), 0, 0, 0.0) + countryData.GetDouble(StringTable.GetString(-820936687), 0, 0, 0.0) / 100 * probability)) & StringTable.GetString(-820926118) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                End Select

                ' The four stored procedures run after the field update and before ResetBoardView
                ' and UpdateCountryStats. That order lets the refresh show their effects.
                Database.ExecuteProcedure(StringTable.GetString(-820936703), New String() {})
                Database.ExecuteProcedure(StringTable.GetString(-820936669), New String() {})
                Database.ExecuteProcedure(StringTable.GetString(-820936577), New String() {})
                Database.ExecuteProcedure(StringTable.GetString(-820936549), New String() {})

                ResetBoardView()
                UpdateCountryStats(AppHelpers.GetEditionType())

                ' The success counter moves only on normal turns. Special events leave it
                ' untouched.
                If Not isSpecialEvent Then
                    Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                End If

                ' These values come from the in-memory GameVariables record, not from the rows
                ' just updated above.
                Dim defenceLevel As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                Dim checkDefence As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                Dim morale As Integer = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)

                ' A lower probability raises both defence values more. For example, a probability
                ' of 70 adds (100 - 70) / 10 = 3 to each, and each value is capped at 99.
                defenceLevel += (100 - probability) / 10
                If defenceLevel > 99 Then defenceLevel = 99
                checkDefence += (100 - probability) / 10
                If checkDefence > 99 Then checkDefence = 99

                ' Morale drops by one per successful sabotage and is floored at 0.
                morale -= 1

                If morale < 0 Then morale = 0

                ' Both modes write the same three values with different templates. Both show event
                ' 28, but with a different name variable in the argument list.
                If isSpecialEvent Then
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(defenceLevel), CInt(checkDefence), morale, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    ShowSpecialEvent(28, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), SelectedCountry.Name, StringTable.GetString(-820936527), message})
                Else
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(defenceLevel), CInt(checkDefence), morale, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    ShowTurnEvent(28, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), SelectedCountry.Name, StringTable.GetString(-820936527), message})
                End If
            Else

                Dim opponentChance As Double
                ' On failure the opponent's chance is the missed share plus a bonus from a game
                ' variable. For example, a probability of 40 and a bonus of 10 gives 70.
                opponentChance = 100 - probability + GameState.GameVariables.GetInt(StringTable.GetString(-820934428), 0, 0, 0)

                ' A second 1 to 100 roll falls into exactly one of three bands. It counts as low
                ' below half of opponentChance, middle from half up to opponentChance, and high
                ' above opponentChance. With 70 the bands are 1 to 34, 35 to 70 and 71 to 100. If
                ' opponentChance reaches 100, the high band cannot occur.
                Dim defenceRoll As Integer = AppHelpers.RandomBetween(1, 100)

                ' Low band: a special event shows event 40 and runs one update. A normal turn
                ' shows event 41 and runs two updates, the first built from three game-variable
                ' values and a literal 1.
                If defenceRoll < (opponentChance / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820934522)}))

                    If isSpecialEvent Then
                        ShowSpecialEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937195), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    Else
                        ShowTurnEvent(41, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetString(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                End If

                ' Middle band: event 40 is shown in both modes, followed by a single update whose
                ' template depends on the mode.
                If defenceRoll <= opponentChance AndAlso defenceRoll >= (opponentChance / 2) Then
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820932348)}))

                    If isSpecialEvent Then
                        ShowSpecialEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820937195), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    Else
                        ShowTurnEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                End If

                ' High band: the player's side still pays a defence and morale cost. The failure
                ' counter moves only on normal turns.
                If defenceRoll > opponentChance Then
                    If Not isSpecialEvent Then
                        Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                    End If

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820936542)}))

                    If isSpecialEvent Then
                        ' The special and normal branches below differ only in the event method
                        ' and the update template.
                        ShowSpecialEvent(34, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820920136), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820936527), message})
                        Dim defenceLevel As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                        Dim checkDefence As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                        Dim morale As Integer = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)
                        ' Here the first defence value rises by only (100 - probability) / 20,
                        ' while the second still rises by / 10. For example, a probability of 40
                        ' adds 3 and 6, each capped at 99.
                        defenceLevel += (100 - probability) / 20
                        If defenceLevel > 99 Then defenceLevel = 99
                        checkDefence += (100 - probability) / 10
                        If checkDefence > 99 Then checkDefence = 99
                        morale -= 1
                        If morale < 0 Then morale = 0
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820936477), CInt(defenceLevel), CInt(checkDefence), morale, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    Else
                        ShowTurnEvent(34, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), StringTable.GetString(-820936527), message})
                        Dim defenceLevel As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                        Dim checkDefence As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                        Dim morale As Integer = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)
                        defenceLevel += (100 - probability) / 20
                        If defenceLevel > 99 Then defenceLevel = 99
                        checkDefence += (100 - probability) / 10
                        If checkDefence > 99 Then checkDefence = 99
                        morale -= 1
                        If morale < 0 Then morale = 0
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(defenceLevel), CInt(checkDefence), morale, GameState.GameVariables.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                    End If
                End If
            End If

            ' Fatigue and the money deduction apply to every confirmed sabotage, whether it
            ' succeeded or failed. The amount deducted is the dialog's Value, rounded by CInt.
            If Not isSpecialEvent Then ApplyFatigue(GameState.GameVariables, probability)
            Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(CInt(GameState.Session.GetCurrentPlayer())), CInt(frmMoneyAllocation.Value))
            ' The stats are refreshed again so they show the money deduction made just above.
            UpdateCountryStats(AppHelpers.GetEditionType())

            ' The simulated click uses the country key stored in the game variables, which brings
            ' the board back to that country.
            SimulateLeftClick(GameState.GameVariables.GetInt(StringTable.GetString(-820917558), 0, 0, 0))
        End If
        ' The dialog is disposed on every path, including cancel.
        frmMoneyAllocation.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike sabotage, the dialog is not capped by the player's money. The cost is checked against
    ''' the money only after the player confirms, and it is deducted before the roll, so it is paid
    ''' whether or not the intervention succeeds.
    ''' </summary>
    Private Sub ResolveMilitaryIntervention()
        Dim moneyForSabotage As Integer = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(CInt(GameState.Session.GetCurrentPlayer())), Nothing)
        Dim frmMoneyAllocation As New frmMoneyAllocationForMilitaryInterventionDialog
        With frmMoneyAllocation
            .CreateDialog(MessageText.GetMessage(MessageText.MessageCode.MoneyAllocationForSabotageDialogPrompt), False)

            If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' If the cost exceeds the money available, only a warning is shown. No money,
                ' phase or control value changes, but the final simulated click still runs.
                If .CurrentMoneyNeeded > moneyForSabotage Then
                    AppHelpers.ShowSmallDialog(MessageText.GetMessage(MessageText.MessageCode.NotEnoughMoney), MessageText.GetMessage(MessageText.MessageCode.NotEnoughMoneyCaption), MessageText.GetMessage(MessageText.MessageCode.Warning), False, Nothing)
                Else
                    Dim probability As Double
                    probability = .CurrentProbability

                    Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(CInt(GameState.Session.GetCurrentPlayer())), CInt(.CurrentMoneyNeeded))

                    _currentPhase = GameState.GamePhase.Invasion

                    Dim roll As Integer = AppHelpers.RandomBetween(1, 100)

                    ' The roll uses the same rule as sabotage: a roll of 1 to 100 at or below the
                    ' dialog's probability succeeds.
                    If roll <= probability Then

                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820936277)}))

                        ShowTurnEvent(46, 0, New String() {StringTable.GetString(-820932258), SelectedCountry.Name})

                        ' After event 46, a themed sound effect is played. Its file name is the
                        ' SoundTheme value followed by a fixed suffix.
                        SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, CStr(GameState.SoundTheme) & StringTable.GetString(-820907441)}), True)

                        ' The controlling side's column is raised only if it is below 70. It is
                        ' then set to 70 and the opposing column to 30. For example, 55 becomes 70
                        ' and 30, while 80 is left as it is.
                        If Database.ExecuteInt(String.Format(StringTable.GetString(-820936220), GameState.GetControlColumn(CInt(SelectedCountry.ID)), SelectedCountry.ID), Nothing) < 70 Then
                            Database.UpdateIntField(GameState.GetControlColumn(CInt(SelectedCountry.ID)), StringTable.GetString(-820936140), 70, StringTable.GetString(-820932003) & SelectedCountry.ID)
                            Database.UpdateIntField(GameState.GetOpposingControlColumn(CInt(SelectedCountry.ID)), StringTable.GetString(-820936140), 30, StringTable.GetString(-820932003) & SelectedCountry.ID)
                        End If

                        ' The rows are chosen by the selected country's ID and the player's side.
                        ' Each row is then resolved on its own.
                        Dim alliances As New RecordSet(String.Format(StringTable.GetString(-820936155), SelectedCountry.ID, CInt(GameState.Rules.GetPlayerSide())))

                        If alliances.GetCount(0) > 0 Then

                            For index As Integer = 0 To alliances.GetCount(0) - 1
                                ' Each row gets a fresh roll of 0 to 99. Events for the row's key
                                ' are shown first whenever the scalar query for that key is
                                ' nonzero.
                                Dim allianceRoll As Integer = AppHelpers.RandomBetween(0, 99)
                                If CInt(Database.ExecuteScalar(StringTable.GetString(-820936090) & alliances.GetString(StringTable.GetString(-820932475), index, 0, String.Empty), Nothing)) <> 0 Then
                                    ShowCountryEvents(alliances.GetInt(StringTable.GetString(-820932475), index, 0, 0))
                                End If
                                ' The row's stored value works as a percentage threshold. For
                                ' example, a value of 30 takes the event 16 branch on rolls 0 to
                                ' 29, and any other roll runs the alternative update.
                                If allianceRoll < alliances.GetInt(StringTable.GetString(-820908054), index, 0, 0) Then
                                    ShowTurnEvent(16, alliances.GetInt(StringTable.GetString(-820932475), index, 0, 0), New String() {StringTable.GetString(-820932312), alliances.GetString(StringTable.GetString(-820919693), index, 0, String.Empty), StringTable.GetString(-820932258), SelectedCountry.Name})
                                    Database.ExecuteInTransaction(StringTable.GetString(-820936014) & alliances.GetString(StringTable.GetString(-820932475), index, 0, String.Empty), Nothing)
                                Else
                                    Database.ExecuteInTransaction(StringTable.GetString(-820935992) & alliances.GetString(StringTable.GetString(-820932475), index, 0, String.Empty), Nothing)
                                End If
                            Next
                        End If

                        ResetBoardView()
                        ' A field on the selected country's row is set to 12. Two stored
                        ' procedures then run before the stats refresh for the current player.
                        Database.UpdateIntField(StringTable.GetString(-820935927), StringTable.GetString(-820936140), 12, StringTable.GetString(-820932003) & SelectedCountry.ID)
                        Database.ExecuteProcedure(StringTable.GetString(-820935892), New String() {})
                        Database.ExecuteProcedure(StringTable.GetString(-820942559), New String() {})
                        UpdateCountryStats(GameState.Session.GetCurrentPlayer())

                    Else

                        ' A failed intervention plays a sound and shows event 94. It then runs one
                        ' update built from the player's side and the country ID.
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundsFolder, StringTable.GetString(-820932348)}))

                        ShowTurnEvent(94, 0, New String() {StringTable.GetString(-820932258), SelectedCountry.Name})

                        Database.ExecuteInTransaction(StringTable.GetString(-820935819) & CStr(CInt(GameState.Rules.GetPlayerSide())) & StringTable.GetString(-820935793) & SelectedCountry.ID, Nothing)

                        UpdateCountryStats(GameState.Session.GetCurrentPlayer())
                    End If

                    ' This block runs after both success and failure. For every returned row, the
                    ' control column drops by 3 with a floor of 0 and the opposing column rises by
                    ' 3 with a cap of 100. For example, 2 becomes 0 and 98 becomes 100.
                    Dim players As RecordSet = Database.QueryDataSet(String.Format(StringTable.GetString(-820935716), GameState.Session.GetSideKey(), SelectedCountry.ID), Nothing)

                    For index As Integer = 0 To players.GetCount(0) - 1
                        Database.DecrementCounterFloored(GameState.GetControlColumn(CInt(SelectedCountry.ID)), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & players.GetString(StringTable.GetString(-820932475), index, 0, String.Empty), 3, 0)
                        Database.IncrementCounterCapped(GameState.GetOpposingControlColumn(CInt(SelectedCountry.ID)), StringTable.GetString(-820936140), StringTable.GetString(-820932003) & players.GetString(StringTable.GetString(-820932475), index, 0, String.Empty), 3, 100)
                    Next
                End If
            End If
        End With
        ' The dialog is disposed and the selected country is clicked again whether the player
        ' confirmed, cancelled or lacked the money.
        frmMoneyAllocation.Dispose()
        SimulateLeftClick(CInt(SelectedCountry.ID))
    End Sub

End Class
