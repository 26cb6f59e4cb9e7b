''' <summary>
''' Holds motor filter limits and decides which motors to show. ALL shows every motor. Otherwise the
''' torque percentages, the inertia ratio and the top speed must stay within the limits, and
''' brushless motors must also reach MinFrequency.
''' </summary>
Public Class TDisplayCondition
    Private FMaxTorque As Double
    Private FEffectiveTorque As Double
    Private FMinFrequency As Double
    Private FMaxFrequency As Double
    Private FRunningTorque As Double
    Private FInertia As Double
    Private FALL As Boolean
    ''' <summary>
    ''' CopyValues copies this flag, but IsVisible checks the motor's own IsBrushless instead.
    ''' </summary>
    Private FIsBrushless As Boolean

    Public Sub New()
        FALL = False
    End Sub

    Public Property MaxTorque() As Double
        Get
            Return FMaxTorque
        End Get
        Set(ByVal value As Double)
            FMaxTorque = value
        End Set
    End Property

    Public Property EffectiveTorque() As Double
        Get
            Return FEffectiveTorque
        End Get
        Set(ByVal value As Double)
            FEffectiveTorque = value
        End Set
    End Property

    Public Property MinFrequency() As Double
        Get
            Return FMinFrequency
        End Get
        Set(ByVal value As Double)
            FMinFrequency = value
        End Set
    End Property

    Public Property MaxFrequency() As Double
        Get
            Return FMaxFrequency
        End Get
        Set(ByVal value As Double)
            FMaxFrequency = value
        End Set
    End Property

    Public Property RunningTorque() As Double
        Get
            Return FRunningTorque
        End Get
        Set(ByVal value As Double)
            FRunningTorque = value
        End Set
    End Property

    Public Property Inertia() As Double
        Get
            Return FInertia
        End Get
        Set(ByVal value As Double)
            FInertia = value
        End Set
    End Property

    Public Property ALL() As Boolean
        Get
            Return FALL
        End Get
        Set(ByVal value As Boolean)
            FALL = value
        End Set
    End Property

    Public Property IsBrushless() As Boolean
        Get
            Return FIsBrushless
        End Get
        Set(ByVal value As Boolean)
            FIsBrushless = value
        End Set
    End Property

    ''' <summary>
    ''' Copies from this instance into Other, not the reverse.
    ''' </summary>
    Public Sub CopyValues(ByVal Other As TDisplayCondition)
        Other.MaxTorque = FMaxTorque
        Other.EffectiveTorque = FEffectiveTorque
        Other.MinFrequency = FMinFrequency
        Other.MaxFrequency = FMaxFrequency
        Other.RunningTorque = FRunningTorque
        Other.Inertia = FInertia
        Other.ALL = FALL
        Other.IsBrushless = FIsBrushless
    End Sub

    ''' <summary>
    ''' All bounds are inclusive. For example, with MinFrequency 3500 a brushless motor with
    ''' MaxSpeedMax 3000 is hidden, while a non-brushless motor with the same speed can still show.
    ''' A new instance has every limit at 0, so motors with positive values show only when ALL is
    ''' set.
    ''' </summary>
    Public Function IsVisible(ByVal Motor As TMotor) As Boolean
        If FALL Then Return True

        Dim Result As Boolean
        If Motor.IsBrushless Then
            ' And evaluates every comparison, so each motor property is read even after one
            ' comparison fails.
            If Motor.EffectiveTorquePercent <= FEffectiveTorque And _
               Motor.RunningTorqueMaxPercent <= FRunningTorque And _
               Motor.MaxTorquePercent <= FMaxTorque And _
               Motor.MaxSpeedMax >= FMinFrequency And _
               Motor.MaxSpeedMax <= FMaxFrequency And _
               Motor.InertiaRatio <= FInertia Then
                Result = True
            Else
                Result = False
            End If
        ElseIf Motor.EffectiveTorquePercent <= FEffectiveTorque And _
               Motor.RunningTorqueMaxPercent <= FRunningTorque And _
               Motor.MaxTorquePercent <= FMaxTorque And _
               Motor.MaxSpeedMax <= FMaxFrequency And _
               Motor.InertiaRatio <= FInertia Then
            Result = True
        Else
            Result = False
        End If
        Return Result
    End Function
End Class
