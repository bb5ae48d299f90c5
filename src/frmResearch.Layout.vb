' Builds the research screen, with one panel each for devices, nuclear weapons and the space race,
' from localized message texts and database queries chosen by the player's side. Load reparents
' the three panels to one spot and loads their images. It then sets side-specific keys, which
' PositionProgressLabels needs, and fills the progress sliders, section labels and flags before
' opening the saved category. Both section-text methods set _selectedPage and _pageStep to the row
' still being researched and show its estimate. The form closes by Escape or the back label, and
' F2 switches every open form between full screen and a window.
Partial Public Class frmResearch
    Inherits System.Windows.Forms.Form

#Region "Form Variables"

    ' A second set of names for designer fields of frmResearch.vb: each returns that field, so
    ' every control exists once.
    Friend ReadOnly Property _nuclearTitle2Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTitle2
        End Get
    End Property
    Friend ReadOnly Property _nuclearTechUnits2Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTechUnits2
        End Get
    End Property
    Friend ReadOnly Property _nuclearMonths2Label As System.Windows.Forms.Label
        Get
            Return lblNuclearMonths2
        End Get
    End Property
    Friend ReadOnly Property _nuclearTitle4Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTitle4
        End Get
    End Property
    Friend ReadOnly Property _nuclearTechUnits4Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTechUnits4
        End Get
    End Property
    Friend ReadOnly Property _nuclearMonths4Label As System.Windows.Forms.Label
        Get
            Return lblNuclearMonths4
        End Get
    End Property
    Friend ReadOnly Property _nuclearTitle5Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTitle5
        End Get
    End Property
    Friend ReadOnly Property _nuclearTechUnits5Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTechUnits5
        End Get
    End Property
    Friend ReadOnly Property _nuclearMonths5Label As System.Windows.Forms.Label
        Get
            Return lblNuclearMonths5
        End Get
    End Property
    Friend ReadOnly Property _nuclearTitle6Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTitle6
        End Get
    End Property
    Friend ReadOnly Property _nuclearTechUnits6Label As System.Windows.Forms.Label
        Get
            Return lblNuclearTechUnits6
        End Get
    End Property
    Friend ReadOnly Property _nuclearMonths6Label As System.Windows.Forms.Label
        Get
            Return lblNuclearMonths6
        End Get
    End Property
    Friend ReadOnly Property _usaFlagSmallLabel As System.Windows.Forms.Label
        Get
            Return lblUSAFlagSmall
        End Get
    End Property
    Friend ReadOnly Property _cccpFlagSmallLabel As System.Windows.Forms.Label
        Get
            Return lblCCCPFlagSmall
        End Get
    End Property
    Friend ReadOnly Property _nuclearWeaponsPanel As System.Windows.Forms.Panel
        Get
            Return pnlNuclearWeapons
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp5Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP5
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagUsa5Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagUSA5
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp6Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP6
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagUsa6Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagUSA6
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp4Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP4
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagUsa4Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagUSA4
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp1Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP1
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagUsa1Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagUSA1
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp2Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP2
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagUsa2Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagUSA2
        End Get
    End Property
    Friend ReadOnly Property _nuclearFlagCccp3Label As System.Windows.Forms.Label
        Get
            Return lblNuclearFlagCCCP3
        End Get
    End Property
    Friend ReadOnly Property _openPictureBox As System.Windows.Forms.PictureBox
        Get
            Return picOpen
        End Get
    End Property
    Friend ReadOnly Property _lockedPictureBox As System.Windows.Forms.PictureBox
        Get
            Return picLocked
        End Get
    End Property
    Friend ReadOnly Property _devicesLockPictureBox As System.Windows.Forms.PictureBox
        Get
            Return picDevicesLock
        End Get
    End Property
    Friend ReadOnly Property _nuclearLockPictureBox As System.Windows.Forms.PictureBox
        Get
            Return picNuclearLock
        End Get
    End Property
    Friend ReadOnly Property _spaceRaceLockPictureBox As System.Windows.Forms.PictureBox
        Get
            Return picSpaceRaceLock
        End Get
    End Property

    ''' <summary>
    ''' Private, unlike the Friend aliases above, so the list of LabelItem is reachable only from
    ''' inside frmResearch.
    ''' </summary>
    Private ReadOnly Property _researchItems As List(Of LabelItem)
        Get
            Return lblResearchItems
        End Get
    End Property

