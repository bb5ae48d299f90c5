' Gathers board checks, event logging and end-of-turn dialogs for the game form, most of them thin
' wrappers over database queries whose text comes from StringTable. The predicates each run one or
' two scalar queries and compare the result with a fixed threshold or value. The three event
' methods share one pattern: load the rows for an event id, pick one at random, apply pairwise
' text replacements, maybe show a dialog, then insert a log row built from GameState.GameVariables
' or the selected country. ShowEndTurnSummary ends by calling SimulateLeftClick, which feeds a
' synthetic left click through OnMapClick.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when both checks hold. First, the scalar looked up by the country's
    ''' -820917558 field differs from its -820917622 field. Second, the count from the opposing
    ''' side's control column for that same key is 50 or more (the test is &gt; 49). The key field
    ''' is read once as a string to build the first query and once as an integer for the second.
    ''' Missing values default to an empty string or 0. AndAlso skips the second query when the
    ''' first values match.
    ''' </summary>
    Private Function CanIncreaseSupply(ByVal currentCountry As DataSet) As Boolean
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(currentCountry, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) <> DataSetValues.GetIntOrDefault(currentCountry, StringTable.GetString(-820917622), 0, 0, 0) AndAlso Database.ExecuteInt(String.Format(StringTable.GetString(-820917270), GameState.GetOpposingControlColumn(DataSetValues.GetIntOrDefault(currentCountry, StringTable.GetString(-820917558), 0, 0, 0)), DataSetValues.GetIntOrDefault(currentCountry, StringTable.GetString(-820917558), 0, 0, 0)), Nothing) > 49 Then
            Return True
        End If
        Return False
    End Function

    Private Function IsStateActive(ByVal currentCountry As DataSet) As Boolean
        ' Uses the same scalar query as the first check in CanIncreaseSupply, but passes only when
        ' the result is exactly 1. CInt throws if the query returns DBNull, so the method gives no
        ' False in that case.
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(currentCountry, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) = 1 Then
            Return True
        End If
        Return False
    End Function


    Private Function IsRandomRollPassed(ByVal currentCountry As DataSet) As Boolean
        ' The outer query text ends with the string result of the inner query. The roll passes
        ' when the outer integer result is 50 or more.
        If Database.ExecuteInt(StringTable.GetString(-820919238) & Database.ExecuteString(StringTable.GetString(-820919227), Nothing), Nothing) > 49 Then
            Return True
        End If
        Return False
    End Function

    Private Sub SimulateLeftClick(ByVal country_id As Integer)
        ' Clears the unit selection and sets GameState.PlainCountryClick before the click, so OnMapClick handles
        ' it as a plain country click. OnMapClick receives Nothing as sender.
        SetSelectedUnit(Nothing)
        GameState.PlainCountryClick = True
        ' X and Y of the synthetic click are two per-country values read from the database by
        ' country_id. The event carries one click and zero wheel delta.
        OnMapClick(Nothing, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & country_id, Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & country_id, Nothing), 0))
    End Sub


    Private Sub RefreshStatusText()
        ' Builds the label from three scalar lookups: the selected country id, the name keyed by
        ' that id, and a second name part queried without any id. The parts are joined with the
        ' same separator GetRandomName uses.
        Dim SelectedCountryID As Integer = CInt(Database.ExecuteScalar(StringTable.GetString(-820919101), Nothing))
        Dim str_SelectedCountryName As String = CStr(Database.ExecuteScalar(StringTable.GetString(-820919012) & SelectedCountryID, Nothing))
        Dim str_SelectedCountrySurName As String = CStr(Database.ExecuteScalar(StringTable.GetString(-820918992), Nothing))

        GetInfoLabel01().Text = str_SelectedCountryName & StringTable.GetString(-820903988) & str_SelectedCountrySurName

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function IsMainPageSelected() As Boolean
        Return GetGameNavigator().SelectedPage.Name = StringTable.GetString(-820913490)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function IsPhaseNone() As Boolean
        Return GameState.CurrentTurnPhase = GameState.TurnPhase.None
    End Function

    Private Function HasPendingMoves() As Boolean
        ' Any positive _animationLimit counts as pending moves. Zero or a negative value means
        ' none.
        Return Me._animationLimit > 0
    End Function
    Private Sub ResetBoardView()
        ' Runs eighteen parameterless stored procedures in this fixed order before stats are
        ' recomputed for the player's side.
        Database.ExecuteProcedure(StringTable.GetString(-820918960), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918919), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918884), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918905), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918876), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918831), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918792), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918809), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918776), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918738), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918708), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918670), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918640), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918602), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918572), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918543), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918511), New String() {})
        Database.ExecuteProcedure(StringTable.GetString(-820918486), New String() {})
        UpdateCountryStats(GameState.Session.GetPlayerSide())
        ' Repaints only a strip at the top of the form: x from _boardBottom to 1024, height 44.
        ' For example, _boardBottom = 800 invalidates a 224 by 44 rectangle.
        Me.Invalidate(New Rectangle(_boardBottom, 0, 1024 - _boardBottom, 44))
    End Sub

    Private Function IsBlockUnclaimed() As Boolean
        ' The query is formatted with three values: a scalar looked up by _baseX,
        ' SelectedCountry.ID and the player's side as an integer, so SelectedCountry must be set.
        ' Any returned row means the block is taken, so only an empty result yields True.
        Dim table As DataSet = Database.QueryDataSet(String.Format(StringTable.GetString(-820918461), Database.ExecuteScalar(StringTable.GetString(-820918356) & _baseX, Nothing), SelectedCountry.ID, CInt(GameState.Session.GetPlayerSide())), Nothing)

        If table.Tables(0).Rows.Count > 0 Then
            Return False
        End If
        Return True
    End Function

    Private Function FindControlByName(ByVal name As String) As Object
        ' Looks only at the form's direct Controls, not controls nested in containers. Returns the
        ' first control whose Name matches, or Nothing.
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = name Then
                Return ctrl
            End If
        Next
        Return Nothing
    End Function

    Private Function FindChildControlByName(ByVal name As String, ByVal parent As Control) As Object
        ' Same search one level below parent. Grandchildren are not visited.
        For Each ctrl As Control In parent.Controls
            If ctrl.Name = name Then
                Return ctrl
            End If
        Next
        Return Nothing
    End Function

    Private Function FlipTurnOwner(ByVal side As GameState.PlayerSide) As GameState.PlayerSide
        ' Any value other than Blue maps to Blue, so the result is only ever Red or Blue.
        If side = GameState.PlayerSide.Blue Then
            Return GameState.PlayerSide.Red
        End If
        Return GameState.PlayerSide.Blue
    End Function

