''' <summary>
''' A list of TMotor items that adds nothing beyond the base List constructor.
''' </summary>
Public Class TMotorList
    Inherits List(Of TMotor)

    Public Sub New()
        MyBase.New()
    End Sub
End Class
