' Drives a cascading motor search inside a user control: choosing a motor function fills the
' series list, and choosing a series rebuilds every search combo from the database and then
' queries the matching motors. The search combos are entries of FMotorSearchArray. Each entry's
' SqlSearchSqlWhere slots hold the IDs chosen in other entries, and those IDs narrow that entry's
' own item query. GetJoinSqlWhere turns the current selections into parameter markers for the
' final motor query, which SearchMotor runs through FQuery. MotorOutputResult then shows the first
' motor and lists every candidate by amplifier, and SaveStatus writes the selections and filter
' slots to XML.
Option Compare Text
Option Explicit On
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Forms
Imports System.Math
Imports System.Xml
Imports System.IO
Imports Elvira.XML_CONST

Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Refills the series combo from the chosen function's FMotorSeriesList, so item i of the
    ''' series combo is series i of that list. ComboBoxMotorSeriesChange and SaveStatus depend on
    ''' that index match.
    ''' </summary>
    Private Sub ComboBoxMotorFunctionChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotorFunction.SelectedIndexChanged
        ' SelectedIndexChanged, as Mono raises no TextChanged for a drop-down list. This relies
        ' on combo item order matching FMotorFunctionList order, and likewise for series further
        ' down.
        Dim MotorFunction As TMotorFunction = DirectCast(FMotorFunctionList(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        Dim TempSeries As TMotorSeries
        Dim iCount As Integer

        FCurrentFunctionID = MotorFunction.ID

        ComboBoxMotorSeries.BeginUpdate()
        Try
            ComboBoxMotorSeries.Items.Clear()

            For iCount = 0 To MotorFunction.FMotorSeriesList.Count - 1
                TempSeries = DirectCast(MotorFunction.FMotorSeriesList(iCount), TMotorSeries)
                ComboBoxMotorSeries.Items.Add(TempSeries.MotorSeriesName)
            Next

        Finally
            ComboBoxMotorSeries.EndUpdate()
        End Try

        MemoFunctionFeatue.ResetText()
        MemoFunctionFeatue.AppendText(MotorFunction.Feature)

        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, which fires
        ' only for a user selection, so the series handler is called directly. Because of its
        ' early exit on an unchanged series ID, moving to a function whose first series is already
        ' current reloads nothing.
        ComboBoxMotorSeries.SelectedIndex = 0
        ComboBoxMotorSeriesChange(Nothing, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Skips all work when the series ID has not changed. Otherwise it resets the filter slots,
    ''' rebuilds the search combos and the motor result, and swaps the image and feature text.
    ''' </summary>
    Private Sub ComboBoxMotorSeriesChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotorSeries.SelectionChangeCommitted
        Dim MotorFunction As TMotorFunction = DirectCast(FMotorFunctionList(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        Dim MotorSeries As TMotorSeries = DirectCast(MotorFunction.FMotorSeriesList(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)
        Dim SeriesID As Integer
        Dim FileName As String
        Dim WaitCursor As Cursor

        SeriesID = MotorSeries.MotorSeriesID
        'If series id is same dont redo these options.
        If FCurrentSeriesID = SeriesID Then
            Exit Sub
        End If

        FCurrentSeriesID = SeriesID

        ' Clears the slots left by the previous series before UpdateSearchComboBox. Without this,
        ' the IDs chosen under the old series would be added as AND conditions to the new series'
        ' item queries.
        ClearSearchWhere()
        ' The cursor returned here must be passed back to WakeUpListBoxMotor, and the Finally
        ' makes that happen even when a query throws.
        WaitCursor = SleepListBoxMotor()

        Try
            UpdateSearchComboBox()

            FileName = Utility.TUserLanguage.ImageDir() + MotorSeries.MotorImage
            If IO.File.Exists(FileName) Then
                ' The old image is disposed only after the control holds the new one, so the
                ' picture box never draws a disposed image. If the file is missing, the previous
                ' image stays.
                Dim OldImage As Drawing.Image = ImageMotor.Image
                ImageMotor.Image = Drawing.Image.FromFile(FileName)
                If OldImage IsNot Nothing Then
                    OldImage.Dispose()
                End If
            End If

            LabelFeature.Text = MotorSeries.MotorFeature

        Finally
            WakeUpListBoxMotor(WaitCursor)
        End Try


    End Sub

    ''' <summary>
    ''' Gives every search entry eleven zeroed slots, indices 0 through 10. A slot index is the
    ''' position of another entry in FMotorSearchArray, and its value is the ID chosen there. Zero
    ''' means no restriction, so AddSearchComboBoxItem and SaveStatus skip zero slots. Positions
    ''' must stay within 0 to 10 for AddSqlStatementWhere to write them.
    ''' </summary>
    Public Sub ClearSearchWhere()
        Dim iSearchArrayCount As Integer
        Dim iItemCount As Integer

        For iSearchArrayCount = 0 To FMotorSearchArray.Length - 1
            ReDim FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere(10)
            For iItemCount = 0 To FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere.Length - 1
                FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere(iItemCount) = 0
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the cursor in effect before FormMain switches to the wait cursor. It also disables
    ''' the function combo, the series combo and every search combo while the queries run.
    ''' </summary>
    Public Function SleepListBoxMotor() As Cursor
        Dim iCount As Integer
        SleepListBoxMotor = FormMain.Cursor
        FormMain.Cursor = Cursors.WaitCursor

        ComboBoxMotorFunction.Enabled = False
        ComboBoxMotorSeries.Enabled = False

        For iCount = 0 To FMotorSearchArray.Length - 1
            FMotorSearchArray(iCount).ComboName.Enabled = False
        Next
    End Function

    ''' <summary>
    ''' Re-enables only the search combos that received items, so an entry whose query found nothing
    ''' stays disabled, as AddSearchComboBoxItem leaves it.
    ''' </summary>
    Public Sub WakeUpListBoxMotor(ByVal SaveCursor As Cursor)
        Dim iCount As Integer

        ComboBoxMotorFunction.Enabled = True
        ComboBoxMotorSeries.Enabled = True

        For iCount = 0 To FMotorSearchArray.Length - 1
            If FMotorSearchArray(iCount).ComboName.Items.Count <> 0 Then
                FMotorSearchArray(iCount).ComboName.Enabled = True
            End If
        Next

        FormMain.Cursor = SaveCursor
    End Sub

    ''' <summary>
    ''' Order matters here. AddSearchComboBoxItem must fill each combo and set its selection before
    ''' SearchMotor reads those selections through GetJoinSqlWhere. BeginUpdate and EndUpdate
    ''' bracket the whole rebuild, so the combos repaint once at the end.
    ''' </summary>
    Public Sub UpdateSearchComboBox()
        Dim iCount As Integer
        For iCount = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)
            FMotorSearchArray(iCount).ComboName.BeginUpdate()
        Next

        AddSearchComboBoxItem()
        SearchMotor()

        If FormMain.intProductType = 2 Then
            ChangeComboBoxWithPowerCable()
        End If


        For iCount = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)
            FMotorSearchArray(iCount).ComboName.EndUpdate()
        Next

        FQuery.DatasetClear()

    End Sub

    ''' <summary>
    ''' Refills each search combo with the values still available for the current series. Entries
    ''' are handled in array order, and after each one is filled AddSqlStatementWhere copies its
    ''' chosen ID into the matching slot of every other entry. After ClearSearchWhere, entry 0 is
    ''' limited by the series alone, entry 1 by the series and entry 0's choice, and so on.
    ''' </summary>
    Public Sub AddSearchComboBoxItem()
        Dim iSearchArrayCount As Integer
        Dim iComboCount As Integer
        Dim iJoinSqlWhereCount As Integer
        Dim JoinSqlWhere As String

        JoinSqlWhere = ""

        For iSearchArrayCount = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)
            FMotorSearchArray(iSearchArrayCount).ListName.Clear()
            FMotorSearchArray(iSearchArrayCount).ComboName.Items.Clear()

            FQuery.DatasetClear()
            FQuery.SQLClear()

            ' After SQLClear the statement is assigned piece by piece in SQL order: the SELECT
            ' list, the nested joins, the WHERE filters, then the entry's ORDER BY.
            FQuery.SQL = "SELECT " + FMotorSearchArray(iSearchArrayCount).SqlSelect
            ' Three parentheses open here. The two fixed joins close two of them, and the entry's
            ' SqlFromJoin fragment is followed by the third, so SqlFromJoin must be a single join
            ' clause that fits that slot.
            FQuery.SQL = "FROM (((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) "
            FQuery.SQL = " INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
            FQuery.SQL = FMotorSearchArray(iSearchArrayCount).SqlFromJoin + ") "

            FQuery.SQL = "WHERE tms_cd = " + CStr(FCurrentSeriesID) + " "

            ' A nonzero slot j adds entry j's own condition with the ID chosen in entry j. For
            ' example, if entry 0 chose ID 22, slot 0 holds 22 and this adds " AND " plus entry
            ' 0's SqlWhere1 plus "22 ". SqlWhere1 must therefore end in a comparison that a number
            ' can follow.
            For iJoinSqlWhereCount = LBound(FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere, 1) To UBound(FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere, 1)
                If FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere(iJoinSqlWhereCount) <> 0 Then
                    JoinSqlWhere = CStr(FMotorSearchArray(iSearchArrayCount).SqlSearchSqlWhere(iJoinSqlWhereCount))
                    FQuery.SQL = " AND " + FMotorSearchArray(iJoinSqlWhereCount).SqlWhere1 + JoinSqlWhere + " "
                    If FMotorSearchArray(iJoinSqlWhereCount).SqlWhere2 <> "" Then
                        FQuery.SQL = " AND " + FMotorSearchArray(iJoinSqlWhereCount).SqlWhere2 + JoinSqlWhere + " "
                    End If
                End If
            Next

            ' When the power cable combo is on its second item, only rows whose amplifier2 value
            ' is not '-' are offered.
            If ComboBoxWithPowerCable.SelectedIndex = 1 Then
                FQuery.SQL = " AND msv_amplifier2<>'-'"
            End If

            ' Under Option Compare Text the "50 W" test ignores case, while IndexOf on the select
            ' text stays case-sensitive.
            If FCurrentSeriesID = 57 Then
                If FMotorSearchArray(iSearchArrayCount).SqlSelect.IndexOf("msgt_name") <> -1 Then
                    If CStr(ComboBoxOutput.SelectedItem) = "50 W" AndAlso ComboBoxGear.SelectedIndex = 1 Then
                        FQuery.SQL = " AND mxc_msgt_cd = 5"
                    End If
                End If
            End If

            ' This correlated subquery drops any output code listed in t_ext_output_not for the
            ' row's ext code.
            FQuery.SQL = " AND msv_mso_cd NOT IN (SELECT txon_mso_cd FROM t_ext_output_not AS teon WHERE mxc.mxc_cd = teon.txon_mxc_cd) "

            ' For the entry whose XMLName is Output, a choice of 4 in entry 6 removes output codes
            ' 22, 23, 24, 31 and 32. The name comparison ignores case under Option Compare Text.
            If FMotorSearchArray(iSearchArrayCount).XMLName = "Output" AndAlso FMotorSearchArray(6).CurrentSelectID = 4 Then
                FQuery.SQL = " AND mso.mso_cd <> 22 AND mso.mso_cd <> 23 AND mso.mso_cd <> 24 AND mso.mso_cd <> 31 AND mso.mso_cd <> 32"
            End If
            ' Counterpart of the Output rule, using the same five codes: when entry 0's choice is
            ' one of them, code 4 is removed from this entry's list.
            If FMotorSearchArray(iSearchArrayCount).XMLName = "OilSeal" Then
                If FMotorSearchArray(0).CurrentSelectID = 22 _
                    Or FMotorSearchArray(0).CurrentSelectID = 23 _
                    Or FMotorSearchArray(0).CurrentSelectID = 24 _
                    Or FMotorSearchArray(0).CurrentSelectID = 31 _
                    Or FMotorSearchArray(0).CurrentSelectID = 32 _
                    Then
                    FQuery.SQL = " AND msos.msos_cd <> 4"
                End If
            End If

            FQuery.SQL = FMotorSearchArray(iSearchArrayCount).SqlOrderBy

            FQuery.SetAdapter()
            FQuery.Open()

            iComboCount = 0

            ' Column 0 is the ID kept in ListName and column 1 is the text shown, so ListName and
            ' the combo items stay index-aligned. iComboCount equals the row index up to the first
            ' row whose ID matches CurrentSelectID, which keeps the earlier choice selected. With
            ' IDs 5, 9 and 12 and CurrentSelectID 9, row 0 raises the counter to 1 and row 1
            ' selects index 1.
            For iJoinSqlWhereCount = 0 To FQuery.DataTable.Rows.Count - 1
                FMotorSearchArray(iSearchArrayCount).ListName.Add(CStr(FQuery.DataTable.Rows(iJoinSqlWhereCount).Item(0)))

                FMotorSearchArray(iSearchArrayCount).ComboName.Items.Add(FQuery.DataTable.Rows(iJoinSqlWhereCount).Item(1))
                ' CInt requires column 0 to hold a numeric ID.
                If (FMotorSearchArray(iSearchArrayCount).CurrentSelectID = CInt(FQuery.DataTable.Rows(iJoinSqlWhereCount).Item(0))) Then
                    FMotorSearchArray(iSearchArrayCount).ComboName.SelectedIndex = iComboCount
                Else
                    iComboCount += 1
                End If
            Next

            ' If the earlier choice is no longer offered, the first item is selected. An entry's
            ' ID is published to the other entries only when the entry has items, so an empty
            ' entry leaves its slot in the others unchanged.
            If FMotorSearchArray(iSearchArrayCount).ComboName.Items.Count <> 0 Then
                If FMotorSearchArray(iSearchArrayCount).ComboName.SelectedIndex = -1 Then
                    FMotorSearchArray(iSearchArrayCount).ComboName.SelectedIndex = 0
                End If
                FMotorSearchArray(iSearchArrayCount).ComboName.Enabled = True
                AddSqlStatementWhere(iSearchArrayCount)
            ElseIf FMotorSearchArray(iSearchArrayCount).ComboName.Items.Count = 0 Then
                FMotorSearchArray(iSearchArrayCount).ComboName.Enabled = False
            End If


            FQuery.DatasetClear()
            FQuery.SQLClear()
        Next
    End Sub

    'xxxx来自combobox的选择字符串
    Public Function GetJoinSqlWhere(ByVal ComboBoxID As Integer) As String
        ' Returns the WHERE fragment for one search entry using ? markers and records the matching
        ' values in ParametersList. An entry rejected by InComboBoxRange, or one whose selected ID
        ' is empty, adds nothing and returns an empty string.
        Dim ListItemName As String
        Dim ListItemSqlWhere1 As String
        Dim ListItemSqlWhere2 As String

        If Not InComboBoxRange(ComboBoxID) Then
            Return ""
        End If

        ' ListName is index-aligned with the combo items, so the selected index gives the ID
        ' string of the chosen item.
        ListItemName = FMotorSearchArray(ComboBoxID).ListName(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex)

        If ListItemName = "" Then
            Return ""
        Else

            ListItemSqlWhere1 = FMotorSearchArray(ComboBoxID).SqlWhere1
            ListItemSqlWhere2 = FMotorSearchArray(ComboBoxID).SqlWhere2

            Dim Result As String
            ' With SqlWhere1 "mso.mso_cd =" and ID "22", the result is "mso.mso_cd = ?" and the
            ' parameter is named "@mso.mso_cd=?" with the value "22".
            Result = ListItemSqlWhere1 + " ?"

            ' OleDb binds ? markers by position, not by name, so values must enter ParametersList
            ' in the order their markers appear in the statement; the name only labels the value.
            ' When SqlWhere2 is set, the same ID fills a second marker.
            ParametersList.Add(Replace("@" + ListItemSqlWhere1, " ", "") + "?", ListItemName)

            If (ListItemSqlWhere2 <> "") Then
                ParametersList.Add(Replace("@" + ListItemSqlWhere2, " ", "") + "?", ListItemName)
                Result = Result + " AND " + ListItemSqlWhere2 + " ?"
            End If

            Return Result

        End If
    End Function

    ''' <summary>
    ''' Publishes the ID chosen in one entry into slot MotorSearchID of every other entry.
    ''' AddSearchComboBoxItem reads that slot as a filter, and SaveStatus writes it as a Where
    ''' element. The entry's own slot is not written, so an entry is never filtered by its own
    ''' choice.
    ''' </summary>
    Public Sub AddSqlStatementWhere(ByVal MotorSearchID As Integer)
        Dim ArrayCont As Integer
        Dim ItemData As Integer

        If Not InComboBoxRange(MotorSearchID) Then
            Exit Sub
        Else
            ' Requires a selected item whose ListName ID is numeric.
            ItemData = CInt(FMotorSearchArray(MotorSearchID).ListName(FMotorSearchArray(MotorSearchID).ComboName.SelectedIndex))

            For ArrayCont = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)
                If ArrayCont <> MotorSearchID Then
                    FMotorSearchArray(ArrayCont).SqlSearchSqlWhere(MotorSearchID) = ItemData
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds FMotorSelectList from the database for the current selections and then shows the
    ''' result. Nothing happens while FLoadingStatus is set.
    ''' </summary>
    Public Sub SearchMotor()
        Dim ListMotor As TMotorList
        Dim SqlStatement As List(Of String)
        Dim Para As KeyValuePair(Of String, String)

        If FLoadingStatus Then
            Exit Sub
        End If

        ClearMotorList(FMotorSelectList)
        LabelAmpAlert.Visible = False
        ListMotor = Nothing
        SqlStatement = New List(Of String)
        Try
            ' Fills SqlStatement and ParametersList together, and the series ID is added first
            ' because its marker comes first.
            MotorSqlStatementCreate(SqlStatement)
            FQuery.DatasetClear()
            FQuery.SQLClear()

            FQuery.SQLAssign(SqlStatement)
            FQuery.SetAdapter()

            For Each Para In ParametersList
                ' Every value is bound as VarChar text, including the series ID, which was built
                ' with CStr.
                FQuery.SetParam.SelectCommand.Parameters.Add(Para.Key, OleDbType.VarChar).Value = Para.Value
            Next

            ' Emptied right after binding, so the next statement build starts with no leftover
            ' values.
            ParametersList.Clear()

            FQuery.Open()

            ' FMotorSelectList is replaced with the new rows before MotorOutputResult reads its
            ' first element.
            ListMotor = TMotor.GetMotorList(FQuery)
            FMotorSelectList.Clear()
            FMotorSelectList.InsertRange(0, ListMotor)

            FQuery.DatasetClear()
            MotorOutputResult()
            FQuery.DatasetClear()
            FQuery.SQLClear()

        Finally
            SqlStatement.Clear()
            If ListMotor IsNot Nothing Then
                ListMotor.Clear()
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Builds the motor query as fragments in SqlState. Each entry in range contributes a select
    ''' column, an opening parenthesis placed before the fixed join chain, its join with a closing
    ''' parenthesis after that chain, and a parameterized condition. With two entries the FROM part
    ''' reads ( ( fixed joins, entry 0 join ), entry 1 join ), so the entry joins wrap the fixed
    ''' ones.
    ''' </summary>
    Public Sub MotorSqlStatementCreate(ByVal SqlState As List(Of String))

        Dim ListItemName As String
        Dim TempCount As Integer

        Dim MotorFunction As TMotorFunction
        Dim MotorSeries As TMotorSeries
        Dim SeriesID As Integer
        Dim SelectList As List(Of String)
        Dim ConditionList As List(Of String)
        Dim FromList As List(Of String)
        Dim WhereList As List(Of String)

        SelectList = New List(Of String)
        ConditionList = New List(Of String)
        FromList = New List(Of String)
        WhereList = New List(Of String)
        Try
            TempCount = ComboBoxMotorSeries.SelectedIndex
            MotorFunction = DirectCast(FMotorFunctionList(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
            MotorSeries = DirectCast(MotorFunction.FMotorSeriesList(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)
            SeriesID = MotorSeries.MotorSeriesID


            SelectList.Add("SELECT ")
            ConditionList.Add(" FROM ")
            ' The first marker is the series ID, so its value goes into ParametersList before any
            ' entry condition.
            WhereList.Add(" WHERE tms.tms_cd = ? AND ")
            ParametersList.Add("@tms.tms_cd", CStr(SeriesID))

            For TempCount = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)

                If Not InComboBoxRange(TempCount) Then
                    Continue For
                End If
                ' The trailing comma is absorbed by the fixed column list that is added after the
                ' loop.
                SelectList.Add(FMotorSearchArray(TempCount).MotorSqlSelect + " , ")
                ConditionList.Add(" ( ")
                FromList.Add(FMotorSearchArray(TempCount).SqlFromJoin)
                FromList.Add(" ) ")
                ListItemName = FMotorSearchArray(TempCount).ListName(FMotorSearchArray(TempCount).ComboName.SelectedIndex)
                WhereList.Add(GetJoinSqlWhere(TempCount))
                WhereList.Add(" AND ")

            Next
            WhereList.Remove(CStr(WhereList.Count - 1))
            ' RemoveAt drops the final " AND " left by the loop, so the WHERE clause ends on a
            ' condition.
            WhereList.RemoveAt(WhereList.Count - 1)

            SqlState.AddRange(SelectList)

            Dim MotorKind = ComboBoxMotorFunction.SelectedItem

            ' String.Contains is case-sensitive whatever Option Compare Text says. The same three
            ' tests appear here, before the parentheses and at the join, and each adds one part of
            ' the m_brushless piece. They must agree, or the SELECT list or the parentheses would
            ' not match.
            If MotorKind.ToString().Contains("GV") Or MotorKind.ToString().Contains("KV") Or MotorKind.ToString().Contains("GP") Then
                '因為200GV-4　PoleとWITH POWER CABLEを選択するとき　エラーが発生すると思ったので
                'GCM_で始まるカラム名を取り切るために　mbl.*　を足します
                SqlState.Add(" mbl.*,")
            End If

            ' Aliases give the amplifier and motor price columns msv_ names alongside msv.*, and
            ' product type 2 also selects map_price2.
            SqlState.Add(" mmf_value, tms_name, msb_value, msmg_value, msv.*, mxc_cd, mso_name, mso_n_output, moc_value, ")
            If FormMain.intProductType = 2 Then
                SqlState.Add(" map.map_price AS msv_amp_price, map.map_price2 AS msv_amp_price2, mmp.mmp_price AS msv_motor_price, ")
            Else
                SqlState.Add(" map.map_price AS msv_amp_price,  mmp.mmp_price AS msv_motor_price, ")
            End If
            SqlState.Add(" mmp.mmp_model AS msv_model_all, map.map_model AS msv_amplifier1, mmp_cd, map_cd ")
            SqlState.AddRange(ConditionList)

            If MotorKind.ToString().Contains("GV") Or MotorKind.ToString().Contains("KV") Or MotorKind.ToString().Contains("GP") Then
                '因為200GV-4　PoleとWITH POWER CABLEを選択するとき　エラーが発生すると思ったので
                'GCM_で始まるカラム名を取り切るために　mbl.*　を足します
                SqlState.Add(" ( ")
            End If

            ' These five parentheses belong to the five joins after the innermost pair. Each " ) "
            ' below closes one, so every INNER JOIN takes the result of the previous one.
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
            SqlState.Add(" INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd ")
            SqlState.Add(" ) ")
            SqlState.Add(" INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd) ")
            SqlState.Add(" ) ")


            If MotorKind.ToString().Contains("GV") Or MotorKind.ToString().Contains("KV") Or MotorKind.ToString().Contains("GP") Then
                '因為200GV-4　PoleとWITH POWER CABLEを選択するとき　エラーが発生すると思ったので
                'GCM_で始まるカラム名を取り切るために　mbl.*　を足します
                SqlState.Add("  INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd ")
                SqlState.Add(" ) ")
            End If
            ' The entry joins and their closing parentheses go after the fixed chain, matching the
            ' openings taken from ConditionList.
            SqlState.AddRange(FromList)
            SqlState.AddRange(WhereList)

            SqlState.Add(" ORDER BY msv_mso_cd, msv_cd, mxc_cd ") 'GCM_がなしモーターと重複するのため

        Finally
            ' AddRange has already copied these strings into SqlState, so clearing the temporary
            ' lists does not shorten the statement.
            SelectList.Clear()
            ConditionList.Clear()
            FromList.Clear()
            WhereList.Clear()

        End Try


    End Sub

    ''' <summary>
    ''' Shows the first motor in FMotorSelectList and lists all of them in ComboBoxAmpNumber. An
    ''' empty list clears the display instead.
    ''' </summary>
    Public Sub MotorOutputResult()
        Dim TempMotor As TMotor = Nothing
        Dim Count As Integer

        If FMotorSelectList.Count = 0 Then
            ClearSelectMotor()
            Exit Sub
        End If

        FCurrentSelectMotor = FMotorSelectList(0)
        StaticTextMotorNumber.Text = FCurrentSelectMotor.Model

        ' The "#,###" format prints nothing for zero, so a zero price shows only the currency
        ' symbol. Otherwise 12345 becomes 12,345, using the current culture's group separator.
        StaticTextMotorPrice.Text = FMoneySymbol + Format(FCurrentSelectMotor.MotorPrice, "#,###")

        StaticTextGearHeadModel.Text = FCurrentSelectMotor.GearHead

        ' The gear head fields show only when the gear head has a price, and the price parts also
        ' depend on PriceVisible.
        If FCurrentSelectMotor.GearHeadPrice <> 0 Then
            StaticTextGearHeadPrice.Text = FMoneySymbol + Format(FCurrentSelectMotor.GearHeadPrice, "#,###")
            LabelGearHeadNumber.Visible = True
            StaticTextGearHeadModel.Visible = True
            LabelGearHeadPrice.Visible = PriceVisible
            StaticTextGearHeadPrice.Visible = PriceVisible
            LabelDIGearHeadPrice.Visible = PriceVisible
            EditDIGearHeadPrice.Visible = PriceVisible
        Else
            ' This branch leaves LabelDIGearHeadPrice and EditDIGearHeadPrice as they were.
            LabelGearHeadNumber.Visible = False
            StaticTextGearHeadModel.Visible = False
            LabelGearHeadPrice.Visible = False
            StaticTextGearHeadPrice.Visible = False
        End If

        StaticTextAmpFeature.Text = FCurrentSelectMotor.Amplifier

        If FCurrentSelectMotor.AmpPrice <> 0 Then
            StaticTextAmpPrice.Text = FMoneySymbol + Format(FCurrentSelectMotor.AmpPrice, "#,###")
        Else
            StaticTextAmpPrice.Text = ""
        End If

        ComboBoxAmpNumber.Items.Clear()
        For Count = 0 To FMotorSelectList.Count - 1
            TempMotor = FMotorSelectList(Count)
            ' Each item pairs the amplifier text as Key, which is shown, with its motor as Value,
            ' in FMotorSelectList order.
            ComboBoxAmpNumber.Items.Add(New DictionaryEntry(TempMotor.Amplifier1, TempMotor))
        Next
        ComboBoxAmpNumber.DisplayMember = "Key"
        ComboBoxAmpNumber.ValueMember = "Value"

        ' The list holds one item per motor and cannot be empty at this point, so the alert shows
        ' exactly when there are two or more amplifier candidates.
        If 0 = ComboBoxAmpNumber.Items.Count Then
            LabelAmpAlert.Visible = False
        Else
            ComboBoxAmpNumber.SelectedIndex = 0
            If 1 = ComboBoxAmpNumber.Items.Count Then
                LabelAmpAlert.Visible = False
            Else
                LabelAmpAlert.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' An enabled ButtonSearchItem marks direct-input mode, the same test SaveStatus uses to write
    ''' DirectInput. In that mode the directly entered motor is returned; otherwise the searched one
    ''' is.
    ''' </summary>
    Public Function GetData() As TMotor
        If ButtonSearchItem.Enabled Then
            Return FCurrentDirectMotor
        Else
            Return FCurrentSelectMotor
        End If
    End Function

    ''' <summary>
    ''' PerformClick raises Click only when the button can be selected, so if ButtonSelectOption is
    ''' disabled or hidden, only FCurrentSelectMotor changes.
    ''' </summary>
    Public Sub SetMotor(ByVal Motor As TMotor)
        FCurrentSelectMotor = Motor
        ButtonSelectOption.PerformClick()
    End Sub

    ''' <summary>
    ''' Appends the control's state as children of Node, created through Doc. It writes the input
    ''' mode, the checked amplifier radio button, the selected amplifier, the direct-input texts,
    ''' and the function and series IDs. It also writes each search entry's selection and filter
    ''' slots, plus, for product type 2, the gear head text and the power cable choice.
    ''' </summary>
    Public Sub SaveStatus(ByVal Node As XmlElement, Optional ByVal Doc As XmlDocument = Nothing)
        Dim NodeInputAmp As XmlElement
        Dim ValueInputAmp As XmlText
        Dim NodeInputMotor As XmlElement
        Dim ValueInputMotor As XmlText
        Dim NodeGroup As XmlElement
        Dim ValueGroup As XmlText
        Dim NodeAmp As XmlElement
        Dim ValueAmp As XmlText
        Dim NodeButton As XmlElement
        Dim ValueButton As XmlText
        Dim RadioButtonNil As TRadioGroupAmp
        Dim TempCount As Integer
        Dim iSearchCount As Integer
        Dim TempSelectAmp As DictionaryEntry
        Dim TempFunction As TMotorFunction
        Dim TempSeries As TMotorSeries
        Dim NodeInputGearHead As XmlElement
        Dim ValueiInputGearHead As XmlText

        NodeButton = Doc.CreateElement("CurrentSelectButton")
        Node.AppendChild(NodeButton)
        If ButtonSearchItem.Enabled Then
            ValueButton = Doc.CreateTextNode("DirectInput")
        Else
            ValueButton = Doc.CreateTextNode("SearchItem")
        End If
        NodeButton.AppendChild(ValueButton)

        NodeGroup = Doc.CreateElement("CurrentSelectRadioButton")
        Node.AppendChild(NodeGroup)
        ValueGroup = Nothing

        ' The saved value is the position in RadioGroupAmp.Controls of the first checked
        ' TRadioGroupAmp, and that position counts controls of other types too.
        For TempCount = 0 To RadioGroupAmp.Controls.Count - 1
            RadioButtonNil = TryCast(RadioGroupAmp.Controls(TempCount), TRadioGroupAmp)
            If Not IsNothing(RadioButtonNil) Then
                If RadioButtonNil.Checked Then
                    ValueGroup = Doc.CreateTextNode(TempCount.ToString)
                    Exit For
                End If
            End If
        Next

        NodeGroup.AppendChild(ValueGroup)

        NodeAmp = Doc.CreateElement("CurrentSelectAmp")
        Node.AppendChild(NodeAmp)

        ' Saves the amplifier text held in Key, not the motor object.
        TempSelectAmp = DirectCast(ComboBoxAmpNumber.SelectedItem, DictionaryEntry)
        ValueAmp = Doc.CreateTextNode(CStr(TempSelectAmp.Key))
        NodeAmp.AppendChild(ValueAmp)

        NodeInputMotor = Doc.CreateElement("CurrentInputMotor")
        Node.AppendChild(NodeInputMotor)
        ValueInputMotor = Doc.CreateTextNode(EditDIMotorModel.Text)
        NodeInputMotor.AppendChild(ValueInputMotor)

        NodeInputAmp = Doc.CreateElement("CurrentInputAmp")
        Node.AppendChild(NodeInputAmp)
        ValueInputAmp = Doc.CreateTextNode(EditDIAmpModel.Text)
        NodeInputAmp.AppendChild(ValueInputAmp)

        If FormMain.intProductType = 2 Then
            NodeInputGearHead = Doc.CreateElement("CurrentInputGearHead")
            Node.AppendChild(NodeInputGearHead)
            ValueiInputGearHead = Doc.CreateTextNode(EditDIGearHeadModel.Text)
            NodeInputGearHead.AppendChild(ValueiInputGearHead)
        End If

        TempFunction = DirectCast(FMotorFunctionList(ComboBoxMotorFunction.SelectedIndex), TMotorFunction)
        TempSeries = DirectCast(TempFunction.FMotorSeriesList(ComboBoxMotorSeries.SelectedIndex), TMotorSeries)
        NodeInputMotor = Doc.CreateElement(XML_OPTION_SELECT_FUNCTION)
        Node.AppendChild(NodeInputMotor)
        ValueInputMotor = Doc.CreateTextNode(TempFunction.ID.ToString)
        NodeInputMotor.AppendChild(ValueInputMotor)

        NodeInputAmp = Doc.CreateElement(XML_OPTION_SELECT_SERIES)
        Node.AppendChild(NodeInputAmp)
        ValueInputAmp = Doc.CreateTextNode(TempSeries.MotorSeriesID.ToString)
        NodeInputAmp.AppendChild(ValueInputAmp)


        Dim NodeList As XmlElement
        Dim AttributeName As XmlAttribute
        Dim NodeSearch As XmlElement
        Dim ValueSearch As XmlText

        NodeGroup = Doc.CreateElement("SearchCondition")
        Node.AppendChild(NodeGroup)


        For TempCount = LBound(FMotorSearchArray, 1) To UBound(FMotorSearchArray, 1)
            ' XMLName becomes an element name, so it must be a valid XML name or CreateElement
            ' throws.
            NodeList = Doc.CreateElement(FMotorSearchArray(TempCount).XMLName)
            NodeGroup.AppendChild(NodeList)

            ' A value of -1 means no current selection, and then no CurrentID element is written.
            If FMotorSearchArray(TempCount).CurrentSelectID <> -1 Then
                NodeSearch = Doc.CreateElement("CurrentID")
                NodeList.AppendChild(NodeSearch)
                ValueSearch = Doc.CreateTextNode(FMotorSearchArray(TempCount).CurrentSelectID.ToString())
                NodeSearch.AppendChild(ValueSearch)
            End If

            ' Only nonzero slots are written, with the slot index as the id attribute. Slot 0
            ' holding 22 becomes a Where element with id 0 and text 22.
            For iSearchCount = LBound(FMotorSearchArray(TempCount).SqlSearchSqlWhere, 1) To UBound(FMotorSearchArray(TempCount).SqlSearchSqlWhere, 1)
                If FMotorSearchArray(TempCount).SqlSearchSqlWhere(iSearchCount) <> 0 Then
                    NodeSearch = Doc.CreateElement("Where")
                    NodeList.AppendChild(NodeSearch)
                    ValueSearch = Doc.CreateTextNode(FMotorSearchArray(TempCount).SqlSearchSqlWhere(iSearchCount).ToString())
                    NodeSearch.AppendChild(ValueSearch)

                    AttributeName = Doc.CreateAttribute("id")

                    AttributeName.Value = iSearchCount.ToString

                    NodeSearch.Attributes.Append(AttributeName)
                End If
            Next
        Next

        ' Written only for product type 2, the same condition under which UpdateSearchComboBox
        ' adjusts the power cable combo.
        If FormMain.intProductType = 2 Then
            NodeGroup = Doc.CreateElement("WithPowerCable")
            Node.AppendChild(NodeGroup)
            ValueGroup = Doc.CreateTextNode(CStr(ComboBoxWithPowerCable.SelectedIndex))
            NodeGroup.AppendChild(ValueGroup)
        End If

    End Sub

End Class
