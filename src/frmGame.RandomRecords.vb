' Fills the current game with randomly generated records and then refreshes the order of battle.
' The game query returns rows, and each row has seven count columns, one per category. For each
' count, the code inserts that many records. Every record gets a freshly computed number, a value
' copied from that row, a fixed category code, a random name and code name, and five values drawn
' between bounds read from the database. Only after every row is processed do two per-player
' statements run, followed by setting GameState.UpdateOob and calling RefreshOrderOfBattle.
Imports System.Math
Imports System.Media
Imports System.Dynamic
Imports WMPLib

Partial Public Class frmGame
    Inherits Form


    ''' <summary>
    ''' Needs a current session, because the game name and player id come from GameState.Session and
    ''' are spliced directly into the SQL text. An exception from any query or CInt conversion stops
    ''' the method partway, which skips the two closing per-player statements and the refresh.
    ''' </summary>
    Private Sub GenerateRandomRecords()
        ' Single quotes in the game name are doubled so the name stays inside a quoted SQL
        ' literal, e.g. Red's Army becomes Red''s Army. Each row of rgame drives one pass of the
        ' outer loop.
        Dim rgame As RecordSet = Database.QueryDataSet(StringTable.GetString(-820919330) & Replace(GameState.Session.GetGameName(), "'", "''"), Nothing)
        Dim rowstartgame As Integer
        ' Read from row 0 only, with 0 as the fallback, and used solely in the subtraction after
        ' the loop.
        Dim coltemp As Integer = DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820919312), 0, 0, 0)

        ' Read once for this player before any insert, so the later update uses this earlier value
        ' rather than one read after the new records exist.
        rowstartgame = Database.ExecuteInt(StringTable.GetString(-820919328) & GameState.Session.GetPlayerId(), Nothing)

        ' Shared by all seven blocks and overwritten before every insert, so no value carries from
        ' one record to the next.
        Dim bnewCounter As Integer

        ' GetRecordCount(0) counts the rows of the first table. With no rows the loop body never
        ' runs, but the closing statements and the refresh still do.
        For iCoy = 0 To rgame.GetRecordCount(0) - 1
            ' All seven blocks follow one pattern: read a count from a column of row iCoy and
            ' insert that many records. A count of 0, including the 0 fallback, creates none. This
            ' block passes category code 1.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820921291), iCoy, 0, 0) > 0 Then
                ' The count is read again for the loop bound. For 0 To n - 1 runs n times, e.g. a
                ' count of 3 gives c = 0, 1, 2.
                For c = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820921291), iCoy, 0, 0) - 1
                    ' The counter is queried anew for every record instead of once per block, so
                    ' each insert is numbered against whatever the earlier inserts left behind.
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    ' No result or a database null means numbering starts at 1. Otherwise the next
                    ' number is one past the returned value, e.g. 41 gives 42.
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    ' Format arguments in order: the new number, this row's value from the rgame
                    ' column, category code 1, a random name for the player, and a random code
                    ' name (both with quotes doubled), then five numbers from RandomBetween. Each
                    ' pair of bounds comes from two scalar queries run fresh for this record and
                    ' converted with CInt, so a null or non-numeric bound throws here.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 1, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820921092), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820921030), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820920976), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820920918), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820920804), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820920747), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820920690), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820920634), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820920514), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820920461), Nothing)))), Nothing)
                Next
            End If
            ' Same pattern as the first block, but it reads its own count column, passes category
            ' code 2 and draws its five values from its own ten bound queries.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820920416), iCoy, 0, 0) > 0 Then
                For c2 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820920416), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 2, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820920361), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922355), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922293), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922179), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922121), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922072), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922015), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820921895), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820921839), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820921786), Nothing)))), Nothing)
                Next
            End If
            ' Third category, inserted with code 4, so the codes do not follow the order of the
            ' blocks. It again uses a separate set of ten bound queries.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820921669), iCoy, 0, 0) > 0 Then
                For c3 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820921669), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 4, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820921682), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820921628), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820921566), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820921452), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820921394), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923385), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923272), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923216), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923160), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923043), Nothing)))), Nothing)
                Next
            End If
            ' Fourth block, passing category code 3 with its own count column and its own bounds.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820905398), iCoy, 0, 0) > 0 Then
                For c4 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820905398), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 3, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922990), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922936), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922874), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922760), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922702), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922645), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922532), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820922476), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820922420), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924415), Nothing)))), Nothing)
                Next
            End If
            ' Fifth block, passing category code 6. Its count column and bound queries differ from
            ' every other block.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820924298), iCoy, 0, 0) > 0 Then
                For c4 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820924298), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 6, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924314), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924196), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924134), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924084), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924026), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923905), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923856), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923800), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923744), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923627), Nothing)))), Nothing)
                Next
            End If
            ' Sixth block, passing category code 5. The counter query and the insert template are
            ' the same ones every block uses.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820923574), iCoy, 0, 0) > 0 Then
                For c4 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820923574), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 5, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923526), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820923472), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820923410), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925408), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925286), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925229), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925180), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820925060), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820925004), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924951), Nothing)))), Nothing)
                Next
            End If
            ' Seventh and last block, passing category code 7. After it finishes, the outer loop
            ' moves to the next rgame row.
            If DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820905585), iCoy, 0, 0) > 0 Then
                For c5 = 0 To DataSetValues.GetIntOrDefault(rgame, StringTable.GetString(-820905585), iCoy, 0, 0) - 1
                    Dim newCounter = Database.ExecuteScalar(StringTable.GetString(-820921297), Nothing)
                    If newCounter Is Nothing Or System.DBNull.Value.Equals(newCounter) Then

                        bnewCounter = 1
                    Else
                        bnewCounter = CInt(newCounter) + 1
                    End If
                    ' Same insert template as every other block. Only the category code 7 and the
                    ' ten bound queries differ here.
                    Database.ExecuteInTransaction(String.Format(StringTable.GetString(-820921271), bnewCounter, rgame.GetValue(StringTable.GetString(-820917622), iCoy, 0, String.Empty), 7, Replace(GetRandomName(GameState.Session.GetPlayerId()), "'", "''"), Replace(GetRandomCodeName(), "'", "''"), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924834), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924780), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924718), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924668), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924546), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820924489), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820924440), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926432), Nothing))), AppHelpers.RandomBetween(CInt(Database.ExecuteScalar(StringTable.GetString(-820926312), Nothing)), CInt(Database.ExecuteScalar(StringTable.GetString(-820926259), Nothing)))), Nothing)
                Next
            End If
        Next iCoy

        ' Runs only after every unit is inserted. It writes rowstartgame minus coltemp for this
        ' player, so 120 and 20 give 100.
        Database.ExecuteInTransaction(StringTable.GetString(-820926206) & (rowstartgame - coltemp) & StringTable.GetString(-820926118) & GameState.Session.GetPlayerId(), Nothing)
        ' Keyed by player id, like the update above.
        Database.ExecuteInTransaction(StringTable.GetString(-820926139) & GameState.Session.GetPlayerId(), Nothing)
        ' Set before RefreshOrderOfBattle is called, so the flag is already True when the refresh
        ' runs.
        GameState.UpdateOob = True
        ' Runs last, after every insert and both per-player statements have been sent.
        RefreshOrderOfBattle(Nothing, Nothing)
    End Sub


End Class
