''' <summary>
''' The language screen, the hidden strings, the database layer and the record sets.
''' </summary>
Public Class DataTests
    Inherits DbTest

    Private Shared Function Texts() As String
        Return Database.ExecuteString("SELECT group_concat(UserText, '|') FROM UserTexts WHERE ID IN (1001, 1010)", Nothing)
    End Function

    <Fact>
    Public Sub LanguageChoiceCopiesItsTexts()
        Assert.True(IO.File.Exists(IO.Path.Combine(GameState.cConfigDir, "usandthem.mdb")))
        Click(Language.lblGerman)
        Assert.Equal("DE", GameState.language)
        Assert.Equal("Fortsetzen|Beenden", Texts())
        Click(New frmSelectLanguage().lblEnglish)
        Assert.Equal("EN", GameState.language)
        Assert.Equal("Resume|Quit", Texts())
    End Sub

    <Fact>
    Public Sub HiddenStringsKeepTheirIds()
        Assert.Equal("-820907441", StringTable.GetString(-820907441))
        Assert.Equal(StringTable.GetString(5), StringTable.GetString(5))
        Assert.Equal(StringTable.GetString(5), StringTable.GetText(5))
        Assert.NotEqual(StringTable.GetString(5), StringTable.GetString(6))
    End Sub

    <Fact>
    Public Sub CountersStopAtFloorAndCap()
        Const Row As String = "Name = 'MasterPlanAssassinationFunding'"
        Database.DecrementCounterFloored("Funding", "MasterPlan", Row, 25, 0)
        Assert.Equal(0, Funding("MasterPlanAssassinationFunding"))
        Database.IncrementCounterCapped("Funding", "MasterPlan", Row, 70, 100)
        Database.IncrementCounterCapped("Funding", "MasterPlan", Row, 70, 100)
        Assert.Equal(100, Funding("MasterPlanAssassinationFunding"))
        Assert.Equal(15, Funding("MasterPlanRevolutionFunding"))
    End Sub

    ''' <summary>
    ''' SQL that is a hidden id fails as Access would; a failed transaction is rolled back, so the
    ''' next write still goes through.
    ''' </summary>
    <Fact>
    Public Sub HiddenSqlThrowsAndLeavesTheConnectionUsable()
        Assert.ThrowsAny(Of Exception)(Function() Database.ExecuteInt(StringTable.GetString(-820953796) & "1", Nothing))
        Assert.ThrowsAny(Of Exception)(Sub() Database.ExecuteProcedure(StringTable.GetString(-820942332)))
        Assert.ThrowsAny(Of Exception)(Sub() Database.ExecuteInTransaction(StringTable.GetString(-820953147), Nothing))
        Database.ExecuteInTransaction("UPDATE MasterPlan SET Funding = 40 WHERE Name = 'MasterPlanMilitaryFunding'", Nothing)
        Assert.Equal(40, Funding("MasterPlanMilitaryFunding"))
    End Sub

    <Fact>
    Public Sub EmptyCellGivesTheDefault()
        Dim rs As RecordSet = Database.QueryDataSet("SELECT NULL AS A", Nothing)
        Assert.Equal(7, rs.GetIntOrDefault("A", 0, 0, 7))
        Assert.Equal("x", rs.GetStringOrDefault("A", 0, 0, "x"))
        Assert.Equal(2.5, rs.GetDoubleValue("A", 0, 0, 2.5))
    End Sub

    ''' <summary>
    ''' The bloc screen's Load reads its charts from saved queries 5 to 10: maxima, values, names.
    ''' Without its logo the screen still paints both charts, down to player 10's yellow bar, and
    ''' raises no box (one raised from Paint comes back each time it is closed).
    ''' </summary>
    <Fact>
    Public Sub BlocChartsComeFromSavedQueries()
        Assert.Equal(1200, Database.FillProcedureDataSet("8", New String() {}).GetValue("VAL_PLAYER01", 0, 0, 0.0))
        Assert.Equal(1100, Database.FillProcedureDataSet("7", New String() {}).GetValue("VAL_PLAYER10", 0, 0, 0.0))
        Assert.Equal(2000, Database.FillProcedureDataSet("6", New String() {}).GetValue("MAX_PLAYER01", 0, 0, 0.0))
        Assert.Equal(2000, Database.FillProcedureDataSet("5", New String() {}).GetValue("MAX_PLAYER10", 0, 0, 0.0))
        Assert.Equal("Player 10", Database.FillProcedureDataSet("10", New String() {}).GetInfo("PLAYER", 10, 0, String.Empty))
        Dim screen As New frmBlocksInfo()
        Raise(screen, "OnLoad", EventArgs.Empty)
        GetType(frmBlocksInfo).GetField("imgLogo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(screen, Nothing)
        Dim boxes As Integer = 0
        Dim closeBoxes As EventHandler = Sub(sender As Object, e As EventArgs)
                                             For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                                 boxes += 1
                                                 box.Close()
                                             Next
                                         End Sub
        AddHandler Application.Idle, closeBoxes
        Using picture As New Bitmap(1024, 768), g As Graphics = Graphics.FromImage(picture)
            Raise(screen, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, 1024, 768)))
            RemoveHandler Application.Idle, closeBoxes
            Assert.Equal(0, boxes)
            Assert.Equal(Color.Yellow.ToArgb(), picture.GetPixel(885, 669).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' A bloc symbol closes the statistics screen as the game screen opens it (the default
    ''' instance): the blocs screen its click is handed to is this same screen, so the click is not
    ''' handed on to itself again.
    ''' </summary>
    <Fact>
    Public Sub BlocSymbolClosesTheStatisticsScreen()
        Dim screen As frmBlocksInfo = Global.UsAndThem.My.MyProject.Forms.frmBlocksInfo
        screen.Show()
        Click(screen.lblCapitalistSymbol)
        Assert.True(screen.IsDisposed)
    End Sub

End Class
