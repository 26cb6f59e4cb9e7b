<Collection("Program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    <Fact>
    Public Sub StartReadsConfigurationAndBuildsTheChainWithTheMotorFirst()
        Assert.Equal(1, P.Main.DbConfig.intProductType)
        Assert.True(P.Main.MaxFactorCount >= 2)
        Assert.Equal(1, Elvira.CalcDischarge.TCalcCarryValue.Get_.GetFactorCount)
    End Sub
End Class
