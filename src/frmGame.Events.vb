' Turns database-held game events into inserted rows and dialogs for the main game form.
' WriteEventReport reads one per-nation record of counts and, for each of seven categories,
' inserts that many generated rows with random names and random attribute values. It then runs two
' follow-up statements and calls the tech-tree menu handler directly. ShowStartupEvent,
' ShowEventDialogs and ShowPendingEvents each run a stored procedure, show row 0 of the result in
' a dialog, then run the procedure named in that row and write state back. All four methods reach
' the database only through Database and take every query, column and path string from
' StringTable; the startup routine also sets GameState flags, toggles the HUD and starts the event
' timer.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the seven blocks below follows one pattern. It reads a count from row 0 of dsTech
    ''' and inserts that many rows through the same format string. Blocks differ only in the
    ''' category number (1, 2, 4, 3, 6, 5, 7 in block order) and in the string-table entries that
    ''' supply the random bounds. Every row gets a fresh id, the nation id, a random name for the
    ''' nation type and a random code name. It also gets one plain random value and four random
    ''' values passed through AddCapped with the same dsTech modifier.
    ''' </summary>
    Private Sub WriteEventReport()
        ' The query text is a fixed entry followed by the nation id as an integer. Every count and
        ' modifier below is read from this record's first row and table index, with 0 as the
        ' fallback.
        Dim dsTech As RecordSet = Database.QueryDataSet(StringTable.GetString(-820930923) & CInt(GameState.Rules.GetNationId()), Nothing)
        Dim startDefenseTechMod As Integer
        Dim iCountTechs As Integer
        ' iCountTechs is used only at the end, where it is subtracted from startOffenseTech.
        iCountTechs = DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820919312), 0, 0, 0)

        Dim startOffenseTech As Integer
        ' This scalar is read before any insert runs, so the final subtraction uses the value from
        ' before this routine added rows.
        startOffenseTech = Database.ExecuteInt(StringTable.GetString(-820919328) & CInt(GameState.Rules.GetNationId()), Nothing)
        ' startDefenseTechMod affects only the category-6 block. It is added to that block's
        ' count, or used alone when the count is 0.
        startDefenseTechMod = dsTech.GetInt(StringTable.GetString(-820930897), 0, 0, 0)
        ' Each block is guarded by count > 0. A For loop evaluates its upper bound once, so the
        ' count is read here and once more at loop start, not on every pass.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820921291), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820921291), 0, 0, 0) - 1
                Dim minID As Integer
                ' The id scalar is re-read on every pass rather than once before the loop, so each
                ' id is computed after the previous row has been written by ExecuteInTransaction.
                minID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                ' Arguments fill the format string's placeholders in order: id, nation id,
                ' category 1, name, code name, then five random values. Each bound pair costs two
                ' scalar queries, so one inserted row takes eleven ExecuteInt calls plus the
                ' insert itself.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                minID, CInt(GameState.Rules.GetNationId()), 1, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820921092), Nothing), Database.ExecuteInt(StringTable.GetString(-820921030), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820920976), Nothing), Database.ExecuteInt(StringTable.GetString(-820920918), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820920804), Nothing), Database.ExecuteInt(StringTable.GetString(-820920747), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820920690), Nothing), Database.ExecuteInt(StringTable.GetString(-820920634), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820920514), Nothing), Database.ExecuteInt(StringTable.GetString(-820920461), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Same pattern as the block above, with category 2 and its own bound entries.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820920416), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820920416), 0, 0, 0) - 1
                Dim minID As Integer
                minID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                minID, CInt(GameState.Rules.GetNationId()), 2, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820920361), Nothing), Database.ExecuteInt(StringTable.GetString(-820922355), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922293), Nothing), Database.ExecuteInt(StringTable.GetString(-820922179), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922121), Nothing), Database.ExecuteInt(StringTable.GetString(-820922072), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922015), Nothing), Database.ExecuteInt(StringTable.GetString(-820921895), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820921839), Nothing), Database.ExecuteInt(StringTable.GetString(-820921786), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Category 4 is inserted before category 3. Block order, not the category number, decides
        ' which rows are written first.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820921669), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820921669), 0, 0, 0) - 1
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 4, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820921682), Nothing), Database.ExecuteInt(StringTable.GetString(-820921628), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820921566), Nothing), Database.ExecuteInt(StringTable.GetString(-820921452), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820921394), Nothing), Database.ExecuteInt(StringTable.GetString(-820923385), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923272), Nothing), Database.ExecuteInt(StringTable.GetString(-820923216), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923160), Nothing), Database.ExecuteInt(StringTable.GetString(-820923043), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Category 3 block, using its own set of bound entries.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820905398), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820905398), 0, 0, 0) - 1
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 3, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922990), Nothing), Database.ExecuteInt(StringTable.GetString(-820922936), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922874), Nothing), Database.ExecuteInt(StringTable.GetString(-820922760), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922702), Nothing), Database.ExecuteInt(StringTable.GetString(-820922645), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922532), Nothing), Database.ExecuteInt(StringTable.GetString(-820922476), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820922420), Nothing), Database.ExecuteInt(StringTable.GetString(-820924415), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Category 6 is the only block with an Else branch, so its rows can be created even when
        ' its own count is 0. Example: count 2 with startDefenseTechMod 1 runs passes 0 To 2,
        ' giving three rows. Count 2 with modifier -1 runs 0 To 0, giving one row.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820924298), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820924298), 0, 0, 0) - 1 + startDefenseTechMod
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 6, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924314), Nothing), Database.ExecuteInt(StringTable.GetString(-820924196), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924134), Nothing), Database.ExecuteInt(StringTable.GetString(-820924084), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924026), Nothing), Database.ExecuteInt(StringTable.GetString(-820923905), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923856), Nothing), Database.ExecuteInt(StringTable.GetString(-820923800), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923744), Nothing), Database.ExecuteInt(StringTable.GetString(-820923627), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        Else
            ' When the count is zero, exactly startDefenseTechMod rows are inserted with the same
            ' category-6 bounds. A modifier of 0 or less gives an upper bound of -1 or lower, so
            ' no pass runs.
            For idxTech As Integer = 0 To startDefenseTechMod - 1
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 6, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924314), Nothing), Database.ExecuteInt(StringTable.GetString(-820924196), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924134), Nothing), Database.ExecuteInt(StringTable.GetString(-820924084), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924026), Nothing), Database.ExecuteInt(StringTable.GetString(-820923905), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923856), Nothing), Database.ExecuteInt(StringTable.GetString(-820923800), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923744), Nothing), Database.ExecuteInt(StringTable.GetString(-820923627), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Category 5 block, with its own bound entries.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820923574), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820923574), 0, 0, 0) - 1
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 5, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923526), Nothing), Database.ExecuteInt(StringTable.GetString(-820923472), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820923410), Nothing), Database.ExecuteInt(StringTable.GetString(-820925408), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820925286), Nothing), Database.ExecuteInt(StringTable.GetString(-820925229), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820925180), Nothing), Database.ExecuteInt(StringTable.GetString(-820925060), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820925004), Nothing), Database.ExecuteInt(StringTable.GetString(-820924951), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' Category 7 block, the last of the inserts.
        If (DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820905585), 0, 0, 0) > 0) Then
            For idxTech As Integer = 0 To DataSetValues.GetIntOrDefault(dsTech, StringTable.GetString(-820905585), 0, 0, 0) - 1
                Dim structID As Integer
                structID = Database.ExecuteInt(StringTable.GetString(-820921297), Nothing) + 1
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820930860), _
                structID, CInt(GameState.Rules.GetNationId()), 7, GetRandomName(GameState.Rules.GetNationType()), _
                GetRandomCodeName(), AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924834), Nothing), Database.ExecuteInt(StringTable.GetString(-820924780), Nothing)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924718), Nothing), Database.ExecuteInt(StringTable.GetString(-820924668), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924546), Nothing), Database.ExecuteInt(StringTable.GetString(-820924489), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820924440), Nothing), Database.ExecuteInt(StringTable.GetString(-820926432), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0)), _
                AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetString(-820926312), Nothing), Database.ExecuteInt(StringTable.GetString(-820926259), Nothing)), dsTech.GetInt(StringTable.GetString(-820930737), 0, 0, 0))), Nothing)
            Next
        End If
        ' The value written is startOffenseTech minus iCountTechs, turned into text with CStr. It
        ' sits between two fixed entries and is followed by the nation id. For example, 5 and 2
        ' give "3"; a larger iCountTechs produces a negative number in the text.
        Database.ExecuteInTransaction(StringTable.GetString(-820926206) & CStr(startOffenseTech - iCountTechs) & StringTable.GetString(-820926118) & CInt(GameState.Rules.GetNationId()), Nothing)
        ' A second fixed statement scoped only by the nation id, run after all inserts have
        ' finished.
        Database.ExecuteInTransaction(StringTable.GetString(-820926139) & CInt(GameState.Rules.GetNationId()), Nothing)

        ' The flag is set before the handler is called directly with Nothing for sender and
        ' arguments, so the handler runs with blnMenuClick already True.
        GameState.blnMenuClick = True
        mnuTechTreeClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Uses only the first row of the procedure's result, so at most one startup event is shown per
    ''' call. The later steps happen only when a row was found: running procedures, updating a
    ''' field, loading the event picture, setting the flag and starting the timer. The whole body
    ''' sits inside one Try, so a failure at any step skips all remaining steps and only the
    ''' exception message is shown.
    ''' </summary>
    Private Sub ShowStartupEvent()
        Try
            Dim dsEvent As RecordSet = Database.FillProcedureDataSet(StringTable.GetString(-820930691), New String() {})
            If dsEvent.GetRowCount(0) > 0 Then
                Dim frmEvent As New frmRandomEventsDialog

                With frmEvent
                    .GetCloseButton().Visible = False
                    ' The background path is AppPath, a folder entry, and the row's image column
                    ' with a fixed suffix appended. Image.FromFile throws when that file is
                    ' missing, which jumps to the outer Catch before any database call below runs.
                    .BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820930657), dsEvent.GetString(StringTable.GetString(-820930678), 0, 0, "") & StringTable.GetString(-820930639)}))
                    .GetHeader().Text = dsEvent.GetString(StringTable.GetString(-820919920), 0, 0, "")
                    .GetHoverLabel().Text = dsEvent.GetString(StringTable.GetString(-820908777), 0, 0, "")
                    .GetMessage().Text = dsEvent.GetString(StringTable.GetString(-820908925), 0, 0, "")
                    ' The database calls below run only after CreateOKDialog returns.
                    .CreateOKDialog()
                End With

                ' The event row itself names the procedure to run, with "" passed as the fallback
                ' when the column has no value.
                Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820930652), 0, 0, ""), New String() {})
                ' Two fixed procedures with no arguments follow, in this order, after the row's
                ' own procedure.
                Database.ExecuteProcedure(StringTable.GetString(-820930599), New String() {})
                Database.ExecuteProcedure(StringTable.GetString(-820930570), New String() {})
                ' All four arguments are fixed string-table entries, so this update is identical
                ' for every startup event.
                Database.UpdateStringField(StringTable.GetString(-820917558), StringTable.GetString(-820932592), StringTable.GetString(-820932602), StringTable.GetString(-820932552))
                ' The picture load has its own Try. A missing image file therefore only shows a
                ' small dialog, and the flag, HUD toggle and timer start still happen.
                Try
                    GameState.imgEventPicture = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820932562)}))
                Catch ex As Exception
                    ' The message's placeholder entry is replaced with the image path entry, so
                    ' the dialog names the file that failed to load.
                    AppHelpers.ShowSmallDialog(StringTable.GetString(-820932519), MessageText.GetMessage(MessageText.MessageCode.EventMessage203).Replace(StringTable.GetString(-820905079), StringTable.GetString(-820932562)), StringTable.GetString(-820904643), False, Nothing)
                End Try
                ' The flag is set before the HUD toggle and the timer start, so both see the event
                ' state already on. BeginGame reads it, so the startup event is shown only once.
                GameState.StartupEventShown = True
                ' The HUD toggle and timer start come last, after every database write, so the
                ' timer never starts before the event's procedures have run.
                GameState.ToggleGenHUD()
                GameState.GetEventTimer().StartTimer()
            End If

        Catch ex As Exception
            ' Exceptions from any step land here, including the background image load at the top.
            ' They are only shown, and nothing is retried.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows at most one dialog per call. It first tries one procedure, shown in the full-size
    ''' event dialog. Only when that procedure returned no rows does it try a second one, shown in
    ''' the small dialog with an agent picture. Each branch uses only row 0 of its result and writes
    ''' back through formatted statements keyed by columns of that row.
    ''' </summary>
    Private Sub ShowEventDialogs()
        Dim dlgButtonEvent As frmDialogSmall2
        Dim frmEvent As frmRandomEventsDialog
        Dim dsEvent As RecordSet
        Dim iEventFound As Integer = 0
        ' The dialog instance is created before it is known whether an event exists, and only the
        ' first branch uses it.
        frmEvent = New frmRandomEventsDialog
        dsEvent = Database.FillProcedureDataSet(StringTable.GetString(-820932533), New String() {})
        If (dsEvent.Tables(0).Rows.Count > 0) Then
            ' iEventFound adds the whole row count, but only whether it is above zero matters
            ' below. Rows after the first are not shown in this call.
            iEventFound = iEventFound + dsEvent.Tables(0).Rows.Count
            ' The texts and picture come from a second query keyed by the first row's id column,
            ' appended to a fixed query string. The event row itself supplies only the id and the
            ' procedure names.
            Dim dsLeaderEvents As DataSet = Database.QueryDataSet(StringTable.GetString(-820932489) & DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932475), 0, 0, ""), Nothing)
            With frmEvent
                .GetCloseButton().Visible = False
                ' Unlike the startup event, no suffix is appended here. The column value is used
                ' as the last path part under the same folder entry.
                .BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820930657), DataSetValues.GetStringOrDefault(dsLeaderEvents, StringTable.GetString(-820932418), 0, 0, "")}))
                .GetHeader().Text = DataSetValues.GetStringOrDefault(dsLeaderEvents, StringTable.GetString(-820919920), 0, 0, "")
                .GetHoverLabel().Text = DataSetValues.GetStringOrDefault(dsLeaderEvents, StringTable.GetString(-820908777), 0, 0, "")
                .GetMessage().Text = DataSetValues.GetStringOrDefault(dsLeaderEvents, StringTable.GetString(-820908925), 0, 0, "")
                .CreateOKDialog()
            End With
            ' The row's own procedure runs first, then the optional second one, then the closing
            ' statement.
            Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820930652), 0, 0, ""), New String() {})
            ' The second procedure runs only when its column holds something other than a fixed
            ' sentinel entry and is not empty. Because "" is the fallback, a missing column also
            ' skips it.
            If DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932430), 0, 0, "") <> StringTable.GetString(-820932441) AndAlso DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932430), 0, 0, "") <> "" AndAlso DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932430), 0, 0, "") IsNot Nothing Then
                Database.ExecuteProcedure(DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932430), 0, 0, ""), New String() {})
            End If
            ' The formatted statement takes the event id, as text, as its only placeholder value.
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932390), DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932475), 0, 0, "")), Nothing)
        End If
        ' Returning here keeps the second kind of event from appearing in the same call as the
        ' first.
        If iEventFound > 0 Then
            Exit Sub
        End If

        dlgButtonEvent = New frmDialogSmall2
        ' This second procedure is reached only when the first found nothing, and again only row 0
        ' is used.
        dsEvent = Database.FillProcedureDataSet(StringTable.GetString(-820932328), New String() {})
        If (dsEvent.Tables(0).Rows.Count > 0) Then
            ' The sound is started before the dialog is filled and shown.
            SoundPlayer.PlayWmpIfEnabled(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820932348)}))
            With dlgButtonEvent
                ' The title column is a template. Each Replace swaps every occurrence of one
                ' placeholder entry for a value from the same row, so a template without
                ' placeholders is used unchanged.
                .GetTitleLabel().Text = DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932300), 0, 0, "").Replace(StringTable.GetString(-820932312), DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820919693), 0, 0, "")).Replace(StringTable.GetString(-820932258), DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820920136), 0, 0, ""))
                .GetDescriptionLabel().Text = DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820908777), 0, 0, "")
                .GetButtonLabel().Text = MessageText.GetMessage(MessageText.MessageCode.ContinueButton)
                ' An integer column picks the agent picture. The same column is later passed as
                ' text into the second closing statement.
                .GetAgentPicture().Image = GameState.GetAgentImage(DataSetValues.GetIntOrDefault(dsEvent, StringTable.GetString(-820932274), 0, 0, 0))
                .CreateOKDialog("")
            End With
            ' Two closing statements run after the dialog, keyed by two different columns of the
            ' row.
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932225), DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932164), 0, 0, "")), Nothing)
            Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820932182), DataSetValues.GetStringOrDefault(dsEvent, StringTable.GetString(-820932274), 0, 0, "")), Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when either of two procedures produced a row, and False when neither did. The
    ''' two blocks are independent and both run in one call. Up to two event dialogs can appear,
    ''' plus a research dialog depending on the session side. Each block marks the reported entry
    ''' and clears its flags. It then enables the next entry when the id is below 6, and at id 6
    ''' raises two upgrade rows' production and cost by half their research value.
    ''' </summary>
    Private Function ShowPendingEvents() As Boolean
        Dim frmEvent As frmRandomEventsDialog

        ' False is the default. Each block sets True on its own, so the result does not tell which
        ' one fired.
        ShowPendingEvents = False

        ' One dialog instance is created here and reused by both blocks.
        frmEvent = New frmRandomEventsDialog
        Dim dsTechEvent As RecordSet
        dsTechEvent = Database.FillProcedureDataSet(StringTable.GetString(-820932157), New String() {})
        If (dsTechEvent.GetRowCount(0) > 0) Then
            SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820932123)}), False)
            ' DoEvents lets pending window messages run after the sound starts and before the
            ' dialog is built.
            Application.DoEvents()
            ShowPendingEvents = True
            With frmEvent
                .GetCloseButton().Visible = False
                .BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820930657), DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820932076), 0, 0, "")}))
                .GetHeader().Text = DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820919920), 0, 0, "")
                .GetHoverLabel().Text = DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820908777), 0, 0, "")
                .GetMessage().Text = dsTechEvent.GetString(StringTable.GetString(-820908925), 0, 0, "")
                .CreateOKDialog()
            End With
            ' The procedure named in the row runs after the dialog and before any flag update.
            Database.ExecuteProcedure(dsTechEvent.GetString(StringTable.GetString(-820932088), 0, 0, ""), New String() {})
            ' These three updates share one condition: a fixed entry followed by the row's id. The
            ' first sets a field to 1 through the first target entry. The next two set two fields
            ' to 0 through the second target entry.
            Database.UpdateIntField(StringTable.GetString(-820932036), StringTable.GetString(-820932041), 1, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932041), 0, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932031), 0, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Dim LastResearchTech As Integer
            ' The id is read again as an integer to choose the follow-up. Ids above 6 take neither
            ' branch below.
            LastResearchTech = dsTechEvent.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
            If LastResearchTech < 6 Then
                ' Example: id 3 builds the condition with "4", and both fields for that next entry
                ' are set to 1. These are the same two fields just cleared for id 3.
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932031), 1, StringTable.GetString(-820932003) & CStr(LastResearchTech + 1))
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932041), 1, StringTable.GetString(-820932003) & CStr(LastResearchTech + 1))
            End If
            If LastResearchTech = 6 Then
                Dim dsLoadTechUpgrade As RecordSet
                ' At id 6 there is no next entry to enable. Instead an upgrade query is read and
                ' its first two rows are adjusted.
                dsLoadTechUpgrade = Database.QueryDataSet(StringTable.GetString(-820931986), Nothing)
                Dim i As Integer
                ' i is both the row index read from the query and the key written into the update
                ' condition. Row 0 therefore updates key 0, and row 1 updates key 1.
                For i = 0 To 1
                    Dim Research As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931962), i, 0, 0)
                    Dim Production As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931914), i, 0, 0)
                    Dim Cost As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931936), i, 0, 0)
                    ' Each new value is the stored value plus half the research value, computed as
                    ' Double. Example: Research 10, Production 20 and Cost 30 give 25 and 35, and
                    ' Research 5 adds 2.5. Both updates use values read before either write.
                    Database.UpdateDoubleField(StringTable.GetString(-820931914), StringTable.GetString(-820931886), Production + Research / 2, StringTable.GetString(-820932003) & CStr(i))
                    Database.UpdateDoubleField(StringTable.GetString(-820931936), StringTable.GetString(-820931886), Cost + Research / 2, StringTable.GetString(-820932003) & CStr(i))
                    Dim OffResearch As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931852), i, 0, 0)
                    Dim OffProduction As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931867), i, 0, 0)
                    Dim OffCost As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931824), i, 0, 0)
                    ' Applies the same adjustment to the second set of columns, using that set's
                    ' own research value.
                    Database.UpdateDoubleField(StringTable.GetString(-820931867), StringTable.GetString(-820931886), OffProduction + OffResearch / 2, StringTable.GetString(-820932003) & CStr(i))
                    Database.UpdateDoubleField(StringTable.GetString(-820931824), StringTable.GetString(-820931886), OffCost + OffResearch / 2, StringTable.GetString(-820932003) & CStr(i))
                Next i
            End If
            'Update Technology Selection Screen
            If (GameState.Session.GetSide() = GameState.PlayerSide.Federation) Then
                ' Runs only for the Federation side. It configures the default frmResearch
                ' instance to show the space-race panel with its label in red, hides the other two
                ' panels, and blocks in ShowDialog until the form closes.
                With My.Forms.frmResearch
                    .lblSpaceRace.ForeColor = Color.Red
                    .lblNuclearWeapons.ForeColor = Color.Black
                    .lblDevices.ForeColor = Color.Black
                    .pnlSpaceRace.Visible = True
                    .GetContentPanel().Visible = False
                    .pnlDevices.Visible = False
                    .ShowDialog()
                End With
            End If
        End If

        'Offense
        dsTechEvent = Database.FillProcedureDataSet(StringTable.GetString(-820931837), New String() {})
        ' This second block runs whether or not the first found a row. It mirrors the first with
        ' its own procedure and sound entries.
        If (dsTechEvent.GetRowCount(0) > 0) Then
            SoundPlayer.PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820931804)}), False)
            Application.DoEvents()
            ShowPendingEvents = True
            ' Reuses the dialog instance created at the top, which may already have been shown
            ' once in this call.
            With frmEvent
                .GetCloseButton().Visible = False
                .BackgroundImage = System.Drawing.Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.AppPath, StringTable.GetString(-820930657), DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820932076), 0, 0, "")}))
                .GetHeader().Text = DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820919920), 0, 0, "")
                .GetHoverLabel().Text = DataSetValues.GetStringOrDefault(dsTechEvent, StringTable.GetString(-820908777), 0, 0, "")
                .GetMessage().Text = dsTechEvent.GetString(StringTable.GetString(-820908925), 0, 0, "")
                .CreateOKDialog()
            End With
            Database.ExecuteProcedure(dsTechEvent.GetString(StringTable.GetString(-820932088), 0, 0, ""), New String() {})
            ' Unlike the first block, this mark-as-reported update writes through the other field
            ' entry. The two clears then touch the same fields as before, in swapped order.
            Database.UpdateIntField(StringTable.GetString(-820932036), StringTable.GetString(-820932031), 1, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932031), 0, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932041), 0, StringTable.GetString(-820932003) & dsTechEvent.GetString(StringTable.GetString(-820932475), 0, 0, ""))
            Dim LastResearchOffTech As Integer
            ' Same follow-up rules as above: ids below 6 enable the next id, id 6 applies the
            ' upgrade, and larger ids do nothing.
            LastResearchOffTech = dsTechEvent.GetInt(StringTable.GetString(-820932475), 0, 0, 0)
            If LastResearchOffTech < 6 Then
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932031), 1, StringTable.GetString(-820932003) & CStr(LastResearchOffTech + 1))
                Database.UpdateIntField(StringTable.GetString(-820932015), StringTable.GetString(-820932041), 1, StringTable.GetString(-820932003) & CStr(LastResearchOffTech + 1))
            End If
            If LastResearchOffTech = 6 Then
                Dim dsLoadTechUpgrade As RecordSet
                ' Same upgrade query and same updates as the first block. The research values
                ' themselves are not changed, so if both blocks reach id 6 in one call, the
                ' increase is applied twice.
                dsLoadTechUpgrade = Database.QueryDataSet(StringTable.GetString(-820931986), Nothing)
                Dim i As Integer
                For i = 0 To 1
                    Dim Research As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931962), i, 0, 0)
                    Dim Production As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931914), i, 0, 0)
                    Dim Cost As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931936), i, 0, 0)
                    Database.UpdateDoubleField(StringTable.GetString(-820931914), StringTable.GetString(-820931886), Production + Research / 2, StringTable.GetString(-820932003) & CStr(i))
                    Database.UpdateDoubleField(StringTable.GetString(-820931936), StringTable.GetString(-820931886), Cost + Research / 2, StringTable.GetString(-820932003) & CStr(i))
                    Dim OffResearch As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931852), i, 0, 0)
                    Dim OffProduction As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931867), i, 0, 0)
                    Dim OffCost As Double = dsLoadTechUpgrade.GetDouble(StringTable.GetString(-820931824), i, 0, 0)
                    Database.UpdateDoubleField(StringTable.GetString(-820931867), StringTable.GetString(-820931886), OffProduction + OffResearch / 2, StringTable.GetString(-820932003) & CStr(i))
                    Database.UpdateDoubleField(StringTable.GetString(-820931824), StringTable.GetString(-820931886), OffCost + OffResearch / 2, StringTable.GetString(-820932003) & CStr(i))
                Next i
            End If
            'Update Technology Selection Screen
            If (GameState.Session.GetSide() = GameState.PlayerSide.Dominion) Then
                ' Here the research dialog opens only for the Dominion side, with the same panel
                ' setup as the first block.
                With My.Forms.frmResearch
                    .lblSpaceRace.ForeColor = Color.Red
                    .lblNuclearWeapons.ForeColor = Color.Black
                    .lblDevices.ForeColor = Color.Black
                    .pnlSpaceRace.Visible = True
                    .GetContentPanel().Visible = False
                    .pnlDevices.Visible = False
                    .ShowDialog()
                End With
            End If
        End If
    End Function

End Class
