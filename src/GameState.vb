''' <summary>
''' The game's shared state: the folders and the database connection, the two players, the records
''' the turn engine and the dialogs pass to each other, the main menu's items, and the flags and
''' images the forms share. Every member is Shared. The decompiled code reaches several of these
''' things under more than one name; the other names are aliases of the one written out.
''' </summary>
Public NotInheritable Class GameState

#Region "Enums"

    ''' <summary>
    ''' The two blocs. 1 is the democratic bloc (Government 1 in the country data, the US edition,
    ''' the first of each pair of side-specific ids) and 2 the autocratic one; the code calls each
    ''' by several names.
    ''' </summary>
    Public Enum PlayerSide
        Democratic = 1
        Democracy = 1
        Cia = 1
        US = 1
        RO = 1
        Blue = 1
        Western = 1
        Dominion = 1
        Autocratic = 2
        CO = 2
        Cccp = 2
        Them = 2
        Red = 2
        Federation = 2
    End Enum

    ''' <summary>
    ''' The choice labels frmGame can put on its action page: thirteen options, named in
    ''' CreateChoiceLabel's order (MoveChange..DiesWin). The unit page asks for them by number
    ''' (Option1..Option13) and the leader page by other names for the six a leader can take (the
    ''' five sabotage kinds and the revolution, the two actions that tell a leader's record apart).
    ''' </summary>
    Public Enum OptionId
        MoveChange = 1
        MoveMove
        SimpleTeamChangeUnion
        SimpleTeamUnionWin
        SimpleTeamChangeFederation
        SimpleTeamWin
        LeaderChange
        Commander
        LeaderWin
        TeamChangeBase
        TeamWinBase
        DiesChange
        DiesWin
        Option1 = MoveChange
        Option2 = MoveMove
        Option3 = SimpleTeamChangeUnion
        Option4 = SimpleTeamUnionWin
        Option5 = SimpleTeamChangeFederation
        Option6 = SimpleTeamWin
        Option7 = LeaderChange
        Option8 = Commander
        Option9 = LeaderWin
        Option10 = TeamChangeBase
        Option11 = TeamWinBase
        Option12 = DiesChange
        Option13 = DiesWin
        AutoAssassination = LeaderChange
        CoupOpposition = Commander
        Propaganda = LeaderWin
        InciteViolence = TeamChangeBase
        Assassination = TeamWinBase
        Radio = DiesWin
    End Enum

    ''' <summary>
    ''' The step of the turn frmGame is resolving; its number goes into the event log. 7 has no
    ''' name: the arrest sets it as CType(7, GamePhase).
    ''' </summary>
    Public Enum GamePhase
        None = 0
        Playing = 1
        Invasion = 2
        MilitaryAid = 3
        MilitaryIntervention = 4
        Battle = 5
        CombatReport = 6
        Sabotage = 8
        Revolution = 9
        InfoAndResult = 10
        QueuedAction = 11
    End Enum

    ''' <summary>
    ''' Where the program is: the menu ignores Escape while the current room is sRClose.
    ''' </summary>
    Public Enum GamePhase2
        None = 0
        sRClose = 1
    End Enum

    Public Enum TurnPhase
        None = 0
    End Enum

    Public Enum Difficulty
        Normal = 0
    End Enum

    ''' <summary>
    ''' The four device categories of the research screen. The category tabs set them under one set
    ''' of names and the screen's Load reads them under the other, so each pair is one value; the
    ''' value is the category number the item query is keyed on. 0 is no category.
    ''' </summary>
    Public Enum Category
        Ally = 1
        Government = 2
        Religion = 3
        Culture = 4
        SpaceRace = 1
        Overview = 2
        Devices = 3
        Nuclear = 4
    End Enum

    ''' <summary>
    ''' The sound volume the console sets.
    ''' </summary>
    Public Enum ModeState
        Normal = 0
        Low = 1
        Lowest = 2
    End Enum

#End Region

#Region "Windows"

    Public Declare Function AnimateWindow Lib "user32" (ByVal hwnd As Integer, ByVal ms As Integer, ByVal flags As Integer) As Boolean
    Public Declare Function SendWindowMessage Lib "user32" Alias "AnimateWindow" (ByVal hwnd As Integer, ByVal ms As Integer, ByVal flags As Integer) As Boolean
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As Integer) As Boolean

    ''' <summary>
    ''' The hWndInsertAfter value that puts a window above all non-topmost windows.
    ''' </summary>
    Public Shared ReadOnly HWND_TOPMOST As New IntPtr(-1)

#End Region

#Region "Folders and database"

    ''' <summary>
    ''' The bundled data (art, sounds, usandthem.mdb): the Data folder beside the program. Tests set
    ''' it to their own folder.
    ''' </summary>
    Public Shared cBaseDir As String = AppHelpers.CombinePaths(System.IO.Path.GetDirectoryName(GetType(GameState).Assembly.Location), "Data")

    ''' <summary>
    ''' The player's own folder, where frmSelectLanguage copies the database the game then changes.
    ''' </summary>
    Public Shared cConfigDir As String = AppHelpers.CombinePaths(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "UsAndThem")

    ''' <summary>
    ''' The connection frmSelectLanguage opens on the player's copy of the database.
    ''' </summary>
    Public Shared cData As System.Data.OleDb.OleDbConnection

    ''' <summary>
    ''' The language chosen in frmSelectLanguage ("EN", "DE", "GR").
    ''' </summary>
    Public Shared language As String

    ''' <summary>
    ''' The same files are joined onto each of these names, so they are all the bundled data folder.
    ''' </summary>
    Public Shared ReadOnly Property DataPath As String
        Get
            Return cBaseDir
        End Get
    End Property

    Public Shared ReadOnly Property BasePath As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property AppPath As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property SoundsFolder As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property SoundFolder As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property SoundPath As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property MediaFolder As String
        Get
            Return DataPath
        End Get
    End Property

    Public Shared ReadOnly Property ResourceDirectory As String
        Get
            Return DataPath
        End Get
    End Property

    ''' <summary>
    ''' True when frmSelectLanguage has connected and the database file it connected to exists.
    ''' </summary>
    Public Shared Function IsDatabasePresent() As Boolean
        Return cData IsNot Nothing AndAlso System.IO.File.Exists(AppHelpers.CombinePaths(cConfigDir, "usandthem.mdb"))
    End Function

