' Generates unit rows from a spawn table and then refreshes the game map. SaveSpawnRows reads one
' recordset and, for each row, checks seven count columns in turn. For each count it inserts that
' many units. Each unit gets the next free id, the row's key, a fixed number tied to that column,
' a random name and code name, and five values drawn between bounds fetched from the database.
' SaveSpawnRows and ReloadSpawns end the same way: they run one shared statement, set
' GameState.MapLoading and call fillGameMap, always after the rows are written.
Partial Public Class frmGame
    Inherits Form

#Region "  Load Game Data  "
    ''' <summary>
    ''' The method keeps no local id counter: each unit is written by its own ExecuteInTransaction
    ''' call, and the next id is read fresh from the database before it, so the id sequence depends
    ''' on each insert being visible to the following id query.
    ''' </summary>
    Private Sub SaveSpawnRows()
        ' Each row of this result supplies a key column, read both as text and as an integer, plus
        ' seven count columns that the blocks below check in order.
        Dim dresultsTable As RecordSet = Database.QueryDataSet(StringTable.GetString(-820925963), Nothing)
        ' GetRowCount(0) counts the rows of the first table in the result; an empty result skips
        ' straight to the closing statement after the loop.
        For x As Integer = 0 To dresultsTable.GetRowCount(0) - 1
            ' The count is read with a fallback of 0, so a missing value produces no units, and
            ' the guard also skips negative counts. Example: a count of 3 inserts three units with
            ' y = 0, 1, 2.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820921291), x, 0, 0) > 0 Then
                ' VB evaluates a For upper bound once, so the count read again here is not re-read
                ' on each pass.
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820921291), x, 0, 0) - 1
                    ' The last id is queried for every unit rather than cached, so numbering
                    ' continues from whatever earlier inserts left in the table, including rows
                    ' from earlier blocks and earlier spawn rows.
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    ' A table with no units yields Nothing or DBNull from the scalar query, and
                    ' both start numbering at 1. Or evaluates both operands, which still works
                    ' because DBNull.Value.Equals(Nothing) is False.
                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        ' Example: if the scalar returns 41, this unit gets id 42; once that
                        ' insert has stored 42, the next pass reads 42 and assigns 43.
                        UnitId = CInt(lastUnit) + 1
                    End If

                    ' Format arguments in order: {0} the new id, {1} the row's key as text, {2}
                    ' the literal 1 that marks this column, {3} a random name picked using the
                    ' same key read as an integer, {4} a random code name, and {5} to {9} five
                    ' values, each from RandomBetween over a lower and an upper bound fetched by
                    ' two scalar queries. That makes ten bound queries per unit, and each must
                    ' return a number, because CInt on DBNull throws.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 1, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925928), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925866), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925812), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925754), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925640), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925583), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925526), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925470), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927398), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927345), Nothing)))}), Nothing)
                Next
            End If
            ' Second count column: the same steps, but the format gets 2 and a separate set of ten
            ' bound queries, so these units draw their values from their own ranges.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820920416), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820920416), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 2, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927236), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927174), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927120), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927062), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926948), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926891), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926834), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926778), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926658), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926605), Nothing)))}), Nothing)
                Next
            End If
            ' Third count column, stored with 4. Across the blocks the literals run 1, 2, 4, 3, 6,
            ' 5, 7, not in ascending order, so each number is tied to its column, not to its
            ' position in the method.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820921669), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820921669), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    ' Every block uses the same id query and the same format string and differs
                    ' only in the literal and the bound query strings, so a change to the insert's
                    ' arguments must be made in all seven calls alike.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 4, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926560), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928482), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928428), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928370), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928320), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928199), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928142), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928086), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928030), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927913), Nothing)))}), Nothing)
                Next
            End If
            ' Fourth count column, stored with 3 and its own ten bound queries.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820905398), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820905398), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 3, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927868), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927806), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927688), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927630), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927580), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929507), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929450), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929394), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929338), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929221), Nothing)))}), Nothing)
                Next
            End If
            ' Fifth count column, stored with 6.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820924298), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820924298), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 6, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929176), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929114), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928996), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928938), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928888), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928831), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928710), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928654), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928598), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930529), Nothing)))}), Nothing)
                Next
            End If
            ' Sixth count column, stored with 5.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820923574), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820923574), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 5, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930484), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930422), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930368), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930246), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930196), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930139), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930018), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929962), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929906), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929853), Nothing)))}), Nothing)
                Next
            End If
            ' Seventh count column, stored with 7. After this block the outer loop moves to the
            ' next spawn row.
            If DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820905585), x, 0, 0) > 0 Then
                For y As Integer = 0 To DataSetValues.GetIntOrDefault(dresultsTable, StringTable.GetString(-820905585), x, 0, 0) - 1
                    Dim lastUnit As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    Dim UnitId As Integer

                    If lastUnit Is Nothing Or DBNull.Value.Equals(lastUnit) Then
                        UnitId = 1
                    Else
                        UnitId = CInt(lastUnit) + 1
                    End If

                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), New Object() {UnitId, dresultsTable.GetStringOrDefault(StringTable.GetString(-820917622), x, 0, String.Empty), 7, GetRandomName(dresultsTable.GetIntOrDefault(StringTable.GetString(-820917622), x, 0, 0)), GetRandomCodeName(), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929744), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929682), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929628), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931554), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931504), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931447), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931390), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931270), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931214), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931161), Nothing)))}), Nothing)
                Next
            End If
        Next
        ' Runs once, after every spawn row has produced its units, not once per insert.
        ' ReloadSpawns issues the same statement.
        Database.ExecuteInTransaction(StringTable.GetString(-820931052), Nothing)
        ' Set before fillGameMap, so the flag is already true while that call runs.
        GameState.MapLoading = True
        ' Called directly with Nothing for both arguments, so it receives no sender or event data.
        fillGameMap(Nothing, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' Refresh path that calls two other methods of the form and then repeats the closing sequence
    ''' of SaveSpawnRows without generating any new units.
    ''' </summary>
    Private Sub ReloadSpawns()
        ' WriteRecordRows runs before BuildReport, and both finish before the shared statement and
        ' the map refill that follow.
        WriteRecordRows()
        BuildReport()
        ' Same string id as the statement that ends SaveSpawnRows, so the two paths stay in step
        ' only while both use this id.
        Database.ExecuteInTransaction(StringTable.GetString(-820931052), Nothing)
        GameState.MapLoading = True
        fillGameMap(Nothing, Nothing)
    End Sub

End Class
