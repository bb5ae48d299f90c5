''' <summary>
''' The seven values GameRecord passes to its base: an entry's enum property, default name, its ids
''' in two numbering schemes, its category and its unit and name groups.
''' </summary>
Public Class EncodingProfile

    Public ReadOnly Property EnumProperty As String
    Public ReadOnly Property DefaultName As String
    Public ReadOnly Property PythonId As Integer
    Public ReadOnly Property VbId As Integer
    Public ReadOnly Property Category As Integer
    Public ReadOnly Property UnitGroup As Integer
    Public ReadOnly Property NameGroup As Integer

    Public Sub New(ByVal enumProperty As String, ByVal defaultName As String, ByVal pythonId As Integer, ByVal vbId As Integer, ByVal category As Integer, ByVal unitGroup As Integer, ByVal nameGroup As Integer)
        Me.EnumProperty = enumProperty
        Me.DefaultName = defaultName
        Me.PythonId = pythonId
        Me.VbId = vbId
        Me.Category = category
        Me.UnitGroup = unitGroup
        Me.NameGroup = nameGroup
    End Sub

End Class
