Imports System.Data.OleDb

''' <summary>
''' The game's access to its database, GameState.cData: statements, single values, record sets,
''' saved queries run as procedures, and updates of one field. The connection is opened on first use
''' and stays open. A failing statement throws to the caller, which decides whether to go on.
''' Parameters come as name/value pairs, e.g. {"copyFrom", "UserENText"}.
''' </summary>
Public NotInheritable Class Database

    Private Shared Function Connection() As OleDbConnection
        If GameState.cData.State <> ConnectionState.Open Then
            GameState.cData.Open()
        End If
        Return GameState.cData
    End Function

    Private Shared Function CreateCommand(ByVal sql As String, ByVal parameters As Object(), Optional ByVal transaction As OleDbTransaction = Nothing) As OleDbCommand
        Dim command As New OleDbCommand(sql, Connection(), transaction)
        If parameters IsNot Nothing Then
            For i As Integer = 0 To parameters.Length - 2 Step 2
                command.Parameters.AddWithValue(CStr(parameters(i)), parameters(i + 1))
            Next
        End If
        Return command
    End Function

    ''' <summary>
    ''' The first column of the first row; Nothing when there is no row, DBNull for an empty cell.
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal sql As String, ByVal parameters As String()) As Object
        Return CreateCommand(sql, parameters).ExecuteScalar()
    End Function

    ''' <summary>
    ''' No row reads as 0; an empty cell throws (e.g. MAX over an empty table).
    ''' </summary>
    Public Shared Function ExecuteInt(ByVal sql As String, ByVal parameters As String()) As Integer
        Return CInt(ExecuteScalar(sql, parameters))
    End Function

    Public Shared Function ExecuteDouble(ByVal sql As String, ByVal parameters As String()) As Double
        Return CDbl(ExecuteScalar(sql, parameters))
    End Function

    Public Shared Function ExecuteString(ByVal sql As String, ByVal parameters As String()) As String
        Return CStr(ExecuteScalar(sql, parameters))
    End Function

    ''' <summary>
    ''' Runs one statement inside a transaction: it is written whole or, when it fails, not at all.
    ''' </summary>
    Public Shared Sub ExecuteInTransaction(ByVal sql As String, ByVal parameters As String())
        Dim transaction As OleDbTransaction = Connection().BeginTransaction()
        Try
            CreateCommand(sql, parameters, transaction).ExecuteNonQuery()
            transaction.Commit()
        Catch
            ' The rollback ends the transaction so the next one can begin; the caller still sees
            ' the error.
            transaction.Rollback()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The rows of a statement, or of a saved query given by its name (QueryDataSet("GBS", Nothing)).
    ''' </summary>
    Public Shared Function QueryDataSet(ByVal sql As String, ByVal parameters As String()) As RecordSet
        Dim result As New RecordSet()
        Dim adapter As New OleDbDataAdapter(CreateCommand(sql, parameters))
        adapter.Fill(result)
        Return result
    End Function

    Public Shared Sub ExecuteProcedure(ByVal name As String, Optional ByVal parameters As String() = Nothing)
        Dim command As OleDbCommand = CreateCommand(name, parameters)
        command.CommandType = CommandType.StoredProcedure
        command.ExecuteNonQuery()
    End Sub

    Public Shared Function FillProcedureDataSet(ByVal name As String, Optional ByVal parameters As String() = Nothing) As RecordSet
        Dim command As OleDbCommand = CreateCommand(name, parameters)
        command.CommandType = CommandType.StoredProcedure
        Dim result As New RecordSet()
        Dim adapter As New OleDbDataAdapter(command)
        adapter.Fill(result)
        Return result
    End Function

    ''' <summary>
    ''' Adds delta to field in the rows of table that the condition "where" selects (e.g. "ID=5").
    ''' </summary>
    Public Shared Sub AdjustCounter(ByVal field As String, ByVal table As String, ByVal where As String, ByVal delta As Integer)
        CreateCommand("UPDATE " & table & " SET " & field & " = " & field & " + @delta WHERE " & where, New Object() {"delta", delta}).ExecuteNonQuery()
    End Sub

    Public Shared Sub DecrementCounter(ByVal field As String, ByVal table As String, ByVal where As String, ByVal amount As Integer)
        AdjustCounter(field, table, where, -amount)
    End Sub

    ''' <summary>
    ''' Adds amount to field, stopping at cap.
    ''' </summary>
    Public Shared Sub IncrementCounterCapped(ByVal field As String, ByVal table As String, ByVal where As String, ByVal amount As Integer, ByVal cap As Integer)
        CreateCommand("UPDATE " & table & " SET " & field & " = IIf(" & field & " + @amount > @cap, @cap, " & field & " + @amount) WHERE " & where, New Object() {"amount", amount, "cap", cap}).ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Subtracts amount from field, stopping at floor.
    ''' </summary>
    Public Shared Sub DecrementCounterFloored(ByVal field As String, ByVal table As String, ByVal where As String, ByVal amount As Integer, ByVal floor As Integer)
        CreateCommand("UPDATE " & table & " SET " & field & " = IIf(" & field & " - @amount < @floor, @floor, " & field & " - @amount) WHERE " & where, New Object() {"amount", amount, "floor", floor}).ExecuteNonQuery()
    End Sub

    Public Shared Sub UpdateIntField(ByVal field As String, ByVal table As String, ByVal value As Integer, ByVal where As String)
        UpdateField(field, table, value, where)
    End Sub

    Public Shared Sub UpdateDoubleField(ByVal field As String, ByVal table As String, ByVal value As Double, ByVal where As String)
        UpdateField(field, table, value, where)
    End Sub

    Public Shared Sub UpdateStringField(ByVal field As String, ByVal table As String, ByVal value As String, ByVal where As String)
        UpdateField(field, table, value, where)
    End Sub

    Private Shared Sub UpdateField(ByVal field As String, ByVal table As String, ByVal value As Object, ByVal where As String)
        CreateCommand("UPDATE " & table & " SET " & field & " = @value WHERE " & where, New Object() {"value", value}).ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Doubles each single quote, so the text can stand inside quotes in SQL.
    ''' </summary>
    Public Shared Function EscapeQuote(ByVal text As String) As String
        Return Replace(text, "'", "''")
    End Function

End Class
