''' <summary>
''' Declares an internal class that has no members and no behavior.
''' </summary>
Friend Class TChangeControl

End Class
