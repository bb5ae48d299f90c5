' Runs the end-of-turn reporting for the game form. Two dialog functions check stored procedures
' for pending announcements or combat results and show each in a frmNuclearAndDevicesDialog, then
' open frmResearch with one section highlighted. ReportBattleOutcomes moves each region's two
' share values toward whichever side has more unit strength there. ResolveTurn loops over pending
' attacks until its procedure returns no rows, rolling for success and retreat and writing the
' results back. State is shared through the database and through fields such as _currentPhase,
' _countryData and _canSelectAlly, and through GameState.AttackerData and TargetData, which
' ResolveTurn fills before calling ApplyFatigue.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ' gameplay related declarations

#Region "Nuclear and Device Announcements"
    ''' <summary>
    ''' Makes two passes with the same structure, each driven by its own stored procedure. A pass
    ''' reads only row 0, plays a sound, fills and shows the dialog, runs an optional follow-up
    ''' procedure, and updates flag fields. Both passes reuse one dialog instance, which is disposed
    ''' at the end. The function returns True if either pass found a row.
    ''' </summary>
    Private Function ShowNuclearReport() As Boolean
        Dim frmNucAndDeviceDialog As frmNuclearAndDevicesDialog ' dialog to show the messages
        Dim colrsTemp As RecordSet
        ' The Boolean result starts False and is set only when a pass finds a row.
        Dim lngRetVal As Boolean = False
        frmNucAndDeviceDialog = New frmNuclearAndDevicesDialog
        ' Only the first row is used, so any other rows returned here are left for a later call.
        colrsTemp = Database.FillProcedureDataSet(StringTable.GetString(-820931750), New String() {})
        If colrsTemp.RowCount(0) > 0 Then
            Dim intCount As Integer
            Dim strCFID As String
            Dim colrsReq As RecordSet
            Dim nextYearCHW As Integer
            Dim dblPopulationValue, dblProdPercent, dblProductionValue As Double
            Dim dblGDPValue, dblCostofLiving, dblHappiness As Double
            lngRetVal = True
            SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820932123)}), False)
            ' Lets the window message queue be processed after the sound starts and before the
            ' dialog is built.
            Application.DoEvents()
            With frmNucAndDeviceDialog
                Try
                    ' Only the background load is guarded. If it fails, a message is shown and the
                    ' dialog is built without a background.
                    .BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931714)}))
                Catch errExc As Exception
                    AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.ImageLoadError).Replace(StringTable.GetString(-820905079), StringTable.GetString(-820931714)), StringTable.GetString(-820904643), False, Nothing)
                End Try
                ' This load is outside the Try, so an exception from it propagates to the caller.
                ' The file name comes from the row and sits under a fixed subfolder of the base
                ' path.
                .picCF.Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931735), DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820932076), 0, 0, String.Empty)}))
                ' The picture box takes the image's own size, so the layout below depends on the
                ' actual image width.
                .picCF.Size = .picCF.Image.Size
                .lblHeader.Text = DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820919920), 0, 0, String.Empty)
                ' The message text comes from a second query, built by appending the row's key
                ' value to a fixed query prefix.
                .rtfMessage.Text = Database.ExecuteString(StringTable.GetString(-820931696) & DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                With .lblExtraInformation
                    .Text = DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820908777), 0, 0, String.Empty)
                    ' Places the footer 8 pixels right of the picture and stretches it to x = 618.
                    ' Example: picCF.Left 10 and Width 200 give Left 218 and Width 400; a picture
                    ' wider than about 600 pixels gives a zero or negative width.
                    .Left = frmNucAndDeviceDialog.picCF.Left + frmNucAndDeviceDialog.picCF.Width + 8
                    .Width = 618 - .Left
                    ' set the bounds for all the text on the screen
                    frmNucAndDeviceDialog.rtfMessage.Left = .Left
                    frmNucAndDeviceDialog.rtfMessage.Width = .Width
                End With
                ' Runs only after every field above has been filled in.
                .CreateOKDialog()
            End With
            ' The row may name a further procedure to run; an empty value means there is none.
            strCFID = colrsTemp.GetString(StringTable.GetString(-820932088), 0, 0, String.Empty)
            If strCFID <> String.Empty Then
                Database.ExecuteProcedure(strCFID, New String() {})
            End If

            ' For the row whose key matches, sets the same flag column to 1 in one table and to 0
            ' in another. The condition is the fixed prefix followed by the key.
            Database.UpdateIntField(StringTable.GetString(-820932036), StringTable.GetString(-820931679), 1, StringTable.GetString(-820932003) & colrsTemp.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820931679), 0, StringTable.GetString(-820932003) & colrsTemp.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty))

            ' The key is read again as an integer and defaults to 0 when missing.
            intCount = colrsTemp.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
            ' Keys below 6 set the flag on the next key, so entries are enabled one after another.
            ' Example: key 3 enables key 4, and a missing key (0) enables key 1.
            If intCount < 6 Then
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820931679), 1, StringTable.GetString(-820932003) & CStr(intCount + 1))
            End If
            ' Key 6 has no successor and instead triggers a one-time adjustment of two rows.
            If intCount = 6 Then
                colrsReq = Database.QueryDataSet(StringTable.GetString(-820931986), Nothing)
                ' The loop counter is both the recordset row index and the key in the update
                ' condition, so the query must return its rows in key order 0, 1.
                For nextYearCHW = 0 To 1
                    dblPopulationValue = colrsReq.GetDouble(StringTable.GetString(-820931962), nextYearCHW, 0, 0.0)
                    dblProdPercent = colrsReq.GetDouble(StringTable.GetString(-820931914), nextYearCHW, 0, 0.0)
                    dblProductionValue = colrsReq.GetDouble(StringTable.GetString(-820931936), nextYearCHW, 0, 0.0)
                    ' Each of the first two columns gains half of the third. Example: 40 and 30
                    ' with a percent value of 10 become 45 and 35.
                    Database.UpdateDoubleField(StringTable.GetString(-820931962), StringTable.GetString(-820931886), dblPopulationValue + dblProdPercent / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    Database.UpdateDoubleField(StringTable.GetString(-820931936), StringTable.GetString(-820931886), dblProductionValue + dblProdPercent / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    dblGDPValue = colrsReq.GetDouble(StringTable.GetString(-820931852), nextYearCHW, 0, 0.0)
                    dblCostofLiving = colrsReq.GetDouble(StringTable.GetString(-820931867), nextYearCHW, 0, 0.0)
                    dblHappiness = colrsReq.GetDouble(StringTable.GetString(-820931824), nextYearCHW, 0, 0.0)
                    ' Same rule for the second group: the two values each gain half of the
                    ' cost-of-living column. Example: GDP 80 with cost 6 becomes 83.
                    Database.UpdateDoubleField(StringTable.GetString(-820931852), StringTable.GetString(-820931886), dblGDPValue + dblCostofLiving / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    Database.UpdateDoubleField(StringTable.GetString(-820931824), StringTable.GetString(-820931886), dblHappiness + dblCostofLiving / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                Next
            End If
            ' This pass opens the research form only when the player is on the Them side; the
            ' second pass does so for the Us side.
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Them Then
                ' Highlights the nuclear weapons label in red and shows only the content panel
                ' before opening the form modally.
                With My.Forms.frmResearch
                    .lblSpaceRace.ForeColor = Color.Black
                    .lblNuclearWeapons.ForeColor = Color.Red
                    .lblDevices.ForeColor = Color.Black
                    .pnlSpaceRace.Visible = False
                    .GetContentPanel().Visible = True
                    .pnlDevices.Visible = False
                    .ShowDialog()
                End With
            End If
        End If

        ' The second pass follows the same steps with a different procedure, sound, message query
        ' prefix and flag column.
        colrsTemp = Database.FillProcedureDataSet(StringTable.GetString(-820931635), New String() {})
        If colrsTemp.RowCount(0) > 0 Then
            Dim intCount As Integer
            Dim strCFID As String
            Dim colrsReq As RecordSet
            Dim nextYearCHW As Integer
            Dim dblPopulationValue, dblProdPercent, dblProductionValue As Double
            Dim dblGDPValue, dblCostofLiving, dblHappiness As Double
            lngRetVal = True
            SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931804)}), False)
            Application.DoEvents()
            With frmNucAndDeviceDialog
                Try
                    ' The dialog may still hold the bitmap from the first pass. The old image is
                    ' released only after the new one loads, so a failed load keeps the previous
                    ' background.
                    Dim imgOldBackground As Image = .BackgroundImage
                    .BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931714)}))
                    If imgOldBackground IsNot Nothing Then imgOldBackground.Dispose()
                Catch errExc As Exception
                    AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.ImageLoadError).Replace(StringTable.GetString(-820905079), StringTable.GetString(-820931714)), StringTable.GetString(-820904643), False, Nothing)
                End Try
                ' This pass puts the picture into picCF.BackgroundImage instead of Image. The
                ' cleanup below disposes both properties.
                .picCF.BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931735), DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820932076), 0, 0, String.Empty)}))
                .picCF.Size = .picCF.BackgroundImage.Size
                .lblHeader.Text = DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820919920), 0, 0, String.Empty)
                .rtfMessage.Text = Database.ExecuteString(StringTable.GetString(-820931600) & DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820932475), 0, 0, String.Empty), Nothing)
                With .lblExtraInformation
                    .Text = DataSetValues.GetStringOrDefault(colrsTemp, StringTable.GetString(-820908777), 0, 0, String.Empty)
                    .Left = frmNucAndDeviceDialog.picCF.Left + frmNucAndDeviceDialog.picCF.Width + 8
                    .Width = 618 - .Left
                    ' set the bounds for all the text on the screen
                    frmNucAndDeviceDialog.rtfMessage.Left = .Left
                    frmNucAndDeviceDialog.rtfMessage.Width = .Width
                End With
                .CreateOKDialog()
            End With
            strCFID = colrsTemp.GetString(StringTable.GetString(-820932088), 0, 0, String.Empty)
            If strCFID <> String.Empty Then
                Database.ExecuteProcedure(strCFID, New String() {})
            End If

            ' Same flag handling as the first pass, but on a different column.
            Database.UpdateIntField(StringTable.GetString(-820932036), StringTable.GetString(-820933632), 1, StringTable.GetString(-820932003) & colrsTemp.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820933632), 0, StringTable.GetString(-820932003) & colrsTemp.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty))

            intCount = colrsTemp.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
            If intCount < 6 Then
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820933632), 1, StringTable.GetString(-820932003) & CStr(intCount + 1))
            End If
            If intCount = 6 Then
                colrsReq = Database.QueryDataSet(StringTable.GetString(-820931986), Nothing)
                For nextYearCHW = 0 To 1
                    dblPopulationValue = colrsReq.GetDouble(StringTable.GetString(-820931962), nextYearCHW, 0, 0.0)
                    dblProdPercent = colrsReq.GetDouble(StringTable.GetString(-820931914), nextYearCHW, 0, 0.0)
                    dblProductionValue = colrsReq.GetDouble(StringTable.GetString(-820931936), nextYearCHW, 0, 0.0)
                    Database.UpdateDoubleField(StringTable.GetString(-820931962), StringTable.GetString(-820931886), dblPopulationValue + dblProdPercent / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    Database.UpdateDoubleField(StringTable.GetString(-820931936), StringTable.GetString(-820931886), dblProductionValue + dblProdPercent / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    dblGDPValue = colrsReq.GetDouble(StringTable.GetString(-820931852), nextYearCHW, 0, 0.0)
                    dblCostofLiving = colrsReq.GetDouble(StringTable.GetString(-820931867), nextYearCHW, 0, 0.0)
                    dblHappiness = colrsReq.GetDouble(StringTable.GetString(-820931824), nextYearCHW, 0, 0.0)
                    Database.UpdateDoubleField(StringTable.GetString(-820931852), StringTable.GetString(-820931886), dblGDPValue + dblCostofLiving / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                    Database.UpdateDoubleField(StringTable.GetString(-820931824), StringTable.GetString(-820931886), dblHappiness + dblCostofLiving / 2, StringTable.GetString(-820932003) & CStr(nextYearCHW))
                Next
            End If
            ' Research form shown for the Us side in this pass.
            If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Us Then
                With My.Forms.frmResearch
                    .lblSpaceRace.ForeColor = Color.Black
                    .lblNuclearWeapons.ForeColor = Color.Red
                    .lblDevices.ForeColor = Color.Black
                    .pnlSpaceRace.Visible = False
                    .GetContentPanel().Visible = True
                    .pnlDevices.Visible = False
                    .ShowDialog()
                End With
            End If
        End If

        ' Runs whether or not any pass found rows. Image.FromFile keeps its file locked until the
        ' image is disposed, so each loaded bitmap is released before the dialog itself.
        With frmNucAndDeviceDialog
            If .picCF.Image IsNot Nothing Then .picCF.Image.Dispose()
            If .picCF.BackgroundImage IsNot Nothing Then .picCF.BackgroundImage.Dispose()
            If .BackgroundImage IsNot Nothing Then .BackgroundImage.Dispose()
            .Dispose()
        End With
        Return lngRetVal
    End Function
#End Region

#Region "Combat Report"
    ''' <summary>
    ''' Uses unstructured error handling. Any error shows a message box and resumes at the next
    ''' statement, so later steps run even after a failure.
    ''' </summary>
    Private Function ShowCombatReport() As Boolean
        On Error GoTo ErrorHandler
        Dim rsUs, rsThem As RecordSet
        Dim strSideName, strSideKey As String
        Dim blnReported As Boolean = False
        Dim strFooter, strMessage As String
        Dim strImage As String = String.Empty
        strMessage = String.Empty
        strFooter = String.Empty
        ' One procedure is run for each side, and both are always executed.
        rsUs = Database.FillProcedureDataSet(StringTable.GetString(-820933581), New String() {})
        rsThem = Database.FillProcedureDataSet(StringTable.GetString(-820933552), New String() {})
        ' A result for either side switches the phase to CombatReport and runs a statement
        ' formatted with the first row's key.
        If rsUs.Tables(0).Rows.Count > 0 Then
            _currentPhase = GameState.GamePhase.CombatReport
            blnReported = True
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933516), DataSetValues.GetStringOrDefault(rsUs, StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
        End If
        If rsThem.Tables(0).Rows.Count > 0 Then
            _currentPhase = GameState.GamePhase.CombatReport
            blnReported = True
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933450), DataSetValues.GetStringOrDefault(rsThem, StringTable.GetString(-820932475), 0, 0, String.Empty)), Nothing)
        End If
        strSideKey = String.Empty
        strSideName = String.Empty
        ' The key and name pair depends on the player's side. They feed the two statements below;
        ' the second nests the result of a scalar query into its format arguments.
        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Them Then
            strSideKey = StringTable.GetString(-820933392)
            strSideName = StringTable.GetString(-820933404)
        Else
            strSideKey = StringTable.GetString(-820933349)
            strSideName = StringTable.GetString(-820933361)
        End If
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933314), strSideName), Nothing)
        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933287), strSideName, Database.ExecuteString(String.Format(StringTable.GetString(-820933269), strSideKey), Nothing)), Nothing)
        ' The report shows the other side's data: a Them player sees rsUs, and an Us player sees
        ' rsThem. The choice is kept in _countryData.
        If GameState.Session.GetPlayerSide() = GameState.PlayerSide.Them Then
            _countryData = rsUs
        Else
            _countryData = rsThem
        End If
        If _countryData.Tables(0).Rows.Count > 0 Then
            Dim frmNucAndDeviceDialog As frmNuclearAndDevicesDialog
            Dim intRow As Integer
            ' Takes the image, message and footer from the first row whose key is non-zero. If no
            ' row qualifies, all three stay empty.
            For intRow = 0 To _countryData.Tables(0).Rows.Count - 1
                If _countryData.GetInt(StringTable.GetString(-820932475), intRow, 0, 0) <> 0 Then
                    strImage = DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820932418), intRow, 0, String.Empty)
                    strMessage = DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820920136), intRow, 0, String.Empty)
                    strFooter = DataSetValues.GetStringOrDefault(_countryData, StringTable.GetString(-820933216), intRow, 0, String.Empty)
                    Exit For
                End If
            Next
            ' The sound is chosen by edition type, not by the session's player side.
            If AppHelpers.GetEditionType() = GameState.PlayerSide.Us Then
                SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931804)}), False)
            Else
                SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820932123)}), False)
            End If
            Application.DoEvents()
            frmNucAndDeviceDialog = New frmNuclearAndDevicesDialog
            With frmNucAndDeviceDialog
                ' Layout is suspended while several controls change size and position, then
                ' resumed once.
                .SuspendLayout()
                ' From here on, errors go to ImageErrorHandler, which behaves like ErrorHandler.
                ' The handler stays active for the rest of the function.
                On Error GoTo ImageErrorHandler
                .BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820931714)}))
                ' With an empty image name, picCF keeps whatever image it already has. Any error
                ' in the sizing that follows is reported and skipped.
                If strImage <> String.Empty Then
                    .picCF.Image = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820916044), strImage}))
                End If
                .picCF.Size = .picCF.Image.Size
                .lblHeader.Text = MessageText.GetMessage(MessageText.MessageCode.CombatReportHeader)
                .rtfMessage.Text = strMessage
                With .lblExtraInformation
                    .Text = strFooter
                    .Left = frmNucAndDeviceDialog.picCF.Left + frmNucAndDeviceDialog.picCF.Width + 8
                    ' Same placement rule as in ShowNuclearReport: the footer starts 8 pixels
                    ' right of the picture and ends at x = 618.
                    .Width = 618 - .Left
                End With
                .ResumeLayout()
                .CreateOKDialog()
                ' The sound path is the numeric sound theme followed by a fixed file suffix.
                SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.BasePath, CStr(GameState.SoundTheme) & StringTable.GetString(-820907441)}), True)
            End With
            ' Opens the research form with the devices label in red and only the devices panel
            ' visible.
            With My.Forms.frmResearch
                .lblSpaceRace.ForeColor = Color.Black
                .lblNuclearWeapons.ForeColor = Color.Black
                .lblDevices.ForeColor = Color.Red
                .pnlSpaceRace.Visible = False
                .GetContentPanel().Visible = False
                .pnlDevices.Visible = True
                .ShowDialog()
            End With
            ' Returns blnReported only on this path. If the chosen side's data has no rows, the
            ' function ends below with False, even when the other side had rows and the phase was
            ' changed.
            ShowCombatReport = blnReported
            Exit Function
        End If
        Exit Function
