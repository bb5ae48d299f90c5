' Stand-in for the Access database engine (ACE OLEDB) behind System.Data.OleDb, which Mono does not
' implement: the same types, handing every call to SQLite through Mono.Data.Sqlite. Access's saved
' queries are rows of the database's SavedQuery table (Name, Sql) and run as procedures with named
' parameters (@copyFrom in the stored SQL). Only the members the program uses are here.

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' A connection to the database file named by the connection string's Data Source; the
    ''' provider part is ignored. As with Access, the file must exist.
    ''' </summary>
    Public NotInheritable Class OleDbConnection

        Friend ReadOnly Engine As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim settings As New Common.DbConnectionStringBuilder()
            settings.ConnectionString = connectionString
            Dim engineSettings As New SqliteConnectionStringBuilder()
            engineSettings.DataSource = CStr(settings("Data Source"))
            engineSettings.FailIfMissing = True
            Engine = New SqliteConnection(engineSettings.ConnectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Engine.State
            End Get
        End Property

        Public Sub Open()
            Engine.Open()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Engine.BeginTransaction())
        End Function

    End Class

    Public NotInheritable Class OleDbTransaction

        Friend ReadOnly Engine As SqliteTransaction

        Friend Sub New(ByVal engine As SqliteTransaction)
            Me.Engine = engine
        End Sub

        Public Sub Commit()
            Engine.Commit()
        End Sub

        Public Sub Rollback()
            Engine.Rollback()
        End Sub

    End Class

    Public NotInheritable Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter()
            parameter.ParameterName = parameterName
            parameter.Value = value
            Add(parameter)
            Return parameter
        End Function

    End Class

    ''' <summary>
    ''' An SQL statement or, with CommandType.StoredProcedure, the name of a saved query. Like
    ''' Access, a text that is only a saved query's name also runs that query.
    ''' </summary>
    Public NotInheritable Class OleDbCommand

        Private ReadOnly _connection As OleDbConnection
        Private ReadOnly _transaction As OleDbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection()

        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            CommandText = cmdText
            _connection = connection
            _transaction = transaction
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = CreateEngineCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As SqliteCommand = CreateEngineCommand()
                Return command.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' The SQLite command that does this one's work: a saved query's SQL in place of its name,
        ''' the parameters bound by name. A procedure that is not there fails as in Access.
        ''' </summary>
        Friend Function CreateEngineCommand() As SqliteCommand
            Dim sql As String = FindSavedQuery()
            If sql Is Nothing Then
                If CommandType = CommandType.StoredProcedure Then
                    Throw New InvalidOperationException("The database engine cannot find the input table or query '" & CommandText & "'.")
                End If
                sql = CommandText
            End If
            Dim command As New SqliteCommand(sql, _connection.Engine)
            If _transaction IsNot Nothing Then
                command.Transaction = _transaction.Engine
            End If
            For Each parameter As OleDbParameter In _parameters
                command.Parameters.AddWithValue("@" & parameter.ParameterName.TrimStart("@"c), parameter.Value)
            Next
            Return command
        End Function

        Private Function FindSavedQuery() As String
            ' A statement has words; only a single word can name a saved query.
            If CommandType = CommandType.Text AndAlso CommandText.Trim().IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                Return Nothing
            End If
            Using lookup As New SqliteCommand("SELECT Sql FROM SavedQuery WHERE Name = @name", _connection.Engine)
                lookup.Parameters.AddWithValue("@name", CommandText.Trim())
                Return TryCast(lookup.ExecuteScalar(), String)
            End Using
        End Function

    End Class

    Public NotInheritable Class OleDbDataAdapter

        Private ReadOnly _selectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            _selectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Using command As SqliteCommand = _selectCommand.CreateEngineCommand()
                Using adapter As New SqliteDataAdapter(command)
                    Return adapter.Fill(dataSet)
                End Using
            End Using
        End Function

    End Class

End Namespace
