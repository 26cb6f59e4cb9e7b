' Keeps the motor search conditions of this control in step: each search combo box is filled from
' the database for the chosen series and narrowed by the selections of the other combos, and the
' final motor query is built from the same per-combo SQL fragments. A user change in a combo goes
' through ComboBoxToUpdate. It records the new selection, copies it into the filter slots
' (SqlSearchSqlWhere) of the other combos, refills every combo through UpdateSearchComboBox and
' AddSearchComboBoxItem, and then reruns the motor search. MotorSqlStatementCreateTest writes ?
' placeholders and adds their values to ParametersList in the same order. Gear and gear-rate
' choices are also passed to the carry-value calculation. Option Compare Text makes the = and <>
' string comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    '///////////////////////////////////////////////////////////////////////////////
    'モータSELECT用のSQL文を作成する
    'Param [In/Out] SqlState 作成したSQLを入れるリスト
    Private Sub MotorSqlStatementCreateTest(ByVal SqlState As List(Of String))
        ' The statement is gathered in four separate lists (select columns, opening parentheses,
        ' join fragments, where conditions), so each usable combo adds to every clause in one
        ' pass. The lists are then appended to SqlState in clause order, with the fixed columns
        ' and fixed joins placed between them.
        Dim I As Integer
        Dim J As Integer
        Dim TempName As String
        Dim MotorSeries As TMotorSeries
        Dim TempMotorSeriesID As Integer

        Dim TempSqlSelect As New List(Of String)
        Dim TempSqlFrom As New List(Of String)
        Dim TempSqlFromJoin As New List(Of String)
        Dim TempSqlWhere As New List(Of String)

        Dim TempMotorSeries As DictionaryEntry
        Dim TempMotorFunction As DictionaryEntry

        Try
            '                             
            'モータSELECT用SQL文を作成する                             
            '                             
            I = ListBoxMotorSeries.SelectedIndex
            ' The selected item is a DictionaryEntry whose Key holds the TMotorSeries, so a series
            ' must be selected. With no selection the converted entry has a Nothing Key, reading
            ' MotorSeriesID throws, and SqlState keeps only what was added before that point.
            TempMotorSeries = ListBoxMotorSeries.SelectedItem
            MotorSeries = DirectCast(TempMotorSeries.Key, TMotorSeries)
            TempMotorSeriesID = MotorSeries.MotorSeriesID

            'SELECT部　select sqlを作る
            TempSqlSelect.Add("SELECT ")
            TempSqlFrom.Add(" FROM ")
            ' Every WHERE piece ends in AND, and the NOT IN clause is always added last, so the
            ' trailing AND is always completed. The series value is the first entry put into
            ' ParametersList, matching the first ? in the text.
            TempSqlWhere.Add(" WHERE tms.tms_cd = ? AND ")
            ParametersList.Add("@tms.tms_cd", CStr(TempMotorSeriesID))
            '                             
            'コンボボックスの有効数ループさせSELECT文を作成する             
            '                             
            For J = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                ' A combo with no usable selection adds no column, join or condition.
                If Not InComboBoxRange(J) Then
                    Continue For
                End If

                'SELECT部　select SQL文を作る
                TempSqlSelect.Add(FMotorSearchArray(J).MotorSqlSelect + " , ")

                ' Each usable combo opens one parenthesis ahead of the fixed joins, and the " ) "
                ' added after its join fragment closes it. The combo joins therefore wrap the
                ' fixed join block from outside. For example, two combos give "( (" … fixed block
                ' … "frag0 ) frag1 )".
                TempSqlFrom.Add(" ( ")

                'FROM SELECT文を作る
                TempSqlFromJoin.Add(FMotorSearchArray(J).SqlFromJoin)
                TempSqlFromJoin.Add(" ) ")


                TempName = CStr(FMotorSearchArray(J).ListName(FMotorSearchArray(J).ComboName.SelectedIndex))

                'WHERE
                TempSqlWhere.Add(GetJoinSqlWhere(J) + " AND ")

            Next


            'SELECT部　select sqlを作る
            SqlState.AddRange(TempSqlSelect)

            '                             
            'ファンクション選択リストに選択されたファンクションがGV、KV、GPならば        
            '                             
            TempMotorFunction = ListBoxMotorFunction.SelectedItem
            ' String.Contains is ordinal and not affected by Option Compare Text, so a lower-case
            ' "gv" does not match. The same test appears three times, adding the brushless
            ' columns, one extra opening parenthesis and the join that closes it. All three tests
            ' must stay identical or the parentheses unbalance.
            If TempMotorFunction.Value.ToString.Contains("GV") Or TempMotorFunction.Value.ToString.Contains("KV") Or TempMotorFunction.Value.ToString.Contains("GP") Then
                SqlState.Add(" mbl.*, mxc_msms_cd,mxc_msgs_cd, ")
            End If

            ' Each combo column ends in " , " and these fixed columns end without a comma, so
            ' combo columns must come before this line.
            SqlState.Add(" mmf_value, tms_name, msv.*, mxc_cd, moc_value, mso_name, mso_n_output, ")
            SqlState.Add(" map.map_price AS msv_amp_price, mmp.mmp_price AS msv_motor_price, ")
            SqlState.Add(" mmp.mmp_model AS msv_model_all, map.map_model AS msv_amplifier1, mmp_cd, map_cd ")

            '                             
            'SELECT文中の((((m_motorvalue～の部分）               
            '                             
            SqlState.AddRange(TempSqlFrom)


            '                             
            'ファンクション選択リストに選択されたファンクションがGV、KV、GPならば        
            '                             
            If TempMotorFunction.Value.ToString.Contains("GV") Or TempMotorFunction.Value.ToString.Contains("KV") Or TempMotorFunction.Value.ToString.Contains("GP") Then
                SqlState.Add(" ( ")
            End If
            ' These six opening parentheses match the six " ) " that follow the mmf, mxc, moc,
            ' mso, map and mmp joins, so each join wraps the result of the previous one. Adding or
            ' removing a fixed join needs a matching change in this count.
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
            ' The motor price row is matched on two keys at once: the motor value and the
            ' extension code.
            SqlState.Add(" INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd) ")
            SqlState.Add(" ) ")

            '                             
            'ファンクション選択リストに選択されたファンクションがGV、KV、GPならば        
            '                             
            If TempMotorFunction.Value.ToString.Contains("GV") Or TempMotorFunction.Value.ToString.Contains("KV") Or TempMotorFunction.Value.ToString.Contains("GP") Then
                SqlState.Add("  INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd AND  msv.msv_mso_cd = mbl.mbl_mso_cd")
                SqlState.Add(" ) ")
            End If

            '                             
            'FROM部　Join sqlを作る               
            '                             
            SqlState.AddRange(TempSqlFromJoin)
            '                             
            'WHERE部　					   
            '                             
            SqlState.AddRange(TempSqlWhere)

            ' This clause drops outputs listed in t_ext_output_not for the row's extension code
            ' and fixes the row order. It also completes the AND left by the last WHERE piece.
            SqlState.Add(" msv_mso_cd NOT IN (SELECT txon_mso_cd FROM t_ext_output_not AS teon WHERE mxc.mxc_cd = teon.txon_mxc_cd) ORDER BY mso_cd, msv_cd, mxc_cd")
        Finally
            Dim TempString As String
            TempString = String.Join(vbCrLf, SqlState)
            ' The temporary lists are emptied whether or not building succeeded; SqlState keeps
            ' whatever was already added.
            TempSqlSelect.Clear()
            TempSqlFrom.Clear()
            TempSqlFromJoin.Clear()
            TempSqlWhere.Clear()
        End Try
    End Sub

    '                             
    'インデックスで渡された行数のコンボボックス検索項目                
    'Param SeriesID 呼び出しもとでシリーズの選択がされた場合に渡されるシリーズID   
    '                             
    Public Sub AddSearchComboBoxItem(ByVal SeriesID As Integer)
        ' Refills every search combo for SeriesID, in array order. For each combo a query lists
        ' its choices for the series, narrowed by the nonzero slots of that combo's
        ' SqlSearchSqlWhere. Each result row gives an ID and a display text.
        Dim Row As Integer
        Dim Col As Integer
        Dim SelectID As Integer
        Dim MotorSearchWhere As String
        Dim J As Integer



        For J = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(J).ListName.Clear()
            FMotorSearchArray(J).ComboName.Items.Clear()

            ' The statement for combo J is built from successive assignments to Query.SQL after
            ' SQLClear, in this order: select, fixed series joins, the combo's own join fragment
            ' with its closing parenthesis, WHERE, filters and ORDER BY.
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "SELECT " + FMotorSearchArray(J).SqlSelect
            Query.SQL = "FROM (((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) " 'ここには検索出来ない機能は入れない
            Query.SQL = " INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
            Query.SQL = FMotorSearchArray(J).SqlFromJoin + ") "

            ' The power-cable combo drops the pieces built so far and lists m_search_with_cable
            ' rows instead. These are cross-joined with the series tables so that the same WHERE
            ' can follow.
            If FMotorSearchArray(J).LabelMsgControl = "LabelWithPowerCable" Then
                Query.SQLClear()
                Query.SQL = "SELECT  mswc_cd, mswc_name FROM m_search_with_cable,((t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd)  INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
            End If


            ' Here the series ID and the filter IDs are written into the SQL text itself, not
            ' passed as parameters as in MotorSqlStatementCreateTest.
            Query.SQL = "WHERE tms_cd = " + CStr(SeriesID) + " "
            For Row = LBound(FMotorSearchArray(J).SqlSearchSqlWhere) To UBound(FMotorSearchArray(J).SqlSearchSqlWhere)
                ' Slot Row holds the ID selected in combo Row, set by AddSqlStatementWhere; zero
                ' means no filter. The slot index also selects combo Row's own SqlWhere1 and
                ' SqlWhere2, so slot positions must match FMotorSearchArray positions. For
                ' example, slot 2 holding 7 adds "AND " + FMotorSearchArray(2).SqlWhere1 + "7 ".
                If FMotorSearchArray(J).SqlSearchSqlWhere(Row) <> 0 Then
                    MotorSearchWhere = CStr(FMotorSearchArray(J).SqlSearchSqlWhere(Row))
                    Query.SQL = "AND " + FMotorSearchArray(Row).SqlWhere1 + MotorSearchWhere + " "

                    If FMotorSearchArray(Row).SqlWhere2 <> "" Then
                        Query.SQL = " AND " + FMotorSearchArray(Row).SqlWhere2 + MotorSearchWhere + " "
                    End If
                End If
            Next
            Query.SQL = FMotorSearchArray(J).SqlOrderBy

            Query.SetAdapter()
            Query.Open()

            SelectID = 0

            ' Column 0 (the ID) goes to ListName and column 1 (the text) to the combo items. The
            ' two lists stay index-aligned, so ListName(SelectedIndex) gives the selected ID.
            For Col = 0 To Query.DataTable.Rows.Count - 1
                FMotorSearchArray(J).ListName.Add(Query.DataTable.Rows(Col)(0))
                FMotorSearchArray(J).ComboName.Items.Add(Query.DataTable.Rows(Col)(1))

                ' SelectID counts the rows passed before the match, so it equals the match's row
                ' index. For example, with IDs 5, 7, 9 and CurrentSelectID 7, row 0 misses
                ' (SelectID becomes 1) and row 1 matches and selects index 1. If the previous ID
                ' is no longer listed, nothing is selected here.
                If FMotorSearchArray(J).CurrentSelectID = CInt(Query.DataTable.Rows(Col)(0)) Then
                    FMotorSearchArray(J).ComboName.SelectedIndex = SelectID
                Else
                    SelectID = SelectID + 1
                End If
            Next

            ' If the combo has items but nothing was reselected, the first item is taken.
            ' AddSqlStatementWhere then copies the choice into the other combos' slots at once, so
            ' combos later in this loop are narrowed by it. Earlier combos keep their lists until
            ' the next refill. Setting SelectedIndex in code does not raise
            ' SelectionChangeCommitted, so this does not re-enter ComboBoxToUpdate.
            If FMotorSearchArray(J).ComboName.Items.Count <> 0 Then
                If FMotorSearchArray(J).ComboName.SelectedIndex = -1 Then
                    FMotorSearchArray(J).ComboName.SelectedIndex = 0
                End If
                FMotorSearchArray(J).ComboName.Enabled = True
                AddSqlStatementWhere(J)
            ElseIf FMotorSearchArray(J).ComboName.Items.Count = 0 Then
                ' An empty combo is disabled. With ListName also empty it fails InComboBoxRange,
                ' so it adds nothing to the motor query.
                FMotorSearchArray(J).ComboName.Enabled = False
            End If

            Query.DatasetClear()
            Query.SQLClear()
        Next
    End Sub
    '                             
    'コンボボックスを更新                      
    'Param SeriesID	呼び出しもとでシリーズの選択がされた場合に渡されるシリーズID   
    '                             
    Public Sub UpdateSearchComboBox(ByVal SeriesID As Integer)
        ' Refills the combos between BeginUpdate and EndUpdate. The matching EndUpdate calls sit
        ' in Finally, so they run even if a query throws. The gear settings are then passed to the
        ' carry-value calculation.
        Dim BencherID As Integer
        Dim BencherRateID As Integer
        Dim J As Integer

        For J = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(J).ComboName.BeginUpdate()
        Next

        ListBoxMotorFunction.BeginUpdate()
        ListBoxMotorSeries.BeginUpdate()

        Try
            AddSearchComboBoxItem(SeriesID)

            BencherID = FMotorSearchHash.Gear
            BencherRateID = FMotorSearchHash.GearRate
            If InComboBoxRange(BencherID) Then
                ' A selected gear ID of 1 turns the motor gear on. Any other ID turns it off and
                ' resets the moderating ratio to 1.
                If CInt(FMotorSearchArray(BencherID).ListName(FMotorSearchArray(BencherID).ComboName.SelectedIndex)) = 1 Then
                    CalcDischarge.TCalcCarryValue.Get_().SetMotorGear(True)
                Else

                    CalcDischarge.TCalcCarryValue.Get_().SetMotorGear(False)
                    CalcDischarge.TCalcCarryValue.Get_().SetModeratingRatio(CDbl(1))
                End If
            End If

            ' When the gear-rate combo is usable, its ratio is set after the gear step and
            ' replaces the 1 set above. If LoadGearRateValue returns early, the earlier
            ' FGearRateValue is applied.
            If InComboBoxRange(BencherRateID) Then
                Call LoadGearRateValue()

                CalcDischarge.TCalcCarryValue.Get_().SetModeratingRatio(CDbl(FGearRateValue))
            End If


            Call LoadSupplyVoltage()
        Finally
            For J = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                FMotorSearchArray(J).ComboName.EndUpdate()
            Next
            ListBoxMotorFunction.EndUpdate()
            ListBoxMotorSeries.EndUpdate()
        End Try

        ' The query's dataset and SQL are cleared once the refill is over.
        Query.DatasetClear()
        Query.SQLClear()
    End Sub

    'Param MotorSearchID  変更するコンボボックスのインデックス
    Public Sub AddSqlStatementWhere(ByVal MotorSearchID As Integer)
        ' Copies the selected ID of combo MotorSearchID into slot MotorSearchID of every other
        ' combo's SqlSearchSqlWhere. The combo's own slot is skipped, so a combo never narrows its
        ' own list. For example, combo 3 with selected ID 12 sets slot 3 to 12 in all other
        ' combos. Nothing changes when the combo has no usable selection.
        Dim CurrentSelectID As Integer
        Dim J As Integer

        If Not InComboBoxRange(MotorSearchID) Then Return

        CurrentSelectID = CInt(FMotorSearchArray(MotorSearchID).ListName(FMotorSearchArray(MotorSearchID).ComboName.SelectedIndex))

        For J = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            If J <> MotorSearchID Then
                FMotorSearchArray(J).SqlSearchSqlWhere(MotorSearchID) = CurrentSelectID
            End If
        Next
    End Sub


    '                             
    'SQL用　Where文を作る                
    'Param ComboBoxID 変更時、現在変更され更新されたコンボボックスのインデックス  
    '                             
    'Return 作成されたWhere文が入ったStringを返す   
    '                             
    Private Function GetJoinSqlWhere(ByVal ComboBoxID As Integer) As String
        ' Returns one or two "condition ?" parts joined by AND for the motor query, and adds one
        ' ParametersList entry per ?, both carrying the selected ID. Returns an empty string when
        ' the combo is unusable or the ID text is empty.
        Dim CurrentSelectID As String
        Dim SqlSearchWhere As String = ""
        Dim Sql1 As String
        Dim Sql2 As String
        Dim DicKey As String = ""

        If Not InComboBoxRange(ComboBoxID) Then
            Return SqlSearchWhere
        End If

        CurrentSelectID = CStr(FMotorSearchArray(ComboBoxID).ListName(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex))

        If CurrentSelectID = "" Then
            Return SqlSearchWhere
        End If

        Sql1 = FMotorSearchArray(ComboBoxID).SqlWhere1
        Sql2 = FMotorSearchArray(ComboBoxID).SqlWhere2
        ' SqlWhere1 must already end in its comparison, because only " ?" (or, in
        ' AddSearchComboBoxItem, the literal ID) is appended to complete it.
        SqlSearchWhere = Sql1 + " ?"
        '                             
        '1つ目の検索条件Where文2つ目の検索条件Where文と繋げる                      
        '                             
        DicKey = Replace(Sql1, " ", "", 1, -1, CompareMethod.Text)
        DicKey = Replace(DicKey, "=", "")
        ParametersList.Add("@" + DicKey, CurrentSelectID)

        If Sql2 <> "" Then
            SqlSearchWhere = SqlSearchWhere + " AND " + Sql2 + " ?"

            DicKey = Replace(Sql2, " ", "", 1, -1, CompareMethod.Text)
            DicKey = Replace(DicKey, "=", "")
            ParametersList.Add("@" + DicKey, CurrentSelectID)
        End If

        Return SqlSearchWhere
    End Function

    '                             
    'コンボボックスを変更する時に呼び出される                  
    'サブルーチン。選択されている項目を判定し選択項目が同じ      
    'ならそのままにする。選択されたインデックスがラベルのインデ    
    'ックスと異なる場合、新しく選択されたインデックスのWhere文を追加する	
    '同じコンボボックスの選択された場合はそれを削除、追加を行う	
    'Param ComboBoxID 選択されたインデックス                   
    '                             
    Public Sub ComboBoxToUpdate(ByVal ComboBoxID As Integer)
        ' Handles a user change in search combo ComboBoxID: it records the new choice, rebuilds
        ' the filter slots, refills all combos, reruns the motor search and refreshes the grid.
        Dim CurrentSelectID As Integer
        Dim J As Integer

        ' An in-range ID ends here if its combo has no usable selection or its ID equals the
        ' stored CurrentSelectID, so picking the same entry again does no work. An ID at or past
        ' the array length is treated as combo 0 with no unchanged check, which forces a full
        ' refresh.
        If ComboBoxID < FMotorSearchArray.Length Then
            If Not InComboBoxRange(ComboBoxID) Then
                Return
            End If
            CurrentSelectID = CInt(FMotorSearchArray(ComboBoxID).ListName(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex))
            If FMotorSearchArray(ComboBoxID).CurrentSelectID = CurrentSelectID Then
                Return
            End If
        Else
            ComboBoxID = 0
            CurrentSelectID = CInt(FMotorSearchArray(ComboBoxID).ListName(FMotorSearchArray(ComboBoxID).ComboName.SelectedIndex))
        End If

        Me.SuspendLayout()

        ' The ID is stored before the refill so AddSearchComboBoxItem can reselect it in the
        ' rebuilt list.
        FMotorSearchArray(ComboBoxID).CurrentSelectID = CurrentSelectID

        ' After ClearSearchWhere, only the changed combo's and the gear combo's choices are put
        ' back here. The other combos' filters return as AddSearchComboBoxItem refills them in
        ' order.
        ClearSearchWhere()

        AddSqlStatementWhere(ComboBoxID)

        AddSqlStatementWhere(FMotorSearchHash.Gear)

        ' Changing the gear clears all slots after the gear index in every combo, so choices in
        ' those later combos stop narrowing anything. The gear combo's own slots are cleared next
        ' in every case, so the gear list itself is never narrowed.
        If ComboBoxID = FMotorSearchHash.Gear Then
            Call ChangeGearSearchWhere()
        End If

        Call ClearGearSearchWhere()

        Dim save_Cursor As Cursor = SleepListBoxMotor()
        Cursor = Cursors.WaitCursor

        Try
            ' FUpdateSearchComboBox is True only while the refill runs. It is reset in Finally
            ' even if the refill throws.
            FUpdateSearchComboBox = True
            Try
                Call UpdateSearchComboBox(FCurrentSeriesID)
            Finally
                FUpdateSearchComboBox = False
            End Try

            Call SearchMotor()

            ' Every listed motor's IsWithCable follows the power-cable combo: index 1 gives True,
            ' any other index gives False.
            For J = 0 To FMotorList.Count - 1
                If ComboBoxWithPowerCable.SelectedIndex = 1 Then
                    FMotorList(J).IsWithCable = True
                Else
                    FMotorList(J).IsWithCable = False
                End If
            Next
        Finally
            ' The grid refresh and the re-enabling of controls run even if the search fails.
            ' ResumeLayout runs only when the Try block completes.
            FMotorGrid.Refresh()
            WakeUpListBoxMotor(save_Cursor)
        End Try

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Sets slots from Gear + 1 to the end to 0 in every combo. For example, with Gear 4 and eight
    ''' slots, slots 5 to 7 become 0 and slot 4, the gear filter, stays.
    ''' </summary>
    Public Sub ChangeGearSearchWhere()
        Dim ComboRow As Integer
        Dim GearRow As Integer
        Dim GearSearchID As Integer

        GearSearchID = 1 + FMotorSearchHash.Gear

        For ComboRow = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            For GearRow = GearSearchID To UBound(FMotorSearchArray(ComboRow).SqlSearchSqlWhere)
                FMotorSearchArray(ComboRow).SqlSearchSqlWhere(GearRow) = 0
            Next
        Next
    End Sub

    ''' <summary>
    ''' Zeroes every slot of the gear combo's own array, so its next refill lists every gear for the
    ''' series.
    ''' </summary>
    Public Sub ClearGearSearchWhere()
        Dim GearRow As Integer
        Dim GearSearchID As Integer

        GearSearchID = FMotorSearchHash.Gear

        For GearRow = LBound(FMotorSearchArray(GearSearchID).SqlSearchSqlWhere) To UBound(FMotorSearchArray(GearSearchID).SqlSearchSqlWhere)
            FMotorSearchArray(GearSearchID).SqlSearchSqlWhere(GearRow) = 0
        Next
    End Sub

    ''' <summary>
    ''' Returns the cursor that WakeUpListBoxMotor later restores. That is the global Cursor.Current
    ''' when it differs from the control's cursor, otherwise the control's own cursor. The search
    ''' controls are disabled only while FMotor is Nothing. WakeUpListBoxMotor uses the same test,
    ''' so both calls must see the same FMotor.
    ''' </summary>
    Public Function SleepListBoxMotor() As Cursor
        Dim Col As Integer
        Dim save_Cursor As Cursor

        If Cursor <> System.Windows.Forms.Cursor.Current Then
            save_Cursor = System.Windows.Forms.Cursor.Current
        Else
            save_Cursor = Cursor
        End If

        If DefaultCursor IsNot Cursors.WaitCursor Then
            Cursor = Cursors.WaitCursor
        End If

        If FMotor Is Nothing Then
            ListBoxMotorFunction.Enabled = False
            ListBoxMotorSeries.Enabled = False
            For Col = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                FMotorSearchArray(Col).ComboName.Enabled = False
            Next
        End If

        Return save_Cursor
    End Function

    Public Sub WakeUpListBoxMotor(ByVal Save_Cursor As Cursor)
        Dim Col As Integer

        ' Mirrors SleepListBoxMotor. A combo is re-enabled only if it has items, the same rule
        ' AddSearchComboBoxItem uses, so empty combos stay disabled.
        If FMotor Is Nothing Then
            ListBoxMotorFunction.Enabled = True
            ListBoxMotorSeries.Enabled = True
            For Col = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
                If FMotorSearchArray(Col).ComboName.Items.Count <> 0 Then
                    FMotorSearchArray(Col).ComboName.Enabled = True
                End If
            Next
        End If

        ' The control's cursor goes back to Default, not to its earlier value; only the global
        ' cursor is restored from the saved one.
        Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Current = Save_Cursor
    End Sub

    ''' <summary>
    ''' Loads the gear-rate master on the first call, while it is still Nothing. It then uses the
    ''' selected gear-rate ID directly as the index into the master. IDs above the master's Count
    ''' return with no change, keeping the previous FGearRateValue.
    ''' </summary>
    Public Sub LoadGearRateValue()

        If FGearRateMaster Is Nothing Then
            LoadMaster(FGearRateMaster, "msgr_value", "m_search_gear_rate", "msgr_cd")
        End If

        Dim GearRateMasterID As Integer

        GearRateMasterID = FMotorSearchHash.GearRate
        If Not InComboBoxRange(GearRateMasterID) Then
            Return
        End If
        GearRateMasterID = CInt(FMotorSearchArray(GearRateMasterID).ListName(FMotorSearchArray(GearRateMasterID).ComboName.SelectedIndex))

        If GearRateMasterID > FGearRateMaster.Count Then

            Return
        End If

        FGearRateValue = FGearRateMaster(GearRateMasterID)

    End Sub

    Public Sub ClearMotorAdjudication()
        Dim Index As Integer

        ' Resets Adjudication on every motor in FMotorList; an empty list does nothing.
        For Index = 0 To FMotorList.Count - 1
            FMotorList(Index).Adjudication = False
        Next
    End Sub

    ''' <summary>
    ''' True means ListName(ComboName.SelectedIndex) can be read: both lists are non-empty, a
    ''' selection exists and the selected index lies within ListName. Callers check it before each
    ''' such read.
    ''' </summary>
    Private Function InComboBoxRange(ByVal MotorID As Integer) As Boolean
        Dim Ret As Boolean = False

        If MotorID > FMotorSearchArray.Length Then

            Return True
        End If

        If FMotorSearchArray(MotorID).ListName.Count = 0 Then
            Return Ret
        End If

        If FMotorSearchArray(MotorID).ComboName.Items.Count = 0 Then
            Return Ret
        End If

        If FMotorSearchArray(MotorID).ComboName.SelectedIndex = -1 Then
            Return Ret
        End If

        If FMotorSearchArray(MotorID).ComboName.SelectedIndex > FMotorSearchArray(MotorID).ListName.Count - 1 Then
            Return Ret
        End If

        Return True
    End Function

    '  引数Countの値をCaptionにセットする  
    Private Sub SetMotorCount(ByVal Count As Integer)
        ' For example, a count of 12 shows "12 " followed by FLabelParts.
        LabelMotorCount.Text = String.Format("{0} {1}", Count, FLabelParts)
    End Sub

    ''' <summary>
    ''' Computes the stopping accuracy for Motor from the position range, the encoder resolution and
    ''' the carry value from TCalcCarryValue, then shows it formatted. Any exception blanks the
    ''' result. A Nothing motor leaves the fields as they are.
    ''' </summary>
    Private Sub CalcStoppingAccuracy(ByVal Motor As TMotor)
        Try
            Dim RollingCarryValue As CarryValue.TRollingCarryValue
            Dim PositionRange As Double
            Dim EncoderResolution As Integer
            Dim Temp As Double

            If Motor IsNot Nothing Then
                ' For product type 2 with a GV or KV function, the position range shows "-" and 1
                ' is used in the calculation. And and Or do not short-circuit, so FunctionValue is
                ' read for every product type, and a failure there ends in Catch.
                If FormMain.intProductType = 2 And ((Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1)) Then

                    EditPositionRange.Text = "-"
                    EditPositionRange.Enabled = False
                    TextStoppingAccuracy.Text = "-"
                    TextStoppingAccuracy.Enabled = False
                    PositionRange = 1
                Else
                    EditPositionRange.Enabled = True
                    TextStoppingAccuracy.Enabled = True
                    ' Non-numeric text is reloaded through LoadPositionRange before CDbl. If the
                    ' text is still not numeric, CDbl throws and Catch blanks the result.
                    If Not IsNumeric(EditPositionRange.Text) Then
                        LoadPositionRange()
                    End If
                    PositionRange = CDbl(EditPositionRange.Text)
                End If

                EncoderResolution = CInt(FEncoderResolution)

                RollingCarryValue = CalcDischarge.TCalcCarryValue.Get_().GetCarryValue(False, False, Motor)

                Temp = CalcDischarge.TCalcCarryValue.Get_().CalcStoppingAccuracy(PositionRange, EncoderResolution, RollingCarryValue)

                TextStoppingAccuracy.Text = Utility.TFormater.Output().Format(Temp)

                ' The calculation still runs for GV or KV, but the formatted result is replaced
                ' with "-" again here.
                If FormMain.intProductType = 2 And ((Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1)) Then

                    TextStoppingAccuracy.Text = "-"
                End If

            End If
        Catch ex As Exception

            TextStoppingAccuracy.Text = ""
        Finally

        End Try
    End Sub

    Public Sub FrameResize(ByVal Sender As System.Object)
        If FMotorGrid IsNot Nothing Then
            FMotorGrid.Refresh()
        End If
    End Sub

    Public Sub SetDefultFocus()
        Dim Row As Integer
        Dim Col As Integer

        ' Returns early with no motors, so the grid selection is not touched.
        If FMotorList.Count = 0 Then
            Return
        End If

        FMotorGrid.LoadingStatus = True

        FMotorGrid.Rows(1).Selected = True
        FMotorGrid.Columns(1).Selected = True

        FMotorGrid.LoadingStatus = False
    End Sub

    Private Sub ButtonMotorCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMotorCommit.Click
        ' After FormMain handles the commit, the grid selection goes back to row 1 and column 1,
        ' as in SetDefultFocus but without its LoadingStatus wrapping.
        Call FormMain.FrameChoiceMotorButtonMotorCommitOnClick(sender)
        FMotorGrid.Rows(1).Selected = True
        FMotorGrid.Columns(1).Selected = True
        FMotorGrid.Refresh()
    End Sub

    Private Sub BtnAdjudicationCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdjudicationCustom.Click

        ' Clicks are ignored while the control's LoadingStatus is True.
        If LoadingStatus Then
            Return
        End If

        Dim DisplayCondition As New FormDisplayCondition.TFormDisplayCondition
        ' With no motor listed, the dialog keeps its own IsBrushless.
        If FMotorList.Count > 0 Then DisplayCondition.DisplayCondition.IsBrushless = FMotorList(0).IsBrushless
        Try
            DisplayCondition.Initialize(Query)
            ' The dialog works on FCustomDisplayCondition. After it closes, its values are copied
            ' into both FDisplayCondition and FCustomDisplayCondition, whatever the dialog result.
            ' Exceptions are swallowed, and the dialog is disposed in Finally.
            DisplayCondition.DisplayCondition = FCustomDisplayCondition
            DisplayCondition.StartPosition = FormStartPosition.CenterParent
            DisplayCondition.ShowDialog()
            DisplayCondition.DisplayCondition.CopyValues(FDisplayCondition)
            DisplayCondition.DisplayCondition.CopyValues(FCustomDisplayCondition)
        Catch ex As Exception

        Finally
            DisplayCondition.Dispose()
        End Try
    End Sub

    Private Sub BtnAdjudicationAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudicationAll.Click
        BtnAdjudicationAllClick(sender)
    End Sub

    Private Sub BtnAdjudicationAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudicationAll.CheckedChanged

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button becomes checked and when it becomes unchecked, so
    ''' the preset is copied in both cases.
    ''' </summary>
    Private Sub BtnAdjudication60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudication60.CheckedChanged
        BtnAdjudication60Click(sender)
    End Sub

    Private Sub BtnAdjudication80_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudication80.CheckedChanged
        BtnAdjudication80Click(sender)
    End Sub

    Private Sub BtnAdjudication100_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudication100.CheckedChanged
        BtnAdjudication100Click(sender)
    End Sub

    Private Sub BtnAdjudication_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAdjudication.Click
        BtnAdjudicationClick(sender)
    End Sub

    Public Sub BtnAdjudication60Click(ByVal Sender As System.Object)
        ' The presets map 60 to FDefaultDisplayCondition(0), 80 to (1) and 100 to (2); each
        ' overwrites FDisplayCondition.
        FDefaultDisplayCondition(0).CopyValues(FDisplayCondition)
    End Sub

    Public Sub BtnAdjudication80Click(ByVal Sender As System.Object)
        FDefaultDisplayCondition(1).CopyValues(FDisplayCondition)
    End Sub

    Public Sub BtnAdjudication100Click(ByVal Sender As System.Object)
        FDefaultDisplayCondition(2).CopyValues(FDisplayCondition)
    End Sub

    Private Sub BtnAdjudicationAllClick(ByVal Sender As Object)
        ' Instead of copying a preset, the All button zeroes six limits and sets ALL to True.
        FDisplayCondition.MaxTorque = 0
        FDisplayCondition.EffectiveTorque = 0
        FDisplayCondition.MinFrequency = 0
        FDisplayCondition.MaxFrequency = 0
        FDisplayCondition.RunningTorque = 0
        FDisplayCondition.Inertia = 0
        FDisplayCondition.ALL = True
    End Sub

    Private Sub ComboBoxPhase_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPhase.SelectionChangeCommitted
        ' SelectionChangeCommitted is raised only by user changes, so the SelectedIndex updates
        ' made in code during a refill never call ComboBoxToUpdate again.
        Call ComboBoxToUpdate(FMotorSearchHash.Phase)
    End Sub

    '                             
    '相選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender  
    '                             
    Public Sub ComboBoxPhaseChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.Phase)
    End Sub

    Private Sub ComboBoxSupply_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSupply.SelectionChangeCommitted
        Call ComboBoxSupplyChange(sender)
    End Sub

    Public Sub ComboBoxSupplyChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.Supply)
    End Sub

    '                             
    'ブレーキ選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender  
    '                             

    Private Sub ComboBoxBrake_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBrake.SelectionChangeCommitted
        ComboBoxBrakeChange(sender)
    End Sub

    Public Sub ComboBoxBrakeChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.Brake)
    End Sub

    '                             
    'オイルシール選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender                             
    '                             
    Private Sub ComboBoxOilSeal_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.SelectionChangeCommitted
        Call ComboBoxOilSealChange(sender)
    End Sub

    Private Sub ComboBoxOilSeal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxOilSeal.SelectedIndexChanged

    End Sub

    Public Sub ComboBoxOilSealChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.OilSeal)
    End Sub

    '                             
    '軸選択用コンボボックスが変更された時に呼ばれる処理  
    Private Sub ComboBoxMotorShaft_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.SelectionChangeCommitted
        Call ComboBoxMotorShaftChange(sender)
    End Sub

    Private Sub ComboBoxMotorShaft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.SelectedIndexChanged

    End Sub

    '                             
    '軸選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender                             
    '                             
    Public Sub ComboBoxMotorShaftChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.MotorShaft)
    End Sub

    Private Sub ComboBoxMotorShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMotorShaft.MouseHover
        ' Shows the combo's current text as a tooltip on hover; the encoder, gear type and gear
        ' rate combos do the same.
        ToolTip1.SetToolTip(ComboBoxMotorShaft, ComboBoxMotorShaft.Text)
    End Sub

    Private Sub ComboBoxEncoder_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.SelectionChangeCommitted
        Call ComboBoxEncoderChange(sender)
    End Sub

    '                             
    'エンコーダ選択用コンボボックスが変更された時に呼ばれる処理     
    '                             
    Public Sub ComboBoxEncoderChange(ByVal Sender As System.Object)
        ' The encoder resolution and the position range are reloaded before the combos and the
        ' search are refreshed.
        Call LoadEncoderResolution()
        Call LoadPositionRange()
        Call ComboBoxToUpdate(FMotorSearchHash.Encoder)
    End Sub

    Private Sub ComboBoxEncoder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEncoder.MouseHover
        ToolTip1.SetToolTip(ComboBoxEncoder, ComboBoxEncoder.Text)
    End Sub

    '                             
    'ギヤ選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender  
    '                             
    Private Sub ComboBoxGear_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGear.SelectionChangeCommitted
        Call ComboBoxGearChange(sender)
    End Sub

    '                             
    'ギヤ選択用コンボボックスが変更された時に呼ばれる処理  
    'Param Sender                             
    '                             
    Public Sub ComboBoxGearChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.Gear)
    End Sub

    Private Sub ComboBoxGearType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.SelectionChangeCommitted
        Call ComboBoxGearTypeChange(sender)
    End Sub

    Public Sub ComboBoxGearTypeChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.GearType)
    End Sub

    Private Sub ComboBoxGearType_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearType.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearType, ComboBoxGearType.Text)
    End Sub

    Private Sub ComboBoxGearRate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.SelectionChangeCommitted
        Call ComboBoxGearRateChange(sender)
    End Sub

    '/*! @brief     ギヤレートが変更された場合
    '* @param[in]   Sender 使用せず
    '*/
    Public Sub ComboBoxGearRateChange(ByVal Sender As System.Object)
        Call ComboBoxToUpdate(FMotorSearchHash.GearRate)
    End Sub

    Private Sub ComboBoxGearRate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearRate.MouseHover
        ToolTip1.SetToolTip(ComboBoxGearRate, ComboBoxGearRate.Text)
    End Sub

    Private Sub ComboBoxGearShaft_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.SelectionChangeCommitted
        ' Passes a user change in the gear shaft combo to ComboBoxGearShaftChange.
        Call ComboBoxGearShaftChange(sender)
    End Sub
End Class
