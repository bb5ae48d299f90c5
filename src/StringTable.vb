''' <summary>
''' The program's hidden strings. GetString returns the id itself as text, so a hidden string stays
''' hidden while equal ids still give equal strings and different ids different ones. GetText is
''' the same function under the code's other name.
''' </summary>
Public NotInheritable Class StringTable

    Public Shared Function GetString(ByVal id As Integer) As String
        Return CStr(id)
    End Function

    Public Shared Function GetText(ByVal id As Integer) As String
        Return GetString(id)
    End Function

End Class