#End Region

    Private Sub OnFormClosingSaveState(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Clears the game form's flag before this form goes away; the back label and Escape both
        ' end up here, because each of them calls Close.
        My.Forms.frmGame.fShouldProcessMouseEnterInButtons = False

        ' The sound path is AppPath joined with the SoundTheme value turned to text and followed
        ' by a fixed name, so each theme number picks its own file.
        SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.AppPath, CStr(GameState.SoundTheme) & StringTable.GetString(-820907441)}), True)

        ' Sends code 1000 through this form's handle. The value differs from the one sent at the
        ' end of Load, so the other side can tell the two events apart.
        GameState.SendWindowMessage(Me.Handle.ToInt32, 1000, 589824)

    End Sub

    ''' <summary>
    ''' Wired to KeyUp, so it acts when the key is released. Keys other than Escape and F2 fall
    ''' through the Select and do nothing.
    ''' </summary>
    Private Sub OnKeyDownToggleFullscreen(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Dim frmForm As Form

        Select Case e.KeyCode

            ' Close raises FormClosing, so the closing sound and message in OnFormClosingSaveState
            ' run for Escape too.
            Case Keys.Escape : Me.Close()

            Case Keys.F2

                If GameState.IsFullScreen = True Then

                    ' Going back to a window gives a fixed dialog frame. The size adds the frame
                    ' to the 1024x768 client area: with a border width of 1 and a caption height
                    ' of 23, it is 1026 by 792. BorderSize.Width is used for both dimensions.
                    DisplaySettings.RestoreDisplayMode()

                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                    Me.MinimizeBox = True
                    Me.MaximizeBox = False
                    Me.Size = New Size(1024 + (SystemInformation.BorderSize.Width * 2), 768 + (SystemInformation.BorderSize.Width * 2) + (SystemInformation.CaptionHeight))

                Else

                    ' Going full screen removes the frame and both boxes, and makes the form
                    ' exactly 1024x768, with no border or caption to add.
                    DisplaySettings.ApplyTestMode()

                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    Me.MinimizeBox = False
                    Me.MaximizeBox = False
                    Me.Size = New Size(1024, 768)
                End If

                ' Centering happens before the loop, so every open form copies this form's final
                ' location.
                Me.CenterToScreen()

                ' Application.OpenForms includes this form, so it copies onto itself harmlessly.
                ' Every other window takes the same frame, size and position, which keeps all
                ' forms stacked exactly on top of each other.
                For Each frmForm In Application.OpenForms
                    frmForm.FormBorderStyle = Me.FormBorderStyle
                    frmForm.MinimizeBox = Me.MinimizeBox
                    frmForm.MaximizeBox = Me.MaximizeBox
                    frmForm.Size = New Size(Me.Size.Width, Me.Size.Height)
                    frmForm.Location = Me.Location
                Next

        End Select

    End Sub

    Private Sub OnFormLoadInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' UserPaint, OptimizedDoubleBuffer and AllPaintingInWmPaint together make WinForms paint
        ' through an off-screen buffer, which avoids flicker when the panels and labels are
        ' redrawn.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Dim dsActionMap As DataSet

        SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820952840)}), True)

        ' Layout stays suspended until after LoadPanelImages, so reparenting and moving the panels
        ' causes one layout pass instead of one per change.
        Me.SuspendLayout()

        AppHelpers.CopyFormSettings(Me)

        Me.lblDevices.Text = MessageText.GetMessage(MessageText.MessageCode.ResearchDevices)
        Me.lblNuclearWeapons.Text = MessageText.GetMessage(MessageText.MessageCode.ResearchNuclear)
        Me.lblSpaceRace.Text = MessageText.GetMessage(MessageText.MessageCode.ResearchSpaceRace)
        Me.lblClose.Text = MessageText.GetMessage(MessageText.MessageCode.Back)
        Me.lblTechnologyAllocated.Text = MessageText.GetMessage(MessageText.MessageCode.TechUnits)

        ' The four action labels take rows 0 to 3 of one column of this query, in order. By its
        ' name, GetStringOrDefault falls back to String.Empty when a row or value is missing.
        dsActionMap = Database.QueryDataSet(StringTable.GetString(-820952853), Nothing)

        Me.lblRSurveillance.Text = DataSetValues.GetStringOrDefault(dsActionMap, StringTable.GetString(-820952782), 0, 0, String.Empty)
        Me.lblRWeapons.Text = DataSetValues.GetStringOrDefault(dsActionMap, StringTable.GetString(-820952782), 1, 0, String.Empty)
        Me.lblRAssassination.Text = DataSetValues.GetStringOrDefault(dsActionMap, StringTable.GetString(-820952782), 2, 0, String.Empty)
        Me.lblRInterrogation.Text = DataSetValues.GetStringOrDefault(dsActionMap, StringTable.GetString(-820952782), 3, 0, String.Empty)

        ' All three panels get this form as parent at the same point (0, 66), so they overlap;
        ' which one the user sees is left to LoadCategory.
        With pnlDevices
            .Parent = Me
            .Left = 0
            .Top = 66
        End With

        With pnlNuclearWeapons
            .Parent = Me
            .Left = 0
            .Top = 66
        End With

        With pnlSpaceRace
            .Parent = Me
            .Left = 0
            .Top = 66
        End With

        LoadPanelImages()

        Me.ResumeLayout()

        ' These three fields must be set before PositionProgressLabels, because that method
        ' formats its summary query with _categoryValue.
        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cccp Then
            _selectedItemKey = StringTable.GetString(-820933349)
            _currentCategory = StringTable.GetString(-820952743)
            _categoryValue = StringTable.GetString(-820933361)
        Else
            _selectedItemKey = StringTable.GetString(-820933392)
            _currentCategory = StringTable.GetString(-820952759)
            _categoryValue = StringTable.GetString(-820933404)
        End If

        ' PositionProgressLabels calls ShowFirstEstimate and ShowSecondEstimate with the page
        ' values held at this point. The two section-text methods below then call them again for
        ' any row they find in progress.
        PositionProgressLabels()

        SetFirstSectionTexts()

        SetSecondSectionTexts()

        ' Each case passes the same category on to LoadCategory. A value outside these four loads
        ' no category.
        Select Case GameState.ResearchCategory

            Case GameState.Category.SpaceRace : Me.LoadCategory(GameState.Category.SpaceRace)
            Case GameState.Category.Overview : Me.LoadCategory(GameState.Category.Overview)
            Case GameState.Category.Devices : Me.LoadCategory(GameState.Category.Devices)
            Case GameState.Category.Nuclear : Me.LoadCategory(GameState.Category.Nuclear)

        End Select

        ' Same message code as on closing, but a different value; it is sent only after the whole
        ' form is filled in.
        GameState.SendWindowMessage(Me.Handle.ToInt32, 1000, 524288)

    End Sub

    Private Sub LoadPanelImages()

        ' With the handler, a failed image load shows a dialog and then continues with the next
        ' line, so one missing file leaves only that panel without a background. Each failing file
        ' raises its own dialog.
        On Error GoTo ErrorHandler

        Me.pnlPanels.BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820952711)}))
        Me.pnlDevices.BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820952732)}))
        Me.pnlNuclearWeapons.BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820952681)}))
        Me.pnlSpaceRace.BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820952702)}))

        Exit Sub

