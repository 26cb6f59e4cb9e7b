' Restores the option-series frame from a saved XML element and fills control captions from a
' message lookup. SetStatus selects the saved motor function and series in their combo boxes and
' copies saved search conditions into FMotorSearchArray. It then runs SearchMotor and restores the
' input mode, amplifier radio button, amplifier and direct-input model texts. FLoadingStatus is
' True during each of its two Try blocks and reset in their Finally parts. AllPaster sets one
' control's caption from the first row of a query keyed by the control name, and AutoPaster does
' the same for each descendant. Option Compare Text makes every string comparison here
' case-insensitive, including XML element names and saved text.
Option Compare Text

Imports System.Data.OleDb
Imports System.Management
Imports System.Xml
Imports Elvira.FrameSelectOptionSeries
Imports Elvira.Utility
Imports Elvira.PublicStore.XML_CONST

Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    Public Sub SetStatus(ByVal Node As XmlElement, Optional ByVal Doc As XmlDocument = Nothing)

        ' Stays True until the Finally block, whether or not an exception was shown.
        FLoadingStatus = True

        Dim MotorSeries As TMotorSeries
        Dim IsUpdate As Boolean

        Try
            '-2- Function
            Me.Init()
            Dim MotorFunctionID As Integer

            ' Zero serves as the "not found yet" marker for both IDs in the checks below.
            FCurrentFunctionID = 0
            FCurrentSeriesID = 0
            Dim OptionFunctionElement As XmlElement = Node.SelectSingleNode(XML_OPTION_SELECT_FUNCTION)
            If IsNothing(OptionFunctionElement) = False Then
                ' A non-numeric value makes Integer.Parse throw, which jumps to the Catch and
                ' skips the rest of the first block.
                MotorFunctionID = Integer.Parse(OptionFunctionElement.InnerText)
                ' The loop is bounded by the combo's item count but reads FMotorFunctionList at
                ' the same index, so both must hold the same functions in the same order.
                For i As Integer = 0 To Me.ComboBoxMotorFunction.Items.Count - 1
                    Dim MotorFunction As TMotorFunction = FMotorFunctionList(i)
                    If MotorFunction.ID = MotorFunctionID Then
                        Me.ComboBoxMotorFunction.SelectedIndex = i
                        ' The change handler is called directly with a Nothing sender so the
                        ' series list for the selected function is built before series matching
                        ' starts.
                        Me.ComboBoxMotorFunctionChange(Nothing, New EventArgs)
                        FCurrentFunctionID = MotorFunction.ID
                        Exit For
                    End If
                Next

                ' If the saved function is not in the list, the list is cleared and reloaded with
                ' only that function. For example, a saved ID of 7 gives the query "SELECT * FROM
                ' m_motor_function WHERE mmf_cd = 7". The ID comes from Integer.Parse, so only
                ' digits reach the SQL text.
                If FCurrentFunctionID = 0 Then
                    Me.ClearMotorFunction()
                    FCurrentFunctionID = MotorFunctionID
                    Me.SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_cd = " + MotorFunctionID.ToString())
                    Me.LoadMotorFunction()
                End If


            Else
                ' Without a saved function element, the list is loaded without first being cleared
                ' or given a new query.
                Me.LoadMotorFunction()
            End If




            Dim SeriesID As Integer
            Dim OptionSeriesElement As XmlElement = Node.SelectSingleNode(XML_OPTION_SELECT_SERIES)

            If IsNothing(OptionSeriesElement) = False Then

                SeriesID = Integer.Parse(OptionSeriesElement.InnerText)
                For i As Integer = 0 To Me.ComboBoxMotorSeries.Items.Count - 1

                    ' The series list belongs to whichever function is currently selected in the
                    ' function combo.
                    Dim MotorFunction As TMotorFunction = FMotorFunctionList(Me.ComboBoxMotorFunction.SelectedIndex)
                    MotorSeries = MotorFunction.FMotorSeriesList(i)
                    If MotorSeries.MotorSeriesID = SeriesID Then
                        Me.ComboBoxMotorSeries.SelectedIndex = i
                        ' Cleared, so that the series handler below loads this series' lists and picture.
                        FCurrentSeriesID = 0
                        Me.LabelFeature.Text = MotorSeries.MotorFeature
                        Exit For
                    End If
                Next

            End If

            ' Runs even when no series was saved or matched, so the series currently in the combo
            ' is loaded.
            Me.ComboBoxMotorSeriesChange(Nothing, New EventArgs)
            ' Set to True once any saved CurrentID selects a search combo entry. If that never
            ' happens, UpdateSearchComboBox runs later.
            IsUpdate = False

            Dim SearchCondition As XmlElement = CType(Node.SelectSingleNode("SearchCondition"), XmlElement)
            If IsNothing(SearchCondition) = False Then

                ' The bounds come from the first search entry's Where array and are applied to
                ' every entry, so all entries are assumed to have arrays of the same size.
                Dim SA As Integer = LBound(FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere)
                Dim SU As Integer = UBound(FMotorSearchArray(LBound(FMotorSearchArray)).SqlSearchSqlWhere)

                For IndexSearchArray As Integer = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)

                    Dim ElementChild As XmlElement = CType(SearchCondition.SelectSingleNode(FMotorSearchArray(IndexSearchArray).XMLName), XmlElement)

                    If IsNothing(ElementChild) = False Then

                        For j As Integer = 0 To ElementChild.ChildNodes.Count - 1
                            Dim node2 As XmlElement = ElementChild.ChildNodes(j)
                            Dim ID As Integer
                            If node2.Name = "Where" Then
                                ' A missing or non-numeric id attribute becomes -1 and is skipped.
                                ' An id outside SA..SU is also ignored; with bounds 0..4, an id of
                                ' 5 changes nothing. A non-numeric value inside a valid Where
                                ' element still throws in Integer.Parse.
                                If Integer.TryParse(node2.GetAttribute("id"), ID) = False Then
                                    ID = -1
                                End If
                                If ID <> -1 Then
                                    If ID <= SU And ID >= SA Then
                                        FMotorSearchArray(IndexSearchArray).SqlSearchSqlWhere(ID) = Integer.Parse(node2.InnerText)
                                    End If
                                End If

                            ElseIf node2.Name = "CurrentID" Then

                                ' The saved text is compared with each ListName entry, ignoring
                                ' case, and the first match selects the combo index.
                                Dim s As String = node2.InnerText

                                For j2 As Integer = 0 To FMotorSearchArray(IndexSearchArray).ListName.Count - 1
                                    If FMotorSearchArray(IndexSearchArray).ListName(j2) = s Then
                                        FMotorSearchArray(IndexSearchArray).ComboName.SelectedIndex = j2

                                        ' The saved element's name chooses the hash key passed to
                                        ' ComboBoxToUpdate, so "Output" also matches the "OutPut"
                                        ' case. A name outside these cases still selects the index
                                        ' and sets IsUpdate, but triggers no update.
                                        Select Case ElementChild.Name
                                            Case "OutPut"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Output)
                                            Case "Phase"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Phase)
                                            Case "Supply"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Supply)
                                            Case "Brake"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Brake)
                                            Case "Encoder"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Encoder)
                                            Case "Gear"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.Gear)
                                            Case "OilSeal"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.OilSeal)
                                            Case "MotorShaft"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.MotorShaft)
                                            Case "GearType"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.GearType)
                                            Case "GearRate"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.GearRate)
                                            Case "GearShaft"
                                                Me.ComboBoxToUpdate(FMotorSearchHash.GearShaft)
                                        End Select
                                        IsUpdate = True
                                        Exit For
                                    End If
                                Next

                            End If
                        Next
                    End If
                Next
            End If


        Catch ex As Exception
            ' Any failure in the function, series or search restore ends up here, and the
            ' remaining steps of this block are skipped.
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionSeries.vb: FrameSelectOptionSeries.SetStatus1")
        Finally
            FLoadingStatus = False
        End Try

        ' This code and the rest up to the next Try run outside any Try, so an exception here
        ' reaches the caller.
        If FCurrentSeriesID = 0 Then

            Dim MotorFunction As TMotorFunction = FMotorFunctionList(Me.ComboBoxMotorFunction.SelectedIndex)

            MotorSeries = MotorFunction.FMotorSeriesList(Me.ComboBoxMotorSeries.SelectedIndex)
        End If


        ' When no saved condition was applied, the search combos are rebuilt before the search.
        ' SearchMotor runs in both cases.
        If IsUpdate = False Then
            Me.UpdateSearchComboBox()
        End If

        Me.SearchMotor()

        'With Power Cable
        If Elvira.FormMain.intProductType = 2 Then
            ' The power-cable setting is read only when FormMain.intProductType is 2.
            Dim OptionWithPowerCable As XmlElement = CType(Node.SelectSingleNode("WithPowerCable"), XmlElement)
            If Not (OptionWithPowerCable Is Nothing) Then

                Dim bIsWithPowerCable As Boolean

                ' The text is converted to a number for the comparison, so "0" gives False and any
                ' other number gives True.
                If OptionWithPowerCable.InnerText = 0 Then
                    bIsWithPowerCable = False
                Else
                    bIsWithPowerCable = True
                End If
                ' The saved text is used directly as the combo index, so "1" selects the second
                ' item.
                Me.ComboBoxWithPowerCable.SelectedIndex = OptionWithPowerCable.InnerText
            End If
        End If

        ' The second block is flagged as loading too, separately from the first.
        Me.FLoadingStatus = True

        Try
            'choose field

            Dim OptionCSB As XmlElement = CType(Node.SelectSingleNode("CurrentSelectButton"), XmlElement)
            If IsNothing(OptionCSB) = False Then
                ' Only "DirectInput" (any case) chooses direct input. Any other text, including an
                ' empty one, switches to search-item mode.
                If OptionCSB.InnerText = "DirectInput" Then
                    Me.ButtonDirectInputClick(Nothing, New EventArgs)
                Else
                    Me.ButtonSearchItemClick(Nothing, New EventArgs)
                    ' After switching to search mode, any search combo with no items is disabled.
                    For x As Integer = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                        If FMotorSearchArray(x).ComboName.Items.Count = 0 Then
                            FMotorSearchArray(x).ComboName.Enabled = False
                        End If
                    Next
                End If
            End If

            Dim OptionCSRB As XmlElement = CType(Node.SelectSingleNode("CurrentSelectRadioButton"), XmlElement)

            If IsNothing(OptionCSRB) = False Then

                Dim RadioIndex As Integer
                ' The saved value is a position in RadioGroupAmp.Controls. Non-numeric text
                ' becomes -1 and is skipped, and a control at that position that is not a
                ' TRadioGroupAmp is left alone.
                If Integer.TryParse(OptionCSRB.InnerText, RadioIndex) = False Then
                    RadioIndex = -1
                End If
                If RadioIndex <> -1 And Me.RadioGroupAmp.Controls.Count > RadioIndex Then
                    Dim radioControl As Control = Me.RadioGroupAmp.Controls(RadioIndex)
                    Dim r As TRadioGroupAmp = TryCast(radioControl, TRadioGroupAmp)
                    If IsNothing(r) = False Then
                        r.Checked = True
                    End If
                End If
            End If

            Dim OptionCSA As XmlElement = CType(Node.SelectSingleNode("CurrentSelectAmp"), XmlElement)
            If IsNothing(OptionCSA) = False Then

                Dim Motor As TMotor
                For i As Integer = 0 To Me.ComboBoxAmpNumber.Items.Count - 1
                    ' Each amplifier combo item is a DictionaryEntry whose Value holds the TMotor.
                    ' The first item whose Amplifier1 equals the saved text is selected.
                    With CType(Me.ComboBoxAmpNumber.Items(i), DictionaryEntry)
                        Motor = .Value
                    End With

                    If Motor.Amplifier1 = OptionCSA.InnerText Then
                        Me.ComboBoxAmpNumber.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            Dim OptionCIM As XmlElement = CType(Node.SelectSingleNode("CurrentInputMotor"), XmlElement)
            If IsNothing(OptionCIM) = False Then
                ' Saved model texts pass through TUtility.Sanitizing before being shown in the
                ' edit boxes.
                Me.EditDIMotorModel.Text = Utility.TUtility.Sanitizing(OptionCIM.InnerText)
            End If
            Dim OptionCIA As XmlElement = CType(Node.SelectSingleNode("CurrentInputAmp"), XmlElement)
            If IsNothing(OptionCIA) = False Then
                Me.EditDIAmpModel.Text = Utility.TUtility.Sanitizing(OptionCIA.InnerText)
            End If

            If Elvira.FormMain.intProductType = 2 Then
                ' The gear-head model is restored only when FormMain.intProductType is 2.
                Dim OptionCIGH As XmlElement = CType(Node.SelectSingleNode("CurrentInputGearHead"), XmlElement)
                If IsNothing(OptionCIGH) = False Then
                    Me.EditDIGearHeadModel.Text = TUtility.Sanitizing(OptionCIGH.InnerText)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionSeries.vb: FrameSelectOptionSeries.SetStatus2")
        Finally
            Me.FLoadingStatus = False
        End Try
    End Sub

    ''' <summary>
    ''' Empties FMotorFunctionList so that SetStatus can reload it with just the saved function.
    ''' </summary>
    Private Sub ClearMotorFunction()

        For i2 As Integer = 0 To Me.FMotorFunctionList.Count - 1
            Dim mf As TMotorFunction = TryCast(FMotorFunctionList(i2), TMotorFunction)
            If IsNothing(mf) = False Then
                mf = Nothing
            End If
        Next
        FMotorFunctionList.Clear()
    End Sub

    Public Sub AllPaster(ByVal Query As TADOQuery, ByVal CC As Control)

        If TypeOf CC Is Label Or TypeOf CC Is GroupBox Or TypeOf CC Is Button Or TypeOf CC Is Panel Or TypeOf CC Is CheckBox Then
            With Query
                .SetAdapter()
                .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = CC.Name
                .Open()
                ' BeginEdit and EndEdit bracket the read of row 0, and no field of the row is
                ' changed between them.
                If .DataTable.Rows.Count > 0 Then
                    .DataTable.Rows(0).BeginEdit()
                End If
                If TypeOf CC Is Label Then
                    If .DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        CC.Text = .DataTable.Rows(0).Item("msg_value")
                    End If
                ElseIf TypeOf CC Is GroupBox Then
                    If .DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        CC.Text = .DataTable.Rows(0).Item("msg_value")
                    End If
                ElseIf TypeOf CC Is Button Then
                    If .DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        CC.Text = .DataTable.Rows(0).Item("msg_value")
                    End If
                ElseIf TypeOf CC Is Panel Then
                    If .DataTable.Rows.Count = 0 Then
                        CC.Text = ""
                    Else
                        CC.Text = .DataTable.Rows(0).Item("msg_value")
                    End If
                ElseIf TypeOf CC Is CheckBox Then
                    If .DataTable.Rows.Count <> 0 Then
                        CC.Text = .DataTable.Rows(0).Item("msg_value")
                    End If
                End If
                If .DataTable.Rows.Count > 0 Then
                    .DataTable.Rows(0).EndEdit()
                End If
                ' The loaded data is cleared after each control, before the next lookup runs on
                ' the same query object.
                .DatasetClear()
            End With
        End If
        ' TypeOf CC Is Control holds for any non-null CC, so in effect only the presence of
        ' children is tested.
        If TypeOf CC Is Control And CC.Controls.Count > 0 Then
            AutoPaster(Query, CC)
        End If
    End Sub

    ''' <summary>
    ''' Walks the child controls depth-first with the same lookup as AllPaster. Unlike AllPaster, a
    ''' control with no matching row keeps its current text.
    ''' </summary>
    Public Sub AutoPaster(ByVal Query As TADOQuery, ByVal CC As Control)

        For i As Integer = 0 To CC.Controls.Count - 1
            Dim childControl As Control = CC.Controls(i)

            If TypeOf childControl Is Label Or TypeOf childControl Is GroupBox Or TypeOf childControl Is Button Or TypeOf childControl Is Panel Or TypeOf childControl Is CheckBox Then
                With Query
                    .SetAdapter()
                    .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = childControl.Name
                    .Open()
                    If .DataTable.Rows.Count > 0 Then
                        .DataTable.Rows(0).BeginEdit()
                    End If
                    If TypeOf childControl Is Label Then
                        If .DataTable.Rows.Count = 0 Then
                        Else
                            childControl.Text = .DataTable.Rows(0).Item("msg_value")
                        End If
                    ElseIf TypeOf childControl Is GroupBox Then
                        If .DataTable.Rows.Count = 0 Then
                        Else
                            childControl.Text = .DataTable.Rows(0).Item("msg_value")
                        End If
                    ElseIf TypeOf childControl Is Button Then
                        If .DataTable.Rows.Count = 0 Then
                        Else
                            childControl.Text = .DataTable.Rows(0).Item("msg_value")
                        End If
                    ElseIf TypeOf childControl Is Panel Then
                        If .DataTable.Rows.Count = 0 Then
                        Else
                            childControl.Text = .DataTable.Rows(0).Item("msg_value")
                        End If
                    ElseIf TypeOf childControl Is CheckBox Then
                        If .DataTable.Rows.Count = 0 Then
                        Else
                            childControl.Text = .DataTable.Rows(0).Item("msg_value")
                        End If
                    End If
                    If .DataTable.Rows.Count > 0 Then
                        .DataTable.Rows(0).EndEdit()
                    End If
                    .DatasetClear()
                End With
            End If
            ' Recurses into each child that has children, so captions are set at every depth of
            ' the tree.
            If TypeOf childControl Is Control And childControl.Controls.Count > 0 Then
                AutoPaster(Query, childControl)
            End If
        Next

    End Sub

End Class
