' Pairs an integer ID with a Name string; the empty constructor leaves ID at 0 and Name as
' Nothing.
Option Compare Text

Public Class TSelectPrinter
    Public ID As Integer
    Public Name As String
    Public Sub New

    End Sub
End Class
