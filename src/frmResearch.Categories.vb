' Runs the research screen. A category click recolours the four category labels, stores the
' category in GameState and calls LoadCategory. LoadCategory clears the display, queries the
' category's rows into _dataTable, adds one LabelItem per row, then queries details and hands them
' to ShowCategoryDetails. The estimate methods divide a remaining build term by a rate built from
' per-player or per-side database values and a price from a procedure chosen by side. Dragging a
' budget handle records its track on MouseDown, clamps it and shows its percent on MouseMove, and
' on MouseUp rebalances its row, saves all six percentages and repositions the progress labels.
Partial Public Class frmResearch
    Inherits System.Windows.Forms.Form

#Region "SHARED"
    ''' <summary>
    ''' Writes an estimate for row zzN into the label GetPrimaryLabel maps it to. The estimate is
    ''' (PIM_BuildTerm - PIM_LastFinishBuildTerm) / (monCostPerpvW * bldMinute + bldCostTerm /
    ''' 3000), rounded by CInt. For example, with terms 900 and 300, monCostPerpvW 2, bldMinute 1.5
    ''' and bldCostTerm 3000, the rate is 3 + 1 = 4 and the label shows 150 followed by the term
    ''' unit.
    ''' </summary>
    Private Sub ShowFirstEstimate(ByVal data As RecordSet, ByVal zzN As Integer)
        Dim bldCostTerm, bldMinute As Double
        ' Each query is a looked-up text with the session's player number appended, so these
        ' inputs are per player.
        Dim monCostPerpvW As Integer = Database.ExecuteInt(StringTable.GetString(-820953796) & GameState.Session.GetPlayerNumber(), Nothing)
        bldMinute = Database.ExecuteDouble(StringTable.GetString(-820953783) & GameState.Session.GetPlayerNumber(), Nothing)
        Dim priceBySpecChar As String

        ' The player's side picks which stored procedure supplies the price factor. Only US is
        ' tested, so every other side uses the second procedure.
        If GameState.Session.GetSide() = GameState.PlayerSide.US Then priceBySpecChar = StringTable.GetString(-820905228) Else priceBySpecChar = StringTable.GetString(-820905199)
        ' The price factor is the first cell (table 0, row 0) of the named column in the
        ' procedure's result. That factor scales the per-player value, and the product enters the
        ' rate only after the division by 3000.
        bldCostTerm = Database.ExecuteDouble(StringTable.GetString(-820953720) & GameState.Session.GetPlayerNumber(), Nothing) * Database.FillProcedureDataSet(priceBySpecChar, New String() {}).GetDoubleValue(StringTable.GetString(-820905551), 0, 0, 0)

        With data
            Try
                ' The rate is a Double, so a zero rate gives Infinity or NaN, and CInt then
                ' throws. That exception, a missing column or a failed query all land in the
                ' Catch.
                GetPrimaryLabel(zzN).Text = CInt((.GetIntValue("PIM_BuildTerm", zzN, 0, 0) - .GetIntValue("PIM_LastFinishBuildTerm", zzN, 0, 0)) / ((monCostPerpvW * bldMinute) + (bldCostTerm / 3000))) & "" & MessageText.GetMessage(MessageText.MessageCode.TermUnit)
            Catch
                ' Any failure in the estimate shows this fixed text instead of a number.
                GetPrimaryLabel(zzN).Text = StringTable.GetString(-820952271)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Uses the same formula as ShowFirstEstimate, with different query texts for bldMinute and
    ''' bldCostTerm. It writes to GetTertiaryLabel, which maps indexes 1 through 6 rather than 0
    ''' through 5.
    ''' </summary>
    Private Sub ShowSecondEstimate(ByVal data As RecordSet, ByVal zzN As Integer)
        Dim bldCostTerm, bldMinute As Double
        Dim monCostPerpvW As Integer = Database.ExecuteInt(StringTable.GetString(-820953796) & GameState.Session.GetPlayerNumber(), Nothing)
        bldMinute = Database.ExecuteDouble(StringTable.GetString(-820953601) & GameState.Session.GetPlayerNumber(), Nothing)
        Dim priceBySpecChar As String

        If GameState.Session.GetSide() = GameState.PlayerSide.US Then priceBySpecChar = StringTable.GetString(-820905228) Else priceBySpecChar = StringTable.GetString(-820905199)
        bldCostTerm = Database.ExecuteDouble(StringTable.GetString(-820953544) & GameState.Session.GetPlayerNumber(), Nothing) * Database.FillProcedureDataSet(priceBySpecChar, New String() {}).GetDoubleValue(StringTable.GetString(-820905551), 0, 0, 0)

        With data
            Try
                GetTertiaryLabel(zzN).Text = CInt((.GetIntValue("PIM_BuildTerm", zzN, 0, 0) - .GetIntValue("PIM_LastFinishBuildTerm", zzN, 0, 0)) / ((monCostPerpvW * bldMinute) + (bldCostTerm / 3000))) & "" & MessageText.GetMessage(MessageText.MessageCode.TermUnit)
            Catch
                GetTertiaryLabel(zzN).Text = StringTable.GetString(-820952271)
            End Try
        End With

    End Sub
    ''' <summary>
    ''' Writes the summary estimate for the selected item. Its queries append the side's numeric
    ''' value instead of the player number, so the inputs are per side. It reads doubles from row 0
    ''' and subtracts the column named by _currentCategory, then formats the rounded result with a
    ''' format string from the table.
    ''' </summary>
    Private Sub ShowEstimateSummary(ByVal data As RecordSet)
        Dim monCostPerpvW As Double = Database.ExecuteDouble(StringTable.GetString(-820953478) & CInt(GameState.Session.GetSide()), Nothing)
        Dim bldCostTerm As Double
        Dim bldMinute As Double = Database.ExecuteDouble(StringTable.GetString(-820953465) & CInt(GameState.Session.GetSide()), Nothing)
        Dim priceBySpecChar As String

        If GameState.Session.GetSide() = GameState.PlayerSide.US Then priceBySpecChar = StringTable.GetString(-820905228) Else priceBySpecChar = StringTable.GetString(-820905199)
        bldCostTerm = Database.ExecuteDouble(StringTable.GetString(-820953408) & CInt(GameState.Session.GetSide()), Nothing) * Database.FillProcedureDataSet(priceBySpecChar, New String() {}).GetDoubleValue(StringTable.GetString(-820905551), 0, 0, 0)

        With data
            Try
                ' Uses the same rate as the per-row estimates. A zero rate or an unreadable column
                ' throws and falls back to the text in the Catch.
                GetEstimateLabel().Text = CInt((data.GetDoubleValue("PIM_BuildTerm", 0, 0, 0) - data.GetDoubleValue(_currentCategory, 0, 0, 0)) / ((monCostPerpvW * bldMinute) + (bldCostTerm / 3000))).ToString(StringTable.GetString(-820906988)) & "" & MessageText.GetMessage(MessageText.MessageCode.TermUnit)
            Catch
                GetEstimateLabel().Text = StringTable.GetString(-820952271)
            End Try
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds the item list for one category and then shows details. ResetDisplay runs first, so
    ''' items from a previous category do not pile up across clicks.
    ''' </summary>
    Private Sub LoadCategory(ByVal category As GameState.Category)
        ' Replaces _dataTable on every call. The category enters the query as its integer value.
        _dataTable = Database.QueryDataSet(StringTable.GetString(-820953342) & CInt(category), Nothing)
        ResetDisplay()
        Dim details As RecordSet

        ' Walks table 0 of the result. With zero rows no items are added, but the details below
        ' are still queried and shown.
        For i As Integer = 0 To _dataTable.GetRowCount(0) - 1
            Dim item As LabelItem
            item = New LabelItem()
            With item
                .SetFont(New Font(StringTable.GetString(-820905819), 16.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0)))
                .SetBrush(Brushes.White)
                ' A nonzero value in the _selectedItemKey column turns the item black instead of
                ' white. ShowCategoryDetails reads the same column to choose between the
                ' researched and not-researched texts.
                If DataSetValues.GetIntOrDefault(_dataTable, _selectedItemKey, i, 0, 0) <> 0 Then
                    .SetBrush(Brushes.Black)
                End If
                .SetText(_dataTable.GetStringValue(StringTable.GetString(-820920136), i, 0, String.Empty))
                ' Rows stack downward from y 39, spaced _escapeKeyCode pixels apart. With a
                ' spacing of 30, row 2 would sit at y 99.
                .SetLocation(New Point(48, 39 + _escapeKeyCode * i))
                ' Each item gets its own dataset, queried with its display text placed between two
                ' table strings. That means one database query per row.
                .SetItemInfo(Database.QueryDataSet(StringTable.GetString(-820953262) & .GetText() & StringTable.GetString(-820920056), Nothing))
            End With
            GetResearchItems().Add(item)
        Next

        ' The details query is built from _categoryValue, not from the category argument.
        details = Database.QueryDataSet(String.Format(StringTable.GetString(-820952457), _categoryValue), Nothing)
        ShowCategoryDetails(details)
    End Sub
    ''' <summary>
    ''' Fills the name, description, status, cost and estimate labels and the picture from row 0 of
    ''' data.
    ''' </summary>
    Private Sub ShowCategoryDetails(ByVal data As RecordSet)
        GetDescriptionLabel().Text = DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820933216), 0, 0, String.Empty)
        Dim middle, term As Integer

        ' A zero or missing research flag means not researched. That case shows the build term
        ' with the cost unit and computes the estimate. Otherwise fixed researched texts replace
        ' both the cost and the estimate.
        If DataSetValues.GetIntOrDefault(data, _selectedItemKey, 0, 0, 0) = 0 Then
            GetStatusLabel().Text = MessageText.GetMessage(MessageText.MessageCode.NotResearched)
            Dim termLabel As Label = GetTermLabel()
            term = DataSetValues.GetIntOrDefault(data, "PIM_BuildTerm", 0, 0, 0)
            termLabel.Text = term.ToString(StringTable.GetString(-820906988)) & "" & MessageText.GetMessage(MessageText.MessageCode.CostUnit)
            ShowEstimateSummary(data)
        Else
            GetStatusLabel().Text = MessageText.GetMessage(MessageText.MessageCode.Researched)
            GetTermLabel().Text = MessageText.GetMessage(MessageText.MessageCode.NoCost)
            GetEstimateLabel().Text = MessageText.GetMessage(MessageText.MessageCode.NoTerm)
        End If

        GetNameLabel().Text = DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820920136), 0, 0, String.Empty)

        ' The picture path is the base path, a folder text from the table and a file name taken
        ' from data.
        With GetItemPicture()
            Dim oldImage As Image = .Image
            .Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820916044), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820932418), 0, 0, String.Empty)}))
            ' The old image is disposed only after the new one is assigned, so the control never
            ' holds a disposed image. Image.FromFile keeps its file open until the image is
            ' disposed. A missing file throws from FromFile, which is not caught here.
            If oldImage IsNot Nothing Then oldImage.Dispose()
            ' Centres the picture horizontally on the term label. For example, a label at Left 100
            ' with width 200 has its centre at 200, so an 80-pixel picture gets Left 160.
            .Left = GetTermLabel().Left + GetTermLabel().Width \ 2 - .Width \ 2
            middle = GetStatusLabel().Top + GetStatusLabel().Height
            ' Centres the picture vertically in the gap between the bottom of the status label and
            ' the top of the term label. A status label at top 50 with height 20 ends at 70; with
            ' the term label at 230 the gap's centre is 150, so a 60-pixel picture gets Top 120.
            .Top = middle + (GetTermLabel().Top - middle) \ 2 - .Height \ 2
            .Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Maps row indexes 0 through 5 to the six left-column term labels. Any other index returns
    ''' Nothing.
    ''' </summary>
    Private Function GetPrimaryLabel(ByVal N As Integer) As Label
        Select Case N
            Case 0
                Return GetTermLeftLabel1()
            Case 1
                Return GetTermLeftLabel2()
            Case 2
                Return GetTermLeftLabel3()
            Case 3
                Return GetTermLeftLabel4()
            Case 4
                Return GetTermLeftLabel5()
            Case 5
                Return GetTermLeftLabel6()
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Maps indexes 0 through 5 to the six card getters and returns Nothing for any other value.
    ''' </summary>
    Private Function GetSecondaryLabel(ByVal N As Integer) As Label
        Select Case N
            Case 0
                Return GetCardImage1()
            Case 1
                Return GetCardImage2()
            Case 2
                Return GetCardImage3()
            Case 3
                Return GetCardImage4()
            Case 4
                Return GetCardImage5()
            Case 5
                Return GetCardImage6()
            Case Else
                Return Nothing
        End Select

    End Function
    ''' <summary>
    ''' Unlike GetPrimaryLabel, this map starts at 1, covering indexes 1 through 6. Index 0 and
    ''' anything above 6 return Nothing.
    ''' </summary>
    Private Function GetTertiaryLabel(ByVal N As Integer) As Label
        Select Case N
            Case 1
                Return GetTertiaryRowLabel1()
            Case 2
                Return GetHeaderLabel3()
            Case 3
                Return GetTertiaryRowLabel3()
            Case 4
                Return GetRowLabel3()
            Case 5
                Return GetRowLabel6()
            Case 6
                Return GetRowLabel9()
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Maps indexes 1 through 6 to six row labels and returns Nothing otherwise.
    ''' </summary>
    Private Function GetQuaternaryLabel(ByVal N As Integer) As Label
        Select Case N
            Case 1
                Return GetRowLabel19()
            Case 2
                Return GetRowLabel21()
            Case 3
                Return GetQuaternaryRowLabel3()
            Case 4
                Return GetRowLabel17()
            Case 5
                Return GetQuaternaryRowLabel5()
            Case 6
                Return GetRowLabel15()
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Maps indexes 1 through 6 to six more row labels and returns Nothing otherwise.
    ''' </summary>
    Private Function GetQuinaryLabel(ByVal N As Integer) As Label
        Select Case N
            Case 1
                Return GetRowLabel18()
            Case 2
                Return GetRowLabel20()
            Case 3
                Return GetRowLabel22()
            Case 4
                Return GetRowLabel16()
            Case 5
                Return GetRowLabel12()
            Case 6
                Return GetRowLabel14()
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Empties the item list and the five detail labels between SuspendLayout and ResumeLayout, so
    ''' layout runs once. The picture and its visibility are left as they are.
    ''' </summary>
    Private Sub ResetDisplay()
        Me.SuspendLayout()
        GetResearchItems().Clear()
        GetStatusLabel().Text = Nothing
        GetNameLabel().Text = Nothing
        GetTermLabel().Text = Nothing
        GetEstimateLabel().Text = Nothing
        GetDescriptionLabel().Text = Nothing
        ResumeLayout()

    End Sub
    ''' <summary>
    ''' Returns the first direct child whose Name matches, searching the form or the given parent.
    ''' Controls nested deeper are not searched, and no match gives Nothing.
    ''' </summary>
    Public Function GetControlByName(ByVal name As String, Optional ByVal parent As Control = Nothing) As Object
        If parent Is Nothing Then
            'loop throu MAIN controls
            For Each c As Control In Me.Controls
                If c.Name = name Then Return c
            Next
        Else
            'looop throug parent controls
            For Each c As Control In parent.Controls
                If c.Name = name Then Return c
            Next
        End If
        Return Nothing
    End Function

#End Region



    ''' <summary>
    ''' Plays the click sound and records the category in GameState before loading, then marks only
    ''' this label red. The other three category handlers follow the same steps for their own label
    ''' and category.
    ''' </summary>
    Private Sub OnCategoryOneClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles lblRSurveillance.Click
        AppHelpers.StartPlayback()
        GameState.CurrentCategory = GameState.Category.Ally
        GetCategoryOneLabel().ForeColor = Color.Red
        GetCategoryTwoLabel().ForeColor = Color.Black
        GetCategoryThreeLabel().ForeColor = Color.Black
        GetCategoryFourLabel().ForeColor = Color.Black
        LoadCategory(GameState.Category.Ally)
        Refresh()
    End Sub

    ''' <summary>
    ''' Same sequence as the first category handler, for the Government category.
    ''' </summary>
    Private Sub OnCategoryTwoClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles lblRWeapons.Click
        AppHelpers.StartPlayback()
        GameState.CurrentCategory = GameState.Category.Government
        GetCategoryOneLabel().ForeColor = Color.Black
        GetCategoryTwoLabel().ForeColor = Color.Red
        GetCategoryThreeLabel().ForeColor = Color.Black
        GetCategoryFourLabel().ForeColor = Color.Black
        LoadCategory(GameState.Category.Government)
        Refresh()
    End Sub

    ''' <summary>
    ''' Same sequence, for the Religion category.
    ''' </summary>
    Private Sub OnCategoryThreeClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles lblRAssassination.Click
        AppHelpers.StartPlayback()
        GameState.CurrentCategory = GameState.Category.Religion
        GetCategoryOneLabel().ForeColor = Color.Black
        GetCategoryTwoLabel().ForeColor = Color.Black
        GetCategoryThreeLabel().ForeColor = Color.Red
        GetCategoryFourLabel().ForeColor = Color.Black
        LoadCategory(GameState.Category.Religion)
        Refresh()
    End Sub

    ''' <summary>
    ''' Same sequence, for the Culture category.
    ''' </summary>
    Private Sub OnCategoryFourClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles lblRInterrogation.Click
        AppHelpers.StartPlayback()
        GameState.CurrentCategory = GameState.Category.Culture
        GetCategoryOneLabel().ForeColor = Color.Black
        GetCategoryTwoLabel().ForeColor = Color.Black
        GetCategoryThreeLabel().ForeColor = Color.Black
        GetCategoryFourLabel().ForeColor = Color.Red
        LoadCategory(GameState.Category.Culture)
        Refresh()
    End Sub

    ''' <summary>
    ''' Shows only the space race panel and highlights its label. Each of the three panel handlers
    ''' leaves exactly one of the three panels visible.
    ''' </summary>
    Public Sub lblSpaceRace_Click(sender As Object, e As EventArgs) Handles lblSpaceRace.Click
        AppHelpers.StartPlayback()
        GetSpaceRaceLabel().ForeColor = Color.Red
        GetNuclearWeaponsLabel().ForeColor = Color.Black
        GetDevicesLabel().ForeColor = Color.Black
        GetSpaceRacePanel().Visible = True
        GetContentPanel().Visible = False
        GetDevicesPanel().Visible = False

    End Sub
    Public Sub lblNuclearWeapons_Click(sender As Object, e As EventArgs) Handles lblNuclearWeapons.Click
        AppHelpers.StartPlayback()
        GetSpaceRaceLabel().ForeColor = Color.Black
        GetNuclearWeaponsLabel().ForeColor = Color.Red
        GetDevicesLabel().ForeColor = Color.Black
        GetSpaceRacePanel().Visible = False
        GetContentPanel().Visible = True
        GetDevicesPanel().Visible = False

    End Sub
    Public Sub lblDevices_Click(sender As Object, e As EventArgs) Handles lblDevices.Click
        AppHelpers.StartPlayback()
        GetSpaceRaceLabel().ForeColor = Color.Black
        GetNuclearWeaponsLabel().ForeColor = Color.Black
        GetDevicesLabel().ForeColor = Color.Red
        GetSpaceRacePanel().Visible = False
        GetContentPanel().Visible = False
        GetDevicesPanel().Visible = True

    End Sub

    ''' <summary>
    ''' Starts a drag on a budget handle. It records what OnSliderMouseMove and the rebalancing
    ''' read: the handle and its percent label, the handle again as the start of the row's
    ''' GetCurrentLabel cycle, the ends of its column's 220-pixel track, and where on the handle
    ''' the mouse took hold.
    ''' </summary>
    Private Sub OnSliderMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblSpaceRaceMoneySlider.MouseDown, lblSpaceRaceTechnologySlider.MouseDown, lblNuclearWeaponsMoneySlider.MouseDown, lblNuclearWeaponsTechnologySlider.MouseDown, lblDevicesMoneySlider.MouseDown, lblDevicesTechnologySlider.MouseDown
        _hoverLabel = CType(sender, Label)
        _hoverDescriptionLabel = GetLabelByName(_hoverLabel)
        _activeLabel = _hoverLabel
        ' The grab point is stored negated, so MouseMove can add it to the mouse position and get
        ' the handle's new left edge.
        _dragOffset = New Point(-e.X, -e.Y)

        ' Space race handles run from _topRowY to _middleRowY, nuclear ones from _lowerRowY to
        ' _nuclearRowY and device ones from _devicesRowY to _spaceRowY.
        If _hoverLabel Is lblSpaceRaceMoneySlider OrElse _hoverLabel Is lblSpaceRaceTechnologySlider Then
            _currentRow = _topRowY
            _columnCount = _middleRowY
        ElseIf _hoverLabel Is lblNuclearWeaponsMoneySlider OrElse _hoverLabel Is lblNuclearWeaponsTechnologySlider Then
            _currentRow = _lowerRowY
            _columnCount = _nuclearRowY
        Else
            _currentRow = _devicesRowY
            _columnCount = _spaceRowY
        End If
    End Sub

    Private Sub OnSliderMouseMove(sender As Object, e As MouseEventArgs) Handles lblSpaceRaceMoneySlider.MouseMove, lblSpaceRaceTechnologySlider.MouseMove, lblNuclearWeaponsMoneySlider.MouseMove, lblNuclearWeaponsTechnologySlider.MouseMove, lblDevicesMoneySlider.MouseMove, lblDevicesTechnologySlider.MouseMove
        ' Only the AllocationSlider handles can be locked, and a locked slider ignores drags.
        If TypeOf sender Is AllocationSlider Then
            If CType(sender, AllocationSlider).IsLocked() Then Exit Sub
        End If

        ' Only a left-button drag moves the handle; hovering with no button pressed changes
        ' nothing.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim formlocation As Point = MousePosition


            ' MousePosition is in screen coordinates. Subtracting the form's Left and Top and the
            ' grab offset gives the position for the handle's left edge.
            formlocation.Offset(_dragOffset.X - Me.Left, _dragOffset.Y - Me.Top)
            ' Clamps the handle to its track. With a track from 100 to 320, a computed X of 350
            ' stops at 320.
            If formlocation.X < _currentRow Then
                _hoverLabel.Left = _currentRow
            ElseIf formlocation.X > _columnCount Then
                _hoverLabel.Left = _columnCount
            Else
                _hoverLabel.Left = formlocation.X

            End If
            ' 2.2 pixels equal one percent. A handle at 210 on a track starting at 100 shows 110 /
            ' 2.2 = "50%".
            _hoverDescriptionLabel.Text = CInt((_hoverLabel.Left - _currentRow) / 2.2) & "%"

        End If
    End Sub

    ''' <summary>
    ''' When the drag ends, the row's other two percentages are rebalanced by which handle was
    ''' released. All six percentages are then saved.
    ''' </summary>
    Private Sub OnLabelMouseUp(sender As Object, e As MouseEventArgs) Handles lblSpaceRaceMoneySlider.MouseUp, lblSpaceRaceTechnologySlider.MouseUp, lblNuclearWeaponsMoneySlider.MouseUp, lblNuclearWeaponsTechnologySlider.MouseUp, lblDevicesMoneySlider.MouseUp, lblDevicesTechnologySlider.MouseUp
        Dim dpb As Label

        ' A sender whose name occurs in the table string is cast to AllocationSlider. That cast
        ' throws if the control is not one.
        If StringTable.GetString(-820953241).Contains(CType(sender, Control).Name) Then
            dpb = CType(sender, AllocationSlider)
        Else
            dpb = CType(sender, Label)
        End If


        ' The first three names use the plain rebalance and the last three the lock-aware one. A
        ' name matching none of them skips rebalancing, but the values are still saved.
        Select Case dpb.Name
            Case Is = GetWonderLabel().Name

                RebalanceLabels(dpb, GetTechLabel(), GetStateLabel())
            Case Is = GetTechLabel().Name

                RebalanceLabels(dpb, GetWonderLabel(), GetStateLabel())
            Case Is = GetStateLabel().Name

                RebalanceLabels(dpb, GetWonderLabel(), GetTechLabel())
            Case Is = GetWonderBackgroundLabel().Name

                RebalanceLockableLabels(CType(dpb, AllocationSlider), GetPtLabel(), GetStateBackgroundLabel())
            Case Is = GetPtLabel().Name

                RebalanceLockableLabels(CType(dpb, AllocationSlider), GetWonderBackgroundLabel(), GetStateBackgroundLabel())
            Case Is = GetStateBackgroundLabel().Name

                RebalanceLockableLabels(CType(dpb, AllocationSlider), GetWonderBackgroundLabel(), GetPtLabel())
        End Select


        ' Each write fills the format string with a column name, the percentage as a fraction with
        ' two decimals, and the player number. Grouping is off and a comma becomes a dot, so "37%"
        ' is always written as 0.37 whatever the culture.
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931852), FormatNumber(CDbl(GetWonderMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931867), FormatNumber(CDbl(GetTechMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931824), FormatNumber(CDbl(GetStateMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931962), FormatNumber(CDbl(GetWonderBackgroundMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931914), FormatNumber(CDbl(GetPtMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820953147), StringTable.GetString(-820931936), FormatNumber(CDbl(GetStateBackgroundMeasureLabel().Text.Replace("%", String.Empty)) / 100, 2, TriState.True, TriState.False, TriState.False).Replace(","c, "."c), GameState.Session.GetPlayerNumber()), Nothing)
        ' Runs only after all six values have been written.
        PositionProgressLabels()

    End Sub
    ''' <summary>
    ''' Sets the dragged handle's percent and, if the row's total exceeds 100, splits the rest
    ''' between the other two. The totals are read from textbox0 and textbox1, but the labels
    ''' written come from the GetCurrentLabel cycle, skipping the dragged one. For example, a drag
    ''' to 60 with others at 30 and 25 gives 115, so t is 40 and both become 20%. A t of 41 gives
    ''' 20% and 21%.
    ''' </summary>
    Private Sub RebalanceLabels(dpb As Label, textbox0 As Label, textbox1 As Label)

        Dim tempVar As Integer = CInt((_hoverLabel.Left - _currentRow) / 2.2)
        Dim value1 As Integer = CInt(GetLabelByName(textbox0).Text.Replace("%", String.Empty))
        Dim value2 As Integer = CInt(GetLabelByName(textbox1).Text.Replace("%", String.Empty))
        Dim tV As Integer = tempVar + value1 + value2
        If tV > 100 Then
            Dim t As Integer
            t = 100 - tempVar
            ' A remainder of 1 cannot be halved, so one label gets 1% and the next gets 0%.
            If t = 1 Then
                _activeLabel = GetCurrentLabel()
                If _activeLabel.Name = dpb.Name Then
                    _activeLabel = GetCurrentLabel()
                End If
                GetLabelByName(_activeLabel).Text = "1%"
                _activeLabel = GetCurrentLabel()
                GetLabelByName(_activeLabel).Text = "0%"
            Else

                ' An odd remainder gives the extra point to the second label written.
                If t Mod 2 = 0 Then
                    value1 = t \ 2
                    value2 = t \ 2
                Else
                    value1 = t \ 2
                    value2 = t \ 2 + 1
                End If
                _activeLabel = GetCurrentLabel()
                If _activeLabel.Name = dpb.Name Then
                    _activeLabel = GetCurrentLabel()
                End If
                GetLabelByName(_activeLabel).Text = value1 & "%"

                _activeLabel = GetCurrentLabel()
                If _activeLabel.Name = dpb.Name Then
                    _activeLabel = GetCurrentLabel()
                End If
                GetLabelByName(_activeLabel).Text = value2 & "%"

            End If

        End If
        ' The dragged label is written last, so its value holds even if the cycle landed on it
        ' earlier.
        GetLabelByName(dpb).Text = tempVar & "%"

    End Sub
    ''' <summary>
    ''' Works like RebalanceLabels, but always splits 100 - tempVar between the other two, even when
    ''' the total is under 100. A drag to 30 sets the others to 35% each.
    ''' </summary>
    Private Sub RebalanceLabelsFirst(dpb As Label, textbox0 As Label, textbox1 As Label)

        Dim t As Integer
        Dim tempVar As Integer = CInt((_hoverLabel.Left - _currentRow) / 2.2)
        Dim value1 As Integer = CInt(GetLabelByName(textbox0).Text.Replace("%", String.Empty))
        Dim value2 As Integer = CInt(GetLabelByName(textbox1).Text.Replace("%", String.Empty))
        Dim tV As Integer = tempVar + value1 + value2
        t = 100 - tempVar
        If t = 1 Then
            _activeLabel = GetCurrentLabel()
            If _activeLabel.Name = dpb.Name Then
                _activeLabel = GetCurrentLabel()
            End If
            GetLabelByName(_activeLabel).Text = "1%"
            _activeLabel = GetCurrentLabel()
            GetLabelByName(_activeLabel).Text = "0%"
        Else

            If t Mod 2 = 0 Then
                value1 = t \ 2
                value2 = t \ 2
            Else
                value1 = t \ 2
                value2 = t \ 2 + 1
            End If
            _activeLabel = GetCurrentLabel()
            If _activeLabel.Name = dpb.Name Then
                _activeLabel = GetCurrentLabel()
            End If
            GetLabelByName(_activeLabel).Text = value1 & "%"

            _activeLabel = GetCurrentLabel()
            If _activeLabel.Name = dpb.Name Then
                _activeLabel = GetCurrentLabel()
            End If
            GetLabelByName(_activeLabel).Text = value2 & "%"

        End If
        GetLabelByName(dpb).Text = tempVar & "%"

    End Sub
    ''' <summary>
    ''' Lock-aware split for AllocationSlider rows. It follows the same cycle and halving as
    ''' RebalanceLabelsFirst, but the lock state of the first label found changes the result.
    ''' </summary>
    Private Sub RebalanceLabelsSecond(dpb As Label, textbox0 As Label, textbox1 As Label)

        Dim t As Integer
        Dim tempVar As Integer = CInt((_hoverLabel.Left - _currentRow) / 2.2)
        Dim value1 As Integer = CInt(GetLabelByName(textbox0).Text.Replace("%", String.Empty))
        Dim value2 As Integer = CInt(GetLabelByName(textbox1).Text.Replace("%", String.Empty))
        Dim tV As Integer = tempVar + value1 + value2
        t = 100 - tempVar
        Dim p1 As AllocationSlider
        If t = 1 Then
            p1 = CType(GetCurrentLabel(), AllocationSlider)
            If p1.Name = dpb.Name Then
                p1 = CType(GetCurrentLabel(), AllocationSlider)
            End If
            ' With a remainder of 1, a locked first label gets 0% and the next one gets the 1%.
            If p1.IsLocked() Then
                GetLabelByName(p1).Text = "0%"
                p1 = CType(GetCurrentLabel(), AllocationSlider)
                GetLabelByName(p1).Text = "1%"

            Else
                GetLabelByName(p1).Text = "1%"
                p1 = CType(GetCurrentLabel(), AllocationSlider)
                GetLabelByName(p1).Text = "0%"

            End If
        Else

            If t Mod 2 = 0 Then
                value1 = t \ 2
                value2 = t \ 2
            Else
                value1 = t \ 2
                value2 = t \ 2 + 1
            End If
            p1 = CType(GetCurrentLabel(), AllocationSlider)
            If p1.Name = dpb.Name Then
                p1 = CType(GetCurrentLabel(), AllocationSlider)
            End If
            ' An unlocked first label takes half of the remainder and the next takes the other
            ' half, the larger half when the remainder is odd.
            If p1.IsLocked() = False Then
                GetLabelByName(p1).Text = value1 & "%"
                p1 = CType(GetCurrentLabel(), AllocationSlider)
                If p1.Name = dpb.Name Then
                    p1 = CType(GetCurrentLabel(), AllocationSlider)
                End If
                GetLabelByName(p1).Text = value2 & "%"
            Else
                p1 = CType(GetCurrentLabel(), AllocationSlider)
                If p1.Name = dpb.Name Then
                    p1 = CType(GetCurrentLabel(), AllocationSlider)
                End If
                ' When the first label found is locked, it is left as is and the next label takes
                ' the whole remainder 100 - tempVar.
                GetLabelByName(p1).Text = "" & 100 - tempVar & "%"
            End If
        End If

        GetLabelByName(dpb).Text = tempVar & "%"

    End Sub

    ''' <summary>
    ''' Rebalances a row where each label can be locked. A locked label's value is kept, and the
    ''' dragged and unlocked labels absorb the difference.
    ''' </summary>
    Private Sub RebalanceLockableLabels(dpb As AllocationSlider, textbox0 As AllocationSlider, textbox1 As AllocationSlider)

        Dim t As Integer
        Dim tempVar As Integer = CInt((_hoverLabel.Left - _currentRow) / 2.2)
        Dim value1 As Integer = CInt(GetLabelByName(textbox0).Text.Replace("%", String.Empty))
        Dim value2 As Integer = CInt(GetLabelByName(textbox1).Text.Replace("%", String.Empty))

        t = 100 - tempVar
        ' With both others locked, the dragged label gets whatever is left, 100 - value1 - value2,
        ' whatever the handle position. Locks at 30 and 50 give 20%.
        If textbox0.IsLocked() And textbox1.IsLocked() Then
            GetLabelByName(dpb).Text = 100 - value1 - value2 & "%"
        Else

            ' With only textbox0 locked, textbox1 gets the remainder minus the locked value. For
            ' example, a lock at 30 and a drag to 80 give x = 20 - 30 = -10, so textbox1 becomes
            ' 0% and the dragged label is capped at 70%.
            If textbox0.IsLocked() Then
                Dim x As Integer
                x = t - value1
                If x >= 0 Then
                    GetLabelByName(textbox1).Text = x & "%"
                    GetLabelByName(dpb).Text = tempVar & "%"
                Else
                    GetLabelByName(textbox1).Text = "0%"
                    GetLabelByName(dpb).Text = 100 - value1 & "%"
                End If
            Else

                ' This is the same rule with textbox1 as the locked label and textbox0 taking the
                ' remainder.
                If textbox1.IsLocked() Then
                    Dim x As Integer
                    x = t - value2
                    If x >= 0 Then
                        GetLabelByName(textbox0).Text = x & "%"
                        GetLabelByName(dpb).Text = tempVar & "%"
                    Else
                        GetLabelByName(textbox0).Text = "0%"
                        GetLabelByName(dpb).Text = 100 - value2 & "%"
                    End If
                Else
                    ' With neither label locked, the even split is used. The totals it reads
                    ' always come from GetPtLabel and GetStateBackgroundLabel.
                    RebalanceLabelsFirst(dpb, GetPtLabel(), GetStateBackgroundLabel())
                End If
            End If

        End If

    End Sub




End Class
