''' <summary>
''' Sealed subclass of EncodingProfile that adds no members and only forwards its constructor
''' arguments to the base.
''' </summary>
Public NotInheritable Class GameRecord
    Inherits EncodingProfile

    Public Sub New(ByVal enumProperty As String, ByVal default_name As String, ByVal python_id As Integer, ByVal vb_id As Integer, ByVal category As Integer, ByVal unitGroup As Integer, ByVal nameGroup As Integer)
        ' Order must match the base constructor, since same-typed arguments swapped here would
        ' still compile.
        MyBase.New(enumProperty, default_name, python_id, vb_id, category, unitGroup, nameGroup)
    End Sub
End Class