#Region "Functions for Next Turn Processing "


    Public Function GetOppositeBlock(ByVal block As Integer) As Integer
        ' Maps 1 to 2 and 2 to 1. Any other value shows a dialog that quotes it and returns
        ' Nothing, which an Integer function turns into 0.
        If block = 1 Then
            Return 2
        ElseIf block = 2 Then
            Return 1
        End If
        AppHelpers.ShowSmallDialog(StringTable.GetString(-820918329), StringTable.GetString(-820918295) & block & StringTable.GetString(-820920294), StringTable.GetString(-820904643), False, Nothing)
        Return Nothing
    End Function

    Public Function GetRandomName(ByVal block As Integer) As String
        Dim data1 As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920227) & block, Nothing)
        Dim data2 As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920209) & block, Nothing)
        ' Each half is picked independently from its own result set for the block, using an index
        ' from 0 to Count - 1. The halves are joined with the separator RefreshStatusText also
        ' uses.
        Return DataSetValues.GetStringOrDefault(data1, StringTable.GetString(-820920136), AppHelpers.RandomBetween(0, data1.Tables(0).Rows.Count - 1), 0, String.Empty) & StringTable.GetString(-820903988) & DataSetValues.GetStringOrDefault(data2, StringTable.GetString(-820920136), AppHelpers.RandomBetween(0, data2.Tables(0).Rows.Count - 1), 0, String.Empty)
    End Function

    Public Function GetRandomCodeName() As String
        Dim data As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920141), Nothing)

        Dim arg As String = DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820920136), AppHelpers.RandomBetween(0, data.Tables(0).Rows.Count - 1), 0, String.Empty)
        ' Every call writes the picked value back through a transactional statement, with its
        ' quotes escaped, before returning it. Calling this only to preview a name still changes
        ' the database.
        Database.ExecuteInTransaction(StringTable.GetString(-820920068) & Database.EscapeQuote(arg) & StringTable.GetString(-820920056), Nothing)

        Return arg
    End Function

    Private Sub ShowTurnEvent(ByVal eventId As Integer, ByVal pictureId As Integer, ByVal ParamArray replacements As String())
        Dim eventData As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920064) & eventId, Nothing)
        ' The category comes from row 0, whichever row is chosen later. It decides whether a popup
        ' is shown.
        Dim categoryId As Integer = eventData.GetIntOrDefault(StringTable.GetString(-820919983), 0, 0, 0)
        Dim showPopup As Boolean = Database.ExecuteInt(StringTable.GetString(-820919999) & categoryId, Nothing) = 1
        Dim body As String, title As String
        Dim index As Integer, i As Integer
        With eventData
            ' When .GetRowCount(0) is not positive, nothing is shown and nothing is logged.
            If .GetRowCount(0) > 0 Then
                index = AppHelpers.RandomBetween(0, .GetRowCount(0) - 1)
                title = .GetStringOrDefault(StringTable.GetString(-820919920), index, 0, String.Empty)
                body = .GetStringOrDefault(StringTable.GetString(-820908777), index, 0, String.Empty)
                ' replacements is a flat list of search/replace pairs. For example, {a, b, c, d}
                ' replaces a with b, then c with d, in both title and body. An odd count skips
                ' every replacement. And does not short-circuit, but both operands are always safe
                ' to evaluate here.
                If replacements.Length > 0 And replacements.Length Mod 2 = 0 Then
                    For i = 0 To replacements.Length - 1 Step 2
                        title = title.Replace(replacements(i), replacements(i + 1))
                        body = body.Replace(replacements(i), replacements(i + 1))
                    Next
                End If
                If showPopup Then
                    ' A pictureId of 0 means no image. Any other id is passed to
                    ' GameState.GetAgentImage.
                    If pictureId <> 0 Then
                        AppHelpers.ShowSmallDialog(title, body, StringTable.GetString(-820904643), False, GameState.GetAgentImage(pictureId))
                    Else
                        AppHelpers.ShowSmallDialog(title, body, StringTable.GetString(-820904643), False, Nothing)
                    End If
                End If
                ' The log's country text and second field come from GameState.GameVariables when
                ' it is set. Otherwise they are SelectedCountry.Name and an empty string, or both
                ' empty when no country is selected. The remaining arguments are identical in all
                ' three branches, including CInt(_currentPhase).
                If GameState.GameVariables IsNot Nothing Then
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820919929), 0, Database.EscapeQuote(title), Database.EscapeQuote(body), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), 0, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), CInt(_currentPhase)), Nothing)
                ElseIf SelectedCountry IsNot Nothing Then
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820919929), 0, Database.EscapeQuote(title), Database.EscapeQuote(body), SelectedCountry.Name, String.Empty, 0, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), CInt(_currentPhase)), Nothing)
                Else
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820919929), 0, Database.EscapeQuote(title), Database.EscapeQuote(body), String.Empty, String.Empty, 0, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), CInt(_currentPhase)), Nothing)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Matches ShowTurnEvent except for the log write. It uses another format string and reads
    ''' field -820920136 instead of -820919693. It inserts an extra empty argument and passes 5
    ''' where ShowTurnEvent passes the current phase. It also reads GameState.GameVariables without
    ''' a null check.
    ''' </summary>
    Private Sub ShowSpecialEvent(ByVal eventId As Integer, ByVal pictureId As Integer, ByVal ParamArray replacements As String())
        Dim eventData As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920064) & eventId, Nothing)
        Dim categoryId As Integer = eventData.GetIntOrDefault(StringTable.GetString(-820919983), 0, 0, 0)
        Dim showPopup As Boolean = Database.ExecuteInt(StringTable.GetString(-820919999) & categoryId, Nothing) = 1
        Dim body As String, title As String
        Dim index As Integer, i As Integer
        With eventData
            If .GetRowCount(0) > 0 Then
                index = AppHelpers.RandomBetween(0, .GetRowCount(0) - 1)
                title = .GetStringOrDefault(StringTable.GetString(-820919920), index, 0, String.Empty)
                body = .GetStringOrDefault(StringTable.GetString(-820908777), index, 0, String.Empty)
                If replacements.Length > 0 And replacements.Length Mod 2 = 0 Then
                    For i = 0 To replacements.Length - 1 Step 2
                        title = title.Replace(replacements(i), replacements(i + 1))
                        body = body.Replace(replacements(i), replacements(i + 1))
                    Next
                End If
                If showPopup Then
                    If pictureId <> 0 Then
                        AppHelpers.ShowSmallDialog(title, body, StringTable.GetString(-820904643), False, GameState.GetAgentImage(pictureId))
                    Else
                        AppHelpers.ShowSmallDialog(title, body, StringTable.GetString(-820904643), False, Nothing)
                    End If
                End If
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820919710), 0, Database.EscapeQuote(title), Database.EscapeQuote(body), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820920136), 0, 0, String.Empty), String.Empty, 0, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), 5), Nothing)
            End If
        End With
    End Sub


    ''' <summary>
    ''' Never shows a popup, whatever the event category. It only writes the log row, and it needs
    ''' both GameState.GameVariables and GameState.TargetVariables to be set.
    ''' </summary>
    Private Sub ShowCountryEvent(ByVal eventId As Integer, ByVal replacements As String())
        Dim eventData As RecordSet = Database.QueryDataSet(StringTable.GetString(-820920064) & eventId, Nothing)
        Dim body As String, title As String
        Dim index As Integer, i As Integer
        With eventData
            If .GetRowCount(0) > 0 Then
                index = AppHelpers.RandomBetween(0, .GetRowCount(0) - 1)
                title = .GetStringOrDefault(StringTable.GetString(-820919920), index, 0, String.Empty)
                body = .GetStringOrDefault(StringTable.GetString(-820908777), index, 0, String.Empty)
                If replacements.Length > 0 And replacements.Length Mod 2 = 0 Then
                    For i = 0 To replacements.Length - 1 Step 2
                        title = title.Replace(replacements(i), replacements(i + 1))
                        body = body.Replace(replacements(i), replacements(i + 1))
                    Next
                End If
                ' Same format string as ShowSpecialEvent. The sixth argument is the
                ' TargetVariables field instead of an empty string, and the seventh is 1 instead
                ' of 0.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820919710), 0, Database.EscapeQuote(title), Database.EscapeQuote(body), Database.ExecuteString(StringTable.GetString(-820919715) & GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing), GameState.GameVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), GameState.TargetVariables.GetStringOrDefault(StringTable.GetString(-820919693), 0, 0, String.Empty), 1, Database.ExecuteInt(StringTable.GetString(-820904558), Nothing), 5), Nothing)
            End If
        End With
    End Sub

    Public Function IsFrancoInSpain() As Boolean
        ' True only when the scalar equals 101. The next two checks follow the same pattern, with
        ' 81 and 39.
        If Database.ExecuteInt(StringTable.GetString(-820919507), Nothing) = 101 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsHoChiMinhInNorthVietnam() As Boolean
        If Database.ExecuteInt(StringTable.GetString(-820919426), Nothing) = 81 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsDeGaulleInFrance() As Boolean
        If Database.ExecuteInt(StringTable.GetString(-820919410), Nothing) = 39 Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Shows the proceed dialog modally and returns its DialogResult. Edition code 1 gets the red
    ''' picture and any other edition gets blue. Finally disposes the form even if ShowDialog
    ''' throws, in which case nothing is returned.
    ''' </summary>
    Private Function ShowEndTurnDialog() As DialogResult
        Dim f As New frmEndTurnProceedDialog()
        Dim button As DialogResult

        Try
            With f
                If AppHelpers.GetEditionCode() = 1 Then
                    .GetSymbolPicture().Image = .GetRedPicture().Image
                Else
                    .GetSymbolPicture().Image = .GetBluePicture().Image
                End If

                .GetBodyLabel().Text = MessageText.GetMessage(MessageText.MessageCode.CorporationsProceedResearch)
                ' The flag is cleared before the modal call here. ShowEndTurnSummary clears it
                ' only after its dialog closes.
                fShouldProcessMouseEnterInButtons = False
                button = .ShowDialog
            End With

        Finally
            f.Dispose()
        End Try
        Return button
    End Function

    ''' <summary>
    ''' Picks the image the other way round from ShowEndTurnDialog. Edition 1 gets blue and country
    ''' id 115; any other edition gets red and 116. The No label is hidden and Yes is moved to x =
    ''' 136, leaving a single button. The body text is copied from the info label that
    ''' RefreshStatusText fills.
    ''' </summary>
    Private Sub ShowEndTurnSummary()
        Dim year As Integer = 0
        Dim f As New frmEndTurnProceedDialog()
        Try
            With f
                If AppHelpers.GetEditionCode() = 1 Then
                    .GetSymbolPicture().Image = .GetBluePicture().Image
                    year = 115
                Else
                    .GetSymbolPicture().Image = .GetRedPicture().Image
                    year = 116
                End If
                .GetNoLabel().Visible = False
                .GetYesLabel().Left = 136
                .GetBodyLabel().Text = GetInfoLabel01().Text
                .ShowDialog()
                fShouldProcessMouseEnterInButtons = False
                ' Runs inside the Try, so the dialog is disposed only after the simulated click on
                ' the chosen country has been handled.
                SimulateLeftClick(year)
            End With
        Finally
            f.Dispose()
        End Try

    End Sub


#End Region

End Class
