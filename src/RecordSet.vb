''' <summary>
''' The rows a query returns, with getters that read one cell by column name, row and table index.
''' A DBNull cell gives the caller's default; a missing table, row or column throws, as in
''' DataSetValues. The other names the code uses are one-line aliases.
''' </summary>
Public Class RecordSet
    Inherits DataSet

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A copy of the tables of ds, e.g. a record set kept in a control's Tag.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet)
        MyBase.New()
        For Each table As DataTable In ds.Tables
            Tables.Add(table.Copy())
        Next
    End Sub

    ''' <summary>
    ''' The rows of an SQL statement or saved query.
    ''' </summary>
    Public Sub New(ByVal sql As String)
        Me.New(Database.QueryDataSet(sql, Nothing))
    End Sub

    Public ReadOnly Property Self As RecordSet
        Get
            Return Me
        End Get
    End Property

    Public Function GetRowCount(ByVal tableIndex As Integer) As Integer
        Return Tables(tableIndex).Rows.Count
    End Function

    Public Function GetStringOrDefault(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        Return DataSetValues.GetStringOrDefault(Me, column, row, tableIndex, defaultValue)
    End Function

    Public Function GetIntOrDefault(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return DataSetValues.GetIntOrDefault(Me, column, row, tableIndex, defaultValue)
    End Function

    Public Function GetDoubleValue(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double
        Return CDbl(DataSetValues.GetObjectOrDefault(Me, column, row, tableIndex, defaultValue))
    End Function

    ''' <summary>
    ''' The cell as a number. The default is an Object because some callers pass String.Empty, which
    ''' is converted only when the cell is empty.
    ''' </summary>
    Public Function GetValue(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Object) As Double
        Return CDbl(DataSetValues.GetObjectOrDefault(Me, column, row, tableIndex, defaultValue))
    End Function

    ''' <summary>
    ''' GetIntOrDefault for callers that test HasValue.
    ''' </summary>
    Public Function GetNullableInt(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer?
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function

    ''' <summary>
    ''' GetDoubleValue for callers that test HasValue.
    ''' </summary>
    Public Function GetNullableValue(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double?
        Return GetDoubleValue(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetObjectAsDouble(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double?
        Return GetNullableValue(column, row, tableIndex, defaultValue)
    End Function

    Public Function RowCount(ByVal tableIndex As Integer) As Integer
        Return GetRowCount(tableIndex)
    End Function
    Public Function GetRecordCount(ByVal tableIndex As Integer) As Integer
        Return GetRowCount(tableIndex)
    End Function
    Public Function GetCount(ByVal tableIndex As Integer) As Integer
        Return GetRowCount(tableIndex)
    End Function

    Public Function GetString(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        Return GetStringOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetText(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        Return GetStringOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetStringValue(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        Return GetStringOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetInfo(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        Return GetStringOrDefault(column, row, tableIndex, defaultValue)
    End Function

    Public Function GetInt(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetInteger(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetIntValue(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetAsInteger(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function
    Public Function get_int(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        Return GetIntOrDefault(column, row, tableIndex, defaultValue)
    End Function

    Public Function GetDouble(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double
        Return GetDoubleValue(column, row, tableIndex, defaultValue)
    End Function
    Public Function GetAsDouble(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double
        Return GetDoubleValue(column, row, tableIndex, defaultValue)
    End Function
    Public Function map_get_double(ByVal column As String, ByVal row As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Double) As Double
        Return GetDoubleValue(column, row, tableIndex, defaultValue)
    End Function

End Class
