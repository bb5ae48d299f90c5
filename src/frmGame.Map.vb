' Keyboard shortcuts, form start-up and mouse handling on the map for the game window. Map clicks
' and hovers read the pixel under the cursor from GameState.MainMap, shifted up by _cellSize, and
' put its red, green and blue values into a database query that finds the country. A click then
' selects that country, places a pending unit there, or offers to move the selected unit. Load
' copies the menu form's size and position, initialises game state, loads images for the player's
' side and runs database set-up steps. The handlers share _countryData, SelectedUnit,
' _highlightColor, _dragOffset and GameState fields. F2 and a middle-button drag keep every open
' form at this form's size and position.
Partial Public Class frmGame
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The picture box of the selected unit. OnMapClick casts its Tag to a RecordSet to read the
  ''' unit's fields, and sets this field to Nothing when the player declines a move.
  ''' </summary>
  Private WithEvents SelectedUnit As PictureBox
  ''' <summary>
  ''' The last map colour the hover handler looked up. A repeated colour skips the database query
  ''' and the tooltip.
  ''' </summary>
  Dim _highlightColor As Color

  ''' <summary>
  ''' Makes the same call as the end of OnFormLoad, but with flag &amp;H90000 instead of
  ''' &amp;H80000, so the only difference is the extra &amp;H10000 bit.
  ''' </summary>
  Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    GameState.AnimateWindow(Handle.ToInt32, 1000, &H90000)
  End Sub

  ''' <summary>
  ''' Despite its name, this runs on KeyUp. OnMapClick also calls it directly with a synthetic
  ''' Escape and a Nothing sender, so no case may rely on sender.
  ''' </summary>
  Private Overloads Sub OnKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    Select Case e.KeyCode

      Case Windows.Forms.Keys.Escape
        ' Escape first closes the search panel. Only when the panel is already hidden does it set
        ' IsExiting and return to the menu.
        If GetKeyPanel.Visible Then
          GetKeyPanel.Visible = False
        Else
          GameState.IsExiting = True
          SoundPlayer.PlayStartupSound()
          SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820938489)}))
          ' Hide does not raise FormClosing, so the closing animation does not run here and this
          ' instance stays alive for a later Show.
          Me.Hide()
          My.Forms.frmMenu.Show()
        End If

      Case Windows.Forms.Keys.Return
        ' Return does nothing unless the search panel is open.
        If GetKeyPanel.Visible Then
          ' With an empty box the search is not saved, but the panel is still hidden and the unit
          ' is still re-queried below.
          If txtSearch.Text <> String.Empty Then
            'sanitise search string
            txtSearch.Text = txtSearch.Text.Replace("]", String.Empty).Replace(" ", String.Empty).Replace("[", String.Empty)
            ' The previous search, still shown in GetLabel14, is embedded in the $$-delimited
            ' field string. That is why the label is overwritten only after this call. For
            ' example, "[a b]" is stored as "ab".
            Database.UpdateStringField("Search.txt", "Search", txtSearch.Text, "$$Search$$,$$" & GetLabel14.Text & "$$,")
            'update last search box to show what was searched for
            GetLabel14.Text = txtSearch.Text
          End If
          GetKeyPanel.Visible = False
          ' Rebuilds the selected unit's Tag from a query keyed on a field of its current record.
          ' A unit must be selected here: if SelectedUnit is Nothing, this line throws.
          SelectedUnit.Tag = Database.QueryDataSet(StringTable.GetString(-820932879) & CType(SelectedUnit.Tag, RecordSet).GetText(StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
        End If

      Case Windows.Forms.Keys.C
        ShowCountriesPage(Nothing, Nothing)

      Case Windows.Forms.Keys.N
        ShowNetworkPanel(Nothing, Nothing)

      Case Windows.Forms.Keys.U
        ShowUnitsPage(Nothing, Nothing)

      Case Windows.Forms.Keys.B
        ahrefMinistersClick(Nothing, Nothing)

      Case Windows.Forms.Keys.T
        AppHelpers.ShowFormModal(My.Forms.frmResearch)

      Case Windows.Forms.Keys.W
        ' W, S and D open the research form with one of its three panels visible and that panel's
        ' label in red, the other two in black.
        Dim frmR As frmResearch = My.Forms.frmResearch
        frmR.lblSpaceRace.ForeColor = Color.Black
        frmR.lblNuclearWeapons.ForeColor = Color.Red
        frmR.lblDevices.ForeColor = Color.Black
        frmR.pnlSpaceRace.Visible = False
        frmR.GetContentPanel.Visible = True
        frmR.pnlDevices.Visible = False
        frmR.ShowDialog()
        frmR = Nothing

        ' Setting the My.Forms default instance to Nothing discards it, so the next shortcut gets
        ' a fresh research form instead of one left with another panel showing.
        My.Forms.frmResearch = Nothing

      Case Windows.Forms.Keys.S
        Dim frmR As frmResearch = My.Forms.frmResearch
        frmR.lblSpaceRace.ForeColor = Color.Red
        frmR.lblNuclearWeapons.ForeColor = Color.Black
        frmR.lblDevices.ForeColor = Color.Black
        frmR.pnlSpaceRace.Visible = True
        frmR.GetContentPanel.Visible = False
        frmR.pnlDevices.Visible = False
        frmR.ShowDialog()
        frmR = Nothing

        My.Forms.frmResearch = Nothing

      Case Windows.Forms.Keys.D
        Dim frmR As frmResearch = My.Forms.frmResearch
        frmR.lblSpaceRace.ForeColor = Color.Black
        frmR.lblNuclearWeapons.ForeColor = Color.Black
        frmR.lblDevices.ForeColor = Color.Red
        frmR.pnlSpaceRace.Visible = False
        frmR.GetContentPanel.Visible = False
        frmR.pnlDevices.Visible = True
        frmR.ShowDialog()
        frmR = Nothing

        My.Forms.frmResearch = Nothing

      Case Windows.Forms.Keys.F
        ' F triggers two click handlers in turn, first 1ADB and then 2ADB.
        bbbritishEmpire1ADBClick(Nothing, Nothing)
        bbbritishEmpire2ADBClick(Nothing, Nothing)

      Case Windows.Forms.Keys.F1
        AppHelpers.ShowFormModal(My.Forms.frmConsole)

      Case Windows.Forms.Keys.F2
        ' F2 toggles between the full-screen display and a window. The windowed size adds borders
        ' and a caption to a 1024x768 client area. For example, with a 3D border width of 2 and a
        ' caption height of 23, the window is 1028x795.
        If GameState.IsFullScreen Then
          DisplaySettings.RestoreDisplayMode()
          Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
          Me.MinimizeBox = True
          Me.MaximizeBox = False
          Me.Size = New Size(1024 + SystemInformation.Border3DSize.Width * 2, 768 + SystemInformation.Border3DSize.Width * 2 + SystemInformation.CaptionHeight)
        Else
          DisplaySettings.ApplyTestMode()
          Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
          Me.MinimizeBox = False
          Me.MaximizeBox = False
          Me.Size = New Size(1024, 768)
        End If

        ' The form is centred before the loop so that every other open form copies the centred
        ' location rather than the old one.
        Me.CenterToScreen()

        ' Every open form, this one included, takes on this form's border style, boxes, size and
        ' location, so switching between forms does not visibly move or resize the window.
        For Each f As Form In Application.OpenForms
          f.FormBorderStyle = Me.FormBorderStyle
          f.MinimizeBox = Me.MinimizeBox
          f.MaximizeBox = Me.MaximizeBox
          f.Size = New Size(Me.Size.Width, Me.Size.Height)
          f.Location = Me.Location
        Next
      Case Windows.Forms.Keys.G
        bbgreatBritainGBClick(Nothing, Nothing)
      Case Windows.Forms.Keys.P
        ViewPowerBarClick(Nothing, Nothing)
    End Select


  End Sub

  Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Later Load events only focus the form, so the set-up below runs once while IsFormLoaded
    ' stays set.
    If GameState.IsFormLoaded Then Me.Focus() : Exit Sub

    ' User painting with optimised double buffering, and all painting done in WM_PAINT, reduces
    ' flicker when the map is redrawn.
    Me.SetStyle(ControlStyles.UserPaint, True)
    Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

    ' The game window starts with the menu form's exact geometry, so moving from menu to game does
    ' not jump on screen.
    Me.FormBorderStyle = My.Forms.frmMenu.FormBorderStyle
    Me.MinimizeBox = My.Forms.frmMenu.MinimizeBox
    Me.MaximizeBox = My.Forms.frmMenu.MaximizeBox
    Me.Size = New Size(My.Forms.frmMenu.Size.Width, My.Forms.frmMenu.Size.Height)
    Me.Location = My.Forms.frmMenu.Location

    ' Game state must be initialised before the board is reset. Spawns are reloaded only for a new
    ' game; saved games keep their own.
    GameState.InitializeGame()
    ResetBoardView()
    If Not GameState.IsSavedGame Then ReloadSpawns()

    ' The current toolbar is removed from the form before a new one is created, added, positioned
    ' at (35,47) with size 219x21, filled with buttons and shown.
    Me.Controls.Remove(GameState.GetToolbar())
    GameState.SetToolbar(New ToolbarControl())
    Me.Controls.Add(GameState.GetToolbar())
    GameState.GetToolbar().Location = New Point(35, 47)
    GameState.GetToolbar().Size = New Size(219, 21)
    GameState.GetToolbar().LoadButtons()
    GameState.GetToolbar().Visible = True

    SetupLabels()

    ' Snapshots the clock values before play starts changing them.
    GameState.OriginalShownClock = GameState.ShownClock
    GameState.StepClock = GameState.Step_Clock

    Dim tempArray() As String

    ' The player's side picks one of two image sets. Each set has seven preference pictures and
    ' three advert images: EV1a-c for Democracy, EV2a-c otherwise.
    If GameState.Session.GetSide() = GameState.PlayerSide.Democracy Then
      tempArray = {GameState.DataPath, StringTable.GetString(-820938415)}
      GetPictureBox55.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938376)}
      GetPictureBox59.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938338)}
      Image_Pref_EducationProvision.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938365)}
      GetPictureBox58.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938335)}
      GetPictureBox57.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938298)}
      Image_Pref_UnionRights.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938256)}
      GetPictureBox56.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))

      tempArray = {GameState.DataPath, "Interface\Interface_EV1a.bmp"}
      GameState.fileElectionAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, "Interface\Interface_EV1b.bmp"}
      GameState.fileLoyaltyAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, "Interface\Interface_EV1c.bmp"}
      GameState.fileDefaultAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))

    Else

      tempArray = {GameState.DataPath, StringTable.GetString(-820938159)}
      GetPictureBox55.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938113)}
      GetPictureBox59.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938084)}
      Image_Pref_EducationProvision.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938112)}
      GetPictureBox58.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938075)}
      GetPictureBox57.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820938039)}
      Image_Pref_UnionRights.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, StringTable.GetString(-820937990)}
      GetPictureBox56.Image = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))

      tempArray = {GameState.DataPath, "Interface\Interface_EV2a.bmp"}
      GameState.fileElectionAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, "Interface\Interface_EV2b.bmp"}
      GameState.fileLoyaltyAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))
      tempArray = {GameState.DataPath, "Interface\Interface_EV2c.bmp"}
      GameState.fileDefaultAd = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(tempArray))

    End If

    ' The ideology default gets its own copy made by Image.Clone. fileIdeologyPositionAd shares
    ' the same object as fileDefaultAd.
    GameState.Image_Pref_IdeologyPositionDefault = CType(GameState.fileDefaultAd.Clone(), System.Drawing.Image)
    GameState.fileIdeologyPositionAd = GameState.fileDefaultAd
    ClearPortraits()
    UpdateCountryStats(GameState.Session.GetSide())
    ' Support is calculated before RefreshStatusText so the status shows the new value.
    GameState.SupportLevel = GameState.CalculateSupport()
    RefreshStatusText()

    If GameState.Session.GetSide() = GameState.PlayerSide.Democracy Then
      Database.ExecuteInTransaction(StringTable.GetString(-820937896), Nothing)
    Else
      Database.ExecuteInTransaction(StringTable.GetString(-820937870), Nothing)
    End If

    GameState.RefreshGlobals()
    ' BaseRate is read after RefreshGlobals.
    GameState.BaseRate = Database.ExecuteDouble(StringTable.GetString(-820937852), Nothing)

    ' AI set-up runs only for new games. TriState.False and TriState.True each run three stored
    ' procedures; UseDefault runs none.
    If Not GameState.IsSavedGame Then
      Select Case GameState.AiLevel
        Case TriState.False
          Database.ExecuteProcedure(StringTable.GetString(-820937761), New String() {})
          Database.ExecuteProcedure(StringTable.GetString(-820937782), New String() {})
          Database.ExecuteProcedure(StringTable.GetString(-820937739), New String() {})
        Case TriState.UseDefault

        Case TriState.True
          Database.ExecuteProcedure(StringTable.GetString(-820937760), New String() {})
          Database.ExecuteProcedure(StringTable.GetString(-820939757), New String() {})
          Database.ExecuteProcedure(StringTable.GetString(-820939714), New String() {})
      End Select
    End If

    ' Shows the window using flag &H80000, the counterpart of the call in OnFormClosing.
    GameState.AnimateWindow(Me.Handle.ToInt32, 1000, &H80000)

    If GameState.Session.GetSide() = GameState.PlayerSide.Democracy Then
      ' The board is reset again after this simulated click.
      SimulateLeftClick(115)
    Else
      SimulateLeftClick(116)
    End If

    ResetBoardView()

    Dim prefLbl As Label = Nothing

    prefLbl = Me.PrefLabelEmpty

    ' A non-zero result greys out PrefLabelEmpty and leaves it with no handlers. A zero result
    ' makes it white and wires up its handlers. Removing before adding means repeated loads never
    ' attach the same handler twice; VB's RemoveHandler ignores a handler that is not attached.
    If Database.ExecuteInt(StringTable.GetString(-820939735), Nothing) <> 0 Then
      prefLbl.ForeColor = Color.Gray
      RemoveHandler prefLbl.Click, AddressOf BeginGame
      RemoveHandler prefLbl.MouseDown, AddressOf LabelEmpty_MouseDown
      RemoveHandler prefLbl.MouseUp, AddressOf LabelEmpty_Highlight
      RemoveHandler prefLbl.MouseEnter, AddressOf LabelEmpty_Highlight
      RemoveHandler prefLbl.MouseLeave, AddressOf LabelEmpty_MouseLeave
    Else
      prefLbl.ForeColor = Color.White
      RemoveHandler prefLbl.Click, AddressOf BeginGame
      RemoveHandler prefLbl.MouseDown, AddressOf LabelEmpty_MouseDown
      RemoveHandler prefLbl.MouseUp, AddressOf LabelEmpty_Highlight
      RemoveHandler prefLbl.MouseEnter, AddressOf LabelEmpty_Highlight
      RemoveHandler prefLbl.MouseLeave, AddressOf LabelEmpty_MouseLeave

      AddHandler prefLbl.Click, AddressOf BeginGame
      AddHandler prefLbl.MouseDown, AddressOf LabelEmpty_MouseDown
      AddHandler prefLbl.MouseUp, AddressOf LabelEmpty_Highlight
      AddHandler prefLbl.MouseEnter, AddressOf LabelEmpty_Highlight
      AddHandler prefLbl.MouseLeave, AddressOf LabelEmpty_MouseLeave
    End If

    prefLbl = Nothing

    Me.Focus()


  End Sub
  Private Sub OnMapClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

    ' Every map click collapses the toolbar to its title height and hides the search panel.
    GameState.GetToolbar().Height = GameState.GetToolbar().TitleLabel.Height
    GetKeyPanel.Visible = False

    ' A click in the top-left 92x44 area acts like pressing Escape.
    If e.X <= 92 AndAlso e.Y <= 44 Then OnKeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Escape))

    ' Clicks above, right of or below the map stop the timer and end here.
    If e.Y - _cellSize < 0 Then GetTimer41.Enabled = False : Exit Sub
    If e.X - GameState.MainMap.Width >= 0 Then GetTimer41.Enabled = False : Exit Sub
    If e.Y - _cellSize >= GameState.MainMap.Height Then GetTimer41.Enabled = False : Exit Sub

    ' The map sits _cellSize pixels below the form's top, while X is not shifted. For example,
    ' with _cellSize 20, a click at (150,100) reads map pixel (150,80). The checks above keep both
    ' coordinates inside the bitmap.
    Dim clickedPixel As Color = CType(GameState.MainMap, System.Drawing.Bitmap).GetPixel(e.X, e.Y - _cellSize)

    ' The pixel's colour identifies the country. The result goes into _countryData, which the
    ' hover handler also overwrites.
    _countryData = Database.QueryDataSet(String.Format(StringTable.GetString(-820939712), clickedPixel.R, clickedPixel.G, clickedPixel.B), Nothing)

    Dim OldSelectedCountry As Country

    Try
      ' A colour with no matching row leaves the current selection and every mode unchanged.
      If _countryData.Tables(0).Rows.Count > 0 Then

        AppHelpers.StartPlayback()

        GameState.JustCentred = False
        OldSelectedCountry = SelectedCountry
        ' Built from the first row only. A missing ID or name becomes an empty string, and a
        ' missing Instance becomes 0.
        SelectedCountry = New Country(DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820932475), 0, 0, String.Empty), _
                                      DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820920136), 0, 0, String.Empty), _
                                      DataSetValues.GetIntOrDefault(_countryData, "Instance", 0, 0, 0))
        GameState.GetToolbar().TitleLabel.Text = SelectedCountry.Name

        ' Picking a different country cancels the pending ally, rival and assassination modes. The
        ' first selection, with no previous country, does not.
        If OldSelectedCountry IsNot Nothing AndAlso SelectedCountry.Name <> OldSelectedCountry.Name Then
          _canSelectAlly = False
          _canSelectRival = False
          _assassinationMode = False
        End If


        GameState.CurrentPhase = DataSetValues.GetIntOrDefault(_countryData, "Phase", 0, 0, 0)
        ' The phase sound plays once per phase change. Its file name is the phase number followed
        ' by a suffix from the string table; for example, phase 3 gives "3" plus that suffix.
        If GameState.CurrentPhase <> GameState.LastPhase Then
          Dim phaseSound() As String = {GameState.DataPath, GameState.CurrentPhase & StringTable.GetString(-820907441)}
          SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(phaseSound), True)
          GameState.LastPhase = GameState.CurrentPhase
        End If

        ' A positive _baseX marks a unit waiting to be placed. After a successful claim it is
        ' reset to 0, so the next click selects normally.
        If _baseX > 0 Then
          If IsBlockUnclaimed() Then
            Dim unitData As DataSet = Database.QueryDataSet(StringTable.GetString(-820934172) & _baseX, Nothing)
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820939597), SelectedCountry.ID, _baseX), Nothing)
            ResetBoardView()
            _baseX = 0
            ColorNamedControls()
            HideNamedControls()
            GameState.JustCentred = True
            ViewPowerBarClick(Nothing, Nothing)
            GameStatusUpdate(Nothing, Nothing)
            ' ID is a string, so CInt throws if it is not numeric. The Catch below then shows the
            ' error and skips the rest.
            SetupDisplayWhenPlacingUnitsFromForcePool(CInt(SelectedCountry.ID))
            ResetBoardView()
          Else
            Dim dg As New frmDialogSmall
            dg.CreateOKDialog(MessageText.GetMessage(MessageText.MessageCode.PlacementNotAllowed))
          End If
        Else
          SetupSelectedCountry()
        End If

        ' A move is offered only for a unit with a non-null, non-zero ID, a positive quantity and
        ' a Browser value equal to the edition code, and only when the clicked country differs
        ' from the field read below.
        If SelectedUnit IsNot Nothing Then
          Dim Unit As RecordSet = CType(SelectedUnit.Tag, RecordSet)
          If Unit.GetNullableInt("Unit_ID", 0, 0, 0).HasValue AndAlso
              Unit.GetInt("Unit_ID", 0, 0, 0) <> 0 AndAlso
              Unit.GetInt("Unit_Quantity", 0, 0, 0) > 0 AndAlso
              Unit.GetInt("Browser", 0, 0, 0) = AppHelpers.GetEditionCode() Then
            If Unit.GetInt(StringTable.GetString(-820917558), 0, 0, 0) <> CInt(SelectedCountry.ID) Then
              ' A unit whose field read here equals 1 cannot be moved to the country with ID "90".
              If Unit.GetInt(StringTable.GetString(-820939463), 0, 0, 0) = 1 And SelectedCountry.ID = "90" Then
                AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.MoveNotAllowed), "US&T Error", False, Nothing)
              Else
                ' The confirmation text's placeholders "7,5" and "7, 5" are replaced with the
                ' unit's name and the country's name. On Yes, the move is written and the country
                ' is clicked again to refresh the view; on No, the unit is deselected.
                If AppHelpers.ShowYesNoDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.ConfirmMove).Replace("7,5", Unit.GetText(StringTable.GetString(-820920136), 0, 0, String.Empty)).Replace("7, 5", SelectedCountry.Name), GameState.GetAgentImage(Unit.GetInt(StringTable.GetString(-820932475), 0, 0, 0))) = DialogResult.Yes Then
                  Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820939449), SelectedCountry.ID, Unit.GetText(StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
                  SimulateLeftClick(CInt(SelectedCountry.ID))
                Else
                  SelectedUnit = Nothing
                End If
              End If
            End If
          End If
        End If
      End If
    Catch ex As Exception
      ' Any failure above is shown in a message box. Changes already made, such as the new
      ' SelectedCountry or a written move, stay in place.
      MsgBox(ex.Message)
    End Try


  End Sub
  ''' <summary>
  ''' Records the form's corner relative to the cursor; OnMapHover's middle-drag keeps that offset.
  ''' </summary>
  Private Sub OnMapMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    _dragOffset = New Point(-e.X, -e.Y)
  End Sub
  ''' <summary>
  ''' Dragging with the middle button moves this form by the offset saved in OnMapMouseDown and puts
  ''' every open form at the same location.
  ''' </summary>
  Private Sub OnMapHover(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    If e.Button = Windows.Forms.MouseButtons.Middle Then
      Dim temp As Point = MousePosition
      temp.Offset(Me._dragOffset.X, Me._dragOffset.Y)
      Me.Location = temp
      For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
        f.Location = Me.Location
      Next
    End If
    ' There is no bottom-edge check here. A pixel below the map makes GetPixel throw, and the
    ' Catch simply ends the handler.
    If e.Y - _cellSize < 0 Then Exit Sub
    If e.X - GameState.MainMap.Width >= 0 Then Exit Sub

    Dim clickedPixel As Color
    Try
      clickedPixel = CType(GameState.MainMap, System.Drawing.Bitmap).GetPixel(e.X, e.Y - _cellSize)
    Catch ex As Exception
      Exit Sub
    End Try

    ' Hovering inside one country's colour queries the database only once, when the colour first
    ' changes.
    If clickedPixel = _highlightColor Then Exit Sub
    _highlightColor = clickedPixel

    _countryData = Database.QueryDataSet(String.Format(StringTable.GetString(-820939352), clickedPixel.R, clickedPixel.G, clickedPixel.B), Nothing)

    Try
      ' Shows the country name for 3 seconds, 16 pixels right of and below the cursor. If that
      ' fails, any visible tooltip is hidden.
      Tooltip_fForm.Show(DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820920136), 0, 0, String.Empty), Me, e.X + 16, e.Y + 16, 3000)
    Catch ex As Exception
      Tooltip_fForm.Hide(Me)
    End Try

    ' In the top strip, at or right of _boardBottom, the tooltip shows support and its complement
    ' to two decimals. For example, a SupportLevel of 62.5 shows "62.50" and "37.50".
    If e.X >= _boardBottom AndAlso e.Y <= 44 Then
      Try
        Tooltip_fForm.Show(String.Format(StringTable.GetString(-820939294), Database.ExecuteString(StringTable.GetString(-820939259), Nothing), GameState.SupportLevel.ToString("N2"), Database.ExecuteString(StringTable.GetString(-820939176), Nothing), (100 - GameState.SupportLevel).ToString("N2")), Me, e.X + 16, e.Y + 16, 1500)
      Catch ex As Exception
        Tooltip_fForm.Hide(Me)
      End Try
    End If

  End Sub


End Class