#End Region

#Region "Players"

    ''' <summary>
    ''' The side the player chose to lead. Session reads it; Rules is the other side.
    ''' </summary>
    Public Shared ChosenSide As PlayerSide = PlayerSide.Democratic

    ''' <summary>
    ''' The human player.
    ''' </summary>
    Public Shared ReadOnly Session As New GameSession(False)

    ''' <summary>
    ''' The opponent.
    ''' </summary>
    Public Shared ReadOnly Rules As New GameSession(True)

    ''' <summary>
    ''' The country a side starts on and the turn summary returns to (frmGame selects 115 for the
    ''' democratic side and 116 for the other).
    ''' </summary>
    Public Shared Function GetHomeCountryId() As Integer
        If Session.GetPlayerSide() = PlayerSide.Democratic Then Return 115
        Return 116
    End Function

#End Region

#Region "Records the turn engine and the dialogs share"

    ''' <summary>
    ''' The acting agent or leader: the engine loads it before resolving an action, the action
    ''' buttons put the selected unit here, and the dialogs read it.
    ''' </summary>
    Public Shared GameVariables As RecordSet

    ''' <summary>
    ''' The target of the current action (agent, leader or unit): each caller stores it here just
    ''' before the code that reads it under its own name.
    ''' </summary>
    Public Shared TargetVariables As RecordSet

    Public Shared Property AttackerData As RecordSet
        Get
            Return GameVariables
        End Get
        Set(ByVal value As RecordSet)
            GameVariables = value
        End Set
    End Property

    Public Shared Property TargetData As RecordSet
        Get
            Return TargetVariables
        End Get
        Set(ByVal value As RecordSet)
            TargetVariables = value
        End Set
    End Property

    Public Shared Property TargetCountry As RecordSet
        Get
            Return TargetVariables
        End Get
        Set(ByVal value As RecordSet)
            TargetVariables = value
        End Set
    End Property

    Public Shared Property SelectedExecutive As RecordSet
        Get
            Return TargetVariables
        End Get
        Set(ByVal value As RecordSet)
            TargetVariables = value
        End Set
    End Property

    Public Shared ReadOnly Property BaseVariables As RecordSet
        Get
            Return TargetVariables
        End Get
    End Property

#End Region

#Region "Countries"

    ''' <summary>
    ''' The bloc a country belongs to (1 or 2), read with the code's own per-country query.
    ''' </summary>
    Public Shared Function GetCountryBlock(ByVal countryId As Integer) As Integer
        Return CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & countryId, Nothing))
    End Function

    ''' <summary>
    ''' The support column of the bloc that holds the country: bloc 1's share or bloc 2's share
    ''' (the column pair the engine picks the same way from the same query).
    ''' </summary>
    Public Shared Function GetControlColumn(ByVal countryId As Integer) As String
        If GetCountryBlock(countryId) = 1 Then Return StringTable.GetString(-820905441)
        Return StringTable.GetString(-820905469)
    End Function

    ''' <summary>
    ''' The support column of the other bloc, the one GetControlColumn does not return.
    ''' </summary>
    Public Shared Function GetOpposingControlColumn(ByVal countryId As Integer) As String
        If GetCountryBlock(countryId) = 1 Then Return StringTable.GetString(-820905469)
        Return StringTable.GetString(-820905441)
    End Function

    ''' <summary>
    ''' Added to a coup's or a revolution's chance in bloc-2 countries while Ho Chi Minh rules North
    ''' Vietnam. Nothing in the code sets it.
    ''' </summary>
    Public Shared BlockBonus As Integer

    ''' <summary>
    ''' The trend (-2 falling to 2 rising) that moves the sabotage dialog's figure by 20%.
    ''' </summary>
    Public Shared LastHalfTrend As Integer

