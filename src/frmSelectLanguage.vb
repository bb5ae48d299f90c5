' Lets the player pick a language at startup, then closes. On load it sets the backdrop and copies
' usandthem.mdb from the base directory into the config directory, overwriting any earlier copy.
' It then points GameState.cData at that copy. Each language label stores a code in
' GameState.language. English and German also run a procedure for each row of the GBS query, named
' by that row's UserText value and passed their own language column; Greek changes no data.
Imports System.Data.OleDb

Public Class frmSelectLanguage

    Private Sub frmSelectLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.BackgroundImage = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.cBaseDir, "language.jpg"}))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' A separate Try block keeps a missing background image from stopping the database setup.
        Try
            If My.Computer.FileSystem.DirectoryExists(GameState.cConfigDir) = False Then
                My.Computer.FileSystem.CreateDirectory(GameState.cConfigDir)
            End If
            My.Computer.FileSystem.CopyFile(AppHelpers.CombinePaths(New String() {GameState.cBaseDir, "usandthem.mdb"}), AppHelpers.CombinePaths(New String() {GameState.cConfigDir, "usandthem.mdb"}), True)

            GameState.cData = New OleDbConnection("provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & AppHelpers.CombinePaths(New String() {GameState.cConfigDir, "usandthem.mdb"}))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub lblGreek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGreek.Click
        AppHelpers.StartPlayback()
        GameState.language = "GR"
        Close()
    End Sub

    Private Sub lblEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEnglish.Click
        AppHelpers.StartPlayback()
        GameState.language = "EN"
        Dim oGBS As RecordSet = Database.QueryDataSet("GBS", Nothing)
        ' On Error Resume Next lets a failing row be skipped so the remaining rows are still
        ' processed.
        On Error Resume Next
        For i As Integer = 0 To oGBS.Tables(0).Rows.Count - 1
            Dim colHeader As String = DataSetValues.GetStringOrDefault(oGBS, "UserText", i, 0, String.Empty)
            Database.ExecuteProcedure(colHeader, New String() {"copyFrom", "UserENText"})
        Next
        Close()
    End Sub

    Private Sub lblGerman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGerman.Click
        AppHelpers.StartPlayback()
        GameState.language = "DE"
        Dim oGBS As RecordSet = Database.QueryDataSet("GBS", Nothing)
        On Error Resume Next
        For i As Integer = 0 To oGBS.Tables(0).Rows.Count - 1
            Dim colHeader As String = DataSetValues.GetStringOrDefault(oGBS, "UserText", i, 0, String.Empty)
            ' Same loop as the English handler, passing the German column instead.
            Database.ExecuteProcedure(colHeader, New String() {"copyFrom", "UserDETExt"})
        Next
        Close()
    End Sub

End Class
