''' <summary>
''' The country selected on the map: its ID, its name and its government (1 democratic, 2
''' autocratic, the same values as GameState.PlayerSide).
''' </summary>
Public Class Country

    Public ReadOnly Property ID As String
    Public ReadOnly Property Name As String
    Public ReadOnly Property Government As Integer

    ''' <summary>
    ''' instance is the government value of the country's row (its Instance column).
    ''' </summary>
    Public Sub New(ByVal id As String, ByVal name As String, ByVal instance As Integer)
        Me.ID = id
        Me.Name = name
        Government = instance
    End Sub

End Class
