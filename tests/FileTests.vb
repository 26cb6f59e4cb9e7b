Imports System.IO
Imports System.Linq
Imports System.Xml
Imports Elvira

''' <summary>
''' The project file (File > Save, New and Open through FormMain's own save and load code), the version check, the
''' saved units and precision, the user element file, the help entries and the debug window.
''' Each test ends with the program's File > New and puts back the ini file and the user element folders.
''' </summary>
<Collection("Program")>
Public Class FileTests
    Implements IDisposable
    Private ReadOnly P As ProgramFixture
    Private ReadOnly Temp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "elvira-file-" & Guid.NewGuid().ToString("N"))).FullName & "/"

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
        Directory.Delete(Temp, True)
    End Sub

    Private Function Query() As TADOQuery
        Return P.Main.ADOQueryMotor
    End Function

    Private Shared Function Value(F As Block.TFactor, ID As Integer) As InputData.TInputData
        Return F.GetInputDataList.OfType(Of InputData.TInputData).First(Function(D) D.ID = ID)
    End Function

    Private Function PatternValues() As List(Of Double)
        Dim Data = P.Main.UnitFrameInputPattern.GetCurrentGrid.GridData, L As New List(Of Double)
        For R = 0 To Data.GetRowCount - 1
            For C = 0 To Data.GetColCount - 1
                L.Add(Data.GetCellData(R, C).RealValue)
            Next
        Next
        Return L
    End Function

    ''' <summary>A project with a chain (ball screw, table of 25 kg), a speed pattern, judged motors, a committed
    ''' motor, a cable length, a comment and a print header goes to the file through File > Save;
    ''' File > New empties it; LoadFromXML (File > Open and the command line's path) brings it all back and judges the
    ''' saved motors again.</summary>
    <Fact>
    Public Sub SaveNewAndOpenBringTheProjectBack()
        Dim Frame = CType(Member(P.Main, "FFrameChoiceMotor"), TFrameChoiceMotor)
        Dim Factors = CType(Member(P.Main, "FrameChoiceFactor"), FrameChoiceFactor)
        Dim Detail = CType(Member(P.Main, "FrameSelectOptionDetail"), FrameSelectOptionDetail)
        Dim Carry = CalcDischarge.TCalcCarryValue.Get_
        Dim Motor = Function(Model As String) CType(Member(Frame, "FMotorList"), TMotorList).Find(Function(M) M.Model = Model)
        For Each BlockTab As Integer In {1, 2}
            Factors.TabControlBlock.SelectedIndex = BlockTab
            Factors.GetBlockPanel.Grid.CurrentCell = Factors.GetBlockPanel.Grid(0, 0)
            Run(Factors, "BtnAddFactorClick", Factors)
        Next
        Value(Carry.GetFactor(2), 215).CalcValue = 25
        P.Main.TabControlMotorSelect.SelectedIndex = 1
        Dim Grid As Object = P.Main.UnitFrameInputPattern.GetCurrentGrid
        Dim Rows = {"0.1", "3000", "0.3", "3000", "0.1", "0", "0.5", "0"}
        For R As Integer = 0 To 7
            Grid.SetEditText(2 + R Mod 2, 3 + R \ 2, Rows(R), New DataGridViewCellEventArgs(2 + R Mod 2, 3 + R \ 2))
        Next
        P.Main.TabControlMotorSelect.SelectedIndex = 2
        Frame.BtnAdjudicationClick(Nothing)
        Dim Judged = Motor("LX1A10NS").AdjudicationResult
        P.Main.SetCommitMotor(Motor("LX1A10NS"))
        Dim CableLength = CType(Member(Detail, "ComboBoxCableLength"), ComboBox)
        CableLength.SelectedIndex = 1
        Run(Detail, "ComboBoxCableLengthChange", Detail, EventArgs.Empty)
        Detail.MemoComment.Text = "Line A"
        P.Main.MotorPrintEditHeader = "Plant 7"
        Dim Pattern = PatternValues()
        Dim FileName = Temp & "project.pmb"
        SetMember(P.Main, "FConfigFileName", FileName)
        Run(P.Main, "ActionMenuFileSaveExecute", Nothing, EventArgs.Empty)

        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
        Assert.Equal(1, Carry.FactorCount)
        Assert.True(PatternValues().All(Function(V) V = 0))
        Assert.Null(P.Main.CommitMotor)
        Assert.Equal(Member(Frame, "FLabelStoppingAccuracyMeasureRolling"), Frame.LabelStoppingAccuracymm.Text)
        Assert.Equal({Member(P.Main, "FBaseCaption"), "", ""}, {P.Main.Text, P.Main.MotorPrintEditHeader, Detail.MemoComment.Text})

        Dim Doc = CType(Member(P.Main, "FXMLDocument"), XmlDocument)
        Doc.Load(FileName)
        Assert.Equal("3.1.0.0", Doc.DocumentElement.GetAttribute("ApplicationVersion"))
        Assert.True(CBool(Run(P.Main, "LoadFromXML")))
        Assert.Equal({"motor", "Ball screw", "Table"}, Enumerable.Range(0, Carry.FactorCount).Select(Function(I) Carry.GetFactor(I).Caption))
        Assert.Equal(25.0, Value(Carry.GetFactor(2), 215).CalcValue)
        Assert.Equal(Pattern, PatternValues())
        Assert.Equal("LX1A10NS", P.Main.CommitMotor.Model)
        Assert.Equal(Judged, Motor("LX1A10NS").AdjudicationResult)
        Assert.Equal({"1", "Line A", "Plant 7"}, {CableLength.SelectedIndex.ToString, Detail.MemoComment.Text, P.Main.MotorPrintEditHeader})
        Assert.Equal(Member(Frame, "FLabelStoppingAccuracyMeasureStraight"), Frame.LabelStoppingAccuracymm.Text)
    End Sub

    ''' <summary>CheckVersion's steps: equal versions pass without a message; NumCheck compares the first
    ''' dot-separated part and hands the rest on, so a major and then a minor difference are caught in turn; a part
    ''' that is not a number is not compared, and a last part of two digits is compared whole. Every refusal and
    ''' question has its text, the element's name put in.</summary>
    <Fact>
    Public Sub VersionCheckComparesPartByPartAndHasItsMessages()
        Assert.True(P.Main.CheckAppVersion(Utility.TApplicationVersionInfo.Get_.StringVersion, "ConfigFile"))
        Assert.True(P.Main.CheckMdbVersion(CStr(Member(P.Main, "FMDBVersion")), "ConfigFile"))
        Dim NumCheck = Function(B As String, C As String) CBool(Run(P.Main, "NumCheck", B, C))
        Assert.False(NumCheck("3.1.0.0", "2.1.0.0"))
        Assert.True(NumCheck("3.1.0.0", "3.2.0.0"))
        Assert.Equal({"1.0.0", "2.0.0"}, {Member(P.Main, "FBase"), Member(P.Main, "FChk")})
        Assert.False(NumCheck("1.0.0", "2.0.0"))
        Assert.False(NumCheck("10", "9"))
        Assert.True(NumCheck("x.1", "y.2"))
        For Each Key In {"ConfigFile_Application", "ConfigFile_Mdb", "UserFactorFile_Application", "UserFactorFile_Mdb"}
            For N = 1 To 3
                Assert.NotEmpty(CStr(Run(P.Main, "GetMessage", Key & "_" & N, "")))
            Next
        Next
        Assert.Contains("""Bolt""", CStr(Run(P.Main, "GetMessage", "UserFactorFile_Mdb_1", "Bolt")))
    End Sub

    ''' <summary>Option > Measure's save: the unit of a quantity and the precision go to the ini file and come back
    ''' when the measure manager is made anew, as at the next start; a unit of another quantity leaves the
    ''' default, and the precision is held to 0..12.</summary>
    <Fact>
    Public Sub SavedUnitsAndPrecisionComeBackAtTheNextStart()
        Dim Ini = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
        Dim IniName = CStr(Member(Ini.Get_(), "_FileName"))
        Dim Saved = If(File.Exists(IniName), File.ReadAllBytes(IniName), Nothing)
        Dim Anew = Function() CType(Activator.CreateInstance(GetType(Measure.TMeasureManager), Flags, Nothing, {Query()}, Nothing), Measure.TMeasureManager)
        Try
            Dim Manager = Measure.TMeasureManager.GetInstance(Query())
            Dim Classes = Enumerable.Range(0, Manager.GetMeasureClassCount).Select(Function(I) Manager.GetMeasureClassOfIndex(I)).Where(Function(C) C.MeasureList.Count > 1).ToList
            Dim Quantity = Classes(0), Unit = Quantity.MeasureList.First(Function(M) M.ID <> Quantity.DefaultMeasureID)
            Quantity.SaveUserDefaultMeasure(Ini, Unit.ID)
            Utility.TFormater.SavePrec(Ini, 20)
            Assert.Equal(Unit.ID, Anew().GetMeasureClass(Quantity.ID).UserMeasureID)
            Assert.Equal(12, Utility.TFormater.LoadPrec(Ini))
            Quantity.SaveUserDefaultMeasure(Ini, Classes(1).MeasureList(0).ID)
            Assert.Equal(Quantity.DefaultMeasureID, Anew().GetMeasureClass(Quantity.ID).UserMeasureID)
        Finally
            If Saved Is Nothing Then File.Delete(IniName) Else File.WriteAllBytes(IniName, Saved)
        End Try
    End Sub

    ''' <summary>Option > Define user element's save as ButtonInsert_Click runs it below its messages (CheckName,
    ''' CopyImage, SaveToXML, _UpdateUserFactor): the file and the three pictures land in the chosen folders and the
    ''' block's list holds the element with its value, which the chain then takes. Once the file is gone the list
    ''' drops it, and closing the dialog with the element still in the chain falls back to the owner's pictures.</summary>
    <Fact>
    Public Sub UserElementFileRoundTrip()
        Dim Config As Utility.TDirectoryConfig = P.Main.GetDirectoryConfig()
        Dim Files = Directory.CreateDirectory(Temp & "files").FullName & "/", Images = Directory.CreateDirectory(Temp & "images").FullName & "/"
        Dim Form As New FormUserFactor
        Form.initialize(Query(), New Utility.TDirectoryConfig(Config.SaveFile, Files, Images, Config.PARTdataManager))
        Form.Show()
        Try
            CType(Member(Form, "EditFactorName"), TextBox).Text = "Bolt coupling"
            Value(CType(Member(Form, "FOwnerFactor"), Block.TFactor), 200).CalcValue = 0.5   ' coupling inertia
            Dim Name = Files & "Bolt coupling" & P.Main.DirUserFactorExt
            Assert.True(CBool(Run(Form, "CheckName", "Bolt coupling", Name)))
            Dim Pictures = {"Default", "Select", "Drag"}.Select(Function(S) CStr(Run(Form, "CopyImage", CType(Member(Form, "Edit" & S & "Image"), TextBox).Text, Images & "Bolt coupling", S))).ToArray
            Run(Form, "SaveToXML", Name, Pictures(0), Pictures(1), Pictures(2))
            Run(Form, "_UpdateUserFactor")
            Assert.Equal(3, Directory.GetFiles(Images).Length)
            Dim UF = CType(Block.TBlockManager.GetInstance(Query()).GetFactorName("Bolt coupling"), Block.TUserFactor)
            Assert.Equal({100000.0, 0.5}, {UF.ID, Value(UF, 200).CalcValue})
            Assert.Equal(Images & "Bolt couplingDefault.jpg", UF.ImageFile)
            Dim Factors = CType(Member(P.Main, "FrameChoiceFactor"), FrameChoiceFactor)
            Factors.TabControlBlock.SelectedIndex = 0
            Factors.GetBlockPanel.Grid.CurrentCell = Factors.GetBlockPanel.Grid(0, 3)
            Run(Factors, "BtnAddFactorClick", Factors)
            Assert.Equal(0.5, Value(CalcDischarge.TCalcCarryValue.Get_.GetFactor(1), 200).CalcValue)

            Directory.Delete(Files, True)
            Directory.CreateDirectory(Files)
            Run(Form, "_UpdateUserFactor")
            Assert.Null(Block.TBlockManager.GetInstance(Query()).GetFactorName("Bolt coupling"))
            P.Main.ChangeUserFactor()   ' as the dialog's FormClosed does
            Assert.Equal(Block.TBlockManager.GetInstance(Query()).GetFactorName("Coupling").ImageFile, CalcDischarge.TCalcCarryValue.Get_.GetFactor(1).ImageFile)

            ' Browsing for a picture with the box empty opens the file dialog.
            Dim Browsed As Boolean
            CType(Member(Form, "EditDragImage"), TextBox).Text = ""
            Answering(Sub() Run(Form, "ButtonDragImageClick", Nothing, EventArgs.Empty),
                      Function(F)
                          Browsed = True
                          F.DialogResult = DialogResult.Cancel
                          Return True
                      End Function)
            Assert.True(Browsed)
        Finally
            Form.Dispose()
            P.Main.LoadUserFactor()
        End Try
    End Sub

    ''' <summary>Help > Help, Catalog and Manual hand each its own page named in s_message, beside the program, to
    ''' the desktop (here a recording xdg-open first on PATH).</summary>
    <Fact>
    Public Sub HelpEntriesHandTheirFileToTheDesktop()
        Dim Script = Temp & "xdg-open", Opened = Temp & "opened"
        File.WriteAllText(Script, "#!/bin/sh" & vbLf & "echo ""$1"" >> " & Opened & vbLf)
        Process.Start("chmod", "+x " & Script).WaitForExit()
        Dim PathBefore = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Temp & ":" & PathBefore)
        Try
            For Each Key In {"ActionMenuHelpHelp", "ActionMenuHelpCatalog", "ActionMenuHelpManual"}
                Run(P.Main, "DoShellExecute", Key)
            Next
            Dim Waited = Stopwatch.StartNew()
            While Not (File.Exists(Opened) AndAlso File.ReadAllLines(Opened).Length = 3) AndAlso Waited.ElapsedMilliseconds < 10000
                Threading.Thread.Sleep(50)
            End While
            Dim Pages = {"help", "catalog", "manual"}.Select(Function(N) Path.Combine(Application.StartupPath, "help/" & N & ".html")).ToArray
            Assert.Equal(Pages, File.ReadAllLines(Opened))
            Assert.All(Pages, Sub(Page) Assert.True(File.Exists(Page)))
        Finally
            Environment.SetEnvironmentVariable("PATH", PathBefore)
        End Try
    End Sub

    ''' <summary>Option > Carry values shows the log in the debug window, and shows it again once the user has
    ''' closed the window (made anew, jobs.md S3); Clear empties it.</summary>
    <Fact>
    Public Sub DebugWindowShowsTheTextAgainAfterItWasClosed()
        For Pass = 1 To 2
            Run(P.Main, "ActionMenuOptionCarryValueExecute", Nothing, EventArgs.Empty)
            Dim Memo = CType(Member(P.Main.TFormDebug, "Memo1"), TextBox)
            Assert.True(P.Main.TFormDebug.Visible)
            Assert.Contains("=======================", Memo.Text)
            If Pass = 2 Then
                Run(P.Main.TFormDebug, "Button1_Click", Nothing, EventArgs.Empty)
                Assert.Equal("", Memo.Text)
            End If
            P.Main.TFormDebug.Close()
        Next
    End Sub

    ''' <summary>Options > Folders: the dialog's OK keeps the three folders in the settings, and the project dialogs
    ''' then open in the new project folder.</summary>
    <Fact>
    Public Sub FoldersChosenInTheDialogAreKeptAndUsed()
        Dim Ini = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
        Dim IniName = CStr(Member(Ini.Get_(), "_FileName"))
        Dim Saved = If(File.Exists(IniName), File.ReadAllBytes(IniName), Nothing), Before = P.Main.GetDirectoryConfig()
        Dim Dirs = {"projects", "elements", "images"}.Select(Function(D) Directory.CreateDirectory(Temp & D).FullName).ToArray
        Try
            Answering(Sub() Run(P.Main, "ChangeDirectoryToolStripMenuItem_Click", Nothing, EventArgs.Empty),
                      Function(F)
                          Dim Dialog = TryCast(F, TFormChangeDirectory)
                          If Dialog Is Nothing Then Return False
                          Dialog.TextBoxDirSaveFile.Text = Dirs(0)
                          Dialog.TextBoxDirUserFactorFile.Text = Dirs(1)
                          Dialog.TextBoxDirUserFactorImage.Text = Dirs(2)
                          Dialog.ButtonOK.PerformClick()
                          Return True
                      End Function)
            Dim Kept = Utility.TDirectoryConfig.Load(Ini, "")
            Assert.Equal(Dirs.Select(Function(D) D & "/"), {Kept.SaveFile, Kept.UserFactorFile, Kept.UserFactorImage})
            Assert.Equal(Dirs(0) & "/", CType(Member(P.Main, "SaveDialogXml"), SaveFileDialog).InitialDirectory)
            Assert.Equal(Dirs(1) & "/", P.Main.GetDirectoryConfig().UserFactorFile)
        Finally
            If Saved Is Nothing Then File.Delete(IniName) Else File.WriteAllBytes(IniName, Saved)
            P.Main.SetDirectoryConfig(Before)
            P.Main.ChangeDirValue()
            P.Main.LoadUserFactor()
        End Try
    End Sub
End Class
