<Collection("Program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    ''' <summary>The started main window: its caption names the program's and the database's versions, its menus
    ''' and tabs carry the database's texts, and the chain holds the motor alone.</summary>
    <Fact>
    Public Sub StartShowsTheVersionsAndTheDatabasesCaptions()
        Assert.Equal("Elvira 3.1.0.0 (data 3.1.0.0)", P.Main.Text)
        Assert.Equal("&File", P.Main.MenuFile.Text)
        Assert.Equal("&Catalog", P.Main.MenuHelpCatalog.Text)
        Assert.Equal({"Mechanism", "Motor choice"}, {P.Main.TabPageChoiceFactor.Text, P.Main.TabPageChoiceMotor.Text})
        Assert.Equal(1, Elvira.CalcDischarge.TCalcCarryValue.Get_.GetFactorCount)
    End Sub
End Class