ErrorHandler:

        ' The error description from Err replaces a placeholder in the localized ImageLoadError
        ' message before the dialog is shown.
        AppHelpers.ShowSmallDialog(StringTable.GetString(-820932519), MessageText.GetMessage(MessageText.MessageCode.ImageLoadError).Replace(StringTable.GetString(-820905079), Err.Description), StringTable.GetString(-820904643), False, Nothing)
        Resume Next

    End Sub

    Private Sub OnCloseButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click

        ' Playback is started and the Ogg tracks are stopped before Close, so FormClosing's sound
        ' effect plays after the music changes.
        AppHelpers.StartPlayback()

        SoundPlayer.StopAllOggTracks()

        Me.Close()

    End Sub

    Private Sub ClearLayout()

    End Sub

    ''' <summary>
    ''' Each progress value is a fraction read from the player's row, the player number that
    ''' OnLabelMouseUp writes under. The marker moves up to 220 pixels right of its row offset.
    ''' For example, 0.25 gives 55 pixels and a label showing 25.
    ''' </summary>
    Private Sub PositionProgressLabels()

        Dim dsProgress As RecordSet = Database.QueryDataSet(StringTable.GetString(-820931986), Nothing)

        ' Each pair reads the player's row twice: once scaled by 220 for the slider position, once
        ' by 100 for the text. Space race uses _topRowY, nuclear _lowerRowY and devices
        ' _devicesRowY as the base. CInt rounds, so 0.333 gives 73.26 and a position of 73 past
        ' the base.
        Me.lblSpaceRaceTechnologySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931962), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _topRowY)
        Me.lblSpaceRaceTechnologyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931962), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceMoneySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931852), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _topRowY)
        Me.lblSpaceRaceMoneyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931852), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)
        Me.lblNuclearWeaponsTechnologySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931914), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _lowerRowY)
        Me.lblNuclearWeaponsTechnologyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931914), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)
        Me.lblNuclearWeaponsMoneySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931867), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _lowerRowY)
        Me.lblNuclearWeaponsMoneyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931867), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)
        Me.lblDevicesTechnologySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931936), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _devicesRowY)
        Me.lblDevicesTechnologyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931936), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)
        Me.lblDevicesMoneySlider.Left = CInt(dsProgress.GetDouble(StringTable.GetString(-820931824), GameState.Session.GetPlayerNumber(), 0, 0) * 220 + _devicesRowY)
        Me.lblDevicesMoneyValue.Text = (dsProgress.GetDouble(StringTable.GetString(-820931824), GameState.Session.GetPlayerNumber(), 0, 0) * 100).ToString(StringTable.GetString(-820906988)) & StringTable.GetString(-820938948)

        Dim dsRecords As RecordSet

        ' Same side-dependent query as in SetFirstSectionTexts; the Cccp side and every other side
        ' read different tables.
        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cccp Then
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952659), Nothing)
        Else
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952579), Nothing)
        End If

        ' Uses whatever _selectedPage holds when this method runs. During Load,
        ' SetFirstSectionTexts runs later and may show a different row.
        ShowFirstEstimate(dsRecords, _selectedPage)

        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cccp Then
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952564), Nothing)
        Else
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952542), Nothing)
        End If

        ' _pageStep plays the same role for the second estimate as _selectedPage does for the
        ' first.
        ShowSecondEstimate(dsRecords, _pageStep)

        ' The summary query is built by String.Format with _categoryValue, which Load sets per
        ' side before this method is called.
        dsRecords = Database.QueryDataSet(String.Format(StringTable.GetString(-820952457), _categoryValue), Nothing)

        ShowEstimateSummary(dsRecords)

    End Sub

    Private Sub SetFirstSectionTexts()

        ' dsStatus is read with the same row index as dsRecords, so row N of both queries must
        ' describe the same item.
        Dim dsStatus As RecordSet = Database.QueryDataSet(StringTable.GetString(-820952437), Nothing)

        Dim dsRecords As RecordSet

        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cccp Then
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952659), Nothing)
        Else
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952579), Nothing)
        End If

        Me.lblSpaceRaceTitle1.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName1)
        Me.lblSpaceRaceTitle2.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName2)
        Me.lblSpaceRaceTitle3.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName3)
        Me.lblSpaceRaceTitle4.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName4)
        Me.lblSpaceRaceTitle5.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName5)
        Me.lblSpaceRaceTitle6.Text = MessageText.GetMessage(MessageText.MessageCode.DeviceName6)

        ' Labels 1 to 6 take rows 0 to 5. Each text is the row's value, a separator, the localized
        ' TechUnits word and a suffix; a missing value leaves only the fixed parts.
        Me.lblSpaceRaceTechUnits1.Text = dsRecords.GetText(StringTable.GetString(-820936272), 0, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblSpaceRaceTechUnits2.Text = dsRecords.GetText(StringTable.GetString(-820936272), 1, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblSpaceRaceTechUnits3.Text = dsRecords.GetText(StringTable.GetString(-820936272), 2, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblSpaceRaceTechUnits4.Text = dsRecords.GetText(StringTable.GetString(-820936272), 3, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblSpaceRaceTechUnits5.Text = dsRecords.GetText(StringTable.GetString(-820936272), 4, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblSpaceRaceTechUnits6.Text = dsRecords.GetText(StringTable.GetString(-820936272), 5, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)

        Dim intIndex As Integer

        With dsRecords
            ' Rows run from 0 to the row count of table 0 minus one, and GetPrimaryLabel is asked
            ' for the label at that same index.
            For intIndex = 0 To .GetRowCount(0) - 1

                ' The two integer columns give three exclusive states. A nonzero first column
                ' marks the row as Researched. If only the second column is nonzero, the row
                ' becomes the current one. If both are zero, the row gets a fixed text.
                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) <> 0 Then
                    GetPrimaryLabel(intIndex).Text = MessageText.GetMessage(MessageText.MessageCode.Researched)
                End If

                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) = 0 AndAlso .GetInteger(StringTable.GetString(-820952317), intIndex, 0, 0) <> 0 Then
                    ' When several rows match, the last one wins, because each match overwrites
                    ' _selectedPage and shows its estimate again.
                    _selectedPage = intIndex
                    ShowFirstEstimate(dsRecords, intIndex)
                End If

                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) = 0 AndAlso .GetInteger(StringTable.GetString(-820952317), intIndex, 0, 0) = 0 Then
                    GetPrimaryLabel(intIndex).Text = StringTable.GetString(-820952271)
                End If

                ' The first status column is checked first, so a row with both columns set shows
                ' only the CCCP flag. With neither set, the flag label is cleared and hidden.
                If dsStatus.GetInteger(StringTable.GetString(-820952279), intIndex, 0, 0) <> 0 Then
                    GetSecondaryLabel(intIndex).Image = Me.lblCCCPFlag.Image
                    GetSecondaryLabel(intIndex).Visible = True
                ElseIf dsStatus.GetInteger(StringTable.GetString(-820952232), intIndex, 0, 0) <> 0 Then
                    GetSecondaryLabel(intIndex).Image = Me.lblUSAFlag.Image
                    GetSecondaryLabel(intIndex).Visible = True
                Else
                    GetSecondaryLabel(intIndex).Image = Nothing
                    GetSecondaryLabel(intIndex).Visible = False
                End If

            Next
        End With

        ' Each label is a fixed prefix, then the row's value from one column, then the same suffix
        ' used for the progress percentages.
        Me.lblSpaceRaceAdd1.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 0, 0, String.Empty) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceAdd2.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 1, 0, String.Empty) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceAdd3.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 2, 0, String.Empty) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceAdd4.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 3, 0, String.Empty) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceAdd5.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 4, 0, String.Empty) & StringTable.GetString(-820938948)
        Me.lblSpaceRaceAdd6.Text = StringTable.GetString(-820952242) & dsRecords.GetText(StringTable.GetString(-820952250), 5, 0, String.Empty) & StringTable.GetString(-820938948)

    End Sub

    Private Sub SetSecondSectionTexts()

        Dim dsStatus As RecordSet = Database.QueryDataSet(StringTable.GetString(-820952200), Nothing)

        Dim dsRecords As RecordSet

        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Cccp Then
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952564), Nothing)
        Else
            dsRecords = Database.QueryDataSet(StringTable.GetString(-820952542), Nothing)
        End If

        ' Unlike the first section, each title comes from its own scalar query rather than from
        ' MessageText.
        Me.lblNuclearTitle1.Text = Database.ExecuteString(StringTable.GetString(-820952088), Nothing)
        Me.lblNuclearTitle2.Text = Database.ExecuteString(StringTable.GetString(-820954054), Nothing)
        Me.lblNuclearTitle3.Text = Database.ExecuteString(StringTable.GetString(-820954044), Nothing)
        Me.lblNuclearTitle4.Text = Database.ExecuteString(StringTable.GetString(-820953962), Nothing)
        Me.lblNuclearTitle5.Text = Database.ExecuteString(StringTable.GetString(-820953952), Nothing)
        Me.lblNuclearTitle6.Text = Database.ExecuteString(StringTable.GetString(-820953870), Nothing)

        ' Rows are offset by one here: label N reads row N, so rows 1 to 6 are used and row 0
        ' never reaches a label.
        Me.lblNuclearTechUnits1.Text = dsRecords.GetText(StringTable.GetString(-820936272), 1, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblNuclearTechUnits2.Text = dsRecords.GetText(StringTable.GetString(-820936272), 2, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblNuclearTechUnits3.Text = dsRecords.GetText(StringTable.GetString(-820936272), 3, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblNuclearTechUnits4.Text = dsRecords.GetText(StringTable.GetString(-820936272), 4, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblNuclearTechUnits5.Text = dsRecords.GetText(StringTable.GetString(-820936272), 5, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)
        Me.lblNuclearTechUnits6.Text = dsRecords.GetText(StringTable.GetString(-820936272), 6, 0, String.Empty) & StringTable.GetString(-820903988) & MessageText.GetMessage(MessageText.MessageCode.TechUnits) & StringTable.GetString(-820946183)

        Dim intIndex As Integer

        With dsRecords
            ' Starting at 1 skips row 0 to match that offset, and the Get*Label helpers are
            ' indexed from 1 in this section.
            For intIndex = 1 To .GetRowCount(0) - 1

                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) <> 0 Then
                    GetTertiaryLabel(intIndex).Text = MessageText.GetMessage(MessageText.MessageCode.Researched)
                End If

                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) = 0 AndAlso .GetInteger(StringTable.GetString(-820952317), intIndex, 0, 0) <> 0 Then
                    ' As in the first section, the last row still in progress decides _pageStep
                    ' and the estimate shown.
                    _pageStep = intIndex
                    ShowSecondEstimate(dsRecords, intIndex)
                End If

                If .GetInteger(StringTable.GetString(-820932036), intIndex, 0, 0) = 0 AndAlso .GetInteger(StringTable.GetString(-820952317), intIndex, 0, 0) = 0 Then
                    GetTertiaryLabel(intIndex).Text = StringTable.GetString(-820952271)
                End If

                ' Unlike the first section, the two flags are independent: the CCCP small flag
                ' goes on the quinary label and the USA small flag on the quaternary label, so
                ' both can show for one row.
                If dsStatus.GetInteger(StringTable.GetString(-820952279), intIndex, 0, 0) <> 0 Then
                    GetQuinaryLabel(intIndex).Image = Me.lblCCCPFlagSmall.Image
                    GetQuinaryLabel(intIndex).Visible = True
                End If

                If dsStatus.GetInteger(StringTable.GetString(-820952232), intIndex, 0, 0) <> 0 Then
                    GetQuaternaryLabel(intIndex).Image = Me.lblUSAFlagSmall.Image
                    GetQuaternaryLabel(intIndex).Visible = True
                End If

                ' These two checks hide each flag whose column is zero, so in the end each flag is
                ' visible exactly when its own status column is nonzero.
                If dsStatus.GetInteger(StringTable.GetString(-820952279), intIndex, 0, 0) = 0 Then
                    GetQuinaryLabel(intIndex).Image = Nothing
                    GetQuinaryLabel(intIndex).Visible = False
                End If

                If dsStatus.GetInteger(StringTable.GetString(-820952232), intIndex, 0, 0) = 0 Then
                    GetQuaternaryLabel(intIndex).Image = Nothing
                    GetQuaternaryLabel(intIndex).Visible = False
                End If

            Next
        End With

    End Sub

End Class
