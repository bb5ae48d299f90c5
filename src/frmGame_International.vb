' Runs a research-stealing action and several unit and board bookkeeping routines on the game
' form, with Database calls doing all reads and writes. AllocateResearchFunds sets a spending cap
' and shows an allocation dialog. It rolls 1 to 100 against the dialog's probability and picks one
' of several outcomes, each playing a sound, showing a numbered turn event and writing updates. A
' success may draw a pending event through GetPendingEventName, show it with ShowEventDialog and
' open the research form, while some failures run ShowCountryEvents. AdvanceTurn and
' LogTurnRecords share one update sequence for a unit, and AdvanceTurn then refreshes the selected
' unit and board. Shared state includes _board, _currentPhase, _dataLoaded, _inputEntered,
' _inputText and GameState.PlainCountryClick.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drives one research-stealing attempt from dialog to outcome. After an OK it always charges
    ''' the allocated amount and refreshes stats and the map. After any other dialog result it only
    ''' re-clicks the selected country.
    ''' </summary>
    Private Sub AllocateResearchFunds()
        Dim lngMaxResearchValue As Integer
        Dim probability As Double
        Dim intResult As Integer
        Dim strPlayerName As String
        Dim strPlayerCountryID As String
        Dim strTargetFacilityID As String

        ' The value read for the player's side becomes the dialog's MaxValue, which caps what the
        ' player can allocate.
        lngMaxResearchValue = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(GameState.Session.GetPlayerSide()), Nothing)

        Dim objDialogBox As New frmMoneyAllocationForStealResearchDialog
        objDialogBox.MaxValue = lngMaxResearchValue
        objDialogBox.GetCaptionLabel().Text = MessageText.GetMessage(MessageText.MessageCode.ResearchFundsCaption)
        objDialogBox.CreateDialog(MessageText.GetMessage(MessageText.MessageCode.ResearchFundsTitle), MessageText.GetMessage(MessageText.MessageCode.ResearchFundsIntroduction), StringTable.GetString(-820940428), MessageText.GetMessage(MessageText.MessageCode.ButtonOk), False)

        ' These values are read from the dialog and game variables before DialogResult is checked.
        ' They are used only inside the OK branch.
        probability = objDialogBox.CurrentProbability
        strPlayerName = GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty)
        strTargetFacilityID = GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty)
        ' The same game-variable key is read twice, as a string for facility-keyed statements and
        ' as an integer passed to ShowTurnEvent and ShowCountryEvents.
        intResult = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0)
        strPlayerCountryID = SelectedCountry.Name

        ' The OK branch ends with Exit Sub, so SimulateLeftClick at the bottom runs only when the
        ' dialog was not confirmed.
        If objDialogBox.DialogResult = System.Windows.Forms.DialogResult.OK Then
            _currentPhase = GameState.GamePhase.InfoAndResult

            Dim i As Integer = AppHelpers.RandomBetween(1, 100)
            ' i runs from 1 to 100, so probability works as a success percentage: probability = 70
            ' succeeds on rolls 1 to 70. probability of 0 or less never succeeds, and probability of
            ' 100 or more always does.
            If i <= probability Then
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820941185)))
                ' On success this counter for the target facility goes up by 1. The j > k failure
                ' band adjusts a different counter.
                Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & strTargetFacilityID, 1)

                'Define variables:
                Dim playerAttitude As Double
                Dim targetAttitude As Double
                Dim bribable As Integer
                'Get some values
                playerAttitude = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0#)
                targetAttitude = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0#)
                bribable = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                'Modify the values
                playerAttitude += (100 - probability) / 10
                ' The attitude values are capped at 99 only from above. With probability = 70,
                ' each attitude rises by 3, so 97 becomes 100 and is cut back to 99.
                If playerAttitude > 99 Then playerAttitude = 99
                targetAttitude += (100 - probability) / 10
                If targetAttitude > 99 Then targetAttitude = 99
                ' Bribable drops by one per success and is floored at 0, so a value already at 0
                ' stays at 0.
                bribable -= 1
                If bribable < 0 Then bribable = 0
                'Set the values
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(playerAttitude), CInt(targetAttitude), bribable, strTargetFacilityID), Nothing)

                Dim pendingEvent As String
                ' An empty result means the query found no candidate rows. The else branch then
                ' shows event 39 instead of 33.
                pendingEvent = GetPendingEventName()
                If pendingEvent <> String.Empty Then

                    Call ShowTurnEvent(33, intResult, StringTable.GetString(-820932312), strPlayerName, StringTable.GetString(-820932258), strPlayerCountryID)

                    Call ShowEventDialog(pendingEvent)

                    ' The pending event is stored with the current side key before the procedure
                    ' runs. The later count check depends on both having been executed.
                    Database.ExecuteInTransaction(StringTable.GetString(-820934250) & GameState.Session.GetSideKey() & StringTable.GetString(-820934223) & pendingEvent, Nothing)
                    Database.ExecuteProcedure(StringTable.GetString(-820934177), New String() {})

                    ' The research form opens only when the count query for this side and event
                    ' returns more than zero.
                    If Database.ExecuteInt(String.Format(StringTable.GetString(-820941209), GameState.Session.GetSideKey(), pendingEvent), Nothing) > 0 Then
                        My.Forms.frmResearch.ShowDialog()
                    End If
                Else

                    Call ShowTurnEvent(39, intResult, StringTable.GetString(-820932312), strPlayerName, StringTable.GetString(-820932258), strPlayerCountryID)
                End If
            Else
                Dim k As Double
                Dim j As Integer
                ' k grows with the failure chance plus a bonus read from game variables. With
                ' probability = 70 and a bonus of 10, k = 40.
                k = (100 - probability) + GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820934428), 0, 0, 0)
                ' A second roll splits the failure into three bands. They are exclusive and cover
                ' every j, so exactly one runs. With k = 40: rolls 1 to 19 give event 41, rolls 20
                ' to 40 give event 40, and rolls 41 to 100 give event 38. With k = 35, k / 2 =
                ' 17.5, so 17 is the last roll of the first band. If k is zero or below, only the
                ' j > k band can match.
                j = AppHelpers.RandomBetween(1, 100)
                If j < k / 2 Then

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820934522)))

                    Call ShowTurnEvent(41, intResult, StringTable.GetString(-820932312), strPlayerName, StringTable.GetString(-820932258), strPlayerCountryID)
                    ' Only this band runs an extra statement built from two string game variables,
                    ' before the shared ShowCountryEvents call and facility statement.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934568), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    ' ShowCountryEvents ends by calling ResetBoardView, so the board is reset
                    ' before the facility statement below.
                    Call ShowCountryEvents(intResult)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), strTargetFacilityID), Nothing)
                End If

                ' Same follow-up as the first band, with event 40 and a different sound but
                ' without the extra statement.
                If j <= k AndAlso j >= k / 2 Then

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820932348)))

                    Call ShowTurnEvent(40, intResult, StringTable.GetString(-820932312), strPlayerName, StringTable.GetString(-820932258), strPlayerCountryID)
                    Call ShowCountryEvents(intResult)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), strTargetFacilityID), Nothing)
                End If

                ' This is the outcome for rolls above k. Here the player's attitude rises by only
                ' (100 - probability) / 20, half the target's rise, so probability = 70 gives +1.5 and +3.
                If j > k Then

                    ' This failure band still counts against the target facility and applies the
                    ' attitude and bribable changes, though the player's attitude gain is halved.
                    Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & strTargetFacilityID, 1)

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820936542)))

                    Call ShowTurnEvent(38, intResult, StringTable.GetString(-820932312), strPlayerName, StringTable.GetString(-820932258), strPlayerCountryID)

                    'Define:
                    Dim playerAttitude As Double
                    Dim targetAttitude As Double
                    Dim bribable As Integer
                    'Get some values:
                    playerAttitude = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820932775), 0, 0, 0.0#)
                    targetAttitude = GameState.GameVariables.GetDoubleValue(StringTable.GetString(-820908054), 0, 0, 0.0#)
                    bribable = GameState.GameVariables.GetIntOrDefault(StringTable.GetString(-820918069), 0, 0, 0)
                    'Modify values:
                    playerAttitude += (100 - probability) / 20
                    If playerAttitude > 99 Then playerAttitude = 99
                    targetAttitude += (100 - probability) / 10
                    If targetAttitude > 99 Then targetAttitude = 99
                    bribable -= 1
                    If bribable < 0 Then bribable = 0
                    'Set the values
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(playerAttitude), CInt(targetAttitude), bribable, strTargetFacilityID), Nothing)

                End If
            End If

            ' Every confirmed attempt is charged, whatever the outcome. The dialog's Value is
            ' converted with CInt, which rounds to the nearest integer with halves going to even,
            ' before the player's side counter is decremented.
            Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(GameState.Session.GetPlayerSide()), CInt(objDialogBox.Value))

            UpdateCountryStats(AppHelpers.GetEditionType())
            ' The fatigue update takes the chosen probability, so it runs after all outcome writes
            ' have used it.
            ApplyFatigue(GameState.GameVariables, probability)

            GameState.PlainCountryClick = True
            ' PlainCountryClick is set before a synthetic left click at coordinates read from the
            ' database for the selected country. This lets the map handler treat it as a plain
            ' country selection.
            OnMapClick(Nothing, New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & SelectedCountry.ID, Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & SelectedCountry.ID, Nothing), 0))
            Exit Sub
        End If

        ' Reached only when the dialog result was not OK.
        Call SimulateLeftClick(CInt(SelectedCountry.ID))

    End Sub

    ''' <summary>
    ''' Fills a large dialog from the event record selected by lngAdvance, which is a string key
    ''' despite its prefix. The record supplies the picture file name, name text and info text.
    ''' </summary>
    Private Sub ShowEventDialog(ByVal lngAdvance As String)

        Dim eventDialog As frmDialogLarge2
        Dim eventData As RecordSet
        eventDialog = New frmDialogLarge2
        eventData = Database.QueryDataSet(StringTable.GetString(-820941139) & lngAdvance, Nothing)
        With eventDialog
            'Begin updating the form
            .SuspendLayout()
            'Set graphic
            .picEvent.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820916044), DataSetValues.GetStringOrDefault(eventData, StringTable.GetString(-820932418), 0, 0, String.Empty)))
            .GetHeadlineLabel().Text = MessageText.GetMessage(MessageText.MessageCode.EventDialogTitle)
            'Set text
            .GetNameLabel().Text = DataSetValues.GetStringOrDefault(eventData, StringTable.GetString(-820920136), 0, 0, String.Empty)
            Dim i As Label = .GetInfoTextLabel()
            i.Text = DataSetValues.GetStringOrDefault(eventData, StringTable.GetString(-820933216), 0, 0, String.Empty)
            'Set position
            i.Left = eventDialog.picEvent.Left + eventDialog.picEvent.Width + 8
            ' The info label starts 8 pixels right of the picture and stretches to 16 pixels short
            ' of 792. With the picture at Left 8 and Width 200, Left becomes 216 and Width 560.
            i.Width = 792 - 16 - i.Left
            'End updating the form
            i = Nothing
            .ResumeLayout()
            'Activate the Continue button
            .CreateOKDialog()
        End With
        ' The image and form are disposed only after CreateOKDialog returns, so they are no longer
        ' in use.
        eventDialog.picEvent.Image.Dispose()
        eventDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a random matching event key, or an empty string when the query returns no rows.
    ''' </summary>
    Private Function GetPendingEventName() As String

        Dim k As RecordSet
        Dim strCountryCodes As String
        Dim strResult As String = String.Empty
        Dim strCountryNames As String

        ' The Western side passes the two table strings in one order, and every other side passes
        ' them swapped, as the format arguments.
        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Western Then
            strCountryNames = StringTable.GetString(-820933349)
            strCountryCodes = StringTable.GetString(-820933392)
        Else
            strCountryNames = StringTable.GetString(-820933392)
            strCountryCodes = StringTable.GetString(-820933349)
        End If

        k = Database.QueryDataSet(String.Format(StringTable.GetString(-820941113), strCountryCodes, strCountryNames), Nothing)
        If k.GetRowCount(0) > 0 Then
            ' The row index is drawn between 0 and row count minus 1, and column zero of that row
            ' supplies the key.
            strResult = k.GetStringOrDefault(StringTable.GetString(-820932475), AppHelpers.RandomBetween(0, k.GetRowCount(0) - 1), 0, String.Empty)
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Shows the target prompt and then builds _board from the selected unit's Tag. CType throws if
    ''' the Tag holds anything other than a DataSet.
    ''' </summary>
    Private Sub InitializeData()

        AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.ChooseTargetPrompt), MessageText.GetMessage(MessageText.MessageCode.ButtonOk), True, Nothing)

        _dataLoaded = True

        _board = New RecordSet(CType(GetSelectedUnit().Tag, DataSet))

    End Sub

    ''' <summary>
    ''' Picks a random row from one query, loads a related record by that row's ID, and offers its
    ''' name as the default input. The entered text goes to _inputText and the board is rebuilt.
    ''' </summary>
    Private Sub PromptForInput()

        Dim o0 As New frmInputDialog
        Dim j0 As RecordSet
        Dim k As RecordSet
        Dim i As Integer

        k = Database.QueryDataSet(StringTable.GetString(-820941048), Nothing)
        i = AppHelpers.RandomBetween(0, k.Tables(0).Rows.Count - 1)

        ' The ID from the randomly chosen row i selects the record whose name field pre-fills the
        ' input dialog.
        j0 = Database.QueryDataSet(StringTable.GetString(-820940966) & CStr(k.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0)), Nothing)

        o0.CreateDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.NamePrompt), j0.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), MessageText.GetMessage(MessageText.MessageCode.ButtonOk), False)
        _inputEntered = True
        _board = New RecordSet(CType(GetSelectedUnit().Tag, DataSet))
        ' The text is read after CreateDialog returns, so it holds what the player entered or kept
        ' from the default.
        _inputText = o0.GetInputTextBox().Text
        AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.ChooseTargetPrompt), MessageText.GetMessage(MessageText.MessageCode.ButtonOk), True, Nothing)
    End Sub

    ''' <summary>
    ''' Works on the unit held in the selected picture's Tag and does nothing unless its flag field
    ''' equals 1. It runs the shared unit update sequence, then reloads the Tag and re-clicks the
    ''' picture.
    ''' </summary>
    Private Sub AdvanceTurn()

        Dim j0 As New RecordSet(CType(GetSelectedUnit().Tag, DataSet))
        Dim k As RecordSet
        Dim l As Integer
        Dim j As Integer
        Dim i As Integer
        Dim count As Integer

        ' The value l is the group key that every later query and statement in this method is
        ' built with.
        l = j0.GetIntOrDefault(StringTable.GetString(-820917392), 0, 0, 0)

        If j0.GetIntOrDefault(StringTable.GetString(-820934509), 0, 0, 0) <> 1 Then
            Exit Sub
        End If
        ' The first statement uses the unit's own ID. The two loops then apply statements to every
        ' row returned for group l.
        Database.ExecuteInTransaction(StringTable.GetString(-820940951) & CStr(j0.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0)), Nothing)

        k = Database.QueryDataSet(String.Format(StringTable.GetString(-820940850), l), Nothing)

        For j = 0 To k.Tables(0).Rows.Count - 1
            Database.ExecuteInTransaction(StringTable.GetString(-820937516) & CStr(k.GetIntOrDefault(StringTable.GetString(-820932475), j, 0, 0)), Nothing)
        Next j
        k = Database.QueryDataSet(String.Format(StringTable.GetString(-820942806), l), Nothing)
        For i = 0 To k.Tables(0).Rows.Count - 1
            ' Each row is written back with its numeric field minus 1, paired with its own ID.
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820942714), k.GetIntOrDefault(StringTable.GetString(-820941610), i, 0, 0) - 1, k.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0)), Nothing)
        Next i

        count = CInt(Database.ExecuteScalar(StringTable.GetString(-820933961) & CStr(l), Nothing))
        ' A count above 2 stores count - 1 for the group, so 5 becomes 4. A count of 2 or less
        ' runs the alternative group statement instead.
        If count > 2 Then
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820942650), count - 1, l), Nothing)
        Else
            Database.ExecuteInTransaction(StringTable.GetString(-820933945) & CStr(l), Nothing)
        End If

        'Switch to next unit
        ResetBoardView()
        ' The Tag is reloaded by the unit's ID after the updates, so the picture click handler
        ' sees current data.
        GetSelectedUnit().Tag = Database.QueryDataSet(StringTable.GetString(-820934172) & j0.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
        GameState.PlainCountryClick = True
        HandlePictureClick(GetSelectedUnit(), Nothing)
    End Sub

    ''' <summary>
    ''' Runs the same database sequence as AdvanceTurn for a unit given by ID, loading it through a
    ''' query. It leaves the board and selected picture untouched.
    ''' </summary>
    Private Sub LogTurnRecords(ByVal lngUnitID As Integer)

        Dim j0 As New RecordSet(StringTable.GetString(-820934172) & CStr(lngUnitID))
        Dim k As RecordSet
        Dim l As Integer
        Dim j As Integer
        Dim i As Integer
        Dim count As Integer

        l = j0.GetIntOrDefault(StringTable.GetString(-820917392), 0, 0, 0)

        If j0.GetIntOrDefault(StringTable.GetString(-820934509), 0, 0, 0) <> 1 Then
            Exit Sub
        End If
        Database.ExecuteInTransaction(StringTable.GetString(-820940951) & CStr(j0.GetIntOrDefault(StringTable.GetString(-820932475), 0, 0, 0)), Nothing)

        k = Database.QueryDataSet(String.Format(StringTable.GetString(-820940850), l), Nothing)

        For j = 0 To k.Tables(0).Rows.Count - 1
            Database.ExecuteInTransaction(StringTable.GetString(-820937516) & CStr(k.GetIntOrDefault(StringTable.GetString(-820932475), j, 0, 0)), Nothing)
        Next j
        k = Database.QueryDataSet(String.Format(StringTable.GetString(-820942806), l), Nothing)
        For i = 0 To k.Tables(0).Rows.Count - 1
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820942714), k.GetIntOrDefault(StringTable.GetString(-820941610), i, 0, 0) - 1, k.GetIntOrDefault(StringTable.GetString(-820932475), i, 0, 0)), Nothing)
        Next i

        count = CInt(Database.ExecuteScalar(StringTable.GetString(-820933961) & CStr(l), Nothing))
        If count > 2 Then
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820942650), count - 1, l), Nothing)
        Else
            Database.ExecuteInTransaction(StringTable.GetString(-820933945) & CStr(l), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Handles the group linked to a country's record, doing nothing unless a row exists and its
    ''' group field is nonzero. The board is reset in every case.
    ''' </summary>
    Private Sub ShowCountryEvents(ByVal lngCountryID As Integer)

        Dim xZY As New RecordSet(String.Format(StringTable.GetString(-820942578), lngCountryID))

        If xZY.GetRowCount(0) > 0 AndAlso xZY.GetIntOrDefault(StringTable.GetString(-820917392), 0, 0, 0) <> 0 Then
            Dim k As New RecordSet(StringTable.GetString(-820937591) & xZY.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty))
            Dim j As Integer
            Dim i As Integer
            ' Groups with 2 or fewer rows get one group statement plus a statement per row. Larger
            ' groups get their counter decremented by 1, a per-row update, and a statement on the
            ' country record's own ID.
            If k.GetRowCount(0) <= 2 Then
                Database.ExecuteInTransaction(StringTable.GetString(-820933945) & xZY.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), Nothing)
                For j = 0 To k.GetRowCount(0) - 1
                    Database.ExecuteInTransaction(StringTable.GetString(-820937516) & k.GetStringOrDefault(StringTable.GetString(-820932475), j, 0, String.Empty), Nothing)
                Next j
            Else
                Database.DecrementCounter(StringTable.GetString(-820933999), StringTable.GetString(-820934009), StringTable.GetString(-820932003) & xZY.GetStringOrDefault(StringTable.GetString(-820917392), 0, 0, String.Empty), 1)
                For i = 0 To k.GetRowCount(0) - 1
                    ' The value written for each row comes from a scalar query keyed by that row's
                    ' group field.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820942714), Database.ExecuteString(StringTable.GetString(-820933961) & k.GetStringOrDefault(StringTable.GetString(-820917392), i, 0, String.Empty), Nothing), k.GetStringOrDefault(StringTable.GetString(-820932475), i, 0, String.Empty)), Nothing)
                Next i
                Database.ExecuteInTransaction(StringTable.GetString(-820937516) & xZY.GetStringOrDefault(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
            End If
        End If
        ' Runs even when no matching record was found, so callers always get a board reset.
        ResetBoardView()
    End Sub

End Class
