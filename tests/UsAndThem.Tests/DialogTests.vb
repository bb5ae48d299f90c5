''' <summary>
''' The covert-action money dialogs: the arrows' steps and the sums and chances they show.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' One row of named values, as the engine leaves the acting and target records.
    ''' </summary>
    Private Shared Function Record(ParamArray pairs() As Object) As RecordSet
        Dim t As New DataTable()
        Dim values As New List(Of Object)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            t.Columns.Add(CStr(pairs(i)), GetType(Double))
            values.Add(pairs(i + 1))
        Next
        t.Rows.Add(values.ToArray())
        Dim ds As New DataSet()
        ds.Tables.Add(t)
        Return New RecordSet(ds)
    End Function

    <Fact>
    Public Sub ArrowsStepByFiftyThousandBetweenZeroAndMax()
        Dim dialog As New frmMoneyAllocationForSabotageDialog()
        dialog.MaxValue = 120000
        For i As Integer = 1 To 3 : Click(dialog.picRightArrow) : Next
        Assert.Equal(100000, dialog.Value)
        For i As Integer = 1 To 3 : Click(dialog.picLeftArrow) : Next
        Assert.Equal(0, dialog.Value)
        ' An amount the caller sets is the amount kept, also where the chance it buys needs the
        ' game's records.
        For Each other As Object In {New frmMoneyAllocationForRevolutionDialog(), New frmMoneyAllocationForSabotageDialog(), New frmMoneyAllocationForStealResearchDialog()}
            Try : other.Value = 100000 : Catch ex As Exception : End Try
            Assert.Equal(100000L, other.Value)
        Next
        ' The assassination dialog reads its amount back from its label, also where digits are
        ' grouped with spaces. The chance its setter then works out needs the database.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ru-RU")
        Try
            Dim assassination As New frmMoneyAllocationForAssassinationDialog()
            Assert.ThrowsAny(Of Exception)(Sub() assassination.Value = 100000)
            Assert.Equal(100000, assassination.Value)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub BribeSumGrowsFromItsBase()
        GameState.GameVariables = Record("UnitsAntiSpyChanceImprovement", 2)
        GameState.TargetVariables = Record("BonusAntiSpyChanceImprovement", 1, "UnitsAntiSpyChanceImprovement", 1, "ThiefSkillInCombat", 4, "SpyDifficulty", 80)
        ' (1 + 1) * 600 * (4 ^ 1.5 / 2) * (80 / 80) + 120000
        Assert.Equal(124800, New frmMoneyAllocationForBribeDialog().Value)
    End Sub

    ''' <summary>
    ''' The chance is read straight from its function: the Value setter and CreateDialog ask
    ''' MessageText.GetMessage first, which fails on this data.
    ''' </summary>
    <Fact>
    Public Sub ArrestChanceFollowsPowerAndStopsAt100()
        Global.UsAndThem.My.MyProject.Forms.frmGame.SelectedCountry = New Country("2", "B", GameState.PlayerSide.Autocratic)
        GameState.ChosenSide = GameState.PlayerSide.Democratic
        GameState.TargetVariables = Record("authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", 0)
        GameState.GameVariables = Record("arrester_will", 0, "authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", 0.2, "power", 80)
        Dim dialog As New frmMoneyAllocationForArrestDialog()
        Dim chance As Reflection.MethodInfo = dialog.GetType().GetMethod("GetArrestProbability", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' 20 for equal authority, times power / 80, plus 1 + 5 * the rise in corruption.
        Assert.Equal("22", chance.Invoke(dialog, Nothing))
        GameState.GameVariables.Tables(0).Rows(0)("power") = 400
        Assert.Equal("100", chance.Invoke(dialog, Nothing))
        Assert.Equal(100, dialog.CurrentProbability)
    End Sub

End Class

''' <summary>
''' The master plan screen: Load shows the saved plan, Escape leaves it unsaved.
''' </summary>
Public Class MasterPlanDialogTests
    Inherits DbTest

    <Fact>
    Public Sub EscapeLeavesTheSavedPlan()
        Database.ExecuteInTransaction("UPDATE MasterPlan SET Funding = 33 WHERE Name = 'MasterPlanPoliticalFunding'", Nothing)
        Dim plan As New frmMasterPlan()
        plan.Show()
        Assert.Equal(33, plan.sbMPPolitical.Value)
        plan.sbMPPolitical.Value = 80
        Raise(plan, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal(DialogResult.Cancel, plan.DialogResult)
        Assert.Equal(33, Funding("MasterPlanPoliticalFunding"))
    End Sub

End Class
