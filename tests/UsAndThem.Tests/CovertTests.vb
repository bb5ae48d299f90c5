Imports System.Reflection

''' <summary>
''' The unit and leader pages of the game screen, their choice labels and the covert-action dialogs
''' the choices open. Private members of frmGame are reached by reflection.
''' </summary>
Public Class CovertTests
    Inherits DbTest

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    ''' <summary>
    ''' One row of named values, as the screen leaves the acting and target records.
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

    ''' <summary>
    ''' Runs code that opens modal dialogs and answers each, in order, once it shows: Application's
    ''' Idle event is raised inside the dialog's own message loop.
    ''' </summary>
    Private Shared Sub Answering(ByVal code As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New List(Of Form)
        Dim onIdle As EventHandler =
            Sub(sender As Object, e As EventArgs)
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If open.Visible AndAlso open.Modal AndAlso Not answered.Contains(open) AndAlso pending.Count > 0 Then
                        answered.Add(open)
                        pending.Dequeue()(open)
                    End If
                Next
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            code()
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
        Assert.Empty(pending)
    End Sub

    ''' <summary>
    ''' A unit's choice label carries the name its option dispatches on: a click arms the pick the
    ''' option needs, with the selected unit as the acting record.
    ''' </summary>
    <Theory>
    <InlineData(GameState.OptionId.Option1, "_canSelectAlly", "Arrest")>
    <InlineData(GameState.OptionId.Option2, "_assassinationMode", "Assassinate")>
    <InlineData(GameState.OptionId.Option3, "_canSelectRival", "Bribe")>
    Public Sub ChoiceLabelArmsItsPick(ByVal choice As GameState.OptionId, ByVal pick As String, ByVal text As String)
        Dim f As New frmGame()
        f.kryptonNavigator1.SelectedPage = f.pagUnits
        Invoke(f, "CreateChoiceLabel", choice, GameState.PlayerSide.Democratic, GameState.PlayerSide.Democratic)
        Dim label As Label = CType(Field(f, "_countryLabels"), List(Of Label)).Single()
        Assert.Equal(text, label.Text)
        Assert.Same(f.pagUnits, label.Parent)
        Dim unit As New PictureBox() With {.Tag = Record("ID", 7)}
        Invoke(f, "SetSelectedUnit", unit)
        Click(label)
        Assert.True(CBool(Field(f, pick)))
        Assert.Same(unit.Tag, GameState.GameVariables)
    End Sub

    ''' <summary>
    ''' A leader's portrait selects the leader and opens the leader page with its first caption. The
    ''' record carries only the side field the page reads first (under its hidden name), so the page
    ''' stops at the next field, the leader's name.
    ''' </summary>
    <Fact>
    Public Sub LeaderPortraitOpensTheLeaderPage()
        Dim f As New frmGame()
        f.picKissinger.Image = New Bitmap(40, 40)
        f.picKissinger.Tag = Record(StringTable.GetString(-820917622), 2)
        Assert.ThrowsAny(Of Exception)(Sub() Click(f.picKissinger))
        Assert.Same(f.picKissinger, Invoke(f, "GetSelectedUnit"))
        Assert.Same(f.pagHeroes, f.kryptonNavigator1.SelectedPage)
        Assert.Same(f.picKissinger.Image, f.picHeroImage.Image)
        Assert.Equal("Ability", f.lblHeroName.Text)
    End Sub

    ''' <summary>
    ''' The arrest dialog's arrows step the amount by 50,000 up to the caller's maximum and show
    ''' the chance it buys; an amount the caller sets is kept; Enter proceeds and Escape cancels.
    ''' The OK dialog shows its caller's message.
    ''' </summary>
    <Fact>
    Public Sub ArrestDialogArrowsRaiseTheChance()
        Global.UsAndThem.My.MyProject.Forms.frmGame.SelectedCountry = New Country("2", "B", GameState.PlayerSide.Autocratic)
        GameState.TargetVariables = Record("authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", 0)
        GameState.GameVariables = Record("arrester_will", 0, "authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", 0, "power", 80)
        Dim d As New frmMoneyAllocationForArrestDialog() With {.MaxValue = 100000}
        Click(d.picRightArrow)
        Assert.Equal("50 000 рублей", d.lblValue.Text.Trim())
        ' 20 for equal authority, 1 per 50,000, plus 1 for unchanged corruption.
        Assert.Equal("Chance of success: 22%", d.lblProbability.Text)
        Click(d.picRightArrow)
        Click(d.picRightArrow)
        Assert.Equal(100000, d.Value)
        Assert.Equal("Chance of success: 23%", d.lblProbability.Text)
        d.Value = 50000
        Assert.Equal(50000, d.Value)
        Raise(d, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal(DialogResult.OK, d.DialogResult)
        Dim cancelled As New frmMoneyAllocationForArrestDialog()
        Raise(cancelled, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal(DialogResult.Cancel, cancelled.DialogResult)
        Dim shown As String = Nothing
        Dim message As New frmMoneyAllocationForArrestDialog()
        Answering(Sub() message.CreateOKDialog("Not enough money."),
                  Sub(box As Form)
                      shown = message.lblMessage.Text
                      Click(message.lblProceed)
                  End Sub)
        Assert.Equal("Not enough money.", shown)
    End Sub

    ''' <summary>
    ''' A bribe the player's money can't pay is refused with a message and nothing written; the
    ''' confirmed bribe ends the rival pick. The screen's re-click then stops at its hidden map
    ''' position.
    ''' </summary>
    <Fact>
    Public Sub BribeBeyondTheMoneyIsRefused()
        Dim f As New frmGame()
        f.SelectedCountry = New Country("2", "B", GameState.PlayerSide.Autocratic)
        GameState.GameVariables = Record("CountTotal", 3, "UnitsAntiSpyChanceImprovement", 2)
        Dim target As RecordSet = Record("CountTotal", 4, "CountryId", 2, "BonusAntiSpyChanceImprovement", 1, "UnitsAntiSpyChanceImprovement", 1, "ThiefSkillInCombat", 4, "SpyDifficulty", 80)
        f.GetType().GetField("_canSelectRival", Flags).SetValue(f, True)
        Dim question As String = Nothing
        Dim refusal As String() = Nothing
        Answering(Sub() Assert.ThrowsAny(Of Exception)(Sub() Invoke(f, "ShowBribeDialog", target)),
                  Sub(d As Form)
                      question = CType(d, frmMoneyAllocationForBribeDialog).lblProbability.Text
                      Click(CType(d, frmMoneyAllocationForBribeDialog).lblProceed)
                  End Sub,
                  Sub(d As Form)
                      Dim small As frmDialogSmall2 = CType(d, frmDialogSmall2)
                      refusal = {small.lblTitle.Text, small.lblBody.Text, small.lblButton.Text}
                      Click(small.lblButton)
                  End Sub)
        ' (1 + 1) * 600 * (4 ^ 1.5 / 2) * (80 / 80) + 120000, against the 5,000 the side has.
        Assert.Equal("Pay 124800 to bribe this unit?", question)
        Assert.Equal({"Bribe", "Not enough money.", "OK"}, refusal)
        Assert.False(CBool(Field(f, "_canSelectRival")))
    End Sub

    ''' <summary>
    ''' A confirmed arrest rolls 1 to 100 against the dialog's chance: at 100 it always takes the
    ''' success branch, below 1 always the failure branch. Each branch stops at its first write, a
    ''' statement the decompilation left as plain words, which tells the two apart.
    ''' </summary>
    <Theory>
    <InlineData(400, 0, """=""")>
    <InlineData(0, 1, """DO""")>
    Public Sub ArrestRollFollowsTheChance(ByVal power As Integer, ByVal baseCorruption As Integer, ByVal firstWrite As String)
        Dim f As New frmGame()
        f.SelectedCountry = New Country("2", "B", GameState.PlayerSide.Autocratic)
        Global.UsAndThem.My.MyProject.Forms.frmGame.SelectedCountry = f.SelectedCountry
        GameState.GameVariables = Record("CountTotal", 3, "arrester_will", 0, "authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", 0, "power", power)
        Dim target As RecordSet = Record("CountTotal", 4, "CountryId", 2, "authority_us", 10, "authority_opposition", 10, "authority_them", 10, "corruption_level", baseCorruption)
        Dim chance As Double
        Dim failure As Exception = Nothing
        Answering(Sub() failure = Assert.ThrowsAny(Of Exception)(Sub() Invoke(f, "ShowArrestDialog", target)),
                  Sub(d As Form)
                      chance = CType(d, frmMoneyAllocationForArrestDialog).CurrentProbability
                      Click(CType(d, frmMoneyAllocationForArrestDialog).lblProceed)
                  End Sub)
        Assert.True(If(power > 0, chance >= 100, chance < 1))
        Assert.Equal(7, CInt(Field(f, "_currentPhase")))
        Assert.Contains("near " & firstWrite, failure.InnerException.Message)
    End Sub

End Class
