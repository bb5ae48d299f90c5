Imports System.Linq
Imports System.Reflection

''' <summary>
''' The end of a turn through frmGame's own members (Private ones by reflection): BeginGame's
''' Yes/No confirmation and the closing summary.
''' </summary>
Public Class TurnTests
    Inherits DbTest

    Private ReadOnly Game As New frmGame()

    Private Function CallGame(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(frmGame).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Game, args)
    End Function

    ''' <summary>
    ''' Watches for the end-turn dialog while a modal loop runs and hands it to answer, which reads
    ''' it and returns the label to click. The caller disposes the timer.
    ''' </summary>
    Private Shared Function AnswerWhenShown(ByVal answer As Func(Of frmEndTurnProceedDialog, Label)) As System.Windows.Forms.Timer
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As frmEndTurnProceedDialog = Application.OpenForms.OfType(Of frmEndTurnProceedDialog)().FirstOrDefault(Function(f) f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Click(answer(dialog))
                               End Sub
        timer.Start()
        Return timer
    End Function

    Private Function AskToEndTurn(ByVal answer As Func(Of frmEndTurnProceedDialog, Label)) As DialogResult
        Using AnswerWhenShown(answer)
            Return CType(CallGame("ShowEndTurnDialog"), DialogResult)
        End Using
    End Function

    ''' <summary>
    ''' No gives Cancel, on which BeginGame ends the turn before any step runs; Yes gives OK.
    ''' </summary>
    <Fact>
    Public Sub EndTurnDialogGivesCancelForNoAndOkForYes()
        Assert.Equal(DialogResult.Cancel, AskToEndTurn(Function(d) d.GetNoLabel()))
        Assert.Equal(DialogResult.OK, AskToEndTurn(Function(d) d.GetYesLabel()))
    End Sub

    ''' <summary>
    ''' The summary shows the info line alone with Yes moved to the middle; afterwards it selects the
    ''' home country again, whose map position is hidden SQL.
    ''' </summary>
    <Fact>
    Public Sub SummaryShowsTheInfoLineWithYesAlone()
        CType(CallGame("GetInfoLabel01"), Label).Text = "March 1962"
        Dim body As String = Nothing, noShown As Boolean = True, yesLeft As Integer
        Using AnswerWhenShown(Function(d)
                                  body = d.GetBodyLabel().Text
                                  noShown = d.GetNoLabel().Visible
                                  yesLeft = d.GetYesLabel().Left
                                  Return d.GetYesLabel()
                              End Function)
            Assert.ThrowsAny(Of Exception)(Sub() CallGame("ShowEndTurnSummary"))
        End Using
        Assert.Equal("March 1962", body)
        Assert.False(noShown)
        Assert.Equal(136, yesLeft)
    End Sub

End Class
