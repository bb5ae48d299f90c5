' Adds new records for the player's side in seven batches. One status record set is fetched by
' appending the side from GameState.Session to a stored query text, and seven counts are read from
' it. Each count drives a loop that writes that many rows. Every row gets the next identifier
' after the current maximum, a value copied from the status set, a fixed category number, a random
' name, a random code name, and five numbers, each drawn between a lower and an upper bound
' fetched from the database. The blocks run in a fixed order and each row goes out in its own
' call, so identifiers are handed out in block order and each lookup sees the rows written before
' it.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All seven blocks share netStatus and the loop variable I. They differ only in which count
    ''' they read, the category number they write (1, 2, 4, 3, 6, 5, 7 in that order) and the ten
    ''' bound lookups they use.
    ''' </summary>
    Private Sub WriteRecordRows()
        ' The side is turned into text with CStr and joined onto the query text, so the rows
        ' fetched depend on what GetPlayerSide returns at call time. This single record set feeds
        ' every block below; it is not re-read between blocks.
        Dim netStatus As RecordSet = Database.QueryDataSet(StringTable.GetString(-820930923) & CStr(GameState.Session.GetPlayerSide()), Nothing)

        Dim I As Integer

        ' The count is read with a default of 0, so a missing value skips the block. A zero or
        ' negative count also skips it, and the For loop alone would run zero times for those
        ' values as well.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820921291), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820921291), 0, 0, 0) - 1
                ' The current maximum identifier is fetched again on every pass, so the row
                ' inserted on one pass raises the value the next pass sees.
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                ' Or evaluates both sides. IsDBNull(Nothing) returns False, so a Nothing result
                ' still reaches this branch through the first test. An empty table therefore
                ' starts numbering at 1.
                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    ' For example, a maximum of 41 gives 42. A maximum at Integer.MaxValue would
                    ' make the addition overflow and throw.
                    NewID = CInt(MaxID) + 1
                End If

                ' The format arguments are positional. 0 is the new identifier; 1 is the status
                ' value read as text (empty if absent); 2 is the category number, 1 here. 3 is a
                ' name chosen from that same status value read as an integer (0 if absent); 4 is a
                ' code name; 5 to 9 are five random numbers. Each bound is a scalar lookup
                ' converted with CInt, so a DBNull bound throws and ends the method, and rows
                ' written before that point stay in place.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 1,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925928), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925866), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925812), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925754), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925640), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925583), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925526), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925470), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927398), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927345), Nothing)))), Nothing)
            Next
        End If

        ' The second block repeats the first block's steps, driven by a different count and
        ' writing category 2.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820920416), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820920416), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' Arguments 0, 1, 3 and 4 are built exactly as in the first block. Only the
                ' category number and the ten bound lookups change.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 2,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927236), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927174), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927120), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927062), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926948), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926891), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926834), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926778), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926658), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926605), Nothing)))), Nothing)
            Next
        End If

        ' The third block writes category 4, not 3. Category numbers follow block order (1, 2, 4,
        ' 3, 6, 5, 7) rather than rising order, so category 4 rows get lower identifiers than
        ' category 3 rows.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820921669), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820921669), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' Each pass makes eleven scalar lookups before the insert: the maximum identifier
                ' plus ten range bounds, two for each of the five random numbers.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 4,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926560), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928482), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928428), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928370), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928320), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928199), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928142), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928086), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928030), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927913), Nothing)))), Nothing)
            Next
        End If

        ' The fourth block writes category 3 and starts numbering from whatever maximum the
        ' earlier blocks left.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820905398), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820905398), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' The name and code name are generated per row, inside the format call, so every
                ' row in a block receives its own draw.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 3,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927868), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927806), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927688), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820927630), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820927580), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929507), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929450), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929394), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929338), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929221), Nothing)))), Nothing)
            Next
        End If

        ' The fifth block writes category 6. A count of 0 in any earlier block simply leaves the
        ' identifier sequence where it was for this one.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820924298), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820924298), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' The bounds are looked up again on every pass, so a change to the stored ranges
                ' between passes would affect later rows of the same block.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 6,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929176), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929114), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928996), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928938), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928888), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928831), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928710), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820928654), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820928598), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930529), Nothing)))), Nothing)
            Next
        End If

        ' The sixth block writes category 5 with its own ten bound lookups.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820923574), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820923574), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' The identifier is computed before the format arguments are evaluated. If a bound
                ' lookup throws here, no row is written for this pass.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 5,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930484), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930422), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930368), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930246), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930196), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820930139), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820930018), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929962), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929906), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929853), Nothing)))), Nothing)
            Next
        End If

        ' The last block writes category 7. After it the method ends without further work, since
        ' each row was already sent through its own ExecuteInTransaction call.
        If DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820905585), 0, 0, 0) > 0 Then
            For I = 0 To DataSetValues.GetIntOrDefault(netStatus, StringTable.GetString(-820905585), 0, 0, 0) - 1
                Dim MaxID As Object = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                Dim NewID As Integer

                If MaxID Is Nothing Or IsDBNull(MaxID) Then
                    NewID = 1
                Else
                    NewID = CInt(MaxID) + 1
                End If

                ' As in every block, the status value supplies both argument 1 as text and the
                ' input to GetRandomName as an integer, so all rows from one call share that
                ' value.
                Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), NewID, netStatus.GetStringOrDefault(StringTable.GetString(-820917622), 0, 0, String.Empty), 7,
                    GetRandomName(netStatus.GetIntOrDefault(StringTable.GetString(-820917622), 0, 0, 0)), GetRandomCodeName(),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929744), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820929682), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820929628), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931554), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931504), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931447), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931390), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931270), Nothing))),
                    AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820931214), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820931161), Nothing)))), Nothing)
            Next
        End If

    End Sub

End Class
