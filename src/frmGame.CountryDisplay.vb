' Paints the game screen's fixed bars, per-country flags, an optional contact line and a
' pending-moves panel. It also fills the localized captions, the selected country's detail page
' and its unit and minister portraits. Painting takes its images from GameState and its positions
' from the form's fields, and it queries the database on every Paint event, so each repaint shows
' the current table contents. ShowCountryDetails and ShowCountryForces both key their queries on
' SelectedCountry.ID. Both compare the country's government or a minister's side with
' GameState.Session.GetPlayerSide() to decide how much to reveal.
Partial Public Class frmGame
    Inherits Form

    ''' <summary>
    ''' Runs on every repaint of the form, and DebuggerStepThrough makes the debugger step over it
    ''' instead of into it. Drawing order sets the layering: bars first, then flags, then the
    ''' contact line and finally the panel, so later images cover earlier ones where they overlap.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub frmGame_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' The destination width scales TimeBarImage.Width by PlayedTimePercent / 100, and the source
        ' crop is PlayedTimePercent pixels wide. For example, with PlayedTimePercent = 40 and
        ' TimeBarImage.Width = 300, the bar is drawn 120 px wide from the first 40 px of the image.
        Dim timeWidth As Integer = CInt(GameState.PlayedTimePercent)
        ' Re-queried on every Paint. Only OwnerID, X and Y are read below, and each flag is
        ' centred on its row's X, Y point.
        Dim countries As RecordSet = Database.QueryDataSet("Select MeterWidth, OwnerID, X, Y FROM Game", Nothing)

        Dim countryIndex As Integer
        Dim pointIndex As Integer
        Dim battleLines As RecordSet

        'sfondo dell'headbar
        e.Graphics.DrawImage(GameState.HeadbarImage, New Rectangle(0, 0, GameState.HeadbarImage.Width, GameState.HeadbarImage.Height), 0, 0, GameState.HeadbarImage.Width, GameState.HeadbarImage.Height, GraphicsUnit.Pixel)
        'barra del tempo giocato
        e.Graphics.DrawImage(GameState.TimeBarImage, New Rectangle(_boardBottom, _margin, CInt(GameState.TimeBarImage.Width * GameState.PlayedTimePercent / 100), GameState.TimeBarImage.Height), 0, 0, timeWidth, GameState.TimeBarImage.Height, GraphicsUnit.Pixel)
        'barra di sopra
        e.Graphics.DrawImage(GameState.TopBarImage, New Rectangle(_score, _cellSize, GameState.TopBarImage.Width, GameState.TopBarImage.Height), 0, 0, GameState.TopBarImage.Width, GameState.TopBarImage.Height, GraphicsUnit.Pixel)
        'barra di sopra
        e.Graphics.DrawImage(GameState.FlagImage, New Rectangle(_boardWidth, _boardHeight, GameState.FlagImage.Width, GameState.FlagImage.Height), 0, 0, GameState.FlagImage.Width, GameState.FlagImage.Height, GraphicsUnit.Pixel)
        'barra sotto
        e.Graphics.DrawImage(GameState.PieceImage, New Rectangle(_countryCount, _pieceY, GameState.PieceImage.Width, GameState.PieceImage.Height), 0, 0, GameState.PieceImage.Width, GameState.PieceImage.Height, GraphicsUnit.Pixel)

        'bandiere
        If IsPhaseNone() Then
            ' Flags are drawn only while IsPhaseNone() is true. An empty Game table draws none
            ' because the loop's upper bound is then -1.
            For countryIndex = 0 To countries.GetRowCount(0) - 1
                ' Only OwnerID 1 gets the FirstOwnerFlagImage flag; every other owner gets OtherOwnerFlagImage.
                If countries.GetIntOrDefault("OwnerID", countryIndex, 0, 0) = 1 Then
                    ' Subtracting half the image size centres the flag on (X, Y). With a 21 px
                    ' wide flag and X = 100, integer division gives 21 \ 2 = 10, so the left edge
                    ' is 90. Missing values fall back to 0 through GetIntOrDefault.
                    e.Graphics.DrawImage(GameState.FirstOwnerFlagImage, New Rectangle(countries.GetIntOrDefault("X", countryIndex, 0, 0) - GameState.FirstOwnerFlagImage.Width \ 2, countries.GetIntOrDefault("Y", countryIndex, 0, 0) - GameState.FirstOwnerFlagImage.Height \ 2, GameState.FirstOwnerFlagImage.Width, GameState.FirstOwnerFlagImage.Height), 0, 0, GameState.FirstOwnerFlagImage.Width, GameState.FirstOwnerFlagImage.Height, GraphicsUnit.Pixel)
                Else
                    e.Graphics.DrawImage(GameState.OtherOwnerFlagImage, New Rectangle(countries.GetIntOrDefault("X", countryIndex, 0, 0) - GameState.OtherOwnerFlagImage.Width \ 2, countries.GetIntOrDefault("Y", countryIndex, 0, 0) - GameState.OtherOwnerFlagImage.Height \ 2, GameState.OtherOwnerFlagImage.Width, GameState.OtherOwnerFlagImage.Height), 0, 0, GameState.OtherOwnerFlagImage.Width, GameState.OtherOwnerFlagImage.Height, GraphicsUnit.Pixel)
                End If
            Next
        End If

        'Line of contact
        If IsMainPageSelected() AndAlso _actionText <> String.Empty Then
            ' The point list comes from a stored procedure whose name and parameter name are taken
            ' from StringTable, with _actionText passed as the parameter value. Nothing is drawn
            ' unless the main page is selected and _actionText is non-empty.
            battleLines = New RecordSet(Database.FillProcedureDataSet(StringTable.GetString(-820939097), New String() {StringTable.GetString(-820939053), _actionText}))
            ' Points are joined in row order. Each row except the last draws a yellow segment to
            ' the next row's point and then its own marker, so n points give n - 1 segments and n
            ' markers, with each marker drawn over its line.
            For pointIndex = 0 To battleLines.Tables(0).Rows.Count - 1
                ' An exception for one point is swallowed and only that point's drawing is
                ' skipped; the loop continues with the next point.
                Try
                    If pointIndex = (battleLines.Tables(0).Rows.Count - 1) Then
                        ' The final point has no successor, so it gets only its marker, drawn with
                        ' ContactMarkerAttributes like the others.
                        e.Graphics.DrawImage(GameState.ContactMarkerImage, New Rectangle(battleLines.GetIntOrDefault("X", pointIndex, 0, 0) - GameState.ContactMarkerImage.Width \ 2, battleLines.GetIntOrDefault("Y", pointIndex, 0, 0) - GameState.ContactMarkerImage.Height \ 2, GameState.ContactMarkerImage.Width, GameState.ContactMarkerImage.Height), 0, 0, GameState.ContactMarkerImage.Width, GameState.ContactMarkerImage.Height, GraphicsUnit.Pixel, GameState.ContactMarkerAttributes)
                    Else
                        ' A new 1 px yellow pen is created for each segment.
                        e.Graphics.DrawLine(New System.Drawing.Pen(Color.Yellow, 1), battleLines.GetIntOrDefault("X", pointIndex, 0, 0), battleLines.GetIntOrDefault("Y", pointIndex, 0, 0), battleLines.GetIntOrDefault("X", pointIndex + 1, 0, 0), battleLines.GetIntOrDefault("Y", pointIndex + 1, 0, 0))
                        e.Graphics.DrawImage(GameState.ContactMarkerImage, New Rectangle(battleLines.GetIntOrDefault("X", pointIndex, 0, 0) - GameState.ContactMarkerImage.Width \ 2, battleLines.GetIntOrDefault("Y", pointIndex, 0, 0) - GameState.ContactMarkerImage.Height \ 2, GameState.ContactMarkerImage.Width, GameState.ContactMarkerImage.Height), 0, 0, GameState.ContactMarkerImage.Width, GameState.ContactMarkerImage.Height, GraphicsUnit.Pixel, GameState.ContactMarkerAttributes)
                    End If
                Catch
                End Try
            Next
        End If

        'pannello
        If HasPendingMoves() Then

            ' Shown only while HasPendingMoves() is true. The background is drawn at full size at
            ' (_heroCount, _invalidateTop), and the animated strip and the text are placed
            ' relative to that same origin.
            e.Graphics.DrawImage(GameState.PanelBackgroundImage, New Rectangle(_heroCount, _invalidateTop, GameState.PanelBackgroundImage.Width, GameState.PanelBackgroundImage.Height), 0, 0, GameState.PanelBackgroundImage.Width, GameState.PanelBackgroundImage.Height, GraphicsUnit.Pixel)
            ' The visible height grows in thirds of PanelAnimationImage.Height with _animationStep, and the source
            ' crop starts 150 px in. For example, PanelAnimationImage.Height = 90 and _animationStep = 2 draw 60
            ' px.
            e.Graphics.DrawImage(GameState.PanelAnimationImage, New Rectangle(_heroCount + 150, _invalidateTop, GameState.PanelAnimationImage.Width, CInt(GameState.PanelAnimationImage.Height / 3 * _animationStep)), 150, 0, GameState.PanelAnimationImage.Width, CInt(GameState.PanelAnimationImage.Height / 3 * _animationStep), GraphicsUnit.Pixel)

            ' Both branches draw the same HiddenArmedForces message at offset (30, 140) from the
            ' panel origin. Only the brush differs: white for the Democratic side and yellow for
            ' any other side.
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Democratic Then
                e.Graphics.DrawString(MessageText.GetMessage(MessageText.MessageCode.HiddenArmedForces), _regularFont, System.Drawing.Brushes.White, _heroCount + 30, _invalidateTop + 140)
            Else
                e.Graphics.DrawString(MessageText.GetMessage(MessageText.MessageCode.HiddenArmedForces), _regularFont, System.Drawing.Brushes.Yellow, _heroCount + 30, _invalidateTop + 140)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies one MessageText message into each caption label. Each call looks the messages up
    ''' again and overwrites the Text, so repeating it just rewrites the same captions.
    ''' </summary>
    Public Sub SetupLabels()
        GetLabel38().Text = MessageText.GetMessage(MessageText.MessageCode.Status)
        GetLabel492().Text = MessageText.GetMessage(MessageText.MessageCode.Ability)
        GetLabel42().Text = MessageText.GetMessage(MessageText.MessageCode.Counter)
        GetStatusLabel10().Text = MessageText.GetMessage(MessageText.MessageCode.Debug)
        GetLabel7().Text = MessageText.GetMessage(MessageText.MessageCode.SealOfCommander)
        GetLabel4().Text = MessageText.GetMessage(MessageText.MessageCode.Patrol)
        GetLabel6().Text = MessageText.GetMessage(MessageText.MessageCode.SealOfArchitect)
        GetLabel3().Text = MessageText.GetMessage(MessageText.MessageCode.Hero)
        GetLabel2().Text = MessageText.GetMessage(MessageText.MessageCode.Ship)
        GetLabel1().Text = MessageText.GetMessage(MessageText.MessageCode.SealOfEnvoy)
        GetLabel5().Text = MessageText.GetMessage(MessageText.MessageCode.SealOfSpy)
        GetStatusLabel1().Text = MessageText.GetMessage(MessageText.MessageCode.Panel)
        GetStatusLabel2().Text = MessageText.GetMessage(MessageText.MessageCode.Gold)
        GetStatusLabel3().Text = MessageText.GetMessage(MessageText.MessageCode.Population)
        GetLabel44().Text = MessageText.GetMessage(MessageText.MessageCode.EconomyBudget)
        GetLabel43().Text = MessageText.GetMessage(MessageText.MessageCode.EconomyPublicSupport)
        GetLabel432().Text = MessageText.GetMessage(MessageText.MessageCode.EconomyPopularity)
        GetLabel45().Text = MessageText.GetMessage(MessageText.MessageCode.EconomyTechnology)
    End Sub
    ''' <summary>
    ''' Switches the navigator to GamePage01 and fills it for SelectedCountry. It shows the name and
    ''' government, the Country row's Move, Budget, Popularity and Alignment, five technology values
    ''' whose visibility depends on the player's side, and an alignment summary from
    ''' ProvinceCountry. Any exception inside the Try goes to a message box; labels set before the
    ''' failure keep their new text and later ones keep their old text.
    ''' </summary>
    Private Sub ShowCountryDetails()
        Dim markIndex As Integer
        Dim provinceIndex As Integer
        Dim autocraticTotal As Single
        Dim democraticTotal As Single
        ' Executed before the Try, so a failure of this query reaches the caller instead of the
        ' message box.
        Dim countryData As DataSet = Database.QueryDataSet("Select * From Country Where ID = " & SelectedCountry.ID, Nothing)
        Dim provinces As DataSet
        Try
            GetGameNavigator().SelectedPage = GetGamePage01()

            GetInfoLabel02().Text = SelectedCountry.Name
            GetInfoLabel23().Text = SelectedCountry.Name
            ' IIf evaluates both arguments, so both message lookups run every time. Government = 1
            ' reads as Democratic and any other value reads as Autocratic.
            GetInfoLabel03().Text = IIf(SelectedCountry.Government = 1, MessageText.GetMessage(MessageText.MessageCode.GovernmentType) & " : " & MessageText.GetMessage(MessageText.MessageCode.Democratic), MessageText.GetMessage(MessageText.MessageCode.GovernmentType) & " : " & MessageText.GetMessage(MessageText.MessageCode.Autocratic))

            ' The same 1-versus-other test picks the government picture. It is reloaded from
            ' DataPath on each call and stored in the shared GameState.GovernmentImage before
            ' InfoLabel04 shows it.
            If SelectedCountry.Government = 1 Then
                GameState.GovernmentImage = Image.FromFile(GameState.DataPath & "\AttachmentGovernment\Democratic.gif")
            Else
                GameState.GovernmentImage = Image.FromFile(GameState.DataPath & "\AttachmentGovernment\Autocratic.gif")
            End If

            GetInfoLabel04().Image = GameState.GovernmentImage
            GetInfoLabel22().Text = MessageText.GetMessage(MessageText.MessageCode.Action)
            GetInfoLabel21().Text = DataSetValues.GetDecimalOrDefault(countryData, "Move", 0, 0, 0).ToString(StringTable.GetString(-820905000)) & "%"
            GetInfoLabel20().Text = MessageText.GetMessage(MessageText.MessageCode.Budget)
            GetInfoLabel19().Text = DataSetValues.GetDecimalOrDefault(countryData, "Budget", 0, 0, 0).ToString(StringTable.GetString(-820905000)) & "%"
            GetInfoLabel05().Text = MessageText.GetMessage(MessageText.MessageCode.Popularity)
            ' The "#0" format prints a whole number with at least one digit and rounds away the
            ' fraction: 42.6 shows as 43 and 0.3 shows as 0.
            GetInfoLabel08().Text = DataSetValues.GetDecimalOrDefault(countryData, "Popularity", 0, 0, 0).ToString("#0")
            GetInfoLabel06().Text = MessageText.GetMessage(MessageText.MessageCode.Alignment)
            GetInfoLabel07().Text = DataSetValues.GetDecimalOrDefault(countryData, "Alignment", 0, 0, 0).ToString("#0")

            ' The player's own government sees exact figures. Other governments see each level in
            ' the mode stored in HideTechnologyLevelN: 1 repeats a mark, 2 shows a prefix plus a
            ' GetLevelText value, 3 shows the number. Any other mode leaves that label's text as it
            ' was for the previously shown country.
            If SelectedCountry.Government <> GameState.Session.GetPlayerSide() Then

                GetInfoLabel17().Text = MessageText.GetMessage(MessageText.MessageCode.Technology)
                ' Labels are paired as caption then value: Technology/16, Research/15,
                ' ControlPoint/12, ArmedForces/11 and AirDefence/09. Each pair reads its own
                ' HideTechnologyLevelN and TechnologyLevelN columns.
                Select Case DataSetValues.GetIntOrDefault(countryData, "HideTechnologyLevel1", 0, 0, 0)
                    Case 1
                        GetInfoLabel16().Text = String.Empty
                        ' GetLevelMarks turns the level into a count, and the mark text is
                        ' appended that many times. A count of 3 gives three copies, and 0 or less
                        ' leaves the label empty because it was cleared just before.
                        For markIndex = 0 To GameState.GetLevelMarks(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel1", 0, 0, 0)) - 1
                            GetInfoLabel16().Text &= StringTable.GetString(-820907219)
                        Next
                    Case 2
                        ' Mode 2 concatenates a fixed StringTable prefix with the GetLevelText
                        ' result for the same level.
                        GetInfoLabel16().Text = StringTable.GetString(-820907227) & GameState.GetLevelText(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel1", 0, 0, 0))
                    Case 3
                        ' Mode 3 matches the player's own view: the raw level formatted with "#0".
                        GetInfoLabel16().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel1", 0, 0, 0).ToString("#0")
                End Select
                GetInfoLabel18().Text = MessageText.GetMessage(MessageText.MessageCode.Research)
                ' Same three modes as for the first level, applied to the Research value in
                ' InfoLabel15.
                Select Case DataSetValues.GetIntOrDefault(countryData, "HideTechnologyLevel2", 0, 0, 0)
                    Case 1
                        GetInfoLabel15().Text = String.Empty
                        For markIndex = 0 To GameState.GetLevelMarks(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel2", 0, 0, 0)) - 1
                            GetInfoLabel15().Text &= StringTable.GetString(-820907219)
                        Next
                    Case 2
                        GetInfoLabel15().Text = StringTable.GetString(-820907227) & GameState.GetLevelText(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel2", 0, 0, 0))
                    Case 3
                        GetInfoLabel15().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel2", 0, 0, 0).ToString("#0")
                End Select
                GetInfoLabel13().Text = MessageText.GetMessage(MessageText.MessageCode.ControlPoint)
                ' Same three modes, applied to the ControlPoint value in InfoLabel12.
                Select Case DataSetValues.GetIntOrDefault(countryData, "HideTechnologyLevel3", 0, 0, 0)
                    Case 1
                        GetInfoLabel12().Text = String.Empty
                        For markIndex = 0 To GameState.GetLevelMarks(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel3", 0, 0, 0)) - 1
                            GetInfoLabel12().Text &= StringTable.GetString(-820907219)
                        Next
                    Case 2
                        GetInfoLabel12().Text = StringTable.GetString(-820907227) & GameState.GetLevelText(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel3", 0, 0, 0))
                    Case 3
                        GetInfoLabel12().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel3", 0, 0, 0).ToString("#0")
                End Select
                GetInfoLabel14().Text = MessageText.GetMessage(MessageText.MessageCode.ArmedForces)
                ' Same three modes, applied to the ArmedForces value in InfoLabel11.
                Select Case DataSetValues.GetIntOrDefault(countryData, "HideTechnologyLevel4", 0, 0, 0)
                    Case 1
                        GetInfoLabel11().Text = String.Empty
                        For markIndex = 0 To GameState.GetLevelMarks(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel4", 0, 0, 0)) - 1
                            GetInfoLabel11().Text &= StringTable.GetString(-820907219)
                        Next
                    Case 2
                        GetInfoLabel11().Text = StringTable.GetString(-820907227) & GameState.GetLevelText(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel4", 0, 0, 0))
                    Case 3
                        GetInfoLabel11().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel4", 0, 0, 0).ToString("#0")
                End Select
                GetInfoLabel10().Text = MessageText.GetMessage(MessageText.MessageCode.AirDefence)
                ' Same three modes, applied to the AirDefence value in InfoLabel09.
                Select Case DataSetValues.GetIntOrDefault(countryData, "HideTechnologyLevel5", 0, 0, 0)
                    Case 1
                        GetInfoLabel09().Text = String.Empty
                        For markIndex = 0 To GameState.GetLevelMarks(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel5", 0, 0, 0)) - 1
                            GetInfoLabel09().Text &= StringTable.GetString(-820907219)
                        Next
                    Case 2
                        GetInfoLabel09().Text = StringTable.GetString(-820907227) & GameState.GetLevelText(DataSetValues.GetIntOrDefault(countryData, "TechnologyLevel5", 0, 0, 0))
                    Case 3
                        GetInfoLabel09().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel5", 0, 0, 0).ToString("#0")
                End Select
            Else


                ' For the player's own government, every value is shown exactly with "#0" and the
                ' HideTechnologyLevelN columns are ignored.
                GetInfoLabel17().Text = MessageText.GetMessage(MessageText.MessageCode.Technology)
                GetInfoLabel16().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel1", 0, 0, 0).ToString("#0")
                GetInfoLabel18().Text = MessageText.GetMessage(MessageText.MessageCode.Research)
                GetInfoLabel15().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel2", 0, 0, 0).ToString("#0")
                GetInfoLabel13().Text = MessageText.GetMessage(MessageText.MessageCode.ControlPoint)
                GetInfoLabel12().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel3", 0, 0, 0).ToString("#0")
                GetInfoLabel14().Text = MessageText.GetMessage(MessageText.MessageCode.ArmedForces)
                GetInfoLabel11().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel4", 0, 0, 0).ToString("#0")
                GetInfoLabel10().Text = MessageText.GetMessage(MessageText.MessageCode.AirDefence)
                GetInfoLabel09().Text = DataSetValues.GetDecimalOrDefault(countryData, "TechnologyLevel5", 0, 0, 0).ToString("#0")
            End If

            ' Each ProvinceCountry row for the selected country adds its Alignment to
            ' democraticTotal when that row's country has Government 1, and to autocraticTotal
            ' otherwise.
            provinces = Database.QueryDataSet("Select CountryID, Alignment From ProvinceCountry WHERE CountryID = " & SelectedCountry.ID, Nothing)
            ' With no rows, Label402 is not touched and keeps whatever text it had from an earlier
            ' country.
            If provinces.Tables(0).Rows.Count > 0 Then
                democraticTotal = 0
                autocraticTotal = 0
                For provinceIndex = 0 To provinces.Tables(0).Rows.Count - 1
                    ' One ExecuteScalar query runs per row. The row's CountryID, read as a string,
                    ' is appended into the SQL text, and the result is passed through CInt.
                    If CInt(Database.ExecuteScalar("SELECT Government FROM Country WHERE ID = " & DataSetValues.GetStringOrDefault(provinces, "CountryID", provinceIndex, 0, String.Empty), Nothing)) = 1 Then
                        democraticTotal += Convert.ToSingle(DataSetValues.GetDecimalOrDefault(provinces, "Alignment", provinceIndex, 0, 0))
                    Else
                        autocraticTotal += Convert.ToSingle(DataSetValues.GetDecimalOrDefault(provinces, "Alignment", provinceIndex, 0, 0))
                    End If
                Next
                ' For Government 2, a democratic surplus is reported with "@@" replaced by the
                ' difference. For example, democraticTotal 12.5 and autocraticTotal 7 give 5.5,
                ' formatted with a StringTable format string; otherwise the balanced message is
                ' used.
                If SelectedCountry.Government = 2 Then
                    'autokratisch
                    If democraticTotal > autocraticTotal Then
                        Me.GetLabel402().Text = MessageText.GetMessage(MessageText.MessageCode.AlignmentAutocratic).Replace("@@", (democraticTotal - autocraticTotal).ToString(StringTable.GetString(-820932960)))
                    Else
                        Me.GetLabel402().Text = MessageText.GetMessage(MessageText.MessageCode.AlignmentBalanced)
                    End If
                End If
                ' Government 1 mirrors this, using the autocratic surplus and the
                ' AlignmentDemocratic message.
                If SelectedCountry.Government = 1 Then
                    If autocraticTotal > democraticTotal Then
                        Me.GetLabel402().Text = MessageText.GetMessage(MessageText.MessageCode.AlignmentDemocratic).Replace("@@", (autocraticTotal - democraticTotal).ToString(StringTable.GetString(-820932960)))
                    Else
                        Me.GetLabel402().Text = MessageText.GetMessage(MessageText.MessageCode.AlignmentBalanced)
                    End If
                End If
                ' Checked last, so equal totals always end with the balanced message. A government
                ' other than 1 or 2 with unequal totals leaves Label402 unchanged.
                If autocraticTotal = democraticTotal Then
                    Me.GetLabel402().Text = MessageText.GetMessage(MessageText.MessageCode.AlignmentBalanced)
                End If
            End If

        Catch ex As Exception
            ' Only the exception's message is shown, and the method then returns.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the force view for SelectedCountry. Units fill six picture panels by Category, then
    ''' units with a Category above 6 replace panel 06 or 19, and ministers fill one of two panels
    ''' per role according to their side. Each panel's Tag receives a DataSet of the related record,
    ''' and images are loaded from files on each call.
    ''' </summary>
    Private Sub ShowCountryForces()
        Dim countryId As String = SelectedCountry.ID
        ' Both queries append the ID to a SQL prefix taken from StringTable. They run before
        ' ClearPortraits, and an exception from them is not caught in this method.
        Dim units As RecordSet = Database.QueryDataSet(StringTable.GetString(-820938865) & countryId, Nothing)
        Dim ministers As RecordSet = Database.QueryDataSet(StringTable.GetString(-820938787) & countryId, Nothing)
        ClearPortraits()


        ' Refresh is called only when GetSelectedUnit returns a control; _hasSelection is then
        ' cleared for the new country.
        If GetSelectedUnit() IsNot Nothing Then
            GetSelectedUnit().Refresh()
        End If
        _hasSelection = False
        With units.Tables(0)
            If .Rows.Count > 0 Then
                ' Each Category from 1 to 6 maps to one panel and one fixed image, and if several
                ' rows share a category, the last row processed wins. The Tag DataSet is queried
                ' from Unit using the row's Category value, and any other category does nothing in
                ' this pass.
                For unitIndex As Integer = 0 To .Rows.Count - 1
                    Select Case DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0)
                        Case 1
                            GetPicturePanel23().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Commander.gif"}))
                            GetPicturePanel23().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                        Case 2
                            GetPicturePanel21().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Warheads.gif"}))
                            GetPicturePanel21().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                        Case 3
                            GetPicturePanel19().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Vehicles.gif"}))
                            GetPicturePanel19().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                        Case 4
                            GetPicturePanel04().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Aircrafts.gif"}))
                            GetPicturePanel04().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                        Case 5
                            GetPicturePanel05().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Ships.gif"}))
                            GetPicturePanel05().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                        Case 6
                            GetPicturePanel06().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "AttachmentUnit\Bases.gif"}))
                            GetPicturePanel06().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & DataSetValues.GetIntOrDefault(units, "Category", unitIndex, 0, 0), Nothing)
                    End Select
                Next
                ' Runs after the first pass, so a unit with Category above 6 overrides panel 06
                ' (Hide = 1) or panel 19 (any other Hide) whatever the row order. For example,
                ' rows with Category 3 and Category 8 (Hide 0) leave panel 19 showing unit 8's
                ' image.
                For extraIndex As Integer = 0 To units.GetRowCount(0) - 1
                    If units.GetIntOrDefault("Category", extraIndex, 0, 0) > 6 Then
                        If units.GetIntOrDefault("Hide", extraIndex, 0, 0) = 1 Then
                            ' The file name is the unit's ImageName with ".gif" appended, under
                            ' GameState.DataPath.
                            GetPicturePanel06().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, Database.ExecuteString("SELECT ImageName FROM Unit WHERE ID = " & units.GetStringOrDefault("Category", extraIndex, 0, String.Empty), Nothing)}) & ".gif")
                            ' As in the first pass, the Tag query uses the row's Category value as
                            ' the Unit ID.
                            GetPicturePanel06().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & units.GetStringOrDefault("Category", extraIndex, 0, String.Empty), Nothing)
                        Else
                            GetPicturePanel19().Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, Database.ExecuteString("SELECT ImageName FROM Unit WHERE ID = " & units.GetStringOrDefault("Category", extraIndex, 0, String.Empty), Nothing)}) & ".gif")
                            GetPicturePanel19().Tag = Database.QueryDataSet("SELECT * FROM Unit WHERE ID = " & units.GetStringOrDefault("Category", extraIndex, 0, String.Empty), Nothing)
                        End If
                    End If
                Next
            End If

        End With


        ' Each minister row yields a side and a file name. Hide = 1 gives the Democratic side and
        ' the suffix MinisterB; any other value gives the Autocratic side and MinisterD.
        With ministers.Tables(0)
            Dim imageName As String = String.Empty
            Dim ministerIndex As Integer
            ' portrait lives outside the loop. A role value outside 1–7 keeps the panel chosen for
            ' the previous row, or Nothing on the first row, which throws at the Tag assignment
            ' and lands in the message box below.
            Dim portrait As PictureBox = Nothing
            If .Rows.Count > 0 Then
                For ministerIndex = 0 To .Rows.Count - 1
                    Dim side As GameState.PlayerSide

                    If DataSetValues.GetIntOrDefault(ministers, "Hide", ministerIndex, 0, 0) = 1 Then
                        side = GameState.PlayerSide.Democratic
                        imageName = "MinisterB"
                    Else
                        side = GameState.PlayerSide.Autocratic
                        imageName = "MinisterD"
                    End If

                    ' The role column, whose name comes from StringTable, picks the file prefix
                    ' and a pair of panels, and the MinisterD suffix selects the first panel of
                    ' the pair. For example, role 2 with Hide 0 gives CommanderMinisterD.gif on
                    ' panel 08.
                    Select Case DataSetValues.GetIntOrDefault(ministers, StringTable.GetString(-820934509), ministerIndex, 0, 0)
                        Case 1
                            imageName = "Envoy" & imageName & ".gif"

                            ' EndsWith("MinisterD.gif") is true exactly when Hide was not 1, so
                            ' this repeats the side test on the file name.
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel07()
                            Else
                                portrait = GetPicturePanel17()
                            End If
                        Case 2
                            imageName = "Commander" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel08()
                            Else
                                portrait = GetPicturePanel15()
                            End If
                        Case 3
                            imageName = "Architect" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel13()
                            Else
                                portrait = GetPicturePanel14()
                            End If
                        Case 4
                            imageName = "Spy" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel10()
                            Else
                                portrait = GetPicturePanel20()
                            End If
                        Case 5
                            imageName = "Patrol" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel12()
                            Else
                                portrait = GetPicturePanel16()
                            End If
                        Case 6
                            imageName = "Hero" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel09()
                            Else
                                portrait = GetPicturePanel22()
                            End If
                        Case 7
                            imageName = "Ship" & imageName & ".gif"
                            If imageName.EndsWith("MinisterD.gif") Then
                                portrait = GetPicturePanel11()
                            Else
                                portrait = GetPicturePanel18()
                            End If
                    End Select
                    Try
                        ' The Tag query appends the row's Category value to a StringTable SQL
                        ' prefix. The resulting DataSet also decides below whether an opponent's
                        ' portrait is shown.
                        portrait.Tag = Database.QueryDataSet(StringTable.GetString(-820934172) & DataSetValues.GetIntOrDefault(ministers, "Category", ministerIndex, 0, 0), Nothing)

                        ' A minister on the player's side always gets its image. For the other
                        ' side, the image is loaded only when the ID read from the Tag DataSet is
                        ' 1; otherwise no image is assigned here.
                        If side = GameState.Session.GetPlayerSide() Then
                            ' Minister images are read from Environment.CurrentDirectory, not
                            ' GameState.DataPath, so they depend on the process working directory.
                            portrait.Image = Image.FromFile(AppHelpers.CombinePaths(New String() {Environment.CurrentDirectory, "AttachmentDistrict", imageName}))
                        Else
                            If DataSetValues.GetIntOrDefault(portrait.Tag, "ID", 0, 0, 0) = 1 Then
                                portrait.Image = Image.FromFile(AppHelpers.CombinePaths(New String() {Environment.CurrentDirectory, "AttachmentDistrict", imageName}))
                            End If
                        End If
                    Catch ex As Exception
                        ' Each failing row shows its own message box, and the loop continues with
                        ' the next minister.
                        MsgBox(ex.Message)
                    End Try
                Next
            End If
        End With
    End Sub
End Class
