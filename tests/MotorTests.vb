Imports Elvira

''' <summary>
''' The motor choice tab: narrowing the catalogue, the stopping accuracy, the judgement of motors against a chain
''' and a drive pattern entered on the first two tabs, the display condition, the detail sheet and the commit.
''' Each test enters its chain and pattern as the user does and ends with the program's File > New.
''' Hand-worked load (motor + ball screw lead 10 mm, Ø16 x 500 mm, steel, efficiency 0.9 + table M kg, µ 0.1, µ0 0.15):
'''   K = 10 mm / 2π = 0.159155 cm; JL = π·7850·0.5·0.016⁴/32·1e4 + M·K² = 0.252534 + 0.0253303·M kg·cm²;
'''   TF = µ·M·g·K/100/0.9, TU = (µ0-µ)·M·g·K/100/0.9 (M = 10: JL 0.505837, TF 0.0173420, TU 0.0086710 N·m).
''' Pattern: 0.1 s up to 3000 r/min, 0.3 s at 3000, 0.1 s down to 0, 0.5 s at rest (α = 3141.59 rad/s²).
''' </summary>
<Collection("Program")>
Public Class MotorTests
    Implements IDisposable
    Private ReadOnly P As ProgramFixture
    Private ReadOnly Frame As TFrameChoiceMotor

    Public Sub New(P As ProgramFixture)
        Me.P = P
        Frame = CType(Member(P.Main, "FFrameChoiceMotor"), TFrameChoiceMotor)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Double-clicks (BtnAddFactorClick) the first element of each block tab given, sets the table mass,
    ''' types the pattern into the speed grid and opens the motor tab.</summary>
    Private Sub EnterChainAndPattern(Optional Mass As Double = 10)
        Dim Factors As FrameChoiceFactor = CType(Member(P.Main, "FrameChoiceFactor"), FrameChoiceFactor)
        For Each BlockTab As Integer In {1, 2}   ' Rot.>Lin.: ball screw, Linear: table
            Factors.TabControlBlock.SelectedIndex = BlockTab
            Factors.GetBlockPanel.Grid.CurrentCell = Factors.GetBlockPanel.Grid(0, 0)
            Run(Factors, "BtnAddFactorClick", Factors)
        Next
        For Each D In CalcDischarge.TCalcCarryValue.Get_.GetFactor(2).GetInputDataList
            Dim Item = TryCast(D, InputData.TInputData)
            If Item IsNot Nothing AndAlso Item.ID = 215 Then Item.CalcValue = Mass   ' load mass
        Next
        P.Main.TabControlMotorSelect.SelectedIndex = 1
        Dim Grid As Object = P.Main.UnitFrameInputPattern.GetCurrentGrid   ' speed grid: time interval, motor speed
        Dim Rows = {"0.1", "3000", "0.3", "3000", "0.1", "0", "0.5", "0"}
        For R As Integer = 0 To 7
            Grid.SetEditText(2 + R Mod 2, 3 + R \ 2, Rows(R), New DataGridViewCellEventArgs(2 + R Mod 2, 3 + R \ 2))
        Next
        P.Main.TabControlMotorSelect.SelectedIndex = 2
    End Sub

    Private Sub PickSeries(FunctionIndex As Integer, SeriesIndex As Integer)
        Frame.ListBoxMotorFunction.SelectedIndex = FunctionIndex
        Frame.ListBoxMotorFunctionClick(Nothing)
        Frame.ListBoxMotorSeries.SelectedIndex = SeriesIndex
        Run(Frame, "ListBoxMotorSeries_Click", Nothing, EventArgs.Empty)
    End Sub

    Private Function Listed() As TMotorList
        Return CType(Member(Frame, "FMotorList"), TMotorList)
    End Function

    Private Function Shown() As List(Of String)
        Return CType(Member(Member(Frame, "FMotorGrid"), "FMotorList"), TMotorList).ConvertAll(Function(M) M.Model)
    End Function

    Private Function Motor(Model As String) As TMotor
        Return Listed().Find(Function(M) M.Model = Model)
    End Function

    Private Shared Sub Near(Expected As Double, Actual As Double, Optional Tolerance As Double = 0.0005)
        Assert.InRange(Actual, Expected - Tolerance, Expected + Tolerance)
    End Sub

    Private Shared Function Num(Text As String) As Double
        Return Utility.TFormater.Input.StrToFloat(Text)
    End Function

    <Fact>
    Public Sub MotorsAreListedAfterASaveBeforeTheTabIsShown_AndSeriesAndCombosNarrowThem()
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "elvira-motor-tests.pmb")
        Frame.LoadingStatus = True   ' as left by Initialize until the tab is first shown
        SetMember(P.Main, "FConfigFileName", FileName)
        Run(P.Main, "ActionMenuFileSaveExecute", Nothing, EventArgs.Empty)
        IO.File.Delete(FileName)
        EnterChainAndPattern()
        Assert.Equal({"LX1A02NS", "LX1A05NS", "LX1A10NS"}, Shown())
        PickSeries(0, 1)
        Assert.Equal("With brake", Frame.ComboBoxBrake.Text)
        Assert.Equal({"LX2B40BS"}, Shown())
        Frame.ComboBoxBrake.SelectedIndex = Frame.ComboBoxBrake.Items.IndexOf("Without brake")
        Frame.ComboBoxBrakeChange(Nothing)
        Assert.Equal({"LX2B20NS", "LX2B40NS"}, Shown())
        Assert.Equal("2 motors", Frame.LabelMotorCount.Text)
        Frame.ComboBoxPhase.SelectedIndex = Frame.ComboBoxPhase.Items.IndexOf("Three-phase")
        Frame.ComboBoxPhaseChange(Nothing)
        Assert.Equal({"LX2B75NS"}, Shown())
    End Sub

    <Fact>
    Public Sub StoppingAccuracyUsesTheSeriesEncoderAndThePositionRange()
        EnterChainAndPattern()
        ' LX1: 2500 P/R (10000 pulses), range ±10 pulses: 10 · 10 mm / 10000 = 0.0100 mm
        Assert.Equal("0.0100", Frame.TextStoppingAccuracy.Text)
        ' LX2: 17 bit (131072 pulses), its range ±100 pulses: 100 · 10 / 131072 = 0.00763 mm
        PickSeries(0, 1)
        Assert.Equal("100", Frame.EditPositionRange.Text)
        Assert.Equal("0.0076", Frame.TextStoppingAccuracy.Text)
        Frame.EditPositionRange.Text = "1000"
        Assert.Equal("0.0763", Frame.TextStoppingAccuracy.Text)
    End Sub

    <Fact>
    Public Sub AdjudicationOfAMotorAgainstTheEnteredChainAndPattern()
        EnterChainAndPattern()
        Dim M As TMotor = Motor("LX1A05NS")   ' rotor 0.025 kg·cm², rated 0.16, max 0.48 N·m
        Dim Torques As TTorqueList = CalcDischarge.TCalcDischarge.Get_.GetIntervalTorque(M)
        ' up: (0.505837 + 0.025)e-4 · 3141.59 + TF + TU = 0.166767 + 0.026013 = 0.192780 N·m;
        ' down: -0.166767 + TF = -0.149425; effective √((0.192780²·0.1 + TF²·0.3 + 0.149425²·0.1) / 1) = 0.077714
        Assert.Equal(4, Torques.Count)
        Near(0.19278, Torques.NecessityMaxTorque, 0.00001)
        Near(0.077714, Torques.EffectiveTorque, 0.00001)
        Near(3000, Torques.MaxFrequency)
        CalcDischarge.TCalcDischarge.Get_.Adjudication(M, Torques, 100)
        Near(20.2335, M.InertiaRatio)            ' 0.505837 / 0.025: above 10, within 30 times
        Near(40.1625, M.MaxTorquePercent)        ' 0.192780 / 0.48
        Near(48.5711, M.EffectiveTorquePercent)  ' 0.077714 / 0.16
        Near(10.8387, M.RunningTorqueMaxPercent) ' TF / 0.16
        Assert.Equal({1, 0, 0, 0, 0}, {M.InertiaAdjudication, M.MaxTorqueAdjudication, M.EffectiveTorqueAdjudication,
                                       M.RunningTorqueAdjudication, M.MaxSpeedAdjudication})
        ' down: Er = 0.149425 · 157.08 · 0.1 = 2.3472 J, copper 3 · (0.149425·1.1/0.16)² · 5.2 · 0.1 = 1.6463 J,
        ' capacitor 0.5 · 330e-6 · (200² - 2·100²) = 3.3 J takes the rest: nothing for a resistor
        Dim Down = CalcDischarge.TCalcDischarge.Get_.MomentaryDischargeList.Get_(2)
        Near(2.3472, Num(Down.Er))
        Near(0.7008, Num(Down.Em))
        Near(3.3, Num(Down.Ec))
        Near(0, M.AllowableDischargeMax, 0)
        Assert.Equal(3, M.AdjudicationResult)
    End Sub

    <Fact>
    Public Sub RegenerationOfAHeavyTableFillsTheCapacitorAndThenTheResistor()
        EnterChainAndPattern(500)
        PickSeries(0, 1)
        Frame.ComboBoxPhase.SelectedIndex = Frame.ComboBoxPhase.Items.IndexOf("Three-phase")
        Frame.ComboBoxPhaseChange(Nothing)
        Dim M As TMotor = Motor("LX2B75NS")   ' rotor 0.87, rated 2.39 N·m, 0.55 Ω, 4 A, 1000 µF, trip 390 V, 20 W
        Assert.True(Frame.AdjudicateMotor(M))
        ' JL = 12.91768; down: -(12.91768 + 0.87)e-4 · 3141.59 + 0.867098 = -3.464429 N·m;
        ' Er = 3.464429 · 157.08 · 0.1 = 54.419 J; copper 3 · (3.464429·4/2.39)² · 0.55 · 0.1 = 5.547 J; Em = 48.872 J;
        ' capacitor 0.5 · 1000e-6 · (390² - 2·200²) = 36.05 J; resistor 12.822 J over the 1 s cycle
        Dim Down = CalcDischarge.TCalcDischarge.Get_.MomentaryDischargeList.Get_(2)
        Near(54.419, Num(Down.Er), 0.002)
        Near(48.872, Num(Down.Em), 0.002)
        Near(36.05, Num(Down.Ec))
        Near(12.822, M.AllowableDischargeMax, 0.002)
        Near(128.22, M.MomentaryDischargeMax, 0.02)
        Near(64.11, Num(M.RegenerationResistanceLoadRate), 0.01)   ' 12.822 W of the 20 W allowed
        ' effective 2.14428 N·m: above 80 % of 2.39, within it: caution; still OK overall (12.8 W within 20 W)
        Assert.Equal(1, M.EffectiveTorqueAdjudication)
        Assert.Equal(3, M.AdjudicationResult)
    End Sub

    <Fact>
    Public Sub JudgingAllListedMotorsGivesMarksThatPassAndFail()
        EnterChainAndPattern()
        Frame.BtnAdjudicationClick(Nothing)
        Assert.Equal(3, Shown().Count)
        ' LX1A02NS: 0.188696 N·m of 0.19 (caution), effective 0.075916 of 0.064 rated and 42 times inertia (NG)
        Dim Small As TMotor = Motor("LX1A02NS")
        Assert.Equal({1, 2, 2, 4}, {Small.MaxTorqueAdjudication, Small.EffectiveTorqueAdjudication, Small.InertiaAdjudication,
                                    Small.AdjudicationResult})
        Assert.Equal("NG", Small.AdjudicationResultStr)
        Assert.Equal(3, Motor("LX1A10NS").AdjudicationResult)
        ' Geared MX1GB20N05 (1/5): the load keeps its 500 mm/s, so the motor turns 15000 r/min, above its 5000
        PickSeries(1, 1)
        Frame.BtnAdjudicationClick(Nothing)
        Dim Geared As TMotor = Motor("MX1GB20N05")
        Near(15000, Geared.MaxSpeedMax)
        Near(0.505837 / 25 + 0.07, Geared.JL, 0.00001)   ' through the gear, plus the gear's own inertia
        Assert.Equal({2, 4}, {Geared.MaxSpeedAdjudication, Geared.AdjudicationResult})
    End Sub

    <Fact>
    Public Sub DisplayConditionPresetsAndCustomLimitsHideJudgedMotors()
        EnterChainAndPattern()
        Frame.BtnAdjudication60Click(Nothing)    ' inertia up to 10 times
        Frame.BtnAdjudicationClick(Nothing)
        Assert.Equal({"LX1A10NS"}, Shown())
        Frame.BtnAdjudication100Click(Nothing)   ' up to 30 times
        Frame.BtnAdjudicationClick(Nothing)
        Assert.Equal({"LX1A05NS", "LX1A10NS"}, Shown())
        ' Custom: the dialog below its ShowDialog, as BtnAdjudicationCustom_Click drives it
        Dim Dialog As New FormDisplayCondition.TFormDisplayCondition
        Dialog.Initialize(Frame.Query)
        Dialog.DisplayCondition = CType(Member(Frame, "FCustomDisplayCondition"), TDisplayCondition)
        Dim Grid As DataGridView = CType(Member(Dialog, "FGridDisplayCondition"), DataGridView)
        Assert.Equal("Inertia ratio [times]", Grid(0, 5).Value)
        Grid(1, 2).Value = "50"    ' effective torque %
        Grid(1, 5).Value = "25"    ' inertia ratio
        Dialog.BtnOkClick(Nothing)
        Dialog.DisplayCondition.CopyValues(CType(Member(Frame, "FDisplayCondition"), TDisplayCondition))
        Dialog.Dispose()
        Frame.BtnAdjudicationClick(Nothing)
        Assert.Equal({"LX1A05NS", "LX1A10NS"}, Shown())   ' 48.57 % and 25.41 % effective, 20.2 and 9.9 times
        Run(Frame, "BtnAdjudicationAll_Click", Nothing, EventArgs.Empty)
        Frame.BtnAdjudicationClick(Nothing)
        Assert.Equal(3, Shown().Count)
    End Sub

    <Fact>
    Public Sub DisplayConditionLimitsAreInclusiveAndOnlyBrushlessMotorsHaveAMinimumSpeed()
        Dim C As New TDisplayCondition With {.MaxTorque = 50, .EffectiveTorque = 50, .RunningTorque = 50, .Inertia = 10,
                                             .MinFrequency = 100, .MaxFrequency = 3000}
        Dim M As New TMotor With {.MaxTorquePercent = 50, .EffectiveTorquePercent = 50, .RunningTorqueMaxPercent = 50,
                                  .InertiaRatio = 10, .MaxSpeedMax = 50}
        Assert.True(C.IsVisible(M))
        M.IsBrushless = True
        Assert.False(C.IsVisible(M))
        M.IsBrushless = False
        M.InertiaRatio = 10.01
        Assert.False(C.IsVisible(M))
        C.ALL = True
        Assert.True(C.IsVisible(M))
    End Sub

    <Fact>
    Public Sub WithoutADrivePatternThereAreNoIntervalsToJudge()
        P.Main.TabControlMotorSelect.SelectedIndex = 2   ' straight from the chain tab: no pattern entered
        Assert.Equal(0, CalcDischarge.TCalcDischarge.Get_.GetIntervalTorque(Listed()(0)).Count)
    End Sub

    <Fact>
    Public Sub MotorDetailShowsItsGridsAndChartsAndCommitsTheMotorUntilReleased()
        EnterChainAndPattern()
        Dim M As TMotor = Motor("LX1A10NS")
        Assert.True(Frame.AdjudicateMotor(M))
        Dim Detail As New FormMotorDetail.TFormMotorDetail
        Detail.Initialize(Frame.Query, M, 0.01, "Straight", "-", "10")
        Detail.SetFrame(P.Main)
        Assert.Equal("LX1A10NS", CType(Member(Detail, "GridMotorBase"), DataGridView)(1, 1).Value)
        Dim Calc As DataGridView = CType(Member(Detail, "GridMotorCalc"), DataGridView)
        Assert.Equal({8, "Regeneration", "OK"}, {Calc.Rows.Count, Calc(0, 7).Value, Calc(9, 1).Value})
        Assert.Equal("±0.0100 mm (positioning range ±10 pulse)", CType(Member(Detail, "GridMotorOpt"), DataGridView)(1, 1).Value)
        Assert.True(Detail.ChartSpeed.Series(0).Points.Count > 1 AndAlso Detail.ChartTorque.Series(0).Points.Count > 1)
        Run(Detail, "BtnCommit_Click", Nothing, EventArgs.Empty)
        Assert.Equal("LX1A10NS", P.Main.CommitMotor.Model)
        Assert.True(P.Main.LabelMotorCommitState.Visible)
        Assert.False(Frame.BtnAdjudication.Enabled)
        Assert.True(Frame.ButtonMotorCommit.Enabled)
        Run(Frame, "ButtonMotorCommit_Click", Nothing, EventArgs.Empty)
        Assert.Null(P.Main.CommitMotor)
        Assert.False(P.Main.LabelMotorCommitState.Visible)
        Assert.True(Frame.BtnAdjudication.Enabled)
    End Sub
End Class