ErrorHandler:
        ' Shows Err.Erl, a separator and the error description, with Err.Source as the title, then
        ' carries on with the next statement.
        MsgBox(Err.Erl & StringTable.GetString(-820933161) & Err.Description, MsgBoxStyle.OkOnly, Err.Source)
        Resume Next
ImageErrorHandler:
        MsgBox(Err.Erl & StringTable.GetString(-820933161) & Err.Description, MsgBoxStyle.OkOnly, Err.Source)
        Resume Next
    End Function
#End Region

#Region "Battle Outcomes"
    ''' <summary>
    ''' For each region that has units, adds up unit strength into two totals and then moves the
    ''' region's two share columns by the difference. Regions with no units, or with equal
    ''' strengths, are left unchanged.
    ''' </summary>
    Private Sub ReportBattleOutcomes()
        Dim colrsRegions As RecordSet = Database.QueryDataSet(StringTable.GetString(-820933176), Nothing)
        Dim colrsUnits As DataSet
        Dim intOwner, intRow As Integer
        Dim strRegionID As String
        Dim dblOwnStrength, dblEnemyStrength As Double
        Dim intUnit As Integer
        Dim dblOwnShare, dblEnemyShare, dblDifference As Double
        Dim decOwnShare, decEnemyShare As Decimal
        Dim dblLoss As Double
        ' Strength totals are reset for each region, so no region's totals carry over to the next.
        For intRow = 0 To colrsRegions.Tables(0).Rows.Count - 1
            strRegionID = DataSetValues.GetStringOrDefault(colrsRegions, StringTable.GetString(-820932475), intRow, 0, String.Empty)
            intOwner = DataSetValues.GetIntOrDefault(colrsRegions, StringTable.GetString(-820907308), intRow, 0, 0)
            colrsUnits = Database.QueryDataSet(StringTable.GetString(-820933109) & strRegionID, Nothing)
            If colrsUnits.Tables(0).Rows.Count > 0 Then
                dblOwnStrength = 0
                dblEnemyStrength = 0
                For intUnit = 0 To colrsUnits.Tables(0).Rows.Count - 1
                    ' Runs one scalar query per unit. A result of 1 adds the unit's strength to
                    ' the own total; any other result adds it to the enemy total.
                    If CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(colrsUnits, StringTable.GetString(-820933030), intUnit, 0, String.Empty), Nothing)) = 1 Then
                        dblOwnStrength += CDbl(DataSetValues.GetDecimalOrDefault(colrsUnits, StringTable.GetString(-820933046), intUnit, 0, 0.0F))
                    Else
                        dblEnemyStrength += CDbl(DataSetValues.GetDecimalOrDefault(colrsUnits, StringTable.GetString(-820933046), intUnit, 0, 0.0F))
                    End If
                Next
                ' Owner value 2 with the own side stronger: the first share grows by the
                ' difference and the second shrinks by it. Example: strengths 12 and 5 with shares
                ' 40 and 60 give 47 and 53. Shares are not clamped, so a large difference can push
                ' one negative.
                If intOwner = 2 AndAlso dblOwnStrength > dblEnemyStrength Then
                    dblOwnShare = DataSetValues.GetDecimalOrDefault(colrsRegions, StringTable.GetString(-820905441), intRow, 0, 0.0F)
                    dblEnemyShare = DataSetValues.GetDecimalOrDefault(colrsRegions, StringTable.GetString(-820905469), intRow, 0, 0.0F)
                    dblDifference = dblOwnStrength - dblEnemyStrength
                    ' Numbers are formatted with the invariant culture so the decimal separator is
                    ' always a period, whatever the machine's regional settings.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933005), (dblOwnShare + dblDifference).ToString(StringTable.GetString(-820932960), System.Globalization.CultureInfo.InvariantCulture), (dblEnemyShare - dblDifference).ToString(StringTable.GetString(-820932960), System.Globalization.CultureInfo.InvariantCulture), strRegionID), Nothing)
                End If
                ' Owner value 1 with the enemy stronger: the first share shrinks by the gap and
                ' the second grows by it. Example: 30 and 70 with a gap of 4 give 26 and 74. Other
                ' owner values never change shares.
                If intOwner = 1 AndAlso (dblEnemyStrength > dblOwnStrength And intOwner = 1) Then
                    decOwnShare = DataSetValues.GetDecimalOrDefault(colrsRegions, StringTable.GetString(-820905441), intRow, 0, 0.0F)
                    decEnemyShare = DataSetValues.GetDecimalOrDefault(colrsRegions, StringTable.GetString(-820905469), intRow, 0, 0.0F)
                    dblLoss = dblEnemyStrength - dblOwnStrength
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820933005), (CDbl(decOwnShare) - dblLoss).ToString(StringTable.GetString(-820932960), System.Globalization.CultureInfo.InvariantCulture), (CDbl(decEnemyShare) + dblLoss).ToString(StringTable.GetString(-820932960), System.Globalization.CultureInfo.InvariantCulture), strRegionID), Nothing)
                End If
            End If
        Next
    End Sub
#End Region

#Region "Resolve the turn"
    ''' <summary>
    ''' Processes pending attacks one at a time. Each pass asks the procedure for the next attack,
    ''' resolves it, and refreshes the map. The loop ends only when the procedure returns no rows,
    ''' so each pass must change the data the procedure reads.
    ''' </summary>
    Private Sub ResolveTurn()
        Dim rsAttack As RecordSet = Nothing
        Do
            rsAttack = Database.FillProcedureDataSet(StringTable.GetString(-820932904), New String() {})
            If rsAttack.RowCount(0) > 0 Then
                _currentPhase = GameState.GamePhase.Invasion
                ' Fetched from the rules side before the attack is read; it is not used later in
                ' this method.
                Dim intRuleValue As Integer = Database.ExecuteInt(StringTable.GetString(-820919328) & CStr(CInt(GameState.Rules.GetPlayerSide())), Nothing)
                Dim dblChance As Double
                Dim intAttackerID, intTargetID As Integer
                Dim strTargetName As String
                Dim strAttacker As String = rsAttack.GetString(StringTable.GetString(-820932475), 0, 0, String.Empty)
                Dim strTarget As String = rsAttack.GetString(StringTable.GetString(-820932868), 0, 0, String.Empty)
                ' Both key columns must hold numeric text, since CInt throws on the empty default.
                intAttackerID = CInt(strAttacker)
                intTargetID = CInt(strTarget)
                ' Attacker and target details are stored in shared GameState fields. ApplyFatigue,
                ' at the end of the pass, receives the attacker data.
                GameState.AttackerData = Database.QueryDataSet(StringTable.GetString(-820932879) & strAttacker, Nothing)
                GameState.TargetData = Database.QueryDataSet(StringTable.GetString(-820932879) & strTarget, Nothing)
                strTargetName = Database.ExecuteString(StringTable.GetString(-820919715) & GameState.TargetData.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)
                dblChance = rsAttack.GetDouble(StringTable.GetString(-820932855), 0, 0, 0.0)
                ' The chance is capped at 100. An attack succeeds when the roll is at or below the
                ' chance, so a chance of 70 succeeds on rolls 1 to 70.
                If dblChance > 100 Then
                    dblChance = 100
                End If
                Dim intRoll As Integer = AppHelpers.RandomBetween(1, 100)
                Dim dblAttack As Double
                Dim intUnits As Integer
                Dim dblDefence, dblThreshold As Double
                Dim intRetreatRoll As Integer
                Dim dblRetreatDefence As Double
                Dim intRetreatUnits As Integer
                Dim dblRetreatAttack As Double
                If intRoll <= dblChance Then
                    ' On success, the attacker's counter is increased by 1 before its stats are
                    ' changed.
                    Database.AdjustCounter(StringTable.GetString(-820932805), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & strAttacker, 1)
                    dblDefence = GameState.AttackerData.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                    dblAttack = GameState.AttackerData.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                    intUnits = GameState.AttackerData.GetInt(StringTable.GetString(-820918069), 0, 0, 0)
                    ' Both attacker values gain (100 − chance) / 10 and are capped at 99, so less
                    ' likely wins give bigger boosts. Example: chance 70 adds 3, taking 95 to 98
                    ' and 97 to 99 rather than 100.
                    dblDefence += (100 - dblChance) / 10
                    If dblDefence > 99 Then
                        dblDefence = 99
                    End If
                    dblAttack += (100 - dblChance) / 10
                    If dblAttack > 99 Then
                        dblAttack = 99
                    End If
                    ' Successful attacks use up one unit, and the count never goes below zero.
                    intUnits = intUnits - 1
                    If intUnits < 0 Then
                        intUnits = 0
                    End If
                    ' CInt rounds halves to the nearest even number, so 44.5 is written as 44 and
                    ' 45.5 as 46.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(dblDefence), CInt(dblAttack), intUnits, strAttacker), Nothing)
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932684), GameState.TargetData.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetData.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    ' The target's field value decides which of two follow-up statements runs
                    ' after the shared update.
                    If GameState.TargetData.GetInt(StringTable.GetString(-820917622), 0, 0, 0) = 1 Then
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932635), GameState.TargetData.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetData.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    Else
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934568), GameState.TargetData.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.TargetData.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                    End If
                    ' Country events are shown for the target only when one field equals 1 and
                    ' another is positive.
                    If GameState.TargetData.GetInt(StringTable.GetString(-820934509), 0, 0, 0) = 1 AndAlso GameState.TargetData.GetInt(StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
                        ShowCountryEvents(intTargetID)
                    End If
                    SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820934522)}))
                    ' Event 5 or 6 is chosen by the attacker's field. Event 6's argument array
                    ' also carries the attacker's name. Each array alternates table strings with
                    ' values taken from the data.
                    If GameState.AttackerData.GetInt(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                        ShowTurnEvent(5, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                    Else
                        ShowTurnEvent(6, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.AttackerData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                    End If
                    ' Runs a statement formatted with the target id, then resets the board view so
                    ' the new state is drawn.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), intTargetID), Nothing)
                    ResetBoardView()
                Else
                    ' On failure, a statement is run with the target id, and a retreat threshold
                    ' is computed as 100 − chance plus an attacker field. Example: chance 60 and
                    ' field 10 give a threshold of 50.
                    Database.ExecuteInTransaction(StringTable.GetString(-820934437) & CStr(intTargetID), Nothing)
                    dblThreshold = 100 - dblChance + GameState.AttackerData.GetInt(StringTable.GetString(-820934428), 0, 0, 0)
                    intRetreatRoll = AppHelpers.RandomBetween(1, 100)
                    ' The retreat roll falls into three non-overlapping bands that cover every
                    ' roll. With a threshold of 50: rolls below 25 take this branch, 25 to 50 take
                    ' the next, and above 50 the last.
                    If intRetreatRoll < dblThreshold / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820934522)}))
                        ShowTurnEvent(14, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                        ' In the lowest band, an extra statement is run on the attacker's data
                        ' before attacker events are shown and the attacker-keyed statement runs.
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820934568), GameState.AttackerData.GetString(StringTable.GetString(-820917622), 0, 0, String.Empty), GameState.AttackerData.GetString(StringTable.GetString(-820917558), 0, 0, String.Empty)), Nothing)
                        ShowCountryEvents(intAttackerID)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), strAttacker), Nothing)
                    End If
                    ' The middle band uses event 13 and a different sound, but runs the same
                    ' attacker-events and statement sequence without the extra update.
                    If intRetreatRoll <= dblThreshold AndAlso intRetreatRoll >= dblThreshold / 2 Then
                        SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.BasePath, StringTable.GetString(-820934384)}))
                        ShowTurnEvent(13, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                        ShowCountryEvents(intAttackerID)
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), strAttacker), Nothing)
                    End If
                    ' Rolls above the threshold increase a second attacker counter by 1 and then
                    ' adjust the attacker's stats.
                    If intRetreatRoll > dblThreshold Then
                        Database.AdjustCounter(StringTable.GetString(-820934339), StringTable.GetString(-820932821), StringTable.GetString(-820932003) & strAttacker, 1)
                        If GameState.AttackerData.GetInt(StringTable.GetString(-820934473), 0, 0, 0) = 0 Then
                            ShowTurnEvent(26, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                        Else
                            ShowTurnEvent(27, intTargetID, New String() {StringTable.GetString(-820932312), GameState.TargetData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820934491), GameState.AttackerData.GetString(StringTable.GetString(-820919693), 0, 0, String.Empty), StringTable.GetString(-820932258), strTargetName})
                        End If
                        ' The column that gains (100 − chance) / 10 on success gains only half
                        ' that here. Chance 60 adds 2 instead of 4, while the other column still
                        ' gains 4. Both values are capped at 99.
                        dblRetreatAttack = GameState.AttackerData.GetDouble(StringTable.GetString(-820932775), 0, 0, 0.0)
                        dblRetreatDefence = GameState.AttackerData.GetDouble(StringTable.GetString(-820908054), 0, 0, 0.0)
                        intRetreatUnits = GameState.AttackerData.GetInt(StringTable.GetString(-820918069), 0, 0, 0)
                        dblRetreatAttack += (100 - dblChance) / 20
                        If dblRetreatAttack > 99 Then
                            dblRetreatAttack = 99
                        End If
                        dblRetreatDefence += (100 - dblChance) / 10
                        If dblRetreatDefence > 99 Then
                            dblRetreatDefence = 99
                        End If
                        ' A unit is lost here too, and the count never goes below zero.
                        intRetreatUnits = intRetreatUnits - 1
                        If intRetreatUnits < 0 Then
                            intRetreatUnits = 0
                        End If
                        Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932787), CInt(dblRetreatAttack), CInt(dblRetreatDefence), intRetreatUnits, strAttacker), Nothing)
                    End If
                End If
                ' Whatever the outcome, decrements the player side's counter by the amount stored
                ' in the attack row.
                Database.DecrementCounter(StringTable.GetString(-820934356), StringTable.GetString(-820934366), StringTable.GetString(-820932003) & CStr(CInt(GameState.Session.GetPlayerSide())), rsAttack.GetInt(StringTable.GetString(-820934313), 0, 0, 0))
                UpdateCountryStats(AppHelpers.GetEditionType())
                ' Ally selection is turned off once an attack has been resolved this turn.
                _canSelectAlly = False
                ApplyFatigue(GameState.AttackerData, dblChance)
                ' Flags the map for redrawing before the simulated click below refreshes the view.
                GameState.MapNeedsRedraw = True
                ' Simulates a left click at the selected country's stored coordinates, or at the
                ' home country's when nothing is selected, so the map and side panels are
                ' refreshed through the normal click path.
                If SelectedCountry IsNot Nothing Then
                    OnMapClick(Nothing, New MouseEventArgs(MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & SelectedCountry.ID, Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & SelectedCountry.ID, Nothing), 0))
                Else
                    OnMapClick(Nothing, New MouseEventArgs(MouseButtons.Left, 1, Database.ExecuteInt(StringTable.GetString(-820919147) & CStr(GameState.GetHomeCountryId()), Nothing), Database.ExecuteInt(StringTable.GetString(-820919128) & CStr(GameState.GetHomeCountryId()), Nothing), 0))
                End If
            End If
        Loop While rsAttack.RowCount(0) <> 0
    End Sub
#End Region
End Class