#End Region

#Region "Game progress"

    Public Shared IsFormLoaded As Boolean
    Public Shared IsSavedGame As Boolean
    Public Shared IsExiting As Boolean
    Public Shared GameEnded As Boolean
    Public Shared StartupEventShown As Boolean
    Public Shared JustCentred As Boolean
    Public Shared IgnoreEvents As Boolean
    Public Shared MapLoading As Boolean
    Public Shared MapNeedsRedraw As Boolean
    Public Shared StatusChanged As Boolean
    Public Shared UpdateOob As Boolean
    Public Shared blnMenuClick As Boolean
    Public Shared PlainCountryClick As Boolean

    ''' <summary>
    ''' The computer opponent's level: False and True run their own start procedures, UseDefault
    ''' none.
    ''' </summary>
    Public Shared AiLevel As TriState = TriState.UseDefault

    ''' <summary>
    ''' UseDefault while the game goes on; any other value ends it.
    ''' </summary>
    Public Shared GameResult As TriState = TriState.UseDefault

    Public Shared CurrentTurnPhase As TurnPhase = TurnPhase.None

    ''' <summary>
    ''' The phase number of the selected country; its sound plays when it changes.
    ''' </summary>
    Public Shared CurrentPhase As Integer
    Public Shared LastPhase As Integer

    Public Shared ShownClock As Integer
    Public Shared OriginalShownClock As Integer
    Public Shared Step_Clock As Integer
    Public Shared StepClock As Integer

    Public Shared BaseRate As Double

    ''' <summary>
    ''' Bloc 1's share of support in percent; the other bloc has the rest.
    ''' </summary>
    Public Shared SupportLevel As Double

    ''' <summary>
    ''' The played-time percentage the time bar shows.
    ''' </summary>
    Public Shared PlayedTimePercent As Double

    Public Shared TurnSnapshot As DataSet

    ''' <summary>
    ''' The period of the game whose music the end of a turn plays. Nothing in the code sets it.
    ''' </summary>
    Public Shared CurrentPeriod As Integer = 1

    ''' <summary>
    ''' Starts a game on the game screen: a later Load of the screen only focuses it.
    ''' </summary>
    Public Shared Sub InitializeGame()
        IsFormLoaded = True
        GameEnded = False
        GameResult = TriState.UseDefault
    End Sub

    ''' <summary>
    ''' Re-reads the figures the game screen shows from the database.
    ''' </summary>
    Public Shared Sub RefreshGlobals()
        SupportLevel = CalculateSupport()
        PlayedTimePercent = GetPlayedTimePercent()
    End Sub

    ''' <summary>
    ''' Bloc 1's average share of support over the countries (the country table and share column
    ''' the engine writes).
    ''' </summary>
    Public Shared Function CalculateSupport() As Double
        Return Database.ExecuteDouble("SELECT AVG(" & StringTable.GetString(-820905441) & ") FROM " & StringTable.GetString(-820936140), Nothing)
    End Function

    ''' <summary>
    ''' The played-time percentage, kept in the Game table's MeterWidth.
    ''' </summary>
    Public Shared Function GetPlayedTimePercent() As Double
        Return Database.ExecuteDouble("SELECT MeterWidth FROM Game", Nothing)
    End Function

    ''' <summary>
    ''' A side's figures for the status bar: Politics, Economy, Cash and IntelligenceAvailable of the
    ''' side's population group.
    ''' </summary>
    Public Shared Function GetSideFigures(ByVal side As PlayerSide) As DataSet
        Return Database.QueryDataSet("SELECT * FROM PopulationGroups WHERE RaceId = @side", New String() {"side", CStr(CInt(side))})
    End Function

    ''' <summary>
    ''' The player's figures at the end of a turn.
    ''' </summary>
    Public Shared Function CreateSnapshot() As DataSet
        Return GetSideFigures(Session.GetPlayerSide())
    End Function

    Public Shared Function GetCurrentPeriod() As Integer
        Return CurrentPeriod
    End Function

    ''' <summary>
    ''' The number of marks that show a technology level: one per level.
    ''' </summary>
    Public Shared Function GetLevelMarks(ByVal level As Integer) As Integer
        Return level
    End Function

    ''' <summary>
    ''' A technology level as the text after its caption.
    ''' </summary>
    Public Shared Function GetLevelText(ByVal level As Integer) As String
        Return CStr(level)
    End Function

#End Region

#Region "Game screen"

    Private Shared _toolbar As ToolbarControl

    Public Shared Function GetToolbar() As ToolbarControl
        Return _toolbar
    End Function

    Public Shared Sub SetToolbar(ByVal toolbar As ToolbarControl)
        _toolbar = toolbar
    End Sub

    ''' <summary>
    ''' Whether the screen is in the full-screen display mode DisplaySettings applies.
    ''' </summary>
    Public Shared IsFullScreen As Boolean

    ''' <summary>
    ''' The research screen's device category, kept between openings of the screen.
    ''' </summary>
    Public Shared ResearchCategory As Category

    Public Shared Property CurrentCategory As Category
        Get
            Return ResearchCategory
        End Get
        Set(ByVal value As Category)
            ResearchCategory = value
        End Set
    End Property

    ''' <summary>
    ''' The event picture the start-of-game event puts on the HUD (StartupEventShown says it is up).
    ''' </summary>
    Public Shared imgEventPicture As Image
    Public Shared GenHudVisible As Boolean

    Public Shared Sub ToggleGenHUD()
        GenHudVisible = Not GenHudVisible
    End Sub

    Private Shared ReadOnly _eventTimer As New EventTimer()

    Public Shared Function GetEventTimer() As EventTimer
        Return _eventTimer
    End Function

    ''' <summary>
    ''' The timer the start-of-game event starts.
    ''' </summary>
    Public NotInheritable Class EventTimer
        Inherits System.Windows.Forms.Timer

        Public Sub StartTimer()
            Start()
        End Sub
    End Class

    ''' <summary>
    ''' The picture of an agent, leader or unit by id. No file or column of the code names these
    ''' pictures, so there is none and the dialogs keep their own.
    ''' </summary>
    Public Shared Function GetAgentImage(ByVal id As Integer) As Image
        Return Nothing
    End Function

    ' The game screen's art. Nothing in the code names the files these come from, so they start as
    ' blank placeholders that the screen can draw.
    Public Shared MainMap As Image = New Bitmap(1024, 768)
    Public Shared TopBarImage As Image = New Bitmap(1, 1)
    Public Shared HeadbarImage As Image = New Bitmap(1, 1)
    Public Shared TimeBarImage As Image = New Bitmap(1, 1)
    Public Shared FlagImage As Image = New Bitmap(1, 1)
    Public Shared GovernmentImage As Image = New Bitmap(1, 1)
    Public Shared PieceImage As Image = New Bitmap(1, 1)
    Public Shared ContactMarkerImage As Image = New Bitmap(1, 1)
    Public Shared FirstOwnerFlagImage As Image = New Bitmap(1, 1)
    Public Shared OtherOwnerFlagImage As Image = New Bitmap(1, 1)
    Public Shared PanelBackgroundImage As Image = New Bitmap(1, 1)
    Public Shared PanelAnimationImage As Image = New Bitmap(1, 1)
    Public Shared ProgressImage As Image = New Bitmap(1, 1)
    Public Shared SelectionFrameImage As Image = New Bitmap(1, 1)
    Public Shared RandomisedExecutivesImage As Image = New Bitmap(1, 1)
    Public Shared ExecutivesNeonImage As Image = New Bitmap(1, 1)
    Public Shared PanelImage01 As Image = New Bitmap(1, 1)
    Public Shared PanelImage02 As Image = New Bitmap(1, 1)
    Public Shared PanelImage03 As Image = New Bitmap(1, 1)
    Public Shared fileElectionAd As Image
    Public Shared fileLoyaltyAd As Image
    Public Shared fileDefaultAd As Image
    Public Shared fileIdeologyPositionAd As Image
    Public Shared Image_Pref_IdeologyPositionDefault As Image
    Public Shared icon_OK As Image
    Public Shared icon_OK_click As Image
    Public Shared icon_CANCEL As Image
    Public Shared nat_Striped_US As Image
    Public Shared nat_Striped_USSR As Image
    Public Shared nat_Separator_US As Image
    Public Shared nat_Separator_USSR As Image
    Public Shared shadow_default As Image
    Public Shared SplashImage As Image
    Public Shared Screenshot As Image

    Public Shared ContactMarkerAttributes As New System.Drawing.Imaging.ImageAttributes()
    Public Shared FrameAttributes As New System.Drawing.Imaging.ImageAttributes()
    Public Shared NeonAttributes As New System.Drawing.Imaging.ImageAttributes()

#End Region

#Region "Sound"

    ''' <summary>
    ''' The Windows Media Player that plays the music.
    ''' </summary>
    Public Shared MediaPlayer As New WMPLib.WindowsMediaPlayerClass

    ''' <summary>
    ''' Music on and sound effects on.
    ''' </summary>
    Public Shared MusicOn As Boolean = True
    Public Shared SoundEffectsOn As Boolean = True

    ''' <summary>
    ''' The play mode of the current and of the previous PlayMedia call.
    ''' </summary>
    Public Shared CurrentPlayMode As SoundPlayer.PlayMode
    Public Shared PreviousPlayMode As SoundPlayer.PlayMode

    Public Shared Mode As ModeState = ModeState.Normal

    ' Numbers of sound files (number & extension). Nothing in the code sets them.
    Public Shared SoundTheme As Integer
    Public Shared CurrentMusicTrack As Integer
    Public Shared MenuSoundIndex As Integer

