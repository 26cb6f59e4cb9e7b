' User control part exposing a loading flag and a motor, each read straight from a backing field.
Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    Private WithEvents MemoFunctionFeatue As System.Windows.Forms.TextBox

    Public Property LoadingStatus As Boolean
        Set(value As Boolean)
            FLoadingStatus = value
        End Set
        Get
            Return FLoadingStatus
        End Get
    End Property
    Public Property Motor() As TMotor
        Get
            Return FMotor
        End Get
        Set(ByVal Value As TMotor)
            ' Unlike the getter, assignment goes through SetMotor instead of writing FMotor
            ' directly.
            SetMotor(Value)
        End Set
    End Property
End Class
