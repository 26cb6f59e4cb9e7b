Public Class SmokeTests
    <Fact>
    Public Sub VersionInfoReadsTheProgramsFileVersion()
        Assert.Equal("3.1.0.0", Elvira.Utility.TApplicationVersionInfo.Get_().StringVersion)
    End Sub
End Class
