Imports System.Reflection

''' <summary>
''' The game screen's keys and map clicks, raised as the player raises them.
''' </summary>
Public Class GameScreenTests
    Inherits DbTest

    Private ReadOnly Game As New frmGame()

    Private Sub Key(ByVal code As Keys)
        Raise(Game, "OnKeyUp", New KeyEventArgs(code))
    End Sub

    <Fact>
    Public Sub EscapeLeavesForTheMenu()
        GameState.IsExiting = False
        Key(Keys.Escape)
        Assert.True(GameState.IsExiting)
        Assert.True(Global.UsAndThem.My.MyProject.Forms.frmMenu.Visible)
        Global.UsAndThem.My.MyProject.Forms.frmMenu.Hide()
    End Sub

    <Fact>
    Public Sub PageKeysShowTheirPages()
        Dim pages As New Dictionary(Of Keys, ComponentFactory.Krypton.Navigator.KryptonPage) From {
            {Keys.C, Game.pagCountries}, {Keys.U, Game.pagUnits}, {Keys.N, Game.pagNetworks}, {Keys.B, Game.pagOrderUnits}, {Keys.P, Game.pagForcePool}}
        For Each page As KeyValuePair(Of Keys, ComponentFactory.Krypton.Navigator.KryptonPage) In pages
            Key(page.Key)
            Assert.Same(page.Value, Game.kryptonNavigator1.SelectedPage)
        Next
    End Sub

    ''' <summary>
    ''' Below the map there is no pixel to read: the click ends like one right of the map.
    ''' </summary>
    <Fact>
    Public Sub MapClickBelowTheMapStopsTheTimer()
        GameState.SetToolbar(New ToolbarControl())
        Game.timer1.Enabled = True
        Raise(Game, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 100, GameState.MainMap.Height + 60, 0))
        Assert.False(Game.timer1.Enabled)
    End Sub

    ''' <summary>
    ''' The refresh after the engine or a screen has written (GameStatusUpdate, key F's second step)
    ''' fills the info bar with the player's side's figures.
    ''' </summary>
    <Fact>
    Public Sub RefreshShowsThePlayersFiguresInTheInfoBar()
        GetType(frmGame).GetMethod("GameStatusUpdate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Game, New Object() {Nothing, EventArgs.Empty})
        Assert.Equal("Politics: 60", Game.lblInfobarMoney.Text)
        Assert.Equal("Intelligence: 4", Game.lblInfobarTechnologyUnits.Text)
    End Sub

End Class
