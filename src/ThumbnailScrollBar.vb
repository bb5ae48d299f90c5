''' <summary>
''' Declares a class that cannot be inherited and has no members, state or behavior.
''' </summary>
Public NotInheritable Class ThumbnailScrollBar

End Class