#End Region

#Region "Main menu"

    ' The menu's items; the code that builds the menu fills them.
    Public Shared oItemResume As New LabelItem
    Public Shared oItemResetCampaignProgression As New LabelItem
    Public Shared oItemSavePlayerSettings As New LabelItem
    Public Shared oItemLoadPlayerSettings As New LabelItem
    Public Shared oItemCredits As New LabelItem
    Public Shared oItemDatabase As New LabelItem
    Public Shared oItemInstructions As New LabelItem
    Public Shared oItemOptions As New LabelItem
    Public Shared oItemAbout As New LabelItem
    Public Shared oItemQuit As New LabelItem

    Public Shared oItemOptionsInfoBack As New LabelItem
    Public Shared oItemOptionsInfoPresentList As New LabelItem
    Public Shared oItemOptionsInfoPresentDate As New LabelItem
    Public Shared oItemOptionsInfoPresentShort As New LabelItem
    Public Shared oItemOptionsInfoPresentLong As New LabelItem
    Public Shared oItemOptionsInfoTips As New LabelItem
    Public Shared oItemOptionsInfoScoreDate As New LabelItem
    Public Shared oItemOptionsInfoScoreValue As New LabelItem
    Public Shared oItemOptionsInfoLevelValue As New LabelItem
    Public Shared oItemOptionsInfoLocationValue As New LabelItem
    Public Shared oItemOptionsInfoHelp As New LabelItem
    Public Shared oItemOptionsInfoPlayers As New LabelItem
    Public Shared oItemOptionsInfoSkins As New LabelItem
    Public Shared oItemOptionsInfoLanguages As New LabelItem
    Public Shared oItemOptionsInfoAuthors As New LabelItem
    Public Shared oItemOptionsInfoDefaults As New LabelItem

    Public Shared oItemPlayersPlayNew As New LabelItem
    Public Shared oItemPlayersPlaySelect As New LabelItem
    Public Shared oItemPlayersPlayLast As New LabelItem

    Public Shared MenuItemsSettingsLabels As New List(Of LabelItem)
    Public Shared MenuItemsOptionInfoSubLabels As New List(Of LabelItem)
    Public Shared MenuItemsPlayersPlaySubLabels As New List(Of LabelItem)
    Public Shared MenuItemsPlayersNameSubLabels As New List(Of LabelItem)
    Public Shared vlLevels As New List(Of LabelItem)
    Public Shared vlCampaigns As New List(Of LabelItem)

    ''' <summary>
    ''' The level chosen in the levels sub-menu.
    ''' </summary>
    Public Shared oLevel As LabelItem

    ''' <summary>
    ''' The key of the open sub-menu.
    ''' </summary>
    Public Shared vsQuitmenu As String = String.Empty

    ''' <summary>
    ''' The display mode chosen in the campaigns sub-menu.
    ''' </summary>
    Public Shared sTsTfullscreen As TriState = TriState.UseDefault

    Public Shared bMenuBgInitOk As Boolean
    Public Shared bSisMenuOpen As Boolean
    Public Shared sGaCurrentRoom As GamePhase2 = GamePhase2.None

    ''' <summary>
    ''' A menu text in the chosen language: the UserTexts row with this ID.
    ''' </summary>
    Private Const MenuTextSql As String = "SELECT UserText FROM UserTexts WHERE ID = @id"

    Private Shared Function GetMenuText(ByVal id As Integer) As String
        Return Database.ExecuteString(MenuTextSql, New String() {"id", CStr(id)})
    End Function

    ''' <summary>
    ''' Gives item its text, a bold font of size pixels, a white brush and its place, and returns it.
    ''' </summary>
    Private Shared Function SetUpMenuItem(ByVal item As LabelItem, ByVal text As String, ByVal size As Integer, ByVal x As Integer, ByVal y As Integer) As LabelItem
        item.SetText(text)
        item.SetFontSize(size)
        item.SetBrush(Brushes.White)
        item.SetLocation(New Point(x, y))
        Return item
    End Function

    ''' <summary>
    ''' Builds the main menu's items and sub-menu lists at the rows frmMenu.HandleMouseClick tests:
    ''' the main column from X 260, 27 px rows from 365; the sub-menus from X 520, 16 px rows. Until
    ''' it has run, frmMenu paints the splash image.
    ''' </summary>
    Public Shared Sub BuildMenu()
        SplashImage = CType(New System.ComponentModel.ComponentResourceManager(GetType(frmSplash)).GetObject("$this.BackgroundImage"), Image)

        Dim mainItems() As LabelItem = {oItemResume, oItemResetCampaignProgression, oItemSavePlayerSettings, oItemLoadPlayerSettings, oItemCredits, oItemDatabase, oItemInstructions, oItemOptions, oItemAbout, oItemQuit}
        MenuItemsSettingsLabels.Clear()
        For i As Integer = 0 To mainItems.Length - 1
            MenuItemsSettingsLabels.Add(SetUpMenuItem(mainItems(i), GetMenuText(1001 + i), 18, 260, 365 + 27 * i))
        Next
        oItemInstructions.SetItemInfo(Database.QueryDataSet(MenuTextSql, New String() {"id", "1034"}))

        ' Top to bottom as HandleMouseClick tests them, from 320. The rows that only inform carry
        ' their text (UserTexts ID + 100) as ItemInfo; Players, LevelValue and Back have none.
        Dim infoItems() As LabelItem = {oItemOptionsInfoDefaults, oItemOptionsInfoAuthors, oItemOptionsInfoLanguages, oItemOptionsInfoSkins, oItemOptionsInfoPlayers, oItemOptionsInfoHelp, oItemOptionsInfoLocationValue, oItemOptionsInfoLevelValue, oItemOptionsInfoScoreValue, oItemOptionsInfoScoreDate, oItemOptionsInfoTips, oItemOptionsInfoPresentLong, oItemOptionsInfoPresentShort, oItemOptionsInfoPresentDate, oItemOptionsInfoPresentList, oItemOptionsInfoBack}
        MenuItemsOptionInfoSubLabels.Clear()
        For i As Integer = 0 To infoItems.Length - 1
            MenuItemsOptionInfoSubLabels.Add(SetUpMenuItem(infoItems(i), GetMenuText(1011 + i), 14, 520, 320 + 16 * i))
            Dim info As RecordSet = Database.QueryDataSet(MenuTextSql, New String() {"id", CStr(1111 + i)})
            If info.Tables(0).Rows.Count > 0 Then infoItems(i).SetItemInfo(info)
        Next
        ' These two have messages of their own.
        oItemOptionsInfoLanguages.SetText(MessageText.GetMessage(MessageText.MessageCode.Language))
        oItemOptionsInfoBack.SetText(MessageText.GetMessage(MessageText.MessageCode.Back))

        ' Each level shows the date of the player's database, where the game keeps its progress.
        vlLevels.Clear()
        For i As Integer = 0 To 14
            vlLevels.Add(SetUpMenuItem(New LabelItem, GetMenuText(1033) & " " & CStr(i + 1), 14, 520, 336 + 16 * i))
            vlLevels(i).SetSourceFile(New System.IO.FileInfo(AppHelpers.CombinePaths(cConfigDir, "usandthem.mdb")))
        Next

        vlCampaigns.Clear()
        For i As Integer = 0 To 2
            vlCampaigns.Add(SetUpMenuItem(New LabelItem, GetMenuText(1030 + i), 14, 520, 400 + 16 * i))
        Next

        Dim playItems() As LabelItem = {oItemPlayersPlayNew, oItemPlayersPlaySelect, oItemPlayersPlayLast}
        MenuItemsPlayersPlaySubLabels.Clear()
        For i As Integer = 0 To playItems.Length - 1
            MenuItemsPlayersPlaySubLabels.Add(SetUpMenuItem(playItems(i), GetMenuText(1027 + i), 14, 520, 368 + 16 * i))
        Next

        ' The players' names, from the same table the blocs' statistics name them from.
        Dim players As RecordSet = Database.QueryDataSet("SELECT Name FROM Player WHERE Number > 0 ORDER BY Number", Nothing)
        MenuItemsPlayersNameSubLabels.Clear()
        For i As Integer = 0 To players.Tables(0).Rows.Count - 1
            MenuItemsPlayersNameSubLabels.Add(SetUpMenuItem(New LabelItem, players.GetString("Name", i, 0, String.Empty), 14, 520, 368 + 16 * i))
        Next

        bMenuBgInitOk = True
    End Sub

