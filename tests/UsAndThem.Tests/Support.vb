Imports System.Reflection

''' <summary>
''' Raises a control's own events (Load, Click, MouseDown ...) through its protected On* method, so
''' the program's Handles clauses run as they do when the player acts.
''' </summary>
Friend Module Ui
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    Sub Click(ByVal target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub
End Module

''' <summary>
''' A test on its own copy of the bundled database: the language screen's Load copies it into a new
''' GameState.cConfigDir and connects, as when the game starts.
''' </summary>
Public MustInherit Class DbTest
    Implements IDisposable

    Protected ReadOnly Language As New frmSelectLanguage()

    Protected Sub New()
        GameState.cConfigDir = IO.Path.Combine(IO.Path.GetTempPath(), "UsAndThem.Tests", Guid.NewGuid().ToString("N"))
        Raise(Language, "OnLoad", EventArgs.Empty)
    End Sub

    Protected Shared Function Funding(ByVal name As String) As Integer
        Return Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = '" & name & "'", Nothing)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Language.Dispose()
        IO.Directory.Delete(GameState.cConfigDir, True)
    End Sub
End Class
