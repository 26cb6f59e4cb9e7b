Imports System.Reflection
Imports Elvira

''' <summary>
''' Shows the program's main form once, as the program starts it (its Load reads the ini file, opens the
''' English database beside the program and builds every frame), so that each test runs through the
''' running program. The start-up file handler, which reads a project named on the command line, is
''' unhooked: the runner's own arguments are not a project file.
''' </summary>
Public Class ProgramFixture
    Public ReadOnly Main As FormMain

    Public Sub New()
        Main = Elvira.My.MyProject.Forms.FormMain
        Main.Show()
        RemoveHandler Application.Idle, CType([Delegate].CreateDelegate(GetType(EventHandler), Main, "StartupHandler"), EventHandler)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