#End Region

End Class

''' <summary>
''' One player as the code asks about it: GameState.Session is the human player, on the side chosen
''' at the start (GameState.ChosenSide), and GameState.Rules the opponent on the other side. The
''' decompiled code asks for that side under many names; they are aliases of GetPlayerSide.
''' </summary>
Public NotInheritable Class GameSession

    Private ReadOnly _isOpponent As Boolean

    Public Sub New(ByVal isOpponent As Boolean)
        _isOpponent = isOpponent
    End Sub

    Public Function GetPlayerSide() As GameState.PlayerSide
        If Not _isOpponent Then Return GameState.ChosenSide
        If GameState.ChosenSide = GameState.PlayerSide.Democratic Then Return GameState.PlayerSide.Autocratic
        Return GameState.PlayerSide.Democratic
    End Function

    ''' <summary>
    ''' The side's key in the database (its row of each side table): the side's number.
    ''' </summary>
    Public Function GetSideKey() As Integer
        Return CInt(GetPlayerSide())
    End Function

    ''' <summary>
    ''' The side's key as text, for the statements that quote it.
    ''' </summary>
    Public Function GetGameName() As String
        Return CStr(GetSideKey())
    End Function

    ''' <summary>
    ''' The side's row in the research budget table, whose rows have the IDs 0 and 1.
    ''' </summary>
    Public Function GetPlayerNumber() As Integer
        Return GetSideKey() - 1
    End Function

    Public Function GetSide() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function CurrentSide() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function GetCurrentPlayer() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function GetPlayerId() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function GetFaction() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function GetNationId() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

    Public Function GetNationType() As GameState.PlayerSide
        Return GetPlayerSide()
    End Function

End Class
