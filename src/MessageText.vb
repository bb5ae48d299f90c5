Friend Module MessageText

    Public Function GetMessage(ByVal code As MessageCode) As String
        ' Sends the code's integer value to the database query as a string.
        Return Database.ExecuteString("" & CStr(CInt(code)), Nothing)
    End Function

End Module
