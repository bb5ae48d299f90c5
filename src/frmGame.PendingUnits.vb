Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the pending units for the current player, one unit type at a time. Four of each
    ''' unit's five stats are adjusted by AddCapped using a modifier from pending. Nothing is
    ''' deducted from the player's resources here. Each unit is written by its own
    ''' ExecuteInTransaction call, so no single transaction spans the whole batch.
    ''' </summary>
    Private Sub BuildReport()
        ' This query is keyed by faction. LoadAndReport uses the same query text keyed by
        ' player id.
        Dim pending As RecordSet = Database.QueryDataSet(StringTable.GetText(-820930923) & CStr(GameState.Rules.GetFaction()), Nothing)
        ' BuildReport adds getFort type-6 units whether or not the pending type-6 count is
        ' positive. Both branches of the type-6 block below use it.
        Dim getFort As Integer = pending.GetInt(StringTable.GetText(-820930897), 0, 0, 0)

        ' Type codes are written in the order 1, 2, 4, 3, 6, 5, 7. Ids therefore rise in that
        ' order, not by type code.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921291), 0, 0, 0) > 0 Then
            ' VB evaluates the For bound once when the loop starts. The count is read here and
            ' in the If above, but not again on each pass.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921291), 0, 0, 0) - 1
                ' The id is read again for every unit, after the previous unit's insert, and
                ' the new unit gets one more than the value returned at that moment. Nothing
                ' else may insert between this read and the write below, or two units could
                ' get the same id.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' The ten format arguments must stay in the order the template's placeholders
                ' expect: id, player id, type code, name, code name, then five stats. The
                ' first stat is a plain draw. The other four each pass through AddCapped with
                ' the same modifier read from pending.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    1,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820925928), Nothing), Database.ExecuteInt(StringTable.GetText(-820925866), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820925812), Nothing), Database.ExecuteInt(StringTable.GetText(-820925754), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820925640), Nothing), Database.ExecuteInt(StringTable.GetText(-820925583), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820925526), Nothing), Database.ExecuteInt(StringTable.GetText(-820925470), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927398), Nothing), Database.ExecuteInt(StringTable.GetText(-820927345), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

        ' Type 2 is written second, so its first unit takes the id after the last type-1 unit. If
        ' the type-1 count is zero or below, that block writes nothing. The id then continues from
        ' whatever the id query returns before any insert of this call.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820920416), 0, 0, 0) > 0 Then
            ' The bound is the type-2 count minus one, so a count of 3 runs i through 0, 1 and 2.
            ' i is not used inside the loop and only counts the passes.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820920416), 0, 0, 0) - 1
                ' This is the same id query as in every block of this file. If it returns 57 here,
                ' this unit is written as 58. The next pass runs the query again instead of adding
                ' one to a, so the next id depends on what the query sees after this insert.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' The type code, the third format argument, is the only literal that differs from
                ' the type-1 block. The ten range-bound keys belong to this type alone, so each
                ' type draws its stats from its own bounds. The modifier key passed to
                ' pending.GetInt is the same for all seven types and is read four times per unit,
                ' once for each AddCapped.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    2,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927236), Nothing), Database.ExecuteInt(StringTable.GetText(-820927174), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927120), Nothing), Database.ExecuteInt(StringTable.GetText(-820927062), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820926948), Nothing), Database.ExecuteInt(StringTable.GetText(-820926891), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820926834), Nothing), Database.ExecuteInt(StringTable.GetText(-820926778), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820926658), Nothing), Database.ExecuteInt(StringTable.GetText(-820926605), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

        ' Type 4 is written before type 3. Reordering these blocks changes which type gets the
        ' lower ids, but not how many units each type gets.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921669), 0, 0, 0) > 0 Then
            ' The If above keeps a count of zero or below out of this loop. Without it, a count of
            ' 0 would give a bound of -1, and VB would still run no passes.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921669), 0, 0, 0) - 1
                ' Each unit costs several separate database calls: this id read, ten range-bound
                ' queries inside the insert and the insert itself. The number of round trips
                ' therefore grows with the pending count, about twelve per unit.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' Type code 4 with its own ten range keys. As in every block of BuildReport, the
                ' first stat skips AddCapped, so the pending modifier never changes it. Only the
                ' second to fifth stats are adjusted.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    4,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820926560), Nothing), Database.ExecuteInt(StringTable.GetText(-820928482), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928428), Nothing), Database.ExecuteInt(StringTable.GetText(-820928370), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928320), Nothing), Database.ExecuteInt(StringTable.GetText(-820928199), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928142), Nothing), Database.ExecuteInt(StringTable.GetText(-820928086), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928030), Nothing), Database.ExecuteInt(StringTable.GetText(-820927913), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

        ' Type 3 is written fourth, after type 4. Its units take the ids that follow the last
        ' type-4 unit of this call.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905398), 0, 0, 0) > 0 Then
            ' The count is read through DataSetValues.GetIntOrDefault with the same trailing
            ' arguments as the If, so both read the same value.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905398), 0, 0, 0) - 1
                ' As in the other blocks, the id must be read after the previous insert. Hoisting
                ' this read out of the loop would give every type-3 unit in the batch the same id.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' Type code 3. RandomBetween receives each pair of range keys in the order written
                ' here. When editing this list, keep the two keys of a pair together and in the
                ' same position, or one stat draws from another stat's bounds.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    3,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927868), Nothing), Database.ExecuteInt(StringTable.GetText(-820927806), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927688), Nothing), Database.ExecuteInt(StringTable.GetText(-820927630), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820927580), Nothing), Database.ExecuteInt(StringTable.GetText(-820929507), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929450), Nothing), Database.ExecuteInt(StringTable.GetText(-820929394), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929338), Nothing), Database.ExecuteInt(StringTable.GetText(-820929221), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

        ' The type-6 count decides which of the two branches runs, and exactly one of them does.
        ' Only the first branch adds getFort to the count. The else branch uses getFort alone. For
        ' example, count 0 and getFort 2 go to the else branch and write two units, while count 0
        ' and getFort 0 write none.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820924298), 0, 0, 0) > 0 Then

            ' This loop runs count + getFort times, so the getFort units come on top of the
            ' pending type-6 count. With a count of 2 and getFort of 1, i runs from 0 to 2 and
            ' three type-6 units are written.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820924298), 0, 0, 0) - 1 + getFort
                ' The extra getFort passes share this loop with the counted ones, so their ids
                ' follow straight on from the counted type-6 units. Each one is read fresh after
                ' the previous insert.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' These ten range keys are used only in this branch. The getFort units written
                ' here draw from the same ranges and get the same modifier as the counted type-6
                ' units in this loop.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    6,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929176), Nothing), Database.ExecuteInt(StringTable.GetText(-820929114), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928996), Nothing), Database.ExecuteInt(StringTable.GetText(-820928938), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928888), Nothing), Database.ExecuteInt(StringTable.GetText(-820928831), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928710), Nothing), Database.ExecuteInt(StringTable.GetText(-820928654), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820928598), Nothing), Database.ExecuteInt(StringTable.GetText(-820930529), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next

        Else

            ' With no pending type-6 units, getFort alone sets how many are written. A getFort
            ' of zero or below writes none, because the loop's upper bound is then under zero.
            ' This branch reads its ranges from the same keys as the type-6 block in
            ' LoadAndReport, not from the keys in the branch above, so changing a range in one
            ' branch does not change the other.
            For i As Integer = 0 To getFort - 1
                ' This branch can write type-6 units even when the pending type-6 count is missing
                ' or zero, as long as getFort is positive. For example, getFort 3 runs i from 0 to
                ' 2 and writes three units with consecutive reads of the id query.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' Type code 6 again, with the modifier applied to the last four stats exactly as
                ' in the branch above. Only the range keys differ between the two branches.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    6,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820924314), Nothing), Database.ExecuteInt(StringTable.GetText(-820924196), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820924134), Nothing), Database.ExecuteInt(StringTable.GetText(-820924084), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820924026), Nothing), Database.ExecuteInt(StringTable.GetText(-820923905), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820923856), Nothing), Database.ExecuteInt(StringTable.GetText(-820923800), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820923744), Nothing), Database.ExecuteInt(StringTable.GetText(-820923627), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next

        End If

        ' Type 5 is written after type 6, so its ids follow the type-6 units.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820923574), 0, 0, 0) > 0 Then
            ' The loop bound comes from the same key as the If. A count of 4 gives i from 0 to 3
            ' and four type-5 units.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820923574), 0, 0, 0) - 1
                ' The first type-5 id follows the last type-6 unit, whichever type-6 branch wrote
                ' it, including any getFort units.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' Type code 5 with its own ten range keys. The modifier is the same pending value
                ' used by every other type, so raising it lifts stats for all types at once.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    5,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820930484), Nothing), Database.ExecuteInt(StringTable.GetText(-820930422), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820930368), Nothing), Database.ExecuteInt(StringTable.GetText(-820930246), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820930196), Nothing), Database.ExecuteInt(StringTable.GetText(-820930139), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820930018), Nothing), Database.ExecuteInt(StringTable.GetText(-820929962), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929906), Nothing), Database.ExecuteInt(StringTable.GetText(-820929853), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

        ' Type 7 is the last block, so its units are the last ones this method writes. Nothing
        ' runs after this block, and the method returns without writing any resource or status
        ' value.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905585), 0, 0, 0) > 0 Then
            ' As elsewhere, the bound is fixed when the loop starts. A count of 1 runs a single
            ' pass with i = 0.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905585), 0, 0, 0) - 1
                ' This id read follows the last insert of whichever earlier block wrote anything.
                ' If no block wrote anything, it follows the state before BuildReport was called.
                Dim a As Integer = Database.ExecuteInt(StringTable.GetText(-820921297), Nothing) + 1
                ' Type code 7. In every block, GetRandomName takes the faction while the stored
                ' owner is the player id from GetPlayerId. The faction is passed only to the name
                ' generator and is not a format argument of its own.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    7,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929744), Nothing), Database.ExecuteInt(StringTable.GetText(-820929682), Nothing)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820929628), Nothing), Database.ExecuteInt(StringTable.GetText(-820931554), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820931504), Nothing), Database.ExecuteInt(StringTable.GetText(-820931447), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820931390), Nothing), Database.ExecuteInt(StringTable.GetText(-820931270), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0)),
                    AddCapped(AppHelpers.RandomBetween(Database.ExecuteInt(StringTable.GetText(-820931214), Nothing), Database.ExecuteInt(StringTable.GetText(-820931161), Nothing)), pending.GetInt(StringTable.GetText(-820930737), 0, 0, 0))), Nothing)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Creates the pending units with unadjusted random stats, then writes the reduced wood
    ''' value and refreshes the game status. The cost is taken once for the whole batch, not
    ''' once per unit.
    ''' </summary>
    Private Sub LoadAndReport()

        ' Here pending is a DataSet, unlike the RecordSet in BuildReport, and every value in it is
        ' read through DataSetValues.GetIntOrDefault. The player id is turned into integer text by
        ' CInt and CStr and appended to the query text. No parameters are passed.
        Dim pending As DataSet = Database.QueryDataSet(StringTable.GetText(-820930923) & CStr(CInt(GameState.Rules.GetPlayerId())), Nothing)
        ' cost is read under its own key, with the same trailing arguments used for the counts. It
        ' is used only in the wood update after all the unit blocks.
        Dim cost As Integer = DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820919312), 0, 0, 0)
        ' Wood and cost are both read before any unit is created. The inserts below do not
        ' change the amount that is subtracted at the end.
        Dim wood As Integer = Database.ExecuteInt(StringTable.GetText(-820919328) & CStr(CInt(GameState.Rules.GetPlayerId())), Nothing)

        ' The blocks in LoadAndReport run in the same type order as in BuildReport: 1, 2, 4, 3, 6,
        ' 5, 7. The same pending counts therefore give the same id order in both methods, although
        ' BuildReport may add extra type-6 units.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921291), 0, 0, 0) > 0 Then
            ' In VB, CInt of Nothing is 0, while a DBNull or non-numeric scalar makes CInt throw.
            ' If any CInt in these loops throws, this method does not undo units already written
            ' by earlier ExecuteInTransaction calls. The wood and status writes at the end then do
            ' not run.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921291), 0, 0, 0) - 1
                ' This is the same id query as in BuildReport, read here through ExecuteScalar
                ' and CInt.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Unlike BuildReport, all five stats here are plain RandomBetween draws with
                ' no AddCapped adjustment. The range bounds are read from the database again
                ' for every unit.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    1,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820921092), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820921030), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820920976), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820920918), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820920804), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820920747), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820920690), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820920634), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820920514), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820920461), Nothing)))), Nothing)
            Next
        End If

        ' The type-2 block of LoadAndReport uses the same count key as in BuildReport. Both
        ' methods therefore agree on how many type-2 units a pending row asks for.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820920416), 0, 0, 0) > 0 Then
            ' The bound is the count minus one. A count of 2 gives i values 0 and 1.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820920416), 0, 0, 0) - 1
                ' The id is read as a scalar and converted with CInt before adding one. If the
                ' scalar came back as a fractional number, CInt would round half to even: 2.5
                ' becomes 2, 3.5 becomes 4.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 2. The range keys here differ from those in BuildReport's type-2
                ' block, so the two methods can draw type-2 stats from different bounds.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    2,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820920361), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922355), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922293), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922179), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922121), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922072), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922015), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820921895), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820921839), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820921786), Nothing)))), Nothing)
            Next
        End If

        ' Type 4 again comes third, before type 3, as in BuildReport.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921669), 0, 0, 0) > 0 Then
            ' Each pass re-runs every query inside the insert, so a bound changed in the database
            ' while this loop is running affects only the units written after the change.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820921669), 0, 0, 0) - 1
                ' As in the other blocks, hoisting this read out of the loop would give every
                ' type-4 unit the same id.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 4. All five stats come straight from RandomBetween, so the same stored
                ' bounds can give a different result here than in BuildReport, where the last four
                ' are passed through AddCapped.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    4,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820921682), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820921628), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820921566), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820921452), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820921394), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923385), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923272), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923216), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923160), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923043), Nothing)))), Nothing)
            Next
        End If

        ' Type 3 is written fourth here, so its ids follow the type-4 units.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905398), 0, 0, 0) > 0 Then
            ' The bound is taken from the same count key that gates the If, and it is not read
            ' again while the loop runs.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905398), 0, 0, 0) - 1
                ' The id is taken from the query again after the last type-4 or earlier insert.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 3 with its own ten range keys. Each key is used once per unit, and
                ' each pair is read as two separate scalars.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    3,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922990), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922936), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922874), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922760), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922702), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922645), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922532), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820922476), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820922420), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924415), Nothing)))), Nothing)
            Next
        End If

        ' The type-6 count here gets no getFort addition, unlike in BuildReport.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820924298), 0, 0, 0) > 0 Then
            ' Only the pending type-6 count drives this loop. With a count of 2, this writes two
            ' units, where BuildReport with getFort 1 would write three.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820924298), 0, 0, 0) - 1
                ' These ids follow the type-3 units and come before the type-5 block.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 6. Editing a range key here also changes the bounds of BuildReport's
                ' getFort-only branch only if the same stored value is changed, because the keys
                ' are shared but read separately.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    6,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924314), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924196), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924134), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924084), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924026), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923905), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923856), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923800), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923744), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923627), Nothing)))), Nothing)
            Next
        End If

        ' Type 5 comes after type 6 here as well.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820923574), 0, 0, 0) > 0 Then
            ' A count of 5 runs i from 0 to 4.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820923574), 0, 0, 0) - 1
                ' As in every block, the new id is the query result plus one, read again after
                ' each insert.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 5 with plain RandomBetween draws for all five stats, with no modifier.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    5,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923526), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820923472), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820923410), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820925408), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820925286), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820925229), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820925180), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820925060), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820925004), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924951), Nothing)))), Nothing)
            Next
        End If

        ' Type 7 is the last unit block in LoadAndReport. The wood and status writes follow it
        ' directly.
        If DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905585), 0, 0, 0) > 0 Then
            ' The bound comes from the same type-7 count key used by BuildReport.
            For i As Integer = 0 To DataSetValues.GetIntOrDefault(pending, StringTable.GetText(-820905585), 0, 0, 0) - 1
                ' The last id read of the method. The wood write below does not depend on it.
                Dim a As Integer = CInt(Database.ExecuteScalar(StringTable.GetText(-820921297), Nothing)) + 1
                ' Type code 7. If any scalar in this argument list throws in CInt, the wood write
                ' below is skipped, even though earlier units of this call are already written.
                Database.ExecuteInTransaction(String.Format(StringTable.GetText(-820930860),
                    a,
                    CInt(GameState.Rules.GetPlayerId()),
                    7,
                    GetRandomName(GameState.Rules.GetFaction()),
                    GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924834), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924780), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924718), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924668), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924546), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820924489), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820924440), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820926432), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetText(-820926312), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetText(-820926259), Nothing)))), Nothing)
            Next
        End If

        ' Stores wood - cost as the new value. For example, wood 500 and cost 120 store 380,
        ' and wood 100 and cost 150 store -50, because nothing here compares the two. The
        ' statement is built by concatenation, so the number must reach it as CStr's plain
        ' integer text.
        Database.ExecuteInTransaction(StringTable.GetText(-820926206) & CStr(wood - cost) & StringTable.GetText(-820926118) & CStr(CInt(GameState.Rules.GetPlayerId())), Nothing)
        ' This runs only after every unit and the new wood value have been written.
        Database.ExecuteInTransaction(StringTable.GetText(-820926139) & CStr(CInt(GameState.Rules.GetPlayerId())), Nothing)

        'Update
        GameState.StatusChanged = True
        ' StatusChanged is set just before this call so the update sees it. Both arguments are
        ' Nothing, so GameStatusUpdate must not depend on sender or event args when called
        ' from here.
        GameStatusUpdate(Nothing, Nothing)

    End Sub

End Class
