' Shows the selected country on the game form and handles the action labels a player clicks for
' the selected unit. SetupSelectedCountry and SetupDisplayWhenPlacingUnitsFromForcePool load the
' flag image for the country's side and show or hide Label42. They store the piece's top-left
' corner in _countryCount and _pieceY, which later calls use to find the area to repaint.
' HandleActionClick routes each clicked label by its Name, usually after copying the selected
' unit's Tag RecordSet into GameState.GameVariables, and raises flags such as _canSelectAlly and
' _canSelectRival. ShowArrestDialog and ShowBribeDialog read GameState.GameVariables and
' GameState.TargetVariables, run a money dialog, resolve the outcome with dice rolls and database
' writes, and end by clicking a country again so the board redraws. ApplyTriStateStyle turns the
' two action labels on or off by wiring or unwiring their handlers.
Partial Public Class frmGame
    Inherits Form

#Region "Declarations"

#End Region

#Region "Methods - Selected country"

    ''' <summary>
    ''' Turn labels on or off.
    ''' </summary>
    Private Sub ApplyTriStateStyle(ByVal state As TriState)
        ' Each branch removes a handler before adding it, so calling this twice with the same
        ' state never subscribes a delegate twice; RemoveHandler for a delegate that is not
        ' attached does nothing. UseDefault enables Label38 only, True enables both labels, and
        ' False disables both. An enabled label gets the colour RGB(157, 15, 0), and a disabled
        ' one is Gray.
        If state = TriState.UseDefault Then
            ' After rewiring, a click on Label38 runs HandleActionClick and then bje, in the order
            ' they were added. MouseUp and MouseEnter share the handler biw.
            With GetLabel38()
                .ForeColor = Color.FromArgb(157, 15, 0)
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bje
                AddHandler .Click, AddressOf HandleActionClick
                AddHandler .MouseDown, AddressOf biv
                AddHandler .MouseUp, AddressOf biw
                AddHandler .MouseEnter, AddressOf biw
                AddHandler .MouseLeave, AddressOf bix
                AddHandler .Click, AddressOf bje
            End With

            ' In this state Label492 is only greyed and unwired. None of its handlers are added
            ' back.
            With GetLabel492()
                .ForeColor = Color.Gray
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bjf
            End With
        ElseIf state = TriState.True Then
            With GetLabel38()
                .ForeColor = Color.FromArgb(157, 15, 0)
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bje
                AddHandler .Click, AddressOf HandleActionClick
                AddHandler .MouseDown, AddressOf biv
                AddHandler .MouseUp, AddressOf biw
                AddHandler .MouseEnter, AddressOf biw
                AddHandler .MouseLeave, AddressOf bix
                AddHandler .Click, AddressOf bje
            End With

            ' Label492 gets the same handlers as Label38, except that its extra click handler is
            ' bjf instead of bje.
            With GetLabel492()
                .ForeColor = Color.FromArgb(157, 15, 0)
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bjf
                AddHandler .Click, AddressOf HandleActionClick
                AddHandler .MouseDown, AddressOf biv
                AddHandler .MouseUp, AddressOf biw
                AddHandler .MouseEnter, AddressOf biw
                AddHandler .MouseLeave, AddressOf bix
                AddHandler .Click, AddressOf bjf
            End With
        ElseIf state = TriState.False Then
            ' Both labels lose every handler, so clicks on them do nothing until the state is
            ' changed again.
            With GetLabel38()
                .ForeColor = Color.Gray
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bje
            End With

            With GetLabel492()
                .ForeColor = Color.Gray
                RemoveHandler .Click, AddressOf HandleActionClick
                RemoveHandler .MouseDown, AddressOf biv
                RemoveHandler .MouseUp, AddressOf biw
                RemoveHandler .MouseEnter, AddressOf biw
                RemoveHandler .MouseLeave, AddressOf bix
                RemoveHandler .Click, AddressOf bjf
            End With
        End If
    End Sub
    ''' <summary>
    ''' Reads the PopulationGroups row for SelectedCountry, so SelectedCountry must not be Nothing.
    ''' The column names are built from groupName as "_Total" &amp; groupName and groupName &amp;
    ''' "_InCombat".
    ''' </summary>
    Private Function CalculateCost(ByVal groupName As String, ByVal economyPenetration As Integer, ByVal mediaPenetration As Integer, ByVal armyPenetration As Integer) As String
        With Database.QueryDataSet("SELECT * FROM PopulationGroups WHERE CountryId=" & SelectedCountry.ID, Nothing)
            ' Takes the people not in combat as a percentage and scales it by the weighted
            ' penetrations. Example: total 1200 and in combat 200 give 1000 / 100 = 10. Economy
            ' 30, media 20 and army 12 give 3 + 2 + 2 = 7, so the result is 70 and the method
            ' returns "70". VB "/" divides as floating point, and CInt rounds halves to even
            ' before the value is formatted with N0.
            Return CInt(((DataSetValues.GetIntOrDefault(.Self, "_Total" & groupName, 0, 0, 0) - DataSetValues.GetIntOrDefault(.Self, groupName & "_InCombat", 0, 0, 0)) / 100 * (economyPenetration / 10 + (mediaPenetration / 10) + (armyPenetration / 6)))).ToString("N0")
        End With
    End Function
    Private Function CalculateTravelTime(ByVal mediaPenetration As Integer, ByVal internationalOpinion As Integer, ByVal roundsRemaining As Integer) As String
        ' Unlike CalculateCost, nothing here truncates the value. Rounding happens only in the N0
        ' format. Example: media 30, opinion 120 and 3 rounds give (3 + 2) * 0.25 = 1.25, which is
        ' shown as "1".
        Return CDbl(((mediaPenetration / 10) + (internationalOpinion / 60)) * (roundsRemaining / 12)).ToString("N0")
        '((Media Penetration % / 10) + (International Opinion / 60)) * (Remaining rounds of combat / 12)
    End Function
    ''' <summary>
    ''' Fills the four stat labels for one side. Politics uses message 46, Economy 44, Cash 45 and
    ''' IntelligenceAvailable 47. Each value is shown with N0 group separators.
    ''' </summary>
    Private Sub UpdateCountryStats(ByVal side As GameState.PlayerSide)
        Dim stats As DataSet = GameState.GetSideFigures(side)
        ' The labels are cleared first. If a later line throws, the labels not yet filled stay
        ' blank instead of showing another side's old figures.
        GetLabel34().Text = String.Empty
        GetLabel352().Text = String.Empty
        GetLabel36().Text = String.Empty
        GetLabel37().Text = String.Empty

        GetLabel34().Text = MessageText.GetMessage(46) & ": " & DataSetValues.GetIntOrDefault(stats, "Politics", 0, 0, 0).ToString("N0")
        GetLabel352().Text = MessageText.GetMessage(44) & ": " & DataSetValues.GetIntOrDefault(stats, "Economy", 0, 0, 0).ToString("N0")
        GetLabel36().Text = MessageText.GetMessage(45) & ": " & DataSetValues.GetIntOrDefault(stats, "Cash", 0, 0, 0).ToString("N0")
        GetLabel37().Text = MessageText.GetMessage(47) & ": " & DataSetValues.GetIntOrDefault(stats, "IntelligenceAvailable", 0, 0, 0).ToString("N0")

        ' Every stats refresh also recomputes the cached played-time percentage on GameState.
        GameState.PlayedTimePercent = GameState.GetPlayedTimePercent()

    End Sub
    ''' <summary>
    ''' Setup screen elements to display info for the selected country
    ''' </summary>
    Public Sub SetupSelectedCountry()
        ' With no selected country nothing runs, not even Refresh.
        If Not IsNothing(SelectedCountry) Then
            ' Finally makes the form repaint even if an image load or a query throws. The
            ' exception still reaches the caller.
            Try
                'Set our flags
                Dim previousFlag As Image = GameState.FlagImage
                ' Government 1 uses flag.bmp, and any other value uses flag2.bmp. Label42 appears
                ' only when the player's side matches that government (RO for 1, CO otherwise) and
                ' the country's IsActive is 0. Because the test uses And rather than AndAlso, the
                ' IsActive query runs on every call.
                If SelectedCountry.Government = 1 Then
                    GameState.FlagImage = Image.FromFile(GameState.DataPath & "\flag.bmp")
                    If GameState.Session.GetPlayerSide() = GameState.PlayerSide.RO And CInt(Database.ExecuteScalar("SELECT IsActive FROM Countries WHERE ID=" & SelectedCountry.ID, Nothing)) = 0 Then
                        GetLabel42().Visible = True
                    Else
                        GetLabel42().Visible = False
                    End If
                Else
                    GameState.FlagImage = Image.FromFile(GameState.DataPath & "\flag2.bmp")
                    If GameState.Session.GetPlayerSide() = GameState.PlayerSide.CO And CInt(Database.ExecuteScalar("SELECT IsActive FROM Countries WHERE ID=" & SelectedCountry.ID, Nothing)) = 0 Then
                        GetLabel42().Visible = True
                    Else
                        GetLabel42().Visible = False
                    End If
                End If
                ' Image.FromFile returns a new Image that keeps its file open until it is
                ' disposed. Disposing the replaced flag releases that handle, and the IsNot check
                ' keeps the image now in use from being disposed.
                If previousFlag IsNot Nothing AndAlso previousFlag IsNot GameState.FlagImage Then
                    previousFlag.Dispose()
                End If
                ' The piece is centred on the midpoint of the country and subregion coordinates.
                ' Example: Country.x 100 and SubRegion.x 140 give 120. A piece 30 wide gives 30 \
                ' 2 = 15, so _countryCount becomes 105. The same rule is applied to y below.
                _countryCount = CInt(Database.ExecuteScalar("SELECT (Country.x + SubRegion.x)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & SelectedCountry.ID, Nothing)) - GameState.PieceImage.Width \ 2
                _pieceY = CInt(Database.ExecuteScalar("SELECT (Country.y + SubRegion.y)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & SelectedCountry.ID, Nothing)) - GameState.PieceImage.Height \ 2

                ' These two calls run only after the flag and the piece position have been
                ' updated.
                ShowCountryDetails()
                ShowCountryForces()
            Finally
                Refresh()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Setup screen elements to display info for the selected country when we are forcing units to be placed
    ''' </summary>
    Public Sub SetupDisplayWhenPlacingUnitsFromForcePool(ByVal country_id As Integer)
        ' Uses the block from GameState.GetCountryBlock instead of SelectedCountry.Government, so
        ' it works for any country id even when nothing is selected. The rule for showing Label42
        ' is the same as in SetupSelectedCountry.
        If GameState.GetCountryBlock(country_id) = 1 Then
            GameState.FlagImage = Image.FromFile(GameState.DataPath & "\flag.bmp")
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.RO And CInt(Database.ExecuteScalar("SELECT IsActive FROM Countries WHERE ID=" & country_id, Nothing)) = 0 Then
                GetLabel42().Visible = True
            Else
                GetLabel42().Visible = False
            End If
        Else
            GameState.FlagImage = Image.FromFile(GameState.DataPath & "\flag2.bmp")
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.CO And CInt(Database.ExecuteScalar("SELECT IsActive FROM Countries WHERE ID=" & country_id, Nothing)) = 0 Then
                GetLabel42().Visible = True
            Else
                GetLabel42().Visible = False
            End If
        End If

        ' The old piece rectangle is captured before _countryCount and _pieceY are overwritten.
        ' Both the old and the new piece areas get repainted; without this the piece would stay
        ' drawn at its old place until a full repaint.
        Dim previous_country_name_region As Rectangle
        previous_country_name_region = New Rectangle(_countryCount, _pieceY, GameState.PieceImage.Width, GameState.PieceImage.Height)
        _countryCount = CInt(Database.ExecuteScalar("SELECT (Country.x + SubRegion.x)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & country_id, Nothing)) - GameState.PieceImage.Width \ 2
        _pieceY = CInt(Database.ExecuteScalar("SELECT (Country.y + SubRegion.y)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & country_id, Nothing)) - GameState.PieceImage.Height \ 2

        ' The flag area is invalidated with the size of the image just loaded into FlagImage.
        Invalidate(New Rectangle(_boardWidth, _boardHeight, GameState.FlagImage.Width, GameState.FlagImage.Height))
        Me.Invalidate(previous_country_name_region)
        Invalidate(New Rectangle(_countryCount, _pieceY, GameState.PieceImage.Width, GameState.PieceImage.Height))
        ' Only the name label is updated here. Details and forces are not redrawn as they are in
        ' SetupSelectedCountry.
        GetInfoLabel23().Text = Database.ExecuteString("SELECT Name FROM Countries WHERE ID=" & country_id, Nothing)
    End Sub

#End Region

#Region "Aggregate events and delegates - PUBLIC methods"
    'When a unit type is clicked, handle here
    Private Sub HandleActionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMilitaryIntervention.Click
        ' The cast assumes the sender is a Label. Any other control type would throw
        ' InvalidCastException.
        Dim oLabel As Label = CType(sender, Label)
        AppHelpers.StartPlayback()
        ' Dispatch is by the label's Name string, so a renamed label silently does nothing. The
        ' click sound plays for every label, matched or not. The names are the ones
        ' CreateChoiceLabel gives the options, in OptionId order: Option1 to Option6 for the
        ' network unit, Option8 the revolution, Option12 the research theft, the other five the
        ' sabotage kinds.
        Select Case oLabel.Name
            ' VB tests each Case expression in order at click time and runs only the first one
            ' that matches. If two entries produced the same name, the earlier branch would win.
            Case StringTable.GetString(-820917921)
                ' The selected unit's Tag must hold a RecordSet, or CType throws.
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                ' The flag stays set until an arrest is confirmed. Cancelling the arrest dialog
                ' leaves it on.
                _canSelectAlly = True
            Case StringTable.GetString(-820917897)
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                ' SetPendingAction only raises _assassinationMode; nothing in this class resets
                ' it.
                SetPendingAction()
            Case StringTable.GetString(-820917860)
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                ' The rival pick is cleared on any OK in ShowBribeDialog, even when the bribe is
                ' then refused for lack of money. Cancel leaves it set.
                _canSelectRival = True
            Case StringTable.GetString(-820917869)
                InitializeData()
            Case StringTable.GetString(-820917835)
                PromptForInput()
            Case StringTable.GetString(-820917796)
                AdvanceTurn()
            ' Five label names share this branch, and the clicked label's own Name is passed on so
            ' ResolveSabotage can tell them apart.
            Case StringTable.GetString(-820917821), StringTable.GetString(-820917705), StringTable.GetString(-820917653), StringTable.GetString(-820917670), StringTable.GetString(-820917747)
                'Upgrade button
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                ' Only the exact text "Best" in SecondaryCategory selects the true variant. A
                ' missing value reads as an empty string and selects false.
                If GameState.GameVariables.GetStringOrDefault("SecondaryCategory", 0, 0, String.Empty) = "Best" Then
                    ResolveSabotage(oLabel.Name, True)
                Else
                    ResolveSabotage(oLabel.Name, False)
                End If
            Case StringTable.GetString(-820917786)
                'Model selection dialog
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                If GameState.GameVariables.GetStringOrDefault("SecondaryCategory", 0, 0, String.Empty) = "Best" Then
                    ShowRevolutionAllocation(True)
                Else
                    ShowRevolutionAllocation(False)
                End If
            ' Label42, shown for an inactive country of the player's side.
            Case GetLabel42().Name
                ResolveMilitaryIntervention()
            ' This branch also reloads GameVariables from the selected unit's Tag before
            ' allocating research funds.
            Case StringTable.GetString(-820917636)
                GameState.GameVariables = CType(GetSelectedUnit().Tag, RecordSet)
                AllocateResearchFunds()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' The population of the player's RaceId group becomes the dialog's MaxValue. After the dialog
    ''' returns, OK resolves an arrest with a 1–100 roll against the dialog's probability, and any
    ''' other result goes on to click the selected country again. The OK path returns early after a
    ''' synthetic map click, so it never reaches the final SimulateLeftClick.
    ''' </summary>
    Private Sub ShowArrestDialog(ByVal target As RecordSet)
        'Allow us to get a project unit
        Dim city_population As Integer = Database.ExecuteInt("SELECT Population FROM PopulationGroups WHERE RaceId=" & GameState.Session.GetPlayerSide(), Nothing)

        ' The target goes into GameState.TargetVariables before the dialog opens, and the writes below read it
        ' from there.
        GameState.TargetVariables = target

        ' The CountTotal column is read twice, as text in str_model and str_target_model and as an
        ' integer in the max_arrests variables. The text form is the one spliced into the later
        ' filters.
        Dim str_model As String = GameState.GameVariables.GetStringOrDefault("CountTotal", 0, 0, String.Empty)
        Dim str_target_model As String = target.GetStringOrDefault("CountTotal", 0, 0, String.Empty)
        Dim str_target_name As String = Database.ExecuteString("SELECT Name FROM Countries WHERE ID=" & GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty), Nothing)

        Dim max_arrests_model As Integer = GameState.GameVariables.GetIntOrDefault("CountTotal", 0, 0, 0)
        Dim max_arrests_target_model As Integer = target.GetIntOrDefault("CountTotal", 0, 0, 0)
        Dim arrest_dialog As New frmMoneyAllocationForArrestDialog

        arrest_dialog.MaxValue = city_population
        arrest_dialog.GetCancelLabel().Text = MessageText.GetMessage(MessageText.MessageCode.Cancel)
        arrest_dialog.CreateDialog(MessageText.GetMessage(53), MessageText.GetMessage(91), "10", MessageText.GetMessage(MessageText.MessageCode.OK), False)

        ' The probability is read after CreateDialog returns, so it holds the dialog's final
        ' value. It is read whatever the DialogResult is.
        Dim arrest_probability As Double = arrest_dialog.CurrentProbability
        If arrest_dialog.DialogResult = DialogResult.OK Then
            _currentPhase = CType(7, GameState.GamePhase)
            ' Success needs roll <= probability. Example: with a probability of 65, a roll of 40
            ' succeeds and a roll of 70 fails.
            Dim roll As Integer = AppHelpers.RandomBetween(1, 100)
            If roll <= arrest_probability Then
                'Successful arrest
                Database.AdjustCounter("LARA's successfully arrest units.", "Stability=Stability + 15 : Active=0", "CountryId=" & str_model, 1)

                'Increase accuracy and stealth of arrested unit decreases
                Dim acc As Double = GameState.GameVariables.GetDoubleValue("Accuracy", 0, 0, 0.0)
                Dim stealth As Double = GameState.GameVariables.GetDoubleValue("Stealth", 0, 0, 0.0)

                Dim rounds_remaining As Integer = GameState.GameVariables.GetIntOrDefault("RoundsRemaining", 0, 0, 0)

                ' The lower the arrest chance, the larger the gain in accuracy and stealth.
                ' Example: probability 65 adds (100 - 65) / 10 = 3.5, so accuracy 50 becomes 53.5.
                ' Both values are capped at 99.
                acc += ((100 - arrest_probability) / 10)
                If acc > 99 Then
                    acc = 99
                End If

                stealth += ((100 - arrest_probability) / 10)
                If stealth > 99 Then
                    stealth = 99
                End If

                ' RoundsRemaining drops by one per arrest and never goes below 0.
                rounds_remaining -= 1
                If rounds_remaining < 0 Then
                    rounds_remaining = 0
                End If

                ' CInt rounds halves to even when the values are formatted. Example: accuracy 53.5
                ' is written as 54.
                Database.ExecuteInTransaction(String.Format("Accuracy={0}, Stealth={1}, RoundsRemaining={2} Where Active=1 AND ModelName='{3}' AND CountryId=@@id@@", CInt(acc), CInt(stealth), rounds_remaining, str_model), Nothing)
                Database.ExecuteInTransaction(String.Format("INSERT INTO __sys_am (m, c, t, t2, d) Values ('@@c@@', {0}, '{1}', 2, '')", GameState.TargetVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty)), Nothing)

                ' Every success writes a __sys_am row with t2 2. The __system_actions row gets t2
                ' 1 only when the target's ModelId is 1, and 2 otherwise.
                If GameState.TargetVariables.GetIntOrDefault("ModelId", 0, 0, 0) = 1 Then
                    Database.ExecuteInTransaction(String.Format("INSERT INTO __system_actions (m, c, t, t2, d) Values ('@@c@@', {0}, '{1}', 1, '')", GameState.TargetVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty)), Nothing)
                Else
                    Database.ExecuteInTransaction(String.Format("INSERT INTO __system_actions (m, c, t, t2, d) Values ('@@c@@', {0}, '{1}', 2, '')", GameState.TargetVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty)), Nothing)
                End If

                ' With AndAlso, the second lookup runs only when NumGuns is 1.
                If GameState.TargetVariables.GetIntOrDefault("NumGuns", 0, 0, 0) = 1 AndAlso GameState.TargetVariables.GetIntOrDefault("SELECT CountTotal From ForcePool Where CategoryId=", 0, 0, 0) > 0 Then
                    ShowCountryEvents(max_arrests_target_model)
                End If
                SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, "Pickup.wav"))
                ShowTurnEvent(30, max_arrests_target_model, "Arrest[s] of type ", GameState.GameVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " by ", GameState.TargetVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " in ", str_target_name)
                Database.ExecuteInTransaction(String.Format("INSERT INTO __sys_am (m, c, t, t2, d) Values ('@@c@@', {0},'', 2,'')", max_arrests_target_model), Nothing)
                ' The board view is reset after all success writes and the event message are done.
                ResetBoardView()
            Else
                'Unsuccessful arrest
                Database.ExecuteInTransaction("DO NOTHING CALL base.cs Line 1003" & max_arrests_target_model, Nothing)

                'Determine change that united units uprise and join arresting units
                Dim uprising_probability As Double = (100 - arrest_probability) + GameState.GameVariables.GetIntOrDefault("Loyalty", 0, 0, 0)
                ' The uprising chance combines the miss margin with the unit's loyalty. Example:
                ' arrest 65 and Loyalty 20 give 55. A roll below 27.5 means a full join, 27.5 to
                ' 55 a partial join, and above 55 a failed uprising. The three tests use one roll
                ' and do not overlap. If the chance reaches 100 or more, the failed branch can
                ' never run.
                Dim uprising_roll As Integer = AppHelpers.RandomBetween(1, 100)
                If uprising_roll < uprising_probability / 2 Then
                    'All united units joint arresting units
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, "Pickup.wav"))
                    ShowTurnEvent(41, max_arrests_model, "Arrest[s] of type ", GameState.GameVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " in ", str_target_name)

                    Database.ExecuteInTransaction(String.Format("INSERT INTO __system_actions (m, c, t, t2, d) Values ('@@c@@', {0}, '{1}', 2, '')", GameState.GameVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty)), Nothing)
                    ShowCountryEvents(max_arrests_model)
                    Database.ExecuteInTransaction(String.Format("INSERT INTO __sys_am (m, c, t, t2, d) Values ('@@c@@', {0},'', 2,'')", str_model), Nothing)
                End If
                ' This branch starts at the same half value where the first branch stops, so a
                ' roll equal to half lands here.
                If uprising_roll <= uprising_probability AndAlso uprising_roll >= uprising_probability / 2 Then
                    'Some of the United units joint arresting units
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, ""))
                    ShowTurnEvent(40, max_arrests_model, "Arrest[s] of type ", GameState.GameVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " in ", str_target_name)
                    ShowCountryEvents(max_arrests_model)
                    Database.ExecuteInTransaction(String.Format("INSERT INTO __sys_am (m, c, t, t2, d) Values ('@@c@@', {0},'', 2,'')", str_model), Nothing)
                End If

                'Uprising failed
                If uprising_roll > uprising_probability Then
                    'Reduce stability
                    Database.AdjustCounter("LARA's failed to arrest units.", "Stability=Stability + 15 : Active=0", "CountryId=" & str_model, 1)
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, ""))
                    ShowTurnEvent(36, max_arrests_target_model, "Arrest[s] of type ", GameState.GameVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " by ", GameState.TargetVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " in ", str_target_name)


                    Dim acc As Double = GameState.GameVariables.GetDoubleValue("Accuracy", 0, 0, 0.0)
                    Dim stealth As Double = GameState.GameVariables.GetDoubleValue("Stealth", 0, 0, 0.0)

                    Dim rounds_remaining As Integer = GameState.GameVariables.GetIntOrDefault("RoundsRemaining", 0, 0, 0)

                    ' On a failed uprising accuracy grows half as fast as stealth. Example:
                    ' probability 65 gives accuracy +1.75 and stealth +3.5, both capped at 99.
                    acc += ((100 - arrest_probability) / 20)
                    If acc > 99 Then
                        acc = 99
                    End If

                    stealth += ((100 - arrest_probability) / 10)
                    If stealth > 99 Then
                        stealth = 99
                    End If

                    rounds_remaining -= 1
                    If rounds_remaining < 0 Then
                        rounds_remaining = 0
                    End If

                    Database.ExecuteInTransaction(String.Format("Accuracy={0}, Stealth={1}, RoundsRemaining={2} Where Active=1 AND ModelName='{3}' AND CountryId=@@id@@", CInt(acc), CInt(stealth), rounds_remaining, str_model), Nothing)

                End If
            End If

            'Do npd change
            Database.DecrementCounter("LARA's (Attacker's political power penetration) - (Target population's economic penetratation)", "Werewolf=Werewolf + 1", "CountryId=" & CStr(GameState.Session.GetPlayerSide()), CInt(arrest_dialog.Value))

            ' By this point the counter has been decremented by the dialog's Value for every
            ' confirmed outcome. The stats labels are refreshed so they show the new figures.
            UpdateCountryStats(AppHelpers.GetEditionType)

            'Clear target selected by LARA as we were unable to select an appropriate target
            _canSelectAlly = False

            ' Fatigue is applied after every confirmed arrest, whatever the roll, using the same
            ' probability.
            ApplyFatigue(GameState.GameVariables, arrest_probability)

            ' The flag is set before the synthetic click so OnMapClick treats it as a plain
            ' country click. The click point is the raw midpoint from SetupSelectedCountry,
            ' without the half-piece offset, so it falls at the piece's centre.
            GameState.PlainCountryClick = True
            OnMapClick(Nothing, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, Database.ExecuteInt("SELECT (Country.x + SubRegion.x)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & SelectedCountry.ID, Nothing), Database.ExecuteInt("SELECT (Country.y + SubRegion.y)/2 FROM Country, SubRegion WHERE Country.Id=SubRegion.CountryID AND Country.Id=" & SelectedCountry.ID, Nothing), 0))
            ' Returning here skips the SimulateLeftClick below, so a confirmed arrest clicks the
            ' country only once.
            Return
        ElseIf arrest_dialog.DialogResult = DialogResult.Cancel Then
        End If
        ' Reached on Cancel or any other result besides OK. SelectedCountry must not be Nothing
        ' here.
        SimulateLeftClick(CInt(SelectedCountry.ID))
    End Sub

    ''' <summary>
    ''' Only sets the flag. The action itself is carried out by whichever code reads
    ''' _assassinationMode.
    ''' </summary>
    Private Sub SetPendingAction()
        _assassinationMode = True
    End Sub
    ''' <summary>
    ''' The player's population is the spending limit here, just as it is the slider maximum in
    ''' ShowArrestDialog. A confirmed bribe within that limit spends the Value, adjusts both units,
    ''' records the action, shows a turn event and resets the board. In every case the method ends
    ''' by clicking the selected country.
    ''' </summary>
    Private Sub ShowBribeDialog(ByVal target As RecordSet)

        'Allow us to bribe units
        Dim city_population As Integer = Database.ExecuteInt("SELECT Population FROM PopulationGroups WHERE RaceId=" & GameState.Session.GetPlayerSide(), Nothing)
        Dim bribe_dialog As New frmMoneyAllocationForBribeDialog

        GameState.TargetVariables = target


        Dim str_model As String = GameState.GameVariables.GetStringOrDefault("CountTotal", 0, 0, String.Empty)
        Dim str_target_model As String = GameState.TargetVariables.GetStringOrDefault("CountTotal", 0, 0, String.Empty)

        With bribe_dialog
            .GetCancelLabel().Text = MessageText.GetMessage(MessageText.MessageCode.Cancel)
            .CreateDialog(MessageText.GetMessage(52), MessageText.GetMessage(MessageText.MessageCode.OK), False)
            If .DialogResult = DialogResult.OK Then
                ' A confirmed bribe ends the rival pick, as a confirmed arrest ends the ally pick.
                _canSelectRival = False
                ' The limit is checked only after the dialog closes. Example: population 5000 and
                ' Value 6000 show the not-enough-money message and change nothing else.
                If .Value > city_population Then
                    AppHelpers.ShowSmallDialog(MessageText.GetMessage(52), MessageText.GetMessage(MessageText.MessageCode.NotEnoughMoney), MessageText.GetMessage(MessageText.MessageCode.OK), False, Nothing)
                Else
                    ' The floored variant keeps the counter from going below 0, unlike the plain
                    ' decrement used after an arrest.
                    Database.DecrementCounterFloored("LARA's (Attacker's political power penetration) - (Target population's economic penetratation)", "Werewolf=Werewolf + 1", "CountryId=" & CStr(GameState.Session.GetPlayerSide()), .Value, 0)

                    Database.IncrementCounterCapped("Stealth", "Stability=Stability + 15 : Active=0", "CountryId=" & str_model, 2, 99)
                    Database.IncrementCounterCapped("SELECT [Loyalty] As result FROM __active_row", "Stability=Stability + 15 : Active=0", "CountryId=" & str_target_model, 2, 99)
                    Database.ExecuteInTransaction("DO NOTHING CALL base.cs Line 1178" & GameState.GameVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty) & "" & str_target_model, Nothing)

                    ' If the query returns any row, the form's status is refreshed through
                    ' GameStatusUpdate. Otherwise the target's country is clicked. Either way the
                    ' sound, the turn event and ResetBoardView follow.
                    If Database.QueryDataSet(String.Format("SELECT CountTotal As result FROM Previous_State WHERE CategoryId = {0} AND RaceId = {1} AND CountryId=@@id@@", GameState.TargetVariables.GetStringOrDefault("NumGuns", 0, 0, String.Empty), GameState.GameVariables.GetStringOrDefault("ModelId", 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty)), Nothing).GetRowCount(0) > 0 Then

                        Database.ExecuteInTransaction("DO NOTHING CALL base.cs Line 1186" & str_target_model, Nothing)
                        GameStatusUpdate(Nothing, Nothing)
                    Else
                        SimulateLeftClick(GameState.TargetVariables.GetIntOrDefault("CountryId", 0, 0, 0))
                    End If

                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, "coup_plot.wav"))

                    ' CInt on the CountTotal text throws InvalidCastException if the value is
                    ' empty or not numeric.
                    ShowTurnEvent(31, CInt(str_target_model), "Arrest[s] of type ", GameState.GameVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " by ", GameState.TargetVariables.GetStringOrDefault("ModelName", 0, 0, String.Empty), " in ", Database.ExecuteString("SELECT Name FROM Countries WHERE ID=" & GameState.TargetVariables.GetStringOrDefault("CountryId", 0, 0, String.Empty), Nothing))

                    ResetBoardView()
                End If
            ElseIf .DialogResult = DialogResult.Cancel Then

            End If
        End With

        ' This runs after both OK and Cancel. When the branch above has already clicked the target
        ' country, the selected country is clicked again afterwards.
        SimulateLeftClick(CInt(SelectedCountry.ID))
    End Sub

End Class
