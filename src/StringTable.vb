''' <summary>
''' The program's hidden strings. GetString returns the id itself as text, so a hidden string stays
''' hidden while equal ids still give equal strings and different ids different ones. ih and GetText
''' are the same function under the code's other names.
''' </summary>
Public NotInheritable Class StringTable

    Public Shared Function GetString(ByVal id As Integer) As String
        Return CStr(id)
    End Function

    Public Shared Function ih(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function GetText(ByVal id As Integer) As String
        Return GetString(id)
    End Function

End Class
