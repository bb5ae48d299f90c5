''' <summary>
''' A handle on the research screen's tech-units bar: a small picture label the player drags along
''' its track. It can be locked; the screen then ignores drags on it and passes it over when it
''' rebalances the other shares.
''' </summary>
Public Class AllocationSlider
    Inherits System.Windows.Forms.Label

    Private _locked As Boolean

    ''' <summary>
    ''' True while the share is locked.
    ''' </summary>
    Public Function GetChecked() As Boolean
        Return _locked
    End Function

    Public Sub SetChecked(ByVal value As Boolean)
        _locked = value
    End Sub

    ''' <summary>
    ''' The lock under the name the rebalancing code reads: the same as GetChecked.
    ''' </summary>
    Public Function IsLocked() As Boolean
        Return GetChecked()
    End Function

End Class
