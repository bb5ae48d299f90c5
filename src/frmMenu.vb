''' <summary>
''' The main menu: a left column of fixed items and a right column whose rows depend on
''' GameState.vsQuitmenu, all drawn by Paint from LabelItems that GameState.BuildMenu creates. Load
''' builds the menu and wires each item's Changed event to an action in JoinMenuItems. It then fakes
''' a mouse move and a click at (253, 449), so oItemLoadPlayerSettings is highlighted and raised at
''' every start. Mouse moves highlight the left item under the pointer. Clicks map the pointer's Y
''' band to an item and call RaiseChanged, which runs the wired action: either opening a sub-menu by
''' setting vsQuitmenu, or hiding the menu and showing the game, console or credits forms. Escape,
''' F2 and Q are handled in KeyUp.
''' </summary>
Public Class frmMenu
    Private previewLocationX As Integer
    Private previewLocationY As Integer
    ''' <summary>
    ''' Holds the highlight key that HandleMouseMove computes for the band under the pointer, which
    ''' is the band top plus 8 (for example 454 for Y 446 to 472); Load sets it to -1 before the
    ''' first move.
    ''' </summary>
    Private previewItemWidth As Integer
    Private mouseLocationX As Integer
    Private mouseLocationY As Integer
    Private previewItemHeight As Integer = 475
    Private menuSelIndex As Integer = -1
    ''' <summary>
    ''' The left-column item drawn yellow at present; it starts as a blank LabelItem so the first
    ''' highlight change has something to set back to white.
    ''' </summary>
    Private previewLabel As New LabelItem
    Private previewBkImage As Image = Image.FromFile(AppHelpers.CombinePaths(GameState.DataPath, "isleparch.png"))
    ''' <summary>
    ''' Path passed to SoundPlayer.PlayMedia each time the highlight moves to another item.
    ''' </summary>
    Private blurOnStart As String = AppHelpers.CombinePaths(GameState.DataPath, "MenuBGBlur.png")

    ''' <summary>
    ''' This also runs when Q or the Quit item calls Close, so the window animation plays before
    ''' Application.Exit.
    ''' </summary>
    Private Sub frmMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GameState.AnimateWindow(Me.Handle.ToInt32, 1000, 589824)
    End Sub

    Private Sub frmMenu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape does nothing while the current room is GamePhase2.sRClose.
                If GameState.sGaCurrentRoom <> GameState.GamePhase2.sRClose Then
                    ' bSisMenuOpen stays True for the whole time the console is up, because
                    ' ShowDialog below blocks until the console closes.
                    GameState.bSisMenuOpen = True
                    SoundPlayer.StopWmp()
                    ' The effect's file name is the MenuSoundIndex number followed by a table
                    ' string.
                    SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(GameState.DataPath, CStr(GameState.MenuSoundIndex) & StringTable.GetString(-820907441)), True)
                    Me.Hide()
                    My.Forms.frmConsole.ShowDialog()
                    ' The console has closed: the menu and its music come back.
                    GameState.bSisMenuOpen = False
                    Me.Show()
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820938489)))
                End If
            Case Keys.F2
                ' F2 shows the language info message in a small dialog.
                AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.lolanguageinfo), StringTable.GetString(-820904643), False, Nothing)
            Case Keys.Q
                If AppHelpers.ShowYesNoDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.loquestionquit), Nothing) = DialogResult.Yes Then
                    ' vsQuitmenu is also the key Paint and HandleMouseClick use for the right
                    ' column; Refresh repaints at once, before Close and Application.Exit run.
                    GameState.vsQuitmenu = StringTable.GetString(-820945161)
                    Me.Refresh()
                    Me.Close()
                    Application.Exit()
                End If
        End Select
    End Sub

    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Together these styles make the form paint itself into an off-screen buffer, so the
        ' Invalidate on every mouse move redraws without flicker.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(GameState.DataPath, "MenuBG.png"))
        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820938489)))

        ' -1 matches no band key, so nothing counts as highlighted before the first move.
        previewItemWidth = -1

        'check populating en database and script.
        If GameState.IsDatabasePresent() = False Then
            ' Without the database the form closes before BuildMenu and JoinMenuItems, so no item
            ' is ever wired.
            Me.Close()
            Exit Sub
        End If
        ' BuildMenu must come first, because JoinMenuItems attaches handlers to the LabelItems it
        ' creates and Paint draws them.
        GameState.BuildMenu()
        JoinMenuItems()
        GameState.AnimateWindow(Me.Handle.ToInt32, 1000, 524288)

        ' The pointer at (253, 449) lies in the left column (250 < X < 520) and in the 446 to 472
        ' band, so the move highlights oItemLoadPlayerSettings and the click raises it, loading
        ' the saved player settings.
        Me.HandleMouseMove(Nothing, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, &HFD, &H1C1, 0))
        Me.HandleMouseClick(Nothing, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, &HFD, &H1C1, 0))
        ' Focus lets the form receive the keys that KeyUp handles.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Left-column rows are 27 pixels tall from Y 365, and right-column rows are 16 pixels tall.
    ''' Each Select tests bands from the bottom row up, so the first band whose top is at or above Y
    ''' wins: Y 449 picks 446 (LoadPlayerSettings) and Y 380 picks 365 (Resume). A pointer above the
    ''' top row matches no case and does nothing.
    ''' </summary>
    Friend Sub HandleMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        'selection items.
        If (e.X > &HFA AndAlso e.X < &H208) Then
            Select Case e.Y
                ' The bottom band has no lower edge, so any Y of 608 or more raises Quit.
                Case Is >= 608
                    GameState.oItemQuit.RaiseChanged()
                Case Is >= 581
                    GameState.oItemAbout.RaiseChanged()
                Case Is >= 554
                    GameState.oItemOptions.RaiseChanged()
                    Exit Sub
                Case Is >= 527
                    GameState.oItemInstructions.RaiseChanged()
                    Exit Sub
                Case Is >= 500
                    GameState.oItemDatabase.RaiseChanged()

                Case Is >= 473
                    GameState.oItemCredits.RaiseChanged()
                    Exit Sub
                Case Is >= 446
                    GameState.oItemLoadPlayerSettings.RaiseChanged()
                    Exit Sub
                Case Is >= 419
                    GameState.oItemSavePlayerSettings.RaiseChanged()
                    Exit Sub
                Case Is >= 392
                    GameState.oItemResetCampaignProgression.RaiseChanged()
                    Exit Sub
                Case Is >= 365
                    GameState.oItemResume.RaiseChanged()
                    Exit Sub
            End Select
        ElseIf (e.X >= &H208) Then
            ' Each case compares vsQuitmenu, which OpenSubMenu sets, with the key of the sub-menu
            ' that Paint is showing.
            Select Case GameState.vsQuitmenu
                Case StringTable.GetString(-820945131) 'info
                    ' Info rows are 16 pixels tall from Y 320: Y 330 gives Defaults, Y 565 gives
                    ' Back.
                    Select Case e.Y
                        Case Is >= 560
                            GameState.oItemOptionsInfoBack.RaiseChanged()
                            Exit Sub
                        Case Is >= 544
                            GameState.oItemOptionsInfoPresentList.RaiseChanged()
                            Exit Sub
                        Case Is >= 528
                            GameState.oItemOptionsInfoPresentDate.RaiseChanged()
                            Exit Sub
                        Case Is >= 512
                            GameState.oItemOptionsInfoPresentShort.RaiseChanged()
                            Exit Sub
                        Case Is >= 496
                            GameState.oItemOptionsInfoPresentLong.RaiseChanged()
                            Exit Sub

                        Case Is >= 480
                            GameState.oItemOptionsInfoTips.RaiseChanged()
                            Exit Sub
                        Case Is >= 464
                            GameState.oItemOptionsInfoScoreDate.RaiseChanged()
                            Exit Sub
                        Case Is >= 448
                            GameState.oItemOptionsInfoScoreValue.RaiseChanged()
                            Exit Sub
                        Case Is >= 432
                            GameState.oItemOptionsInfoLevelValue.RaiseChanged()
                            Exit Sub
                        Case Is >= 416
                            GameState.oItemOptionsInfoLocationValue.RaiseChanged()
                            Exit Sub

                        Case Is >= 400
                            GameState.oItemOptionsInfoHelp.RaiseChanged()
                            Exit Sub
                        Case Is >= 384
                            GameState.oItemOptionsInfoPlayers.RaiseChanged()
                            Exit Sub
                        Case Is >= 368
                            GameState.oItemOptionsInfoSkins.RaiseChanged()
                            Exit Sub
                        Case Is >= 352
                            GameState.oItemOptionsInfoLanguages.RaiseChanged()
                            Exit Sub
                        Case Is >= 336
                            GameState.oItemOptionsInfoAuthors.RaiseChanged()
                            Exit Sub
                        Case Is >= 320
                            GameState.oItemOptionsInfoDefaults.RaiseChanged()
                            Exit Sub
                    End Select
                Case StringTable.GetString(-820945145)  'levels
                    ' Level k spans Y 336 + 16k to 351 + 16k, so Y 400 gives vlLevels(4). oLevel
                    ' is set before RaiseChanged because SelectLevel reads it. When there are
                    ' fewer levels the index throws, and the Catch drops the click, as it does for
                    ' any exception the handler raises.
                    Try
                        Select Case e.Y
                            Case Is >= 560
                                GameState.oLevel = GameState.vlLevels(14)
                                GameState.vlLevels(14).RaiseChanged()
                                Exit Sub
                            Case Is >= 544
                                GameState.oLevel = GameState.vlLevels(13)
                                GameState.vlLevels(13).RaiseChanged()
                                Exit Sub
                            Case Is >= 528
                                GameState.oLevel = GameState.vlLevels(12)
                                GameState.vlLevels(12).RaiseChanged()
                                Exit Sub
                            Case Is >= 512
                                GameState.oLevel = GameState.vlLevels(11)
                                GameState.vlLevels(11).RaiseChanged()
                                Exit Sub
                            Case Is >= 496
                                GameState.oLevel = GameState.vlLevels(10)
                                GameState.vlLevels(10).RaiseChanged()
                                Exit Sub
                            Case Is >= 480
                                GameState.oLevel = GameState.vlLevels(9)
                                GameState.vlLevels(9).RaiseChanged()
                                Exit Sub
                            Case Is >= 464
                                GameState.oLevel = GameState.vlLevels(8)
                                GameState.vlLevels(8).RaiseChanged()
                                Exit Sub
                            Case Is >= 448
                                GameState.oLevel = GameState.vlLevels(7)
                                GameState.vlLevels(7).RaiseChanged()
                                Exit Sub
                            Case Is >= 432
                                GameState.oLevel = GameState.vlLevels(6)
                                GameState.vlLevels(6).RaiseChanged()
                                Exit Sub
                            Case Is >= 416
                                GameState.oLevel = GameState.vlLevels(5)
                                GameState.vlLevels(5).RaiseChanged()
                                Exit Sub
                            Case Is >= 400
                                GameState.oLevel = GameState.vlLevels(4)
                                GameState.vlLevels(4).RaiseChanged()
                                Exit Sub
                            Case Is >= 384
                                GameState.oLevel = GameState.vlLevels(3)
                                GameState.vlLevels(3).RaiseChanged()
                                Exit Sub
                            Case Is >= 368
                                GameState.oLevel = GameState.vlLevels(2)
                                GameState.vlLevels(2).RaiseChanged()
                                Exit Sub
                            Case Is >= 352
                                GameState.oLevel = GameState.vlLevels(1)
                                GameState.vlLevels(1).RaiseChanged()
                                Exit Sub
                            Case Is >= 336
                                GameState.oLevel = GameState.vlLevels(0)
                                GameState.vlLevels(0).RaiseChanged()
                                Exit Sub
                        End Select
                    Catch ex As Exception
                    End Try
                Case StringTable.GetString(-820945098)  'campaigns
                    ' The chosen campaign reaches StartCampaign through sTsTfullscreen, which it
                    ' copies to AiLevel. Y 400 to 415 gives False with campaign 0, 416 to 431
                    ' gives UseDefault with campaign 1, and 432 or more gives True with campaign
                    ' 2.
                    Select Case e.Y
                        Case Is >= 432
                            GameState.sTsTfullscreen = TriState.True
                            GameState.vlCampaigns(2).RaiseChanged()
                            Exit Sub
                        Case Is >= 416
                            GameState.sTsTfullscreen = TriState.UseDefault
                            GameState.vlCampaigns(1).RaiseChanged()
                            Exit Sub
                        Case Is >= 400
                            GameState.sTsTfullscreen = TriState.False
                            GameState.vlCampaigns(0).RaiseChanged()
                            Exit Sub
                    End Select
                Case StringTable.GetString(-820945060)  'playersPlay
                    ' Y 368 to 383 gives New, 384 to 399 gives Select, and 400 or more gives Last.
                    Select Case e.Y
                        Case Is >= 400
                            GameState.oItemPlayersPlayLast.RaiseChanged()
                            Exit Sub
                        Case Is >= 384
                            GameState.oItemPlayersPlaySelect.RaiseChanged()
                            Exit Sub
                        Case Is >= 368
                            GameState.oItemPlayersPlayNew.RaiseChanged()
                            Exit Sub
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The debugger steps over this handler, which runs on every mouse move.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub HandleMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Static keeps the last band key between calls. Brushes, previewLabel and the media change
        ' only when the key differs, so moving within one row repaints but does not replay.
        ' Leaving the column keeps the last item highlighted, since nothing resets it.
        Static lastPrevHighlight As Integer = 0
        mouseLocationX = e.X
        mouseLocationY = e.Y

        ' Same column bounds and bands as HandleMouseClick.
        If (e.X > &HFA AndAlso e.X < &H208) Then
            Select Case e.Y
                Case Is >= 608
                    ' The key is the band top plus 8: 608 + 8 = 616 for Quit.
                    previewItemWidth = 616
                    If previewItemWidth <> lastPrevHighlight Then
                        ' The previous item goes back to white before the new one turns yellow, so
                        ' one left-column item is highlighted at a time.
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemQuit.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemQuit
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 581
                    previewItemWidth = 589
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemAbout.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemAbout
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 554
                    previewItemWidth = 562
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemOptions.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemOptions
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 527
                    previewItemWidth = 535
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemInstructions.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemInstructions
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 500
                    previewItemWidth = 508
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemDatabase.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemDatabase
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 473
                    previewItemWidth = 481
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemCredits.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemCredits
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 446
                    previewItemWidth = 454
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemLoadPlayerSettings.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemLoadPlayerSettings
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 419
                    previewItemWidth = 427
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemSavePlayerSettings.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemSavePlayerSettings
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 392
                    previewItemWidth = 400
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemResetCampaignProgression.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemResetCampaignProgression
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If
                Case Is >= 365
                    previewItemWidth = 373
                    If previewItemWidth <> lastPrevHighlight Then
                        previewLabel.SetBrush(Brushes.White)
                        GameState.oItemResume.SetBrush(Brushes.Yellow)
                        previewLabel = GameState.oItemResume
                        SoundPlayer.PlayMedia(blurOnStart, SoundPlayer.PlayMode.Normal)
                        lastPrevHighlight = previewItemWidth
                    End If

            End Select
        End If
        ' Invalidate runs on every move, inside the column or not, so Paint redraws with the
        ' current brushes.
        Me.Invalidate()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub frmMenu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Until bMenuBgInitOk is True the form shows only a firebrick fill with the splash image
        ' over it.
        If GameState.bMenuBgInitOk = True Then

            ' Left-column items are drawn on every paint; each sub-menu's rows are drawn only
            ' while vsQuitmenu holds its key.
            For Each ut As LabelItem In GameState.MenuItemsSettingsLabels
                ut.DrawText(e, False, 3, 3)
            Next

            If GameState.vsQuitmenu = StringTable.GetString(-820945131) Then 'info
                For Each ut As LabelItem In GameState.MenuItemsOptionInfoSubLabels
                    ut.DrawText(e, False, 3, 3)
                Next
            End If
            If GameState.vsQuitmenu = StringTable.GetString(-820945098) Then 'campaigns
                For Each ut As LabelItem In GameState.vlCampaigns
                    ut.DrawText(e, False, 3, 3)
                Next

            End If
            If GameState.vsQuitmenu = StringTable.GetString(-820945060) Then 'players
                For Each ut As LabelItem In GameState.MenuItemsPlayersPlaySubLabels
                    ut.DrawText(e, False, 3, 3)
                Next
            End If
            If GameState.vsQuitmenu = StringTable.GetString(-820945073) Then 'players 'name
                For Each ut As LabelItem In GameState.MenuItemsPlayersNameSubLabels
                    ut.DrawText(e, False, 3, 3)
                Next
            End If
            If GameState.vsQuitmenu = StringTable.GetString(-820945145) Then  'levels
                ' The headers use the first level's font. When there is no level, or reading the
                ' font throws, a 14-pixel bold font is made here instead. ownsFont marks that made
                ' font, so only it is disposed and the level's font is left alone.
                Dim fdnumFont As Font
                Dim ownsFont As Boolean = False
                Try
                    If GameState.vlLevels.Count > 0 Then
                        fdnumFont = GameState.vlLevels(0).GetFont()
                    Else
                        fdnumFont = New Font(StringTable.GetString(-820905819), 14, FontStyle.Bold, GraphicsUnit.Pixel, 0)
                        ownsFont = True
                    End If
                Catch ex As Exception
                    fdnumFont = New Font(StringTable.GetString(-820905819), 14, FontStyle.Bold, GraphicsUnit.Pixel, 0)
                    ownsFont = True
                End Try
                ' The headers sit at Y 320, at X 520 and 630, above the first level row at Y 336.
                e.Graphics.DrawString(MessageText.GetMessage(MessageText.MessageCode.boresolution), fdnumFont, Brushes.Yellow, 520, 320)
                e.Graphics.DrawString(MessageText.GetMessage(MessageText.MessageCode.bomodality), fdnumFont, Brushes.Yellow, &H276, 320)
                If ownsFont Then fdnumFont.Dispose()

                For Each ut As LabelItem In GameState.vlLevels
                    ' Each level row draws its text and then its date.
                    ut.DrawText(e, False, 3, 3)
                    ut.DrawDate(e, False, 3, 3)

                Next
            End If
        Else
            e.Graphics.FillRectangle(Brushes.Firebrick, Me.ClientRectangle)
            AppHelpers.DrawImageAt(e.Graphics, GameState.SplashImage, 0, 0, Nothing)

        End If
    End Sub


    Private Sub frmMenu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load has already called PlayWmpIfEnabled with this same path; it is called again once
        ' the form is on screen.
        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(GameState.DataPath, StringTable.GetString(-820938489)))
    End Sub

    ''' <summary>
    ''' The player settings are the console's: volume, music and mute, as "name = value" lines in the
    ''' player's folder (the database there is replaced at every start).
    ''' </summary>
    Private ReadOnly playerSettingsFile As String = AppHelpers.CombinePaths(GameState.cConfigDir, "PlayerSettings.txt")

    ''' <summary>
    ''' Joins each item and sub-menu row that GameState.BuildMenu built to its job. Load runs once,
    ''' so each is joined once.
    ''' </summary>
    Private Sub JoinMenuItems()
        ' Each handler runs when HandleMouseClick calls RaiseChanged on its item.
        AddHandler GameState.oItemResume.Changed, AddressOf ResumeGame
        AddHandler GameState.oItemResetCampaignProgression.Changed, AddressOf ResetCampaignProgression
        AddHandler GameState.oItemSavePlayerSettings.Changed, AddressOf SavePlayerSettings
        AddHandler GameState.oItemLoadPlayerSettings.Changed, AddressOf LoadPlayerSettings
        AddHandler GameState.oItemCredits.Changed, AddressOf ShowCredits
        ' The Database item shows the path of the player's database file under cConfigDir.
        AddHandler GameState.oItemDatabase.Changed, Sub() AppHelpers.ShowSmallDialog(GameState.oItemDatabase.GetText(), AppHelpers.CombinePaths(GameState.cConfigDir, "usandthem.mdb"), String.Empty)
        AddHandler GameState.oItemInstructions.Changed, Sub() ShowItemInfo(GameState.oItemInstructions)
        AddHandler GameState.oItemOptions.Changed, Sub() OpenSubMenu(StringTable.GetString(-820945131)) 'info
        ' About shows the form's title followed by the application's version.
        AddHandler GameState.oItemAbout.Changed, Sub() AppHelpers.ShowSmallDialog(GameState.oItemAbout.GetText(), Me.Text & " " & My.Application.Info.Version.ToString(), String.Empty)
        ' Quit asks and ends the program as the Q key does.
        AddHandler GameState.oItemQuit.Changed, Sub() frmMenu_KeyUp(Me, New KeyEventArgs(Keys.Q))

        For Each row As LabelItem In GameState.MenuItemsOptionInfoSubLabels
            ' The lambda captures infoRow, which is declared inside the loop body, so each handler
            ' shows its own row. Rows without ItemInfo get no info handler.
            Dim infoRow As LabelItem = row
            If infoRow.GetItemInfo() IsNot Nothing Then AddHandler infoRow.Changed, Sub() ShowItemInfo(infoRow)
        Next
        ' These rows open a sub-menu; if they also carry ItemInfo, the loop above has given them
        ' an info handler as well.
        AddHandler GameState.oItemOptionsInfoPlayers.Changed, Sub() OpenSubMenu(StringTable.GetString(-820945060)) 'playersPlay
        AddHandler GameState.oItemOptionsInfoLevelValue.Changed, Sub() OpenSubMenu(StringTable.GetString(-820945145)) 'levels
        ' String.Empty leaves no right-column sub-menu selected.
        AddHandler GameState.oItemOptionsInfoBack.Changed, Sub() OpenSubMenu(String.Empty)

        AddHandler GameState.oItemPlayersPlayNew.Changed, Sub() OpenSubMenu(StringTable.GetString(-820945098)) 'campaigns
        AddHandler GameState.oItemPlayersPlaySelect.Changed, Sub() OpenSubMenu(StringTable.GetString(-820945073)) 'players name
        AddHandler GameState.oItemPlayersPlayLast.Changed, AddressOf PlayLastGame
        ' All level rows share SelectLevel and all campaign rows share StartCampaign; the row that
        ' was clicked reaches them through oLevel or sTsTfullscreen, which HandleMouseClick sets
        ' before RaiseChanged.
        For Each level As LabelItem In GameState.vlLevels
            AddHandler level.Changed, AddressOf SelectLevel
        Next
        For Each campaign As LabelItem In GameState.vlCampaigns
            AddHandler campaign.Changed, AddressOf StartCampaign
        Next
    End Sub

    ''' <summary>
    ''' Shows the sub-menu with this key (String.Empty for none) in the right column.
    ''' </summary>
    Private Sub OpenSubMenu(ByVal key As String)
        ' vsQuitmenu is the one key that both Paint and HandleMouseClick switch on for the right
        ' column; Invalidate redraws that column with the new rows.
        GameState.vsQuitmenu = key
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Shows the text BuildMenu put in the item's ItemInfo, under the item's own text.
    ''' </summary>
    Private Sub ShowItemInfo(ByVal item As LabelItem)
        ' The dialog text is the UserText column of the first row in the item's ItemInfo, or
        ' String.Empty when that is missing.
        AppHelpers.ShowSmallDialog(item.GetText(), DataSetValues.GetStringOrDefault(item.GetItemInfo(), "UserText", 0, 0, String.Empty), String.Empty, False, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the game screen. When a game runs, the screen's Load only focuses it, so this goes back
    ''' to that game.
    ''' </summary>
    Private Sub ResumeGame()
        ' My.Forms.frmGame creates the game form on first use; later calls show the same instance.
        SoundPlayer.StopWmp()
        Me.Hide()
        My.Forms.frmGame.Show()
    End Sub

    ''' <summary>
    ''' A campaign row: HandleMouseClick has set sTsTfullscreen to the row's campaign. A new game
    ''' starts with it; the game screen's Load runs the start procedures it picks by AiLevel. A game
    ''' that runs is dropped, so the screen loads anew.
    ''' </summary>
    Private Sub StartCampaign()
        ' AiLevel takes the campaign's value from sTsTfullscreen: False, UseDefault or True for
        ' campaigns 0, 1 and 2.
        GameState.AiLevel = GameState.sTsTfullscreen
        GameState.IsSavedGame = False
        GameState.IsFormLoaded = False
        ' Setting the My.Forms default instance to Nothing disposes it, so ResumeGame's access
        ' builds a new game form whose Load runs. IsSavedGame and IsFormLoaded are cleared before
        ' that.
        My.Forms.frmGame = Nothing
        ResumeGame()
    End Sub

    ''' <summary>
    ''' Plays on with the last game: the one that runs, or else the one in the player's database,
    ''' loaded without a new start.
    ''' </summary>
    Private Sub PlayLastGame()
        ' Unlike StartCampaign, this keeps the game form's instance, so a game that is running is
        ' shown as it is.
        GameState.IsSavedGame = True
        ResumeGame()
    End Sub

    ''' <summary>
    ''' A level row: HandleMouseClick has set oLevel, which is drawn yellow.
    ''' </summary>
    Private Sub SelectLevel()
        ' Every level goes white and only oLevel turns yellow, so one level row stands out.
        For Each level As LabelItem In GameState.vlLevels
            level.SetBrush(Brushes.White)
        Next
        GameState.oLevel.SetBrush(Brushes.Yellow)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Puts the bundled database in place of the player's copy, as the language selection does at
    ''' the start, and fills its texts in the chosen language again.
    ''' </summary>
    Private Sub ResetCampaignProgression()
        ' The file is replaced before the query, so GBS is read from the fresh copy.
        AppHelpers.ReplaceDatabaseFile()
        Dim oGBS As RecordSet = Database.QueryDataSet("GBS", Nothing)
        ' Each GBS row's UserText names a procedure, which runs with copyFrom set to UserDETExt
        ' when the language is DE and to UserENText otherwise. An empty GBS table runs none.
        For i As Integer = 0 To oGBS.Tables(0).Rows.Count - 1
            Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(oGBS, "UserText", i, 0, String.Empty), New String() {"copyFrom", If(GameState.language = "DE", "UserDETExt", "UserENText")})
        Next
    End Sub

    Private Sub SavePlayerSettings()
        ' WriteAllLines replaces the whole file. Mode is written as its integer and the two flags
        ' as True or False, which are the forms LoadPlayerSettings reads back.
        System.IO.File.WriteAllLines(playerSettingsFile, New String() {"volume = " & CInt(GameState.Mode), "music = " & GameState.MusicOn, "mute = " & SoundPlayer.BackgroundMusic.MuteAll})
    End Sub

    ''' <summary>
    ''' Load raises this at the start, so saved settings apply from then on. Until they have been
    ''' saved once there is nothing to load.
    ''' </summary>
    Private Sub LoadPlayerSettings()
        If Not System.IO.File.Exists(playerSettingsFile) Then Exit Sub
        ' Each line must contain an "=". The text before the first "=" names the setting and the
        ' text after it is the value, so "music = False" sets MusicOn to False. Unknown names are
        ' skipped.
        For Each line As String In System.IO.File.ReadAllLines(playerSettingsFile)
            Dim value As String = line.Split("="c)(1).Trim
            Select Case line.Split("="c)(0).Trim
                Case "volume"
                    ' The number is cast back to ModeState, the reverse of the CInt in
                    ' SavePlayerSettings.
                    GameState.Mode = CType(CInt(value), GameState.ModeState)
                Case "music"
                    GameState.MusicOn = CBool(value)
                Case "mute"
                    SoundPlayer.BackgroundMusic.MuteAll = CBool(value)
            End Select
        Next
        ' The menu's music has already started.
        If Not GameState.MusicOn Then SoundPlayer.StopWmp()
    End Sub

    ''' <summary>
    ''' The credits open over a picture of the menu as it is on the screen, which frmCredits paints.
    ''' </summary>
    Private Sub ShowCredits()
        ' The bitmap matches the form's outer size, and CopyFromScreen copies the screen pixels at
        ' the form's location, so it holds whatever is on screen there, normally the menu itself.
        GameState.Screenshot = New Bitmap(Me.Width, Me.Height)
        Using g As Graphics = Graphics.FromImage(GameState.Screenshot)
            g.CopyFromScreen(Me.Location, Point.Empty, Me.Size)
        End Using
        ' ShowDialog blocks until the credits close; the picture stays in GameState.Screenshot
        ' afterwards.
        My.Forms.frmCredits.ShowDialog()
    End Sub
End Class
