''' <summary>
''' The research screen's budget sliders and the master plan screen.
''' </summary>
Public Class ScreenTests
    Inherits DbTest

    ''' <summary>
    ''' Drags a research slider to a share of its 220-pixel track and lets go. The release then
    ''' writes the six shares with hidden SQL, which fails after the rebalancing.
    ''' </summary>
    Private Shared Sub Drag(ByVal slider As Label, ByVal percent As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        Raise(slider, "OnMouseDown", e)
        slider.Left = 80 + CInt(percent * 2.2)
        Assert.ThrowsAny(Of Exception)(Sub() Raise(slider, "OnMouseUp", e))
    End Sub

    <Fact>
    Public Sub ResearchSharesRebalanceAroundLocks()
        Dim f As New frmResearch()
        Dim space As Label = f.lblSpaceRaceTechnologyValue, nuclear As Label = f.lblNuclearWeaponsTechnologyValue, devices As Label = f.lblDevicesTechnologyValue
        space.Text = "30%" : nuclear.Text = "40%" : devices.Text = "30%"
        ' No lock: the rest is split, the odd point to the second.
        Drag(f.lblSpaceRaceTechnologySlider, 45)
        Assert.Equal({"45%", "27%", "28%"}, {space.Text, nuclear.Text, devices.Text})
        ' Nuclear locked: devices takes up the change, down to 0, and the drag is capped.
        Click(f.picNuclearLock)
        nuclear.Text = "40%"
        Drag(f.lblSpaceRaceTechnologySlider, 20)
        Assert.Equal({"40%", "40%"}, {nuclear.Text, devices.Text})
        Drag(f.lblSpaceRaceTechnologySlider, 70)
        Assert.Equal({"60%", "40%", "0%"}, {space.Text, nuclear.Text, devices.Text})
        ' Both others locked: the dragged share is what they leave.
        Click(f.picDevicesLock)
        devices.Text = "25%"
        Drag(f.lblSpaceRaceTechnologySlider, 90)
        Assert.Equal("35%", space.Text)
    End Sub

    ''' <summary>
    ''' Continue writes each slider to its own row, read back with Load's statement.
    ''' </summary>
    <Fact>
    Public Sub MasterPlanContinueSavesEachArea()
        Dim f As New frmMasterPlan()
        Dim sliders As PlanSlider() = {f.sbMPAssassination, f.sbMPRevolution, f.sbMPPolitical, f.sbMPResource, f.sbMPFinancial, f.sbMPMilitary, f.sbMPTechnology}
        Dim areas As String() = {"Assassination", "Revolution", "Political", "Resource", "Finance", "Military", "Technology"}
        For i As Integer = 0 To 6 : sliders(i).Value = 41 + i : Next
        Click(f.lblProceed)
        For i As Integer = 0 To 6
            Assert.Equal(41 + i, Funding("MasterPlan" & areas(i) & "Funding"))
        Next
    End Sub

End Class
