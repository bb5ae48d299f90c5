' Handles clicks on the fourteen red and blue unit portraits of the game form. Each portrait
' carries its record as a DataSet in its Tag. A click first resolves whichever pending mode is set
' in form fields: ally or rival selection, a typed network entry, a loaded board join, or an
' assassination attempt. These write their results through Database, and some open a dialog or the
' network panel and leave early. Otherwise the country page is rebuilt from the record. Stat
' labels are filled and positioned, and option labels for the record's government type are added.
' Which options are active depends on whether the record belongs to the current player's side.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared handler for all fourteen portrait PictureBoxes, and sender is cast straight to
    ''' PictureBox, so only picture boxes can be wired to it. Block order matters: pending modes are
    ''' resolved before any display work, and each branch that leaves early calls ResetBoardView
    ''' first. A branch that clears its mode flag without exiting lets the click carry on into the
    ''' later modes and finally into the country display.
    ''' </summary>
    Private Sub HandlePictureClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles picSpyRed.Click, picSpyBlue.Click, picAssassinRed.Click, picAssassinBlue.Click, _
        picPoliticalExpertRed.Click, picPoliticalExpertBlue.Click, picTechnologyExpertRed.Click, picTechnologyExpertBlue.Click, _
        picResourceExpertRed.Click, picResourceExpertBlue.Click, picFinancialExpertRed.Click, picFinancialExpertBlue.Click, _
        picMilitaryExpertRed.Click, picMilitaryExpertBlue.Click
        Dim selectedSide As GameState.PlayerSide
        Dim country As RecordSet
        ' Set by either network branch so the click goes through the refresh block instead of the
        ' country page display.
        Dim refreshNeeded As Boolean
        Dim pic As PictureBox = CType(sender, PictureBox)
        refreshNeeded = False
        ' Empty slots are ignored before any state changes, so clicking one neither selects it nor
        ' cancels a pending mode.
        If pic.Image Is Nothing Then Exit Sub
        ' The caption is filled from a lookup keyed by one field of the Tag's record. It runs
        ' before any mode handling, so it updates even when a later branch exits early.
        GetInfoLabel02().Text = CStr(Database.ExecuteScalar(StringTable.GetString(-820940251) & DataSetValues.GetStringOrDefault(CType(pic.Tag, DataSet), StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
        AppHelpers.StartPlayback()

        ' Selection is recorded before the mode checks, so the highlighted portrait changes on
        ' every non-empty click, including clicks that end in the arrest or bribe dialogs.
        SetSelectedUnit(pic)
        RefreshPortraits()
        _hasSelection = True

        GetSelectedUnit().Refresh()

        ' RecordSet wraps the Tag's DataSet, and every read below takes row 0. The side read next
        ' decides most branches: equal to the current session side means the player's own record.
        country = New RecordSet(CType(pic.Tag, DataSet))
        Dim countrySide As GameState.PlayerSide = CType(country.GetInt(StringTable.GetString(-820917622), 0, 0, 0), GameState.PlayerSide)
        ' Taken from the selected country's Government value cast to PlayerSide; it is only used
        ' later to choose between the two description queries for Label392.
        selectedSide = CType(SelectedCountry.Government, GameState.PlayerSide)
        ' _baseY holds the clicked record's id field, and the typed-entry branch writes it into
        ' its third insert, so it has to be set before that branch runs.
        _baseY = country.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
        ' Ally mode: clicking an opposing record opens the arrest dialog and ends the click.
        ' Clicking an own-side record only cancels the mode, and the click goes on as a normal
        ' selection.
        If _canSelectAlly Then
            If GameState.Session.CurrentSide() <> countrySide Then
                ShowArrestDialog(country)
                ResetBoardView()
                Exit Sub
            End If
            _canSelectAlly = False
        End If
        ' Rival mode works the same way with the bribe dialog. When both flags are set, an
        ' opposing click reaches only the arrest dialog, because that branch exits first.
        If _canSelectRival Then
            If GameState.Session.CurrentSide() <> countrySide Then
                ShowBribeDialog(country)
                ResetBoardView()
                Exit Sub
            End If
            _canSelectRival = False
        End If

        ' Typed-entry mode turns _inputText into a new network row linked to _board. It requires
        ' three things of the clicked record: it is on the current side, its government field (the
        ' one the later Select Case marks 1 as Dictator) is 1, and it has no unit link yet. Any
        ' other own-side or opposing click drops the mode and the pending _board.
        If _inputEntered Then
            If GameState.Session.CurrentSide() = countrySide Then
                If country.GetInt(StringTable.GetString(-820934509), 0, 0, 0) = 1 Then
                    Dim unitCount As Integer = country.GetInt(StringTable.GetString(-820917392), 0, 0, 0)
                    If unitCount = 0 Then
                        ' Raised before the database writes so handlers gated on IgnoreEvents stay
                        ' quiet while tables change; only the end of the full display path sets it
                        ' back to False.
                        GameState.IgnoreEvents = True
                        Dim boardId As Integer = _board.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
                        ' Single quotes in the typed text are doubled so it fits inside a quoted
                        ' SQL literal. If a query on that text returns any rows, a second
                        ' statement built from the same text runs before the new row is written.
                        If Database.QueryDataSet(StringTable.GetString(-820940165) & Replace(_inputText, "'", "''") & StringTable.GetString(-820920056), Nothing).Tables(0).Rows.Count > 0 Then
                            Database.ExecuteInTransaction(StringTable.GetString(-820940154) & Replace(_inputText, "'", "''") & StringTable.GetString(-820920056), Nothing)
                        End If
                        Dim newId As Integer
                        ' The new id is one past the value the lookup returns. If that lookup
                        ' throws for any reason, numbering starts at 1.
                        Try
                            newId = Database.ExecuteInt(StringTable.GetString(-820940082), Nothing) + 1
                        Catch ex As Exception
                            newId = 1
                        End Try
                        ' Three writes follow in a fixed order. The first is the row itself, built
                        ' from the new id, an id from a scalar query, the escaped text and the
                        ' constant 2. Then come its link to the board id read from _board, and its
                        ' link to _baseY.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820940054), newId, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), Replace(_inputText, "'", "''"), 2), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820939988), newId, boardId), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820939890), newId, _baseY), Nothing)
                        _inputEntered = False
                        ' _board is re-queried by its own id so it reflects the new link, and
                        ' _actionText keeps the new id for the network lookup in the refresh
                        ' block.
                        _board = Database.QueryDataSet(StringTable.GetString(-820932879) & _board.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                        _actionText = CStr(newId)
                        refreshNeeded = True
                        ResetBoardView()
                    Else
                        Dim dialog As New frmDialogSmall2
                        dialog.CreateDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.UnitAlreadyAssigned), MessageText.GetMessage(MessageText.MessageCode.Ok), False, Nothing)
                    End If
                Else
                    _inputEntered = False
                    _board = Nothing
                End If
            Else
                _inputEntered = False
                _board = Nothing
            End If
        End If

        ' Loaded-board mode applies the same own-side and value-1 checks. The target is the
        ' clicked record's unit link, or the board's own link when the record has none. With a
        ' positive target, the board is attached to it and the target's member count is recomputed
        ' and stored. The mode then ends through the refresh block.
        If _dataLoaded Then
            If GameState.Session.CurrentSide() = countrySide Then
                If country.GetInt(StringTable.GetString(-820934509), 0, 0, 0) = 1 Then
                    Dim targetId As Integer = country.GetInt(StringTable.GetString(-820917392), 0, 0, 0)
                    ' Example: a record with link 0 on a board whose link is 7 targets 7. If both
                    ' are 0 the target stays 0 and nothing is written.
                    If targetId = 0 Then
                        targetId = _board.GetInt(StringTable.GetString(-820917392), 0, 0, 0)
                    End If
                    If targetId > 0 Then
                        GameState.IgnoreEvents = True
                        Dim boardTargetId As Integer = _board.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820939783), targetId, boardTargetId), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820941780), targetId), Nothing)
                        ' The count is read only after the two writes above and then stored on the
                        ' target, so the stored total reflects those writes.
                        Dim unitTotal As Integer = Database.ExecuteInt(StringTable.GetString(-820933961) & CStr(targetId), Nothing)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), unitTotal, targetId), Nothing)
                        _dataLoaded = False
                        _board = Nothing
                        _actionText = CStr(targetId)
                        refreshNeeded = True
                        ResetBoardView()
                    ElseIf country.GetInt(StringTable.GetString(-820932475), 0, 0, 0) <> _board.GetInt(StringTable.GetString(-820932475), 0, 0, 0) Then
                        AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.InvalidSelection), MessageText.GetMessage(MessageText.MessageCode.Ok), False, Nothing)
                    End If
                Else
                    _dataLoaded = False
                    _board = Nothing
                End If
            Else
                _dataLoaded = False
                _board = Nothing
            End If
        End If

        ' Both network branches finish here. The Tag is replaced with a fresh query by the
        ' record's id so later clicks see the new links. The network panel then opens, and the
        ' panel label whose text matches the lookup for _actionText is clicked in code to select
        ' it. The click ends without showing the country page.
        If refreshNeeded Then
            pic.Tag = Database.QueryDataSet(StringTable.GetString(-820934172) & country.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
            country = New RecordSet(CType(pic.Tag, DataSet))
            ShowNetworkPanel(Nothing, Nothing)
            NetworkLabel_Click(GetNetworkPanelLabelByText(Database.ExecuteScalar(StringTable.GetString(-820941716) & _actionText, Nothing).ToString()), Nothing)
            ResetBoardView()
            Exit Sub
        End If

        ' From here the click shows the country page. The navigator switches to it before the
        ' assassination check, and a cancelled assassination dialog also falls through to this
        ' page.
        GetGameNavigator().SelectedPage = GetGamePage02()

        ' Assassination mode only acts on an opposing record; clicking an own-side record cancels
        ' the mode and shows that record instead.
        If _assassinationMode Then
            If GameState.Session.CurrentSide() <> countrySide Then
                ' The current side's money caps the amount the dialog allows. The target is stored
                ' in GameState so the outcome code below, and the methods it calls, read the same
                ' record.
                Dim availableMoney As Integer = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(CInt(GameState.Session.CurrentSide())), Nothing)

                GameState.TargetCountry = country

                ' Using disposes the dialog on every way out of the block, including the Exit Sub
                ' after a roll.
                Using dlg As New frmMoneyAllocationForAssassinationDialog
                dlg.MaxValue = availableMoney
                dlg.GetPromptLabel().Text = MessageText.GetMessage(MessageText.MessageCode.AmountPrompt)
                dlg.CreateDialog(MessageText.GetMessage(MessageText.MessageCode.AssassinationTitle), MessageText.GetMessage(MessageText.MessageCode.AssassinationPrompt), StringTable.GetString(-820940428), MessageText.GetMessage(MessageText.MessageCode.Ok), False)

                ' The dialog's probability is read before DialogResult is checked and is used as a
                ' percentage against a roll, so odds of 65 mean rolls of 65 or lower succeed.
                Dim odds As Double = dlg.CurrentProbability
                ' Only an OK result spends money and rolls. A cancelled dialog leaves
                ' _assassinationMode set, and the click continues to the country display.
                If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
                    ' The chosen amount is taken from the current side's counter before the roll
                    ' is judged, so the money is spent whatever the outcome.
                    Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(CInt(GameState.Session.CurrentSide())), CInt(dlg.Value))
                    UpdateCountryStats(AppHelpers.GetEditionType())
                    _assassinationMode = False
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetString(-820934084)}))
                    ' Success is a roll at or below the odds. The GameVariables record then gains
                    ' (100 - odds) / 10 in each of its two scores, each capped at 99. Its bribable
                    ' count falls by one, but not below 0. Example: odds 70 add 3 to each score,
                    ' so a score of 97 would reach 100 and is capped to 99.
                    If roll <= odds Then   'Success
                        ' This counter is the first of the two values summed on the
                        ' balance-of-power status label further down.
                        Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                        Dim unrest As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                        Dim improvements As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                        Dim bribable As Integer = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)

                        unrest += (100 - odds) / 10
                        If unrest > 99 Then unrest = 99
                        improvements += (100 - odds) / 10
                        If improvements > 99 Then improvements = 99
                        bribable -= 1
                        If bribable < 0 Then bribable = 0
                        ' CInt rounds the doubles to the nearest integer with halves going to even
                        ' before they are written, so 12.5 is stored as 12.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(unrest), CInt(improvements), bribable, GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                        ' The target record is updated from its side and key fields, and turn
                        ' event 29 is shown for it with its name and a lookup on its key. One more
                        ' statement then runs on its id.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934108), GameState.TargetCountry.GetText(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetCountry.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                        ShowTurnEvent(29, GameState.TargetCountry.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.TargetCountry.GetText(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetCountry.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.TargetCountry.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)

                        ' If the target has value 1 in the government field and a positive unit
                        ' link, the linked row's counter drops by one. When the linked count is
                        ' then below 2, two statements run on that link. Otherwise the stored
                        ' count is set to one less than a second lookup on the link.
                        If GameState.TargetCountry.GetInt(StringTable.GetString(-820934509), 0, 0, 0) = 1 AndAlso GameState.TargetCountry.GetInt(StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
                            Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)
                            If Database.ExecuteInt(StringTable.GetString(-820933961) & GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) < 2 Then
                                Database.ExecuteInTransaction(StringTable.GetString(-820933945) & GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                                Database.ExecuteInTransaction(StringTable.GetString(-820933857) & GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                            Else
                                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933824), Database.ExecuteInt(StringTable.GetString(-820933701) & GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing) - 1, GameState.TargetCountry.GetText(StringTable.GetString(-820917392), 0, 0, String.Empty)), Nothing)
                            End If
                        End If
                    Else 'Detected OR if they think they were but aren't that's OK!
                        ' On failure, one statement always runs on the target's id first. A second
                        ' roll is then sorted against threshold = 100 - odds + a GameVariables
                        ' field into three bands: below half the threshold, from half up to the
                        ' threshold, or above it. Together the three tests cover every integer
                        ' roll without overlap.
                        Database.ExecuteInTransaction(StringTable.GetString(-820933642) & GameState.TargetCountry.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                        ' Example: odds 60 and a field of 10 give a threshold of 50. A roll of 20
                        ' is under 25, a roll of 30 falls between 25 and 50, and a roll of 70
                        ' exceeds 50. A larger field raises the threshold and widens the first two
                        ' bands.
                        Dim threshold As Double = 100 - odds + GameState.GameVariables.GetInt(StringTable.GetString(-820934428), 0, 0, 0)
                        Dim dieRoll As Integer = AppHelpers.RandomBetween(1, 100)
                        ' Lowest band: a sound plays and turn event 41 is shown about the
                        ' GameVariables record. An update built from three of its fields and the
                        ' constant 1 follows. Then the same statement the success path ran on the
                        ' target runs on the GameVariables id.
                        If dieRoll < threshold / 2 Then  'You were detected
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetString(-820934522)}))
                            ShowTurnEvent(41, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetText(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820935680), GameState.GameVariables.GetText(StringTable.GetString(-820908054), 0, 0, String.Empty), GameState.GameVariables.GetText(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty), 1), Nothing)
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                        ' Middle band: a different sound plays and turn event 40 is shown about
                        ' the GameVariables record, followed by the same id-based statement.
                        If dieRoll <= threshold AndAlso dieRoll >= threshold / 2 Then  'You were detected
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetString(-820932348)}))
                            ShowTurnEvent(40, GameState.GameVariables.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetText(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                        ' Top band: the second balance-of-power counter rises by one, and event 35
                        ' names both records. The GameVariables scores then change as on success,
                        ' except that the first score rises by only (100 - odds) / 20. Example:
                        ' odds 60 add 2 to the first score and 4 to the second.
                        If dieRoll > threshold Then  'oops - your mistake
                            Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), 1)
                            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.SoundFolder, StringTable.GetString(-820936542)}))
                            ShowTurnEvent(35, GameState.TargetCountry.GetInt(StringTable.GetString(-820932475), 0, 0, 0), New String() {StringTable.GetString(-820932312), GameState.GameVariables.GetText(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.TargetCountry.GetText(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetText(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)})

                            Dim unrest As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                            Dim improvements As Double = GameState.GameVariables.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                            Dim bribable As Integer = GameState.GameVariables.GetInt(StringTable.GetString(-820918069), 0, 0, 0)
                            unrest += (100 - odds) / 20
                            If unrest > 99 Then unrest = 99
                            improvements += (100 - odds) / 10
                            If improvements > 99 Then improvements = 99
                            bribable -= 1
                            If bribable < 0 Then bribable = 0
                            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(unrest), CInt(improvements), bribable, GameState.GameVariables.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                        End If
                    End If
                    ' Runs after every accepted attempt, success or failure, with the same odds
                    ' the roll used.
                    ApplyFatigue(GameState.GameVariables, odds)
                    GameState.IgnoreEvents = True
                    ' A left click at the selected country's stored map coordinates is replayed
                    ' through OnMapClick. The following Exit Sub leaves the Using block, which
                    ' disposes the dialog.
                    OnMapClick(Nothing, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & SelectedCountry.ID, Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & SelectedCountry.ID, Nothing), 0))
                    ResetBoardView()
                    Exit Sub
                End If
                End Using
            Else
                _assassinationMode = False
            End If
        End If

        ResetBoardView()
        ' Normal display first clears the option labels from the previous click. Each label is
        ' removed from both pages because it may sit on either one, and ControlCollection.Remove
        ' ignores a control it does not hold. The list is cleared after the loop, since changing
        ' it inside For Each would throw.
        For Each lbl As Label In _countryLabels
            GetPage17().Controls.Remove(lbl)
            GetGamePage02().Controls.Remove(lbl)
            lbl.Dispose()
        Next
        _countryLabels.Clear()
        ' 245 is the fixed top the option stack restarts from. After each option block, the
        ' Label492 placement adds 24 to it and stores the result back.
        _panelOffset = 245
        ' Caption lookup keyed by the government field, which the Select Case blocks below also
        ' branch on.
        GetLabel12().Text = CStr(Database.ExecuteScalar(StringTable.GetString(-820941695) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing))
        GetPictureBox16().Image = pic.Image
        GetLabel152().Text = MessageText.GetMessage(MessageText.MessageCode.Gdp)
        GetInfoLabel27().Text = MessageText.GetMessage(MessageText.MessageCode.Army)
        GetInfoLabel25().Text = MessageText.GetMessage(MessageText.MessageCode.Navy)
        GetAirForceTextLabel().Text = MessageText.GetMessage(MessageText.MessageCode.AirForce)
        GetLabel112().Text = MessageText.GetMessage(MessageText.MessageCode.Capital)
        GetLabel06().Text = MessageText.GetMessage(MessageText.MessageCode.Language)
        GetLabel03().Text = MessageText.GetMessage(MessageText.MessageCode.Religion)
        GetInfoLabel29().Text = MessageText.GetMessage(MessageText.MessageCode.TotalPopulation)
        GetLabel07().Text = MessageText.GetMessage(MessageText.MessageCode.SupportUs)
        GetNetworkTextLabel().Text = MessageText.GetMessage(MessageText.MessageCode.Network)
        GetLabel14().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820919693), 0, 0, String.Empty)
        ' Value labels are placed right after their captions by adding each caption's Left and
        ' Width, so they stay beside captions whose text length varies.
        GetLabel14().Left = GetLabel152().Left + GetLabel152().Width
        GetInfoLabel26().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820920136), 0, 0, String.Empty)
        GetInfoLabel26().Left = GetInfoLabel27().Left + GetInfoLabel27().Width
        GetInfoLabel24().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820940486), 0, 0, String.Empty)
        GetLabel09().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820908054), 0, 0, String.Empty)
        GetLabel08().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820940500), 0, 0, String.Empty)
        GetLabel05().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820937055), 0, 0, String.Empty)
        GetInfoLabel30().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820932775), 0, 0, String.Empty)
        ' The decimal field falls back to 0 when absent and is formatted with a format string from
        ' the table.
        GetInfoLabel28().Text = DataSetValues.GetDecimalOrDefault(country, StringTable.GetString(-820941610), 0, 0, 0.0F).ToString(StringTable.GetString(-820905000))
        GetGovernmentLabel().Text = CStr(Database.ExecuteScalar(StringTable.GetString(-820941570) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing))
        GetLabel02().Text = CStr(Database.ExecuteScalar(StringTable.GetString(-820919715) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing))
        GetInfoLabel31().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934428), 0, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.Support).ToLower()
        GetStatusLabel15().Text = MessageText.GetMessage(MessageText.MessageCode.BalanceOfPower) & StringTable.GetString(-820941559)
        ' Shows the first counter, a separator, then the sum of both counters that the
        ' assassination outcomes raise. Example: values 3 and 2 display as 3, the separator, then
        ' 5.
        GetStatusLabel14().Text = DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820932805), 0, 0, String.Empty) & StringTable.GetString(-820941567) & CStr(country.GetInt(StringTable.GetString(-820932805), 0, 0, 0) + country.GetInt(StringTable.GetString(-820934339), 0, 0, 0))

        ' Status label 17 shows the network lookup for the record's unit link. It is moved to just
        ' past the drawn width of the network caption, measured with a Graphics from that caption.
        ' It is then widened to one and a half times its own measured text width.
        GetStatusLabel17().Text = Database.ExecuteString(StringTable.GetString(-820941716) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
        With GetNetworkTextLabel()
            Using g As System.Drawing.Graphics = .CreateGraphics()
                GetStatusLabel17().Left = CInt(CSng(.Left + g.MeasureString(.Text, .Font).Width))
            End Using
        End With
        With GetStatusLabel17()
            Using g As System.Drawing.Graphics = .CreateGraphics()
                .Width = CInt(g.MeasureString(.Text, .Font).Width * 1.5)
            End Using
        End With
        ' First option block: an own record whose bribable field and the field shown with the
        ' support caption are both above 0. Each option is created active through
        ' CreateChoiceLabel when its check holds. Otherwise it is added inactive through
        ' AddChoiceLabel with False.
        If GameState.Session.CurrentSide() = countrySide AndAlso DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820918069), 0, 0, 0) > 0 AndAlso DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0) > 0 Then
            ' Values 1 to 7 follow the case comments. Any other value adds no option labels and
            ' leaves Label392 as it was, though Label492 still moves down.
            Select Case DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934509), 0, 0, 0)
                Case 1 'Dictator
                    ' A dictatorship gets six options behind four checks: options 2 and 3 share
                    ' one check, and so do options 4 and 5.
                    If ExceedsTimeLimit(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option1, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option1, False)
                    End If
                    If HasOppositeBlockRows(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option2, countrySide, GameState.Session.CurrentSide())
                        CreateChoiceLabel(GameState.OptionId.Option3, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option2, False)
                        AddChoiceLabel(GameState.OptionId.Option3, False)
                    End If
                    If NeedsAdjustment(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option4, countrySide, GameState.Session.CurrentSide())
                        CreateChoiceLabel(GameState.OptionId.Option5, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option4, False)
                        AddChoiceLabel(GameState.OptionId.Option5, False)
                    End If
                    If HasPositiveCount(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option6, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option6, False)
                    End If
                    ' Label392 takes its text from one of two queries keyed by government type.
                    ' The first is used when the record's side matches the selected country's
                    ' government side, the second otherwise.
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                ' A democracy has a single option, gated by HasAnyOppositeBlockRows.
                Case 2 'Democracy
                    If HasAnyOppositeBlockRows(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option7, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option7, False)
                    End If
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                ' Monarchy, single-party, fascist and theocratic records each have one option
                ' behind DiffersFromCount. They differ in option id and in the string passed to
                ' CalculateCost.
                Case 3 'Monarchy
                    If DiffersFromCount(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option10, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option10, False)
                    End If
                    If countrySide = selectedSide Then
                        ' For the matching side, a placeholder in the text is replaced by
                        ' CalculateCost. It is given a type-specific string and the record's
                        ' unrest, improvement and support values. The other-side text is shown as
                        ' queried.
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905398), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 4 'Single Party Government
                    If DiffersFromCount(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option12, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option12, False)
                    End If
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905659), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 5 'Fascist
                    If DiffersFromCount(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option9, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option9, False)
                    End If
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905551), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 6 'Communist
                    ' Uses And rather than AndAlso, so every check in the condition runs on each
                    ' click, even after one is already False. Option 8 is blocked for record id 39
                    ' while IsDeGaulleInFrance holds.
                    If DiffersFromCount(country) And Not (country.GetInt(StringTable.GetString(-820917558), 0, 0, 0) = 39 And IsDeGaulleInFrance()) Then
                        CreateChoiceLabel(GameState.OptionId.Option8, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option8, False)
                    End If
                    ' Option 13 depends on CanIncreaseSupply and is blocked for record id 101
                    ' while IsFrancoInSpain holds; And again evaluates all parts.
                    If CanIncreaseSupply(country) And Not (country.GetInt(StringTable.GetString(-820917558), 0, 0, 0) = 101 And IsFrancoInSpain()) Then
                        CreateChoiceLabel(GameState.OptionId.Option13, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option13, False)
                    End If
                    If countrySide = selectedSide Then
                        ' Communist text fills the placeholder through CalculateTravelTime for
                        ' both sides. The other types fill it only for the matching side.
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    End If
                Case 7 'Theocracy
                    If DiffersFromCount(country) Then
                        CreateChoiceLabel(GameState.OptionId.Option11, countrySide, GameState.Session.CurrentSide())
                    Else
                        AddChoiceLabel(GameState.OptionId.Option11, False)
                    End If
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905585), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
            End Select
            ' The trailing label sits 24 below the current offset, and that position becomes the
            ' new offset. If the option calls left _panelOffset at 245, Label492 lands at 269.
            GetLabel492().Top = _panelOffset + 24
            _panelOffset = GetLabel492().Top
            ' Inside this block the comparison is always True, and CInt(True) in Visual Basic is
            ' -1, which equals TriState.True, so the active style is applied.
            ApplyTriStateStyle(CType(CInt(countrySide = GameState.Session.CurrentSide()), TriState))
        End If
        ' Second block: an own record where either field is 0, and Or evaluates both reads. Every
        ' option for the type is added inactive, and the description is chosen as above. A
        ' negative value in either field matches neither this block nor the first, so no options
        ' are added.
        If GameState.Session.CurrentSide() = countrySide AndAlso (DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820918069), 0, 0, 0) = 0 Or DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0) = 0) Then
            Select Case DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934509), 0, 0, 0)
                Case 1 'Dictator
                    AddChoiceLabel(GameState.OptionId.Option1, False)
                    AddChoiceLabel(GameState.OptionId.Option2, False)
                    AddChoiceLabel(GameState.OptionId.Option3, False)
                    AddChoiceLabel(GameState.OptionId.Option4, False)
                    AddChoiceLabel(GameState.OptionId.Option5, False)
                    AddChoiceLabel(GameState.OptionId.Option6, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 2 'Democracy
                    AddChoiceLabel(GameState.OptionId.Option7, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 3 'Monarchy
                    AddChoiceLabel(GameState.OptionId.Option10, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905398), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 4 'Single Party Government
                    AddChoiceLabel(GameState.OptionId.Option12, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905659), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 5 'Fascist
                    AddChoiceLabel(GameState.OptionId.Option9, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905551), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                ' Even with its options blocked, the communist description still gets its
                ' travel-time placeholder filled for both sides.
                Case 6 'Communist
                    AddChoiceLabel(GameState.OptionId.Option8, False)
                    AddChoiceLabel(GameState.OptionId.Option13, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    End If
                Case 7 'Theocracy
                    AddChoiceLabel(GameState.OptionId.Option11, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905585), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
            End Select
            GetLabel492().Top = _panelOffset + 24
            _panelOffset = GetLabel492().Top
            ' UseDefault marks the own-side but blocked state, distinct from True in the first
            ' block and False for opposing records.
            ApplyTriStateStyle(TriState.UseDefault)
        End If

        ' Third block: any opposing record gets every option inactive, the same description
        ' choice, and the False style. The three blocks exclude one another, so at most one of
        ' them adds labels on a click.
        If GameState.Session.CurrentSide() <> countrySide Then
            Select Case DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934509), 0, 0, 0)
                Case 1 'Dictator
                    AddChoiceLabel(GameState.OptionId.Option1, False)
                    AddChoiceLabel(GameState.OptionId.Option2, False)
                    AddChoiceLabel(GameState.OptionId.Option3, False)
                    AddChoiceLabel(GameState.OptionId.Option4, False)
                    AddChoiceLabel(GameState.OptionId.Option5, False)
                    AddChoiceLabel(GameState.OptionId.Option6, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 2 'Democracy
                    AddChoiceLabel(GameState.OptionId.Option7, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 3 'Monarchy
                    AddChoiceLabel(GameState.OptionId.Option10, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905398), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 4 'Single Party Government
                    AddChoiceLabel(GameState.OptionId.Option12, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905659), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 5 'Fascist
                    AddChoiceLabel(GameState.OptionId.Option9, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905551), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
                Case 6 'Communist
                    AddChoiceLabel(GameState.OptionId.Option8, False)
                    AddChoiceLabel(GameState.OptionId.Option13, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateTravelTime(DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    End If
                Case 7 'Theocracy
                    AddChoiceLabel(GameState.OptionId.Option11, False)
                    If countrySide = selectedSide Then
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941511) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString().Replace(StringTable.GetString(-820941413), CalculateCost(StringTable.GetString(-820905585), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820932775), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820908054), 0, 0, 0), DataSetValues.GetIntOrDefault(country, StringTable.GetString(-820934428), 0, 0, 0)))
                    Else
                        GetLabel392().Text = Database.ExecuteScalar(StringTable.GetString(-820941495) & DataSetValues.GetStringOrDefault(country, StringTable.GetString(-820934509), 0, 0, String.Empty), Nothing).ToString()
                    End If
            End Select
            ' The same stacking step as the other blocks, moving Label492 24 below the offset and
            ' storing its new top.
            GetLabel492().Top = _panelOffset + 24
            _panelOffset = GetLabel492().Top
            ApplyTriStateStyle(TriState.False)
        End If
        ' Lowered only at the end of the display path; the early exits above leave the flag as it
        ' was last set.
        GameState.IgnoreEvents = False
    End Sub

End Class
