' Restores the motor-selection frame from a saved XML node and runs the motor database search that
' fills the grid, which also backs the detail dialog and the pass/fail adjudication. SetStatus
' sets FLoadingStatus for the first phase, so SearchMotor returns early while function, series and
' search combos are being restored. It then runs one real search and applies saved voltage,
' position range, adjudication level, per-motor adjudications and power-cable choice to the fresh
' FMotorList. SearchMotor gets its SQL from MotorSqlStatementCreate, which fills ParametersList in
' the order of the "?" markers, and SearchMotor binds and clears that list. Option Compare Text
' makes every string "=" and "<>" here case-insensitive.
Option Compare Text

Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Doc is never read. The Try block covers only the part run with FLoadingStatus set;
    ''' everything after Finally runs with searches enabled.
    ''' </summary>
    Public Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
        Dim MotorNode As System.Xml.XmlNode
        Dim StrValue As String
        Dim WorkCurrentFunctionID As Integer
        Dim WorkCurrentSeriesID As Integer
        Dim DomNode As System.Xml.XmlNode
        Dim WorkDomNode As System.Xml.XmlNode
        Dim WhereID As Integer
        Dim ComboIndex As Integer
        Dim Index As Integer
        Dim WorkMotor As New TMotor
        Dim CurrentIDList As Boolean
        ' While this is True, SearchMotor and SearchMotorTest exit at once, so restoring several
        ' combos does not query the database once per combo.
        FLoadingStatus = True
        Try
            ' First resets to the "All" adjudication level, empty search conditions and no
            ' selected function, series or combo, so values missing from the XML do not carry over
            ' from the previous state.
            BtnAdjudicationAll.Checked = True
            BtnAdjudicationAllClick(Nothing)
            Me.ClearSearchWhere()
            FCurrentFunctionID = 0
            FCurrentSeriesID = 0
            For I = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                FMotorSearchArray(I).CurrentSelectID = -1
            Next
            ' The function list holds DictionaryEntry items whose Key is a TMotorFunction. A match
            ' is selected and its click handler runs so dependent lists are filled.
            MotorNode = Node.SelectSingleNode(XML_CONST.XML_MOTOR_FUNCTION)
            If Not MotorNode Is Nothing Then
                WorkCurrentFunctionID = CInt(MotorNode.InnerText)
                For Index = 0 To ListBoxMotorFunction.Items.Count - 1
                    Dim FunctionEntry = CType(ListBoxMotorFunction.Items(Index), System.Collections.DictionaryEntry)
                    Dim motorFunction = CType(FunctionEntry.Key, TMotorFunction)
                    If motorFunction.ID = WorkCurrentFunctionID Then
                        ListBoxMotorFunction.SelectedIndex = Index
                        ListBoxMotorFunctionClick(Nothing)
                        FCurrentFunctionID = motorFunction.ID
                        Exit For
                    End If
                Next
                ' When the saved function ID is in no list item, the list is rebuilt from a query
                ' for that one code. WorkCurrentFunctionID comes from CInt, so only a number is
                ' concatenated into the SQL.
                If FCurrentFunctionID = 0 Then
                    ClearMotorFunction()
                    FCurrentFunctionID = WorkCurrentFunctionID
                    SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_cd = " & WorkCurrentFunctionID)
                    LoadMotorFunction()
                End If
            Else
                LoadMotorFunction()
            End If
            MotorNode = Node.SelectSingleNode(XML_CONST.XML_MOTOR_SERIES)
            If Not MotorNode Is Nothing Then
                ' Same lookup for the series. A match also shows that series' feature text in
                ' MemoFeature.
                WorkCurrentSeriesID = CInt(MotorNode.InnerText)
                For Index = 0 To ListBoxMotorSeries.Items.Count - 1
                    Dim motorSeries = CType(ListBoxMotorSeries.Items(Index), System.Collections.DictionaryEntry)
                    Dim WorkMotorSeries = CType(motorSeries.Key, TMotorSeries)
                    If WorkMotorSeries.MotorSeriesID = WorkCurrentSeriesID Then
                        ListBoxMotorSeries.SelectedIndex = Index
                        FCurrentSeriesID = WorkMotorSeries.MotorSeriesID
                        Me.MemoFeature.Text = WorkMotorSeries.MotorFeature
                        Exit For
                    End If
                Next
            End If
            ' Runs whether or not a saved series was matched, so the series-dependent controls
            ' reflect whatever is selected now.
            Call ListBoxMotorSeriesClick(Nothing)
            '検索条件（比較演算子、モーター特性比較相手など）を回復
            CurrentIDList = False
            MotorNode = Node.SelectSingleNode("SearchCondition")
            If Not MotorNode Is Nothing Then
                ' The valid "Where" id range is taken from the first search item's
                ' SqlSearchSqlWhere array and used for every item. For example, with bounds 0..3,
                ' a saved id of 5 is ignored.
                Dim WorkLBound As Integer = LBound(FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere)
                Dim WorkUBound As Integer = FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere.GetUpperBound(0)
                For I = LBound(FMotorSearchArray) To FMotorSearchArray.GetUpperBound(0)
                    ' Each search item reads its own child element, named by XMLName, under
                    ' SearchCondition. Items without an element keep the -1 reset above.
                    DomNode = MotorNode.SelectSingleNode(FMotorSearchArray(I).XMLName)
                    If Not DomNode Is Nothing Then
                        For J = 0 To DomNode.ChildNodes.Count - 1
                            WorkDomNode = DomNode.ChildNodes(J)
                            With FMotorSearchArray(I)
                                If WorkDomNode.Name = "Where" Then
                                    Dim xe As System.Xml.XmlElement = CType(WorkDomNode, System.Xml.XmlElement)
                                    WhereID = CInt(xe.GetAttribute("id"))
                                    If WhereID <= WorkUBound And WhereID >= WorkLBound Then
                                        .SqlSearchSqlWhere(WhereID) = CInt(WorkDomNode.InnerText)
                                    End If
                                ElseIf WorkDomNode.Name = "CurrentID" Then
                                    StrValue = WorkDomNode.InnerText
                                    ' The saved text is matched against ListName, ignoring case
                                    ' because of Option Compare Text. The combo is then set to the
                                    ' matching index, and the combo's name picks which
                                    ' FMotorSearchHash entry ComboBoxToUpdate refreshes. A value
                                    ' not in ListName leaves the combo unchanged.
                                    For ComboIndex = 0 To .ListName.Count - 1
                                        If CStr(.ListName(ComboIndex)) = StrValue Then
                                            FMotorSearchArray(I).ComboName.SelectedIndex = ComboIndex
                                            If .ComboName.Name = "ComboBoxPhase" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.Phase)
                                            End If
                                            If .ComboName.Name = "ComboBoxSupply" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.Supply)
                                            End If
                                            If .ComboName.Name = "ComboBoxBrake" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.Brake)
                                            End If
                                            If .ComboName.Name = "ComboBoxOilSeal" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.OilSeal)
                                            End If
                                            If .ComboName.Name = "ComboBoxMotorShaft" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.MotorShaft)
                                            End If
                                            If .ComboName.Name = "ComboBoxEncoder" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.Encoder)
                                            End If
                                            If .ComboName.Name = "ComboBoxGear" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.Gear)
                                            End If
                                            If .ComboName.Name = "ComboBoxGearType" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.GearType)
                                            End If
                                            If .ComboName.Name = "ComboBoxGearRate" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.GearRate)
                                            End If
                                            If .ComboName.Name = "ComboBoxGearShaft" Then
                                                Call ComboBoxToUpdate(FMotorSearchHash.GearShaft)
                                            End If
                                            ' Records that at least one saved combo value was
                                            ' applied. In that case the default combo refill below
                                            ' is skipped.
                                            CurrentIDList = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End With
                        Next
                    End If
                Next
            End If
        Finally
            FLoadingStatus = False
        End Try
        If Not CurrentIDList Then
            ' Requires a selected series, because SelectedIndex is used directly as an item index.
            ' Runs only when no saved combo value matched, so the search combos are filled for
            ' that series instead.
            Dim SelectedEntry = CType(ListBoxMotorSeries.Items(ListBoxMotorSeries.SelectedIndex), System.Collections.DictionaryEntry)
            Dim SelectedSeries = CType(SelectedEntry.Key, TMotorSeries)
            Call UpdateSearchComboBox(SelectedSeries.MotorSeriesID)
        End If
        ' With FLoadingStatus now False this search actually runs and rebuilds FMotorList. The
        ' encoder and position-range lists load afterwards, from the restored selections.
        Call SearchMotor()
        Call LoadEncoderResolution()
        Call LoadPositionRange()
        MotorNode = Node.SelectSingleNode(XML_CONST.XML_MOTOR_INPUTSUPPLY)
        If Not MotorNode Is Nothing Then
            EditInputSupply.Text = MotorNode.InnerText
        End If
        MotorNode = Node.SelectSingleNode(XML_CONST.XML_MOTOR_POSITIONRANGE)
        If Not MotorNode Is Nothing Then
            ' A "-" is kept verbatim. Other values are parsed and re-formatted, so the field shows
            ' the formatter's number style rather than the saved text.
            If MotorNode.InnerText = "-" Then
                EditPositionRange.Text = MotorNode.InnerText
            Else
                EditPositionRange.Text = Utility.TFormater.Output.FloatToStr(Utility.TFormater.Input.StrToFloat(MotorNode.InnerText))
            End If
        End If
        ' Custom thresholds are restored before the level buttons. The "Custom" branch below then
        ' works with values already in FCustomDisplayCondition.
        MotorNode = Node.SelectSingleNode("AdjudicationLevelCustom")
        If Not MotorNode Is Nothing Then
            If Not MotorNode.SelectSingleNode("MaxTorque") Is Nothing Then
                FCustomDisplayCondition.MaxTorque = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("MaxTorque").InnerText)
            End If
            If Not MotorNode.SelectSingleNode("EffectiveTorque") Is Nothing Then
                FCustomDisplayCondition.EffectiveTorque = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("EffectiveTorque").InnerText)
            End If
            If Not MotorNode.SelectSingleNode("MinFrequency") Is Nothing Then
                FCustomDisplayCondition.MinFrequency = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("MinFrequency").InnerText)
            End If
            If Not MotorNode.SelectSingleNode("MaxFrequency") Is Nothing Then
                FCustomDisplayCondition.MaxFrequency = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("MaxFrequency").InnerText)
            End If
            If Not MotorNode.SelectSingleNode("RunningTorque") Is Nothing Then
                FCustomDisplayCondition.RunningTorque = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("RunningTorque").InnerText)
            End If
            If Not MotorNode.SelectSingleNode("Inertia") Is Nothing Then
                FCustomDisplayCondition.Inertia = Utility.TFormater.Input.StrToFloat(MotorNode.SelectSingleNode("Inertia").InnerText)
            End If
        End If
        MotorNode = Node.SelectSingleNode("AdjudicationLevel")
        If Not MotorNode Is Nothing Then
            ' Each named level checks its radio button and runs its click handler. "Custom" checks
            ' the button and calls CopyValues between the custom and display conditions instead of
            ' a handler. Any other text leaves the "All" level set at the start.
            If MotorNode.InnerText = "All" Then
                BtnAdjudicationAll.Checked = True
                BtnAdjudicationAllClick(Nothing)
            ElseIf MotorNode.InnerText = "60" Then
                BtnAdjudication60.Checked = True
                BtnAdjudication60Click(Nothing)
            ElseIf MotorNode.InnerText = "80" Then
                BtnAdjudication80.Checked = True
                BtnAdjudication80Click(Nothing)
            ElseIf MotorNode.InnerText = "100" Then
                BtnAdjudication100.Checked = True
                BtnAdjudication100Click(Nothing)
            ElseIf MotorNode.InnerText = "Custom" Then
                BtnAdjudicationCustom.Checked = True
                FCustomDisplayCondition.CopyValues(FDisplayCondition)
            End If
        End If
        ' Each saved Motor entry names a motor by its MsvID and MxcID pair. The first motor in
        ' FMotorList matching both is adjudicated, unless its Adjudication flag is already set.
        ' Entries missing either ID are skipped.
        MotorNode = Node.SelectSingleNode("AdjudicateMotor")
        If Not MotorNode Is Nothing Then
            For I = 0 To MotorNode.ChildNodes.Count - 1
                Dim WorkNode As System.Xml.XmlNode = MotorNode.ChildNodes(I)
                If WorkNode.Name = "Motor" Then
                    If Not WorkNode.SelectSingleNode("MsvID") Is Nothing And Not WorkNode.SelectSingleNode("MxcID") Is Nothing Then
                        Dim MsvID As Integer = CInt(WorkNode.SelectSingleNode("MsvID").InnerText)
                        Dim MxcID As Integer = CInt(WorkNode.SelectSingleNode("MxcID").InnerText)
                        For J = 0 To FMotorList.Count - 1
                            WorkMotor = FMotorList.Item(J)
                            If WorkMotor.ID = MsvID And WorkMotor.MxcID = MxcID Then
                                If WorkMotor.Adjudication Then
                                    Exit For
                                End If
                                Call AdjudicateMotor(WorkMotor)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If
        ' WorkMotor is the motor the loop above last looked at, or the empty TMotor created at the
        ' start when no saved motor entry was read. So the cable setting is applied only when that
        ' motor reports IsBrushless.
        If WorkMotor.IsBrushless Then
            MotorNode = Node.SelectSingleNode("WithPowerCable")
            If Not MotorNode Is Nothing Then
                Dim WithPowerCable As Boolean
                ' A stored 0 means without cable and any other number means with cable. The same
                ' number is then used as the combo index, so it must be 0 or 1.
                If CInt(MotorNode.InnerText) = 0 Then
                    WithPowerCable = False
                Else
                    WithPowerCable = True
                End If
                For I = 0 To FMotorList.Count - 1
                    FMotorList.Item(I).IsWithCable = WithPowerCable
                Next
                ComboBoxWithPowerCable.SelectedIndex = CInt(MotorNode.InnerText)
            End If
        End If
        ' Re-selects the previously chosen motor in the rebuilt grid before the final repaint.
        If Not FMotor Is Nothing Then
            FMotorGrid.SelectMotor(FMotor)
            SetMotorDisabled()
        End If
        FMotorGrid.Refresh()
    End Sub

    Public Sub CallMotorGridMotorNameOnClick(ByVal Motor As TMotor)
        Call MotorGridMotorNameOnClick(Motor)
    End Sub
    ''' <summary>
    ''' Grid rows are offset by two from FMotorList, so row 2 maps to the first motor. Clicks on
    ''' rows 0 and 1 give a negative index.
    ''' </summary>
    Private Sub MotorGridMotorNameOnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim MG As DataGridView = CType(sender, DataGridView)
        Dim Motor As TMotor = FMotorList.Item(MG.CurrentCell.RowIndex - 2)
        Call MotorGridMotorNameOnClick(Motor)
    End Sub

    ''' <summary>
    ''' Adjudicates the motor against the current drive pattern and, if that succeeds, opens a modal
    ''' detail dialog for it. If adjudication fails, no dialog is created.
    ''' </summary>
    Private Sub MotorGridMotorNameOnClick(ByVal Motor As TMotor)
        Dim WorkFormatDefault As Utility.TFormater.TSettingFormater
        Dim WorkFormMotorDetail As FormMotorDetail.TFormMotorDetail = Nothing
        Dim DriveMechanism As String
        Dim GearType As String
        WorkFormatDefault = New Utility.TFormater.TSettingFormater
        ' The list cursor is changed here and restored in Finally, so it is restored even if
        ' recalculation or form setup throws, and before the modal dialog opens.
        Dim cursor As System.Windows.Forms.Cursor = SleepListBoxMotor()

        Try

            ' Uses the main form's input-pattern frame when none is set. Updating and
            ' recalculating it first means adjudication uses the current drive pattern.
            If Me.FFrameInputPattern Is Nothing Then
                FFrameInputPattern = FormMain.UnitFrameInputPattern
            End If
            FFrameInputPattern.UpdateCarryValue()
            FFrameInputPattern.Recalc()

            If Me.AdjudicateMotor(Motor) Then

                ' The drive mechanism is the motor shaft when one is chosen, otherwise the gear
                ' shaft.
                If ComboBoxMotorShaft.Text <> "" Then
                    DriveMechanism = ComboBoxMotorShaft.Text
                Else
                    DriveMechanism = ComboBoxGearShaft.Text
                End If
                GearType = Me.ComboBoxGearType.Text
                ' Amplifier2 is used only when the cable combo is enabled and the motor is marked
                ' with cable. In every other case the motor gets Amplifier1.
                If Me.ComboBoxWithPowerCable.Enabled Then
                    If Motor.IsWithCable Then
                        Motor.Amplifier = Motor.Amplifier2
                    Else
                        Motor.Amplifier = Motor.Amplifier1
                    End If
                Else
                    Motor.Amplifier = Motor.Amplifier1
                End If
                WorkFormMotorDetail = New FormMotorDetail.TFormMotorDetail
                ' If either stopping accuracy or position range shows "-", the dialog receives 1
                ' for both values instead of the field contents.
                If TextStoppingAccuracy.Text = "-" Or EditPositionRange.Text = "-" Then
                    WorkFormMotorDetail.Initialize(Query, Motor, WorkFormatDefault.StrToFloatDef(1, 0.0), DriveMechanism, GearType, 1)
                Else
                    WorkFormMotorDetail.Initialize(Query, Motor, WorkFormatDefault.StrToFloatDef(TextStoppingAccuracy.Text, 0.0), DriveMechanism, GearType, EditPositionRange.Text)

                End If
                WorkFormMotorDetail.SetFrame(FormMain)

            End If
        Finally
            WakeUpListBoxMotor(cursor)
        End Try
        ' The dialog is shown after the Finally block and disposed after it closes, so it is shown
        ' only when it was created.
        If Not (WorkFormMotorDetail Is Nothing) Then
            WorkFormMotorDetail.ShowDialog()
        End If
        If Not WorkFormMotorDetail Is Nothing Then
            WorkFormMotorDetail.Dispose()
            WorkFormMotorDetail = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns False, after a warning box, when the input voltage text cannot be parsed or the
    ''' drive pattern gives no interval torques. Otherwise the calculation singleton adjudicates the
    ''' motor and the function returns True.
    ''' </summary>
    Public Function AdjudicateMotor(ByVal Motor As TMotor) As Boolean
        Dim InputSupply As Double
        Dim TorqueList As TTorqueList
        Try
            InputSupply = Utility.TFormater.Output.StrToFloat(EditInputSupply.Text)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.NOT_INPUT_VOLTAGE), _
               "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Return False
        End Try
        ' The torque list is built from the current drive pattern, so the input pattern must
        ' already be recalculated; MotorGridMotorNameOnClick does that before calling.
        TorqueList = CalcDischarge.TCalcDischarge.Get_.GetIntervalTorque(Motor)
        If TorqueList.Count = 0 Then
            TorqueList.List.Clear()
            System.Windows.Forms.MessageBox.Show( _
                  UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.NOT_INPUT_DRIVE_PATTERN), "", _
                  System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Return False
        End If
        CalcDischarge.TCalcDischarge.Get_.Adjudication(Motor, TorqueList, InputSupply)
        ' The torque list's contents are cleared once adjudication has used them.
        TorqueList.List.Clear()
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds FMotorList from the database for the selected series and search combos, then
    ''' refreshes the grid, the motor count, whether the cable combo is enabled and the default
    ''' frequency limits.
    ''' </summary>
    Public Sub SearchMotor()
        Dim i As Integer
        Dim MotorList As TMotorList
        Dim CheckResult As Boolean = False

        If FLoadingStatus Then Exit Sub
        ' The search runs only if at least one search combo has items. If every combo is empty,
        ' the method returns without touching FMotorList.
        For i = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            If FMotorSearchArray(i).ComboName.Items.Count <> 0 Then
                CheckResult = True
                Exit For
            End If
        Next
        If Not CheckResult Then Exit Sub
        Dim SqlState As New List(Of String)
        Try
            Utility.TUtility.ClearList(Of TMotor)(Me.FMotorList)
            MotorSqlStatementCreate(SqlState)
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQLAssign(SqlState)
            Query.SetAdapter()
            ' OleDb matches parameters by position, not by name, so values are bound in the order
            ' MotorSqlStatementCreate added them, each as VarChar. The list is cleared here and
            ' again in Finally, so a failed build does not leave stale values for the next search.
            For Each param In ParametersList
                Query.SetParam.SelectCommand.Parameters.Add(param.Key, OleDb.OleDbType.VarChar).Value = param.Value
            Next
            ParametersList.Clear()
            Query.Open()
            MotorList = TMotor.GetMotorList(Query)
            ' Index 1 of the cable combo means "with cable", so every loaded motor is marked as
            ' with cable and its cable checkbox is ticked.
            If ComboBoxWithPowerCable.SelectedIndex = 1 Then
                For i = 0 To MotorList.Count - 1
                    MotorList(i).IsWithCable = True
                    MotorList(i).WithPowerCable.Checked = True
                Next
            End If
            Try
                Query.DatasetClear()
                Me.FMotorList.Clear()
                Me.FMotorList.InsertRange(0, MotorList)
            Finally
                MotorList.Clear()
            End Try
            SetMotorCount(Me.FMotorList.Count)
            FMotorGrid.SetMotorList(Me.FMotorList)
            FMotorGrid.Refresh()
            ' The cable combo is enabled only when the first motor has a second amplifier model,
            ' meaning anything other than "-". An empty result disables it.
            If Not FMotorList Is Nothing AndAlso FMotorList.Count <> 0 AndAlso FMotorList(0).Amplifier2 <> "-" Then
                Me.ComboBoxWithPowerCable.Enabled = True
            Else
                Me.ComboBoxWithPowerCable.Enabled = False
            End If
            ' The first motor's speed range becomes the frequency limits of default condition 3
            ' and of the custom condition. An empty result leaves both unchanged.
            If Not FMotorList Is Nothing AndAlso FMotorList.Count <> 0 Then
                FDefaultDisplayCondition(3).MinFrequency = FMotorList(0).MinSpeed
                FDefaultDisplayCondition(3).MaxFrequency = FMotorList(0).MaxSpeed
                FCustomDisplayCondition.MinFrequency = FMotorList(0).MinSpeed
                FCustomDisplayCondition.MaxFrequency = FMotorList(0).MaxSpeed
            End If

        Finally
            SqlState.Clear()
            ParametersList.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Loads motors from t_temporary_calc_value with fixed SQL. Unlike SearchMotor, it does not
    ''' clear FMotorList first; it inserts the loaded motors ahead of any already there.
    ''' </summary>
    Public Sub SearchMotorTest()
        Dim MotorList As TMotorList

        If FLoadingStatus Then Exit Sub
        Try
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT * FROM t_temporary_calc_value"

            Query.SetAdapter()
            Query.Open()
            MotorList = TMotor.GetMotorList(Query)
            Try
                Query.DatasetClear()
                Me.FMotorList.InsertRange(0, MotorList)
            Finally
                MotorList.Clear()
            End Try
            SetMotorCount(Me.FMotorList.Count)
            FMotorGrid.SetMotorList(Me.FMotorList)
            FMotorGrid.Refresh()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the motor query as fragments appended to SqlState: select columns, FROM with nested
    ''' parenthesised INNER JOINs, then WHERE conditions. Requires a selected series and function.
    ''' </summary>
    Private Sub MotorSqlStatementCreate(ByVal SqlState As List(Of String))
        Dim I As Integer
        Dim StrData As String
        Dim JJ As Integer
        Dim WorkMotorSeries As TMotorSeries
        Dim value As System.Collections.DictionaryEntry
        Dim MotorSeriesID As Integer
        Dim TempMotor As New List(Of String)
        Dim TempSqlFrom As New List(Of String)
        Dim TempSqlJoin As New List(Of String)
        Dim TempSqlWhere As New List(Of String)
        Try

            JJ = ListBoxMotorSeries.SelectedIndex
            value = CType(ListBoxMotorSeries.SelectedItem, System.Collections.DictionaryEntry)
            WorkMotorSeries = CType(value.Key, TMotorSeries)
            MotorSeriesID = WorkMotorSeries.MotorSeriesID
            TempMotor.Add("SELECT ")
            TempSqlFrom.Add(" FROM ")
            ' The series code is the first "?" in the statement, so its parameter is added first.
            ' Every WHERE fragment ends in " AND ", and the final NOT IN clause closes the chain.
            TempSqlWhere.Add(" WHERE tms.tms_cd = ? AND ")
            Me.ParametersList.Add("@tms.tms_cd", MotorSeriesID)
            ' Each search item whose combo selection InComboBoxRange accepts adds a select column,
            ' an opening "(" in FROM, its join followed by ")", and its WHERE condition. The extra
            ' parentheses stay balanced whatever the number of active items.
            For I = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                If Not InComboBoxRange(I) Then
                    Continue For
                End If

                TempMotor.Add(Me.FMotorSearchArray(I).MotorSqlSelect + " , ")
                TempSqlFrom.Add(" ( ")
                TempSqlJoin.Add(Me.FMotorSearchArray(I).SqlFromJoin)
                TempSqlJoin.Add(" ) ")
                StrData = CStr(FMotorSearchArray(I).ListName(FMotorSearchArray(I).ComboName.SelectedIndex))
                TempSqlWhere.Add(Me.GetJoinSqlWhere(I) & " AND ")
            Next
            SqlState.AddRange(TempMotor)

            Dim ComboValue As System.Collections.DictionaryEntry = CType(ListBoxMotorFunction.SelectedItem, System.Collections.DictionaryEntry)
            ' The brushless table is joined, with its columns selected, only when the selected
            ' function's Value text contains "GV", "KV" or "GP". The same test is repeated below
            ' for the extra "(", the join and the amplifier condition, so the four places must
            ' stay in step.
            If ComboValue.Value.ToString.Contains("GV") Or ComboValue.Value.ToString.Contains("KV") Or ComboValue.Value.ToString.Contains("GP") Then
                SqlState.Add(" mbl.*, mxc_msms_cd,mxc_msgs_cd, ")
            End If

            SqlState.Add(" mmf_value, tms_name, tms_interface, msv.*, mxc_cd, moc_value, mso_name, mso_n_output,mso_orderby,")
            SqlState.Add(" map.map_price AS msv_amp_price, mmp.mmp_price AS msv_motor_price, ")
            SqlState.Add(" mmp.mmp_model AS msv_model_all, map.map_model AS msv_amplifier1, mmp_cd, map_cd ")
            SqlState.AddRange(TempSqlFrom)
            If ComboValue.Value.ToString.Contains("GV") Or ComboValue.Value.ToString.Contains("KV") Or ComboValue.Value.ToString.Contains("GP") Then
                SqlState.Add(" ( ")
            End If
            ' The six "(" here pair with the six ")" that follow the joins below, as Access-style
            ' SQL needs nested parentheses when several joins are chained.
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" ( ")
            SqlState.Add(" (t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) ")
            SqlState.Add(" INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_option_connect_image AS moc ON moc.moc_cd = msv.msv_moc_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd ")
            SqlState.Add(" ) ")
            ' Motor price is joined on both the motor value code and the extension code, so each
            ' price row belongs to one motor and extension pair.
            SqlState.Add(" INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd) ")
            SqlState.Add(" ) ")

            If ComboValue.Value.ToString.Contains("GV") Or ComboValue.Value.ToString.Contains("KV") Or ComboValue.Value.ToString.Contains("GP") Then
                SqlState.Add("  INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd AND  msv.msv_mso_cd = mbl.mbl_mso_cd")
                SqlState.Add(" ) ")
            End If

            SqlState.AddRange(TempSqlJoin)
            SqlState.AddRange(TempSqlWhere)
            If ComboValue.Value.ToString.Contains("GV") Or ComboValue.Value.ToString.Contains("KV") Or ComboValue.Value.ToString.Contains("GP") Then
                ' For brushless functions, index 0 of the cable combo requires a first amplifier
                ' model and any other index requires a second one, in both cases anything other
                ' than "-".
                If Me.ComboBoxWithPowerCable.SelectedIndex = 0 Then
                    SqlState.Add(" msv_amplifier1<>'-' AND ")
                Else
                    SqlState.Add(" msv_amplifier2<>'-' AND ")
                End If
            End If
            ' Leaves out outputs listed as not allowed for the row's extension code, then orders
            ' by output display order, motor code and extension code.
            SqlState.Add(" msv_mso_cd NOT IN (SELECT txon_mso_cd FROM t_ext_output_not AS teon WHERE mxc.mxc_cd = teon.txon_mxc_cd) ORDER BY mso_orderby, msv_cd, mxc_cd")
        Finally
            Dim cat As String = String.Join(vbCrLf, SqlState)
            TempMotor.Clear()
            TempSqlFrom.Clear()
            TempSqlJoin.Clear()
            TempSqlWhere.Clear()
        End Try
    End Sub

End Class
