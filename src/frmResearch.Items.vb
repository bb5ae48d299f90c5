' Drives the research screen's percentage sliders, its clickable research items and three lock
' toggles. The sliders form two rows of three handles. DistributeScore sets one handle's
' percentage from _hoverLabel's position and lowers the others when the row total goes past 100.
' To do this it walks the row through GetCurrentLabel, which advances the shared _activeLabel
' field, and uses GetLabelByName to map a handle to the label that shows its percentage. A
' mouse-down on the panel finds the item under the click and passes it to the detail view and the
' database.
Partial Public Class frmResearch
    Inherits System.Windows.Forms.Form

    Private Sub DistributeScore(ByVal sender4Elements As Label, ByVal nextElement As Label, ByVal previousElement As Label)

        ' The percentage comes from the hover label's offset within the row, rounded by CInt. For
        ' example, Left 250 with _currentRow 30 gives 220 / 2.2 = 100.
        Dim Neutral As Integer = CInt((_hoverLabel.Left - _currentRow) / 2.2)
        Dim CurrentNext As Integer = CInt((Me.GetLabelByName(nextElement).Text.Replace("%", String.Empty)))
        Dim CurrentPrev As Integer = CInt((Me.GetLabelByName(previousElement).Text.Replace("%", String.Empty)))
        ' The two neighbour values are only used to measure the overflow; the corrections below go
        ' to labels found by walking from _activeLabel.
        Dim total As Integer = Neutral + CurrentNext + CurrentPrev

        If total > 100 Then
            'we passed a hundred,  need Correction
            Dim Deficit As Integer = 100 - total
            ' Deficit is negative here, and an overflow of exactly one is taken off a single label
            ' instead of being split.
            If Deficit = -1 Then

                ' Each GetCurrentLabel call moves _activeLabel one step around the row, and the
                ' second call skips the sender so the correction lands on another handle.
                _activeLabel = Me.GetCurrentLabel
                If _activeLabel.Name = sender4Elements.Name Then
                    _activeLabel = Me.GetCurrentLabel
                End If
                Me.GetLabelByName(_activeLabel).Text = CInt(Me.GetLabelByName(_activeLabel).Text.Replace("%", String.Empty)) - 1 & "%"
            Else
                'Even or Uneven
                If Deficit Mod 2 = 0 Then
                    'Even
                    CurrentNext = Deficit \ 2
                    CurrentPrev = Deficit \ 2
                Else
                    'Uneven
                    CurrentNext = Deficit \ 2
                    ' Integer division truncates toward zero, so an odd deficit gives its extra
                    ' unit to the second label. A total of 115 gives Deficit -15, CurrentNext -7
                    ' and CurrentPrev -8, which still sum to -15.
                    CurrentPrev = (Deficit \ 2) - 1
                End If
                _activeLabel = Me.GetCurrentLabel
                If _activeLabel.Name = sender4Elements.Name Then
                    _activeLabel = Me.GetCurrentLabel
                End If
                ' Adding these negative shares lowers the labels, and the second walk below moves
                ' on from the label just changed.
                Me.GetLabelByName(_activeLabel).Text = CInt(Me.GetLabelByName(_activeLabel).Text.Replace("%", String.Empty)) + CurrentNext & "%"
                _activeLabel = Me.GetCurrentLabel
                If _activeLabel.Name = sender4Elements.Name Then
                    _activeLabel = Me.GetCurrentLabel
                End If
                Me.GetLabelByName(_activeLabel).Text = CInt(Me.GetLabelByName(_activeLabel).Text.Replace("%", String.Empty)) + CurrentPrev & "%"
            End If
        End If
        ' The sender's label is set last, whether or not a correction ran.
        Me.GetLabelByName(sender4Elements).Text = Neutral & "%"
    End Sub

    ''' <summary>
    ''' Maps a row handle to the label that shows its percentage; any other name falls through to
    ''' Nothing.
    ''' </summary>
    Private Function GetLabelByName(ByVal LabelName As Label) As Label
        Select Case LabelName.Name
            Case GetWonderLabel().Name : Return GetWonderMeasureLabel()
            Case GetTechLabel().Name : Return GetTechMeasureLabel()
            Case GetStateLabel().Name : Return GetStateMeasureLabel()
            Case GetPtLabel().Name : Return GetPtMeasureLabel()
            Case GetStateBackgroundLabel().Name : Return GetStateBackgroundMeasureLabel()
            Case GetWonderBackgroundLabel().Name : Return GetWonderBackgroundMeasureLabel()
            Case Else
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' This returns the handle after _activeLabel in its row, cycling through the row's three
    ''' handles, or Nothing for other names. It throws if _activeLabel is Nothing.
    ''' </summary>
    Private Function GetCurrentLabel() As Label
        Select Case Me._activeLabel.Name
            Case GetWonderLabel().Name : Return GetTechLabel()
            Case GetTechLabel().Name : Return GetStateLabel()
            Case GetStateLabel().Name : Return GetWonderLabel()
            Case GetPtLabel().Name : Return GetStateBackgroundLabel()
            Case GetStateBackgroundLabel().Name : Return GetWonderBackgroundLabel()
            Case GetWonderBackgroundLabel().Name : Return GetPtLabel()
            Case Else
        End Select
        Return Nothing
    End Function

    Private Sub OnMouseDownItem(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlDevices.MouseDown

        ' Items are hit-tested by vertical band only, from each item's Y down _escapeKeyCode
        ' pixels; the first matching band wins and the loop stops.
        For x As Integer = 0 To GetResearchItems().Count - 1
            If e.Y >= Me.GetResearchItems()(x).GetLocation().Y Then
                If e.Y <= Me.GetResearchItems()(x).GetLocation().Y + _escapeKeyCode Then
                    AppHelpers.StartPlayback()
                    Dim ArchiveFile As RecordSet = GetResearchItems()(x).GetItemInfo()
                    Me.ShowCategoryDetails(ArchiveFile)
                    ' Clears the overlay entry first, then sets the general entry to the item's
                    ' Name, or to an empty string when the item has none.
                    Database.ExecuteInTransaction("showGeneralSide" & Me._categoryValue & "&Overlay=", Nothing)
                    Database.ExecuteInTransaction("showGeneralSide" & Me._categoryValue & "&General=" & DataSetValues.GetStringOrDefault(ArchiveFile, "Name", 0, 0, String.Empty), Nothing)
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub OnPaintItems(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlDevices.Paint
        For Each obj As LabelItem In Me.GetResearchItems()
            ' A failure while drawing one item is shown in a message box, and painting continues
            ' with the remaining items.
            Try
                obj.DrawText(e, False, 3, 3)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Flips the slider's checked state and shows GetPictureBox2's image when checked or
    ''' GetPictureBox1's when unchecked; the two handlers below follow the same pattern.
    ''' </summary>
    Private Sub ToggleOption1(ByVal sender As Object, ByVal e As EventArgs) Handles picSpaceRaceLock.Click

        AppHelpers.StartPlayback()
        If lblSpaceRaceTechnologySlider.GetChecked() Then
            lblSpaceRaceTechnologySlider.SetChecked(False)
            GetPictureBox5.Image = GetPictureBox1.Image
        Else
            lblSpaceRaceTechnologySlider.SetChecked(True)
            GetPictureBox5.Image = GetPictureBox2.Image
        End If

    End Sub

    Private Sub ToggleOption2(ByVal sender As Object, ByVal e As EventArgs) Handles picNuclearLock.Click

        AppHelpers.StartPlayback()
        If lblNuclearWeaponsTechnologySlider.GetChecked() Then
            lblNuclearWeaponsTechnologySlider.SetChecked(False)
            GetPictureBox4.Image = GetPictureBox1.Image
        Else
            lblNuclearWeaponsTechnologySlider.SetChecked(True)
            GetPictureBox4.Image = GetPictureBox2.Image
        End If

    End Sub

    Private Sub ToggleOption3(ByVal sender As Object, ByVal e As EventArgs) Handles picDevicesLock.Click

        AppHelpers.StartPlayback()
        If lblDevicesTechnologySlider.GetChecked() Then
            lblDevicesTechnologySlider.SetChecked(False)
            GetPictureBox3.Image = GetPictureBox1.Image
        Else
            lblDevicesTechnologySlider.SetChecked(True)
            GetPictureBox3.Image = GetPictureBox2.Image
        End If

    End Sub

End Class
