Imports Elvira
Imports Elvira.CalcDischarge
Imports Elvira.ChoiceFactorGrid
Imports Elvira.UnitErrorMessage

''' <summary>
''' The first two sub-tabs of the motor-selection tab: building the element chain (block tabs, chain
''' grid, popup), entering element data in the property grid, and entering the drive pattern. Each
''' test builds what it needs through the frames' own handlers and removes it again.
''' </summary>
<Collection("Program")>
Public Class ChainTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    Private ReadOnly Property Frame As FrameChoiceFactor
        Get
            Return CType(Member(P.Main, "FrameChoiceFactor"), FrameChoiceFactor)
        End Get
    End Property

    Private ReadOnly Property Chain As TChoicedFactorGrid
        Get
            Return Frame.FChoicedFactorPanel.Grid
        End Get
    End Property

    Private Shared Function Factor(Index As Integer) As Block.TFactor
        Return TCalcCarryValue.Get_.GetFactor(Index)
    End Function

    Private Function Names() As String
        Dim L As New List(Of String)
        For i As Integer = 1 To TCalcCarryValue.Get_.GetFactorCount - 1
            L.Add(Factor(i).Caption)
        Next
        Return String.Join(",", L)
    End Function

    ''' <summary>Double-clicks element Row of block tab Tab: it is added after the chain's current cell.</summary>
    Private Function BlockGrid(Tab As Integer, Row As Integer) As TBlockGrid
        Frame.TabControlBlock.SelectedIndex = Tab
        Dim Grid As TBlockGrid = Frame.GetBlockPanel.Grid
        Grid.CurrentCell = Grid(0, Row)
        Return Grid
    End Function

    Private Sub Add(Tab As Integer, Row As Integer)
        Run(Frame, "BlockGridMouseDoubleClick", BlockGrid(Tab, Row), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
    End Sub

    ''' <summary>Motor, ball screw (rotary to linear), table (linear).</summary>
    Private Sub BuildScrewTable()
        Chain.CurrentCell = Chain(0, 0)
        Add(1, 0)
        Add(2, 0)
    End Sub

    ''' <summary>Deletes every element with the popup's Delete, last first, and leaves the motor selected.</summary>
    Private Sub ClearChain()
        While TCalcCarryValue.Get_.GetFactorCount > 1
            Chain.CurrentCell = Chain(TCalcCarryValue.Get_.GetFactorCount - 1, 0)
            Run(Frame, "PopupMenuChoicedGridOnDeleteClick", Nothing, EventArgs.Empty)
        End While
        Chain.CurrentCell = Chain(0, 0)
        Frame.TabControlBlock.SelectedIndex = 0
    End Sub

    Private Shared Function Center(Grid As DataGridView, Col As Integer, Row As Integer) As Drawing.Point
        Dim R As Drawing.Rectangle = Grid.GetCellDisplayRectangle(Col, Row, False)
        Return New Drawing.Point(R.X + R.Width \ 2, R.Y + R.Height \ 2)
    End Function

    <Fact>
    Public Sub BuildTheChainByDoubleClickDragReorderRemoveAndPopup()
        Try
            Chain.CurrentCell = Chain(0, 0)
            Add(0, 0)
            Add(0, 1)
            Add(1, 0)
            ' Drag the table from its block list onto the ball screw: it is attached after it.
            Dim Tables = BlockGrid(2, 0)
            Drag(Tables, Center(Tables, 0, 0), Chain, Center(Chain, 3, 0))
            Assert.Equal("Coupling,Gear reducer,Ball screw,Table", Names())

            ' Drag the gear reducer onto the motor: it moves there, and the judgement is stale.
            SetMember(P.Main, "FChangeAdjudicationData", False)
            Drag(Chain, Center(Chain, 2, 0), Chain, Center(Chain, 0, 0))
            Assert.Equal("Gear reducer,Coupling,Ball screw,Table", Names())
            Assert.True(CBool(Member(P.Main, "FChangeAdjudicationData")))

            ' Drag the coupling out of the chain onto a block list.
            Dim Couplings = BlockGrid(0, 0)
            Drag(Chain, Center(Chain, 2, 0), Couplings, Center(Couplings, 0, 0))
            Assert.Equal("Gear reducer,Ball screw,Table", Names())

            ' Copy and paste the table: the property grid shows the element that went into the chain.
            Chain.CurrentCell = Chain(3, 0)
            Run(Frame, "PopupMenuChoicedGridOnCopyClick", Nothing, EventArgs.Empty)
            Run(Frame, "PopupMenuChoicedGridOnPasteClick", Nothing, EventArgs.Empty)
            Assert.Equal("Gear reducer,Ball screw,Table,Table", Names())
            Assert.Same(Factor(4), Frame.FPropertyGrid.Factor)

            Run(Frame, "PopupMenuChoicedGridOnCutClick", Nothing, EventArgs.Empty)
            Assert.Equal("Gear reducer,Ball screw,Table", Names())
        Finally
            ClearChain()
        End Try
        Assert.Equal(1, TCalcCarryValue.Get_.GetFactorCount)
    End Sub

    <Fact>
    Public Sub AttachmentRulesFollowTheBlocksDocking()
        Try
            BuildScrewTable()
            Dim Table As Block.TFactor = BlockGrid(2, 0).GetFactor(0)
            Dim Screw As Block.TFactor = BlockGrid(1, 0).GetFactor(0)
            Dim Coupling As Block.TFactor = BlockGrid(0, 0).GetFactor(0)

            Chain.CurrentCell = Chain(0, 0)
            Assert.False(Chain.IsAttachable(Table))      ' the motor turns, the table moves straight
            Assert.False(Chain.IsAttachable(Screw))      ' fits the motor, but the ball screw after it does not fit
            Assert.True(Chain.IsAttachable(Coupling))
            Chain.CurrentCell = Chain(2, 0)
            Assert.True(Chain.IsAttachable(Table))
            Assert.False(Chain.IsAttachable(Coupling))

            Assert.Equal(1, Chain.IsRemovableFactor(0))   ' the motor
            Assert.Equal(2, Chain.IsRemovableFactor(1))   ' the motor would meet the table
            Assert.Equal(0, Chain.IsRemovableFactor(2))   ' the last element
            Assert.Equal(1, Chain.IsRemovableFactor(3))   ' past the end
            Dim ex = Assert.Throws(Of ApplicationException)(Function() Chain.RemoveFactor(1))
            Assert.Equal(FErrorMessage.Get_(NOT_REMOVE_FACTOR), ex.Message)
            Assert.Equal("Ball screw,Table", Names())

            ' External-force elements are counted, those acting in marked intervals apart.
            Add(2, 2)
            Add(2, 2)
            Assert.Equal(2, Chain.GetExternalForceFactorCount)
            CType(Factor(3).GetInputData(1), InputData.TExternalForceInputData).ItemIndex = 1
            Assert.Equal(1, Chain.GetPartExternalForceFactorCount)
        Finally
            ClearChain()
        End Try
    End Sub

    <Fact>
    Public Sub EnterElementDataWithUnitsAndMaterials()
        Try
            BuildScrewTable()
            ' Clicking the table shows it in the property grid.
            Dim R As Drawing.Rectangle = Chain.GetCellDisplayRectangle(2, 0, False)
            Run(Frame, "ChoicedGridOnMouseDown", Chain, New MouseEventArgs(MouseButtons.Left, 1, R.X + 5, R.Y + 5, 0))
            Dim Grid As TPopertyGrid = Frame.FPropertyGrid
            Assert.Same(Factor(2), Grid.Factor)
            Dim Mass = CType(Grid.Factor.GetInputData(0), InputData.TInputData)
            Dim Friction = CType(Grid.Factor.GetInputData(4), InputData.TCalcInputData)

            ' Type 25 kg: the friction force (a calculated item) follows.
            Grid(1, 2).Value = "25"
            Grid.CurrentCell = Grid(1, 2)
            Run(Grid, "TPropertyGrid_CellEndEdit", Grid, New DataGridViewCellEventArgs(1, 2))
            Assert.Equal(25.0, Mass.CalcValue, 6)
            Assert.Equal(0.1 * 25 * 9.80665, Friction.DisplayValue, 6)

            ' Show the mass in t: the shown value converts, the calculation value stays.
            Grid.CurrentCell = Grid(2, 2)
            Run(Grid, "ShowMeasureComboBox", 2, 2)
            Dim Box = CType(Member(Grid, "FComboBox"), ComboBox)
            Box.SelectedIndex = Box.FindStringExact("t")
            Run(Grid, "ComboBoxOnChange")
            Grid.Focus()
            Grid.CommitEditingValue()
            Assert.Equal("t", Mass.DisplayMeasure.Caption)
            Assert.Equal(0.025, Mass.DisplayValue, 9)
            Assert.Equal(25.0, Mass.CalcValue, 6)

            ' Pick a material for the friction coefficient.
            Grid.CurrentCell = Grid(1, 3)
            Run(Grid, "ShowValueComboBox", 1, 3)
            Box.SelectedIndex = Box.FindStringExact("Steel on steel, dry")
            Run(Grid, "ComboBoxOnExit")
            Grid.Focus()
            Assert.Equal(0.3 * 25 * 9.80665, Friction.DisplayValue, 6)

            ' Tab in the last cell of the last row goes round to row 2.
            Grid.CurrentCell = Grid(2, Grid.RowCount - 1)
            Run(Grid, "TPropertyGrid_KeyDown", Grid, New KeyEventArgs(Keys.Tab))
            Assert.Equal(2, Grid.CurrentCell.RowIndex)

            ' A required value left at zero fails the check behind NotInputItem.
            Assert.True(Factor(1).IsRequiredValue)
            CType(Factor(1).GetInputData(2), InputData.TInputData).DisplayValue = 0
            Assert.False(Factor(1).IsRequiredValue)
        Finally
            ClearChain()
        End Try
    End Sub

    Private ReadOnly Property Pattern As FrameInputPattern
        Get
            Return P.Main.UnitFrameInputPattern
        End Get
    End Property

    Private Function PatternGrid(Name As String) As InputPatternGrid.TInputPatternGrid
        Return CType(Member(Pattern, Name), InputPatternGrid.TInputPatternGrid)
    End Function

    Private Sub Edit(Grid As InputPatternSpeedGrid.TInputPatternSpeedGrid, Row As Integer, Interval As String, Speed As String)
        Grid.SetEditText(2, Row + 2, Interval, New DataGridViewCellEventArgs(2, Row + 2))
        Grid.SetEditText(4, Row + 2, Speed, New DataGridViewCellEventArgs(4, Row + 2))
    End Sub

    ''' <summary>Leaves the pattern tab with an empty pattern and the chain with the motor only.</summary>
    Private Sub LeavePattern()
        Pattern.ComboBoxPattern.SelectedIndex = 0
        Pattern.ActionGridClearDataExecute(Nothing)
        P.Main.PageControlMotorSelect.SelectedIndex = 0
        ClearChain()
    End Sub

    <Fact>
    Public Sub EnterTheDrivePatternAsSpeedsAndConvertToPositionsAndBack()
        Try
            BuildScrewTable()
            P.Main.PageControlMotorSelect.SelectedIndex = 1
            Dim Speed = CType(Pattern.GetCurrentGrid, InputPatternSpeedGrid.TInputPatternSpeedGrid)
            Assert.Same(PatternGrid("FStraightSpeedGrid"), Speed)    ' the table moves straight
            Edit(Speed, 1, "0.1", "100")
            Edit(Speed, 2, "0.5", "100")
            Edit(Speed, 3, "0.1", "0")
            Dim D = Speed.GridData
            Assert.Equal(600.0, D.GetCellData(1, 2).RealValue, 6)    ' 100 mm/s over a 10 mm lead, in r/min
            Assert.Equal(5.0, D.GetCellData(1, 4).RealValue, 6)
            Assert.Equal(55.0, D.GetCellData(2, 4).RealValue, 6)
            Assert.Equal(60.0, D.GetCellData(3, 4).RealValue, 6)
            Assert.Equal(4, D.GetChartPointList.Count)

            Pattern.ComboBoxPattern.SelectedIndex = 1
            Dim Position = Pattern.GetCurrentGrid.GridData
            Assert.Same(PatternGrid("FStraightPositionGrid").GridData, Position)
            Assert.Equal(0.7, Position.GetCellData(1, 1).RealValue, 6)
            Assert.Equal(60.0, Position.GetCellData(1, 4).RealValue, 6)
            Assert.Equal(0.1, Position.GetCellData(1, 5).RealValue, 6)
            Assert.Equal(0.1, Position.GetCellData(1, 6).RealValue, 6)
            Assert.Equal(6000.0, Position.GetCellData(1, 3).RealValue, 6)   ' mm/min

            Speed.InitializeData()
            Pattern.ComboBoxPattern.SelectedIndex = 0
            Assert.Equal(55.0, D.GetCellData(2, 4).RealValue, 6)
            Assert.Equal(0.0, D.GetCellData(3, 3).RealValue, 6)
            Assert.Equal(60.0, D.GetCellData(3, 4).RealValue, 6)

            ' Reversing through zero: the crossing halves the middle row, so each move takes 0.2 s.
            Pattern.ActionGridClearDataExecute(Nothing)
            Edit(Speed, 1, "0.1", "-100")
            Edit(Speed, 2, "0.2", "100")
            Edit(Speed, 3, "0.1", "0")
            Pattern.ComboBoxPattern.SelectedIndex = 1
            Dim Times = {Position.GetCellData(1, 1).RealValue, Position.GetCellData(2, 1).RealValue}
            Pattern.ActionGridClearDataExecute(Nothing)
            Assert.Equal({0.2, 0.2}, Times)
        Finally
            LeavePattern()
        End Try
    End Sub

    <Fact>
    Public Sub RowPopupAndUnitRowActOnTheShownGridOnly()
        Try
            BuildScrewTable()
            P.Main.PageControlMotorSelect.SelectedIndex = 1
            Dim Speed = CType(Pattern.GetCurrentGrid, InputPatternSpeedGrid.TInputPatternSpeedGrid)
            Edit(Speed, 1, "0.2", "50")
            Edit(Speed, 2, "0.2", "0")
            ' Select row 1 with its row button, copy it, and paste it at row 3.
            Dim Press = Sub(Row As Integer)
                            Dim R As Drawing.Rectangle = Speed.GetCellDisplayRectangle(0, Row + 2, False)
                            Speed.CurrentCell = Speed(1, Row + 2)
                            Run(Speed, "TInputPatternGrid_MouseDown", Speed, New MouseEventArgs(MouseButtons.Left, 1, R.X + 3, R.Y + 3, 0))
                        End Sub
            Press(1)
            Run(Pattern, "Copy1ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Press(3)
            Run(Pattern, "Paste1ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(50.0, Speed.GridData.GetCellData(3, 3).DisplayValue, 6)
            Run(Pattern, "Delete1ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(0.0, Speed.GridData.GetCellData(3, 1).RealValue, 6)
            ' A drag from row 1 up into the header rows selects no header row.
            Press(1)
            Dim Header As Drawing.Rectangle = Speed.GetCellDisplayRectangle(0, 0, False)
            Run(Speed, "TInputPatternGrid_MouseMove", Speed, New MouseEventArgs(MouseButtons.Left, 0, Header.X + 3, Header.Y + 3, 0))
            Assert.DoesNotContain(0, CType(Member(Speed, "FSelectedRows"), List(Of Integer)))
            Run(Speed, "TInputPatternGrid_MouseUp", Speed, New MouseEventArgs(MouseButtons.Left, 0, Header.X + 3, Header.Y + 3, 0))

            ' The unit box is shared: a unit picked in the position grid leaves the speed grid alone.
            Dim Box = CType(Member(Pattern, "ComboBoxGrid"), ComboBox)
            Speed.CurrentCell = Speed(4, 1)
            Run(Speed, "ShowSelectMeasureComboBox")
            Pattern.ComboBoxPattern.SelectedIndex = 1
            Dim Position = Pattern.GetCurrentGrid
            Position.CurrentCell = Position(5, 1)
            Run(Position, "ShowSelectMeasureComboBox")
            Box.SelectedIndex = Box.Items.Count - 1
            Run(Speed, "ComboBoxOnChange", Box, EventArgs.Empty)
            Run(Position, "ComboBoxOnChange", Box, EventArgs.Empty)
            Assert.Equal("mm/s", Speed.GridData.GetDisplayMeasure(3).Caption)
            Assert.NotEqual("mm", Position.GridData.GetDisplayMeasure(4).Caption)
            ' Cutting the first row of the position grid leaves it empty.
            Dim First As Drawing.Rectangle = Position.GetCellDisplayRectangle(0, 3, False)
            Position.CurrentCell = Position(1, 3)
            Run(Position, "TInputPatternGrid_MouseDown", Position, New MouseEventArgs(MouseButtons.Left, 1, First.X + 3, First.Y + 3, 0))
            Run(Pattern, "Cut1ToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal(0.0, Position.GridData.GetCellData(1, 1).RealValue, 6)
            Position.GridData.Initialize()
        Finally
            LeavePattern()
        End Try
    End Sub

    <Fact>
    Public Sub PatternChecksRefuseBadRows()
        P.Main.PageControlMotorSelect.SelectedIndex = 1
        Try
            Dim D = PatternGrid("FStraightPositionGrid").GridData
            Dim Row = Sub(Interval As Double, Position As Double, A As Double, Dec As Double)
                          D.GetCellData(1, 1).RealValue = Interval
                          D.GetCellData(1, 4).RealValue = Position
                          D.GetCellData(1, 5).RealValue = A
                          D.GetCellData(1, 6).RealValue = Dec
                      End Sub
            Dim Fails = Sub(Key As String) Assert.Equal(FErrorMessage.Get_(Key), Assert.ThrowsAny(Of Exception)(Sub() D.Check()).Message)
            Row(0.5, 10, 0.1, 0.1)
            D.Check()
            Row(0.5, 10, 0.3, 0.3) : Fails(ILLEGAL_TIME_INTERVAL)
            Row(0.5, 10, 0, 0.1) : Fails(NOT_INPUT_ACCELERATION)
            Row(0.5, 10, 0.1, 0) : Fails(NOT_INPUT_DECELERATION)
            Row(0.5, 0, 0.1, 0.1) : Fails(ILLEGAL_UNDER_SUSPENSION)
            Row(0.5, 10, -0.1, 0.1) : Fails(INPUT_MINUS_NUMBER)
            D.Initialize()

            ' A speed pattern that does not end at rest cannot become a position pattern.
            Dim S = PatternGrid("FStraightSpeedGrid").GridData
            S.GetCellData(1, 1).RealValue = -0.1
            Assert.Equal(FErrorMessage.Get_(INPUT_MINUS_NUMBER), Assert.ThrowsAny(Of Exception)(Sub() S.Check()).Message)
            S.GetCellData(1, 1).RealValue = 0.2
            S.GetCellData(1, 2).RealValue = 600
            S.GetCellData(1, 3).RealValue = 6000
            Assert.ThrowsAny(Of Exception)(Function() S.GetPath())
            S.Initialize()
        Finally
            P.Main.PageControlMotorSelect.SelectedIndex = 0
        End Try
    End Sub
End Class
