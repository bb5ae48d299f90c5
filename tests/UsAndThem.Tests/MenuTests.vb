Imports System.Reflection

''' <summary>
''' The main menu's rows, the console's settings and the player settings file, through frmMenu's
''' and frmConsole's own handlers.
''' </summary>
Public Class MenuTests
    Inherits DbTest

    Private ReadOnly Menu As frmMenu

    ''' <summary>
    ''' Builds the menu and joins its rows as frmMenu's Load does; Load itself calls user32, so the
    ''' join runs on its own. The rows are shared, so the last test's handlers are dropped first.
    ''' </summary>
    Public Sub New()
        For Each field As FieldInfo In GetType(GameState).GetFields(BindingFlags.Public Or BindingFlags.Static)
            If field.FieldType Is GetType(LabelItem) AndAlso field.GetValue(Nothing) IsNot Nothing Then
                GetType(LabelItem).GetField("ChangedEvent", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(field.GetValue(Nothing), Nothing)
            End If
        Next
        GameState.vsQuitmenu = String.Empty
        GameState.BuildMenu()
        Menu = New frmMenu()
        GetType(frmMenu).GetMethod("JoinMenuItems", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Menu, Nothing)
    End Sub

    Private Sub ClickAt(ByVal x As Integer, ByVal y As Integer)
        Menu.HandleMouseClick(Nothing, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    <Fact>
    Public Sub RowsOpenTheirSubMenus()
        ClickAt(300, 560) 'Options
        Assert.Equal(StringTable.GetString(-820945131), GameState.vsQuitmenu)
        ClickAt(530, 390) 'info: Players
        Assert.Equal(StringTable.GetString(-820945060), GameState.vsQuitmenu)
    End Sub

    <Fact>
    Public Sub ConsoleSetsVolumeOnlyForGoodValues()
        Dim console As New frmConsole()
        GameState.Mode = GameState.ModeState.Normal
        console.txtCommand.Text = "volume = 50"
        Raise(console.txtCommand, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(GameState.ModeState.Normal, GameState.Mode)
        Assert.Equal(String.Empty, console.txtCommand.Text)
        console.txtCommand.Text = "volume = low"
        Raise(console.txtCommand, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(GameState.ModeState.Low, GameState.Mode)
        GameState.Mode = GameState.ModeState.Normal
        console.Dispose()
    End Sub

    <Fact>
    Public Sub SavedSettingsLoadBack()
        GameState.Mode = GameState.ModeState.Lowest
        ClickAt(300, 430) 'Save player settings
        GameState.Mode = GameState.ModeState.Normal
        ClickAt(300, 450) 'Load player settings
        Assert.Equal(GameState.ModeState.Lowest, GameState.Mode)
        GameState.Mode = GameState.ModeState.Normal
    End Sub
End Class
