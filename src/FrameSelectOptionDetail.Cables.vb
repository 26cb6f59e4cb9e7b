' Keeps the cable-related option boxes of the option-detail control in step with the connector,
' cable-length and battery-folder choices. Each handler freezes its panel with Sleep, reads
' TOptionSelectValue items from the combo boxes' DictionaryEntry values, and runs an OleDb query
' through the shared FQuery object. It then rebuilds or re-sets TOptionSelectGroupBox entries in
' the cable, battery, interface and power-box lists before WakeUp runs in Finally. FQuery is
' shared state: each query helper leaves its rows in FQuery.DataTable, and the caller reads them
' before the next query replaces them. The FBack… fields remember a quantity while a box is
' disabled, so it can be put back later. Option Compare Text makes the = string comparisons in
' this file ignore case.
Option Compare Text
Partial Public Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    'GroupBox List

#Region "Outtab Update"
    'Give motor power box or interface quantity to Outtab or cable change to Outtab
    Private Sub SetOuttabValue()
        ' Rebuilds the first interface box and the first power box from the outtab rows for the
        ' motor, the selected cable length and the selected connector. Both combo boxes need a
        ' selection, because Items(-1) throws. An item whose Value is not a TOptionSelectValue
        ' leaves tabMocl or tabToSM as Nothing, and reading ID then throws.
        Dim FCable As DictionaryEntry = DirectCast(ComboBoxCableLength.Items(ComboBoxCableLength.SelectedIndex), DictionaryEntry)
        Dim tabMocl As TOptionSelectValue = TryCast(FCable.Value, TOptionSelectValue)
        Dim FToSM As DictionaryEntry = DirectCast(ComboBoxCableConector.Items(ComboBoxCableConector.SelectedIndex), DictionaryEntry)
        Dim tabToSM As TOptionSelectValue = TryCast(FToSM.Value, TOptionSelectValue)
        Dim GBoxSelect As TOptionSelectGroupBox
        ' DatasetClear and SQLClear empty the shared FQuery before the new statement is assembled
        ' from the FQuery.SQL assignments that follow.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = "mocov_target_cd AS target, mocov_default_check AS default_check, mocov_disable AS disable "
        FQuery.SQL = "FROM (t_option_cable_cross AS tocc INNER JOIN m_option_cable_outtab_value AS mocov ON "
        FQuery.SQL = "tocc.tocc_cd = mocov.mocov_tocc_cd) INNER JOIN m_option_value_master AS movm ON "
        FQuery.SQL = "mocov.mocov_movm_cd = movm.movm_cd "
        FQuery.SQL = "WHERE tocc_msv_cd=? AND tocc_mocl_cd=? AND tocc_tosm_cd=? "
        FQuery.SetAdapter()
        ' OleDb binds ? placeholders by position, not by name. These three Add calls must stay in
        ' the order of the ? marks in the WHERE clause: motor, cable length, connector.
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_mocl_cd", OleDb.OleDbType.Integer).Value = tabMocl.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = tabToSM.ID
        FQuery.Open()
        For Index As Integer = 0 To FQuery.DataTable.Rows.Count - 1
            Dim PriceNumber As Integer
            Dim Disable As Boolean
            ' Only rows aimed at box 0 of the interface list or the power-box list are acted on.
            ' Other targets are ignored, and an empty list is left alone. Because of Option
            ' Compare Text, the target comparison ignores case.
            If FQuery.DataTable.Rows(Index).Item("target").ToString = "PanelInterface_GBox_0" AndAlso FInterfaceGroupBoxList.Count >= 1 Then
                'Interface01
                GBoxSelect = CType(FInterfaceGroupBoxList(0), TOptionSelectGroupBox)
                ' The old box's quantity index and Disable state are read before the box is
                ' disposed, because they decide below which quantity is remembered.
                PriceNumber = GBoxSelect.FComboBoxPriceNumber.SelectedIndex
                Disable = GBoxSelect.Disable
                ' Setting the quantity to 0 and calling SubTotalCalc before Dispose takes the old
                ' box's amount out of the subtotal before the replacement is created.
                GBoxSelect.FComboBoxPriceNumber.SelectedIndex = 0
                GBoxSelect.SubTotalCalc()
                GBoxSelect.Dispose()
                GBoxSelect = CreateGroupBoxValue(Index, 0, Me.PanelInterface)
                ' A remembered quantity (-1 means none) is restored only into a disabled
                ' replacement box, and only when FSetMotorFlag is off. ComboBoxOnChange is then
                ' called by hand so the box handles the index as it would a user change. Example:
                ' a disabled box at index 2 left FBackOuttabInterfaceQty = 2, so the next disabled
                ' box here is set back to 2.
                If FBackOuttabInterfaceQty <> -1 AndAlso GBoxSelect.Disable AndAlso FSetMotorFlag = False Then
                    GBoxSelect.DefaultCheck = FBackOuttabInterfaceQty
                    GBoxSelect.FComboBoxPriceNumber.SelectedIndex = FBackOuttabInterfaceQty
                    GBoxSelect.ComboBoxOnChange(Nothing, New EventArgs)
                End If
                FInterfaceGroupBoxList(0) = GBoxSelect
                ' With FSetMotorFlag on, the new box's DefaultCheck becomes the remembered
                ' quantity. Otherwise the quantity is saved only if the replaced box was disabled;
                ' an enabled box leaves the saved value unchanged.
                If FSetMotorFlag Then
                    FBackOuttabInterfaceQty = GBoxSelect.DefaultCheck
                ElseIf Disable Then
                    FBackOuttabInterfaceQty = PriceNumber
                End If
            ElseIf FQuery.DataTable.Rows(Index).Item("target").ToString = "PanelPowerBox_GBox_0" AndAlso FPowerBoxGroupBoxList.Count >= 1 Then
                'Powerbox
                GBoxSelect = CType(FPowerBoxGroupBoxList(0), TOptionSelectGroupBox)
                PriceNumber = GBoxSelect.FComboBoxPriceNumber.SelectedIndex
                Disable = GBoxSelect.Disable
                GBoxSelect.FComboBoxPriceNumber.SelectedIndex = 0
                GBoxSelect.SubTotalCalc()
                GBoxSelect.Dispose()
                GBoxSelect = CreateGroupBoxValue(Index, 0, Me.PanelPowerBox)
                ' The same restore rule as for the interface box, using FBackPowerBoxQty.
                If FBackPowerBoxQty <> -1 AndAlso GBoxSelect.Disable AndAlso FSetMotorFlag = False Then
                    GBoxSelect.DefaultCheck = FBackPowerBoxQty
                    GBoxSelect.FComboBoxPriceNumber.SelectedIndex = FBackPowerBoxQty
                    GBoxSelect.ComboBoxOnChange(Nothing, New EventArgs)
                End If
                FPowerBoxGroupBoxList(0) = GBoxSelect
                If FSetMotorFlag Then
                    FBackPowerBoxQty = GBoxSelect.DefaultCheck
                ElseIf Disable Then
                    FBackPowerBoxQty = PriceNumber
                End If
            End If
        Next
        ' Clearing FQuery here leaves no outtab rows behind for the next caller.
        FQuery.DatasetClear()
        FQuery.SQLClear()
    End Sub
#End Region

#Region "Battery Folder"
    Private Sub CheckBoxBatteryFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxBatteryFolder.CheckedChanged
        ' A call with Nothing as sender does nothing. ComboBoxCableConectorChange passes Me, so
        ' the battery refresh runs after a connector change.
        If sender Is Nothing Then Exit Sub
        ' WakeUp sits in Finally, so PanelCable is woken even when an exception occurs. The
        ' exception is shown in a message box rather than rethrown.
        Sleep(PanelCable)
        Try
            If Me.CheckBoxBatteryFolder.Checked = True Then
                CheckBoxBatteryFolderClickEnabled()
            Else

                CheckBoxBatteryFolderClickDisabled()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.CheckBoxBatteryFolderClick")
        Finally
            WakeUp(PanelCable)
        End Try
    End Sub

    Private Sub CheckBoxBatteryFolderClickEnabled()
        ' With the folder on, an A6 motor shows only the Abs encoder-cable label at Left 590, and
        ' any other motor shows neither label. String.Contains is an ordinal, case-sensitive test,
        ' and Option Compare Text does not affect it.
        If Motor.FunctionValue.Contains("A6") Then
            Me.LabelEncoderCableAbs.Left = 590
            Me.LabelEncoderCableInc.Left = 590
            Me.LabelEncoderCableAbs.Visible = True
            Me.LabelEncoderCableInc.Visible = False
        Else
            Me.LabelEncoderCableAbs.Visible = False
            Me.LabelEncoderCableInc.Visible = False
        End If
        'バッテリーフォルダーがオンになった場合
        'リード線に絡むコンボボックスの更新(変更)を行う
        'バッテリーケーブルを選択状態に
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = "mocxv_target_cd AS target, mocxv_default_check AS default_check, mocxv_disable AS disable "
        FQuery.SQL = "FROM m_option_cable_exchange_value AS mocxv INNER JOIN m_option_value_master AS movm "
        FQuery.SQL = "ON mocxv.mocxv_movm_cd = movm.movm_cd WHERE mocxv_toxs_cd=?"
        FQuery.SetAdapter()
        ' Exchange rows are selected by the battery folder's ID alone, so the connector choice
        ' does not narrow them here.
        FQuery.SetParam.SelectCommand.Parameters.Add("@mocxv_toxs_cd", OleDb.OleDbType.Integer).Value = FBatteryFolder.ID
        FQuery.Open()
        '                      ↓現在どのコネクタが選択されているのか
        Dim CableIndex As Integer = 0
        ' Every battery box is first zeroed, has its change logic run and is disabled. Boxes with
        ' no matching row below therefore end up empty and locked.
        For Idx As Integer = 0 To Me.FBatteryGroupBoxList.Count - 1
            Dim GBSlctTmpBatt As TOptionSelectGroupBox = Me.FBatteryGroupBoxList(Idx)
            GBSlctTmpBatt.IsBattery = False
            GBSlctTmpBatt.FComboBoxPriceNumber.SelectedIndex = 0
            GBSlctTmpBatt.ComboBoxOnChange(Nothing, New System.EventArgs)
            GBSlctTmpBatt.ChangeEnabled(False)
            Me.FBatteryGroupBoxList(Idx) = GBSlctTmpBatt
        Next
        Dim FToSM As DictionaryEntry = Me.ComboBoxCableConector.Items(Me.ComboBoxCableConector.SelectedIndex)
        Dim TabToSM As TOptionSelectValue = TryCast(FToSM.Value, TOptionSelectValue)
        CableIndex = 0
        ' A cable row replaces cable box 0 after its subtotal is zeroed. Battery rows go to
        ' battery boxes in row order: the first to box 0, the next to box 1, and so on.
        ' default_check sets the quantity index, and disable locks the box. The battery list must
        ' hold at least as many boxes as there are battery rows.
        For Index As Integer = 0 To FQuery.DataTable.Rows.Count - 1
            If FQuery.DataTable.Rows(Index).Item("target").ToString = "PanelCable_GBox_0" And Me.FCableGroupBoxList.Count >= 1 Then
                Dim GBSlct As TOptionSelectGroupBox = Me.FCableGroupBoxList(0)
                GBSlct.FComboBoxPriceNumber.SelectedIndex = 0
                GBSlct.SubTotalCalc()
                GBSlct.Dispose()
                Me.FCableGroupBoxList.Item(0) = CreateGroupBoxValue(Index, 0, Me.PanelCable)
            ElseIf FQuery.DataTable.Rows(Index).Item("target").ToString = "PanelBattery_GBox_0" And Me.FBatteryGroupBoxList.Count >= 1 Then
                Dim GBSlct As TOptionSelectGroupBox = CType(Me.FBatteryGroupBoxList(CableIndex), TOptionSelectGroupBox)
                GBSlct.FComboBoxPriceNumber.SelectedIndex = CType(FQuery.DataTable.Rows(Index).Item("default_check"), Integer)
                GBSlct.ComboBoxOnChange(Nothing, New EventArgs)
                If CType(FQuery.DataTable.Rows(Index).Item("disable"), Boolean) Then
                    GBSlct.ChangeEnabled(False)
                Else
                    GBSlct.ChangeEnabled(True)
                End If
                FBatteryGroupBoxList(CableIndex) = GBSlct
                CableIndex += 1
            End If
        Next
    End Sub

    Private Sub CheckBoxBatteryFolderClickDisabled()
        '点燈チェックがゼロになった場合
        '【初】「現在コネクタの種類」と「選択されているコネクタ内容」を所得
        'リードケーブル、コネクタのコンボボックス内容を再度構築】
        '構築結果がコネクタの時は バッテリーケーブル、バッテリーコネクタを削除する
        '構築結果がケーブルの時は バッテリーケーブルを有効にする
        If Me.ComboBoxCableConector.SelectedIndex = -1 Then Exit Sub
        Dim FToSM As DictionaryEntry = Me.ComboBoxCableConector.Items(Me.ComboBoxCableConector.SelectedIndex)
        Dim TabToSM As TOptionSelectValue = TryCast(FToSM.Value, TOptionSelectValue)
        ' For an A6 motor with the folder off, the Inc label is shown instead of Abs. If the
        ' connector's name contains any of the three listed terms (checked case-sensitively), both
        ' labels are hidden.
        If Motor.FunctionValue.Contains("A6") Then
            Me.LabelEncoderCableAbs.Left = 590
            Me.LabelEncoderCableInc.Left = 590
            Me.LabelEncoderCableAbs.Visible = False
            Me.LabelEncoderCableInc.Visible = True
            If TabToSM.Name.Contains("コネクタ") Or TabToSM.Name.Contains("Connector") Or TabToSM.Name.Contains("连接器") Then
                Me.LabelEncoderCableInc.Visible = False
            End If
        Else
            Me.LabelEncoderCableAbs.Visible = False
            Me.LabelEncoderCableInc.Visible = False
        End If

        ' Cable box 0 is rebuilt from row 0 of the cable-value query, which SetGroupBoxCableSql
        ' orders by mocv_cd. If the query returns no rows, the existing box is kept. The
        ' cable-length combo must have a selection here.
        If Me.FCableGroupBoxList.Count >= 1 Then
            Dim CableKey As DictionaryEntry = Me.ComboBoxCableLength.Items(Me.ComboBoxCableLength.SelectedIndex)
            Dim TabCable As TOptionSelectValue = TryCast(CableKey.Value, TOptionSelectValue)
            SetGroupBoxCableSql(TabCable.ID, TabToSM.ID)
            If FQuery.DataTable.Rows.Count > 0 Then
                Dim GBSlct As TOptionSelectGroupBox = CType(Me.FCableGroupBoxList(0), TOptionSelectGroupBox)
                GBSlct.FComboBoxPriceNumber.SelectedIndex = 0
                GBSlct.SubTotalCalc()
                GBSlct.Dispose()
                Me.FCableGroupBoxList(0) = CreateGroupBoxValue(0, 0, Me.PanelCable)
            End If
        End If

        If Me.FBatteryGroupBoxList.Count >= 1 Then
            'バッテリーケーブル
            'バッテリーコネクタ
            'の選択内容を整理する。
            'また選択されているリードケーブル及びリードコネクタ(中間コネクタ)についても
            '現在選択されているコネクタ(出力軸・フレームにより要素の持ち方が異なる)
            'によって追加出力を行う。
            FQuery.DatasetClear()
            FQuery.SQLClear()
            FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
            FQuery.SQL = "movm_message AS print_message, "
            FQuery.SQL = "mocxv_target_cd AS target, mocxv_default_check AS default_check, mocxv_disable AS disable "
            FQuery.SQL = "FROM m_option_cable_exchange_value AS mocxv INNER JOIN m_option_value_master AS movm "
            FQuery.SQL = "ON mocxv.mocxv_movm_cd = movm.movm_cd WHERE mocxv_toxs_cd=? AND mocxv_target_cd='PanelBattery_GBox_0'"
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@mocxv_toxs_cd", OleDb.OleDbType.Integer).Value = FBatteryFolder.ID
            FQuery.Open()

            ' All battery boxes are reset before the connector test. For a connector not in the
            ' list below, they stay at zero and disabled.
            For Idx As Integer = 0 To Me.FBatteryGroupBoxList.Count - 1
                Dim GBSlct As TOptionSelectGroupBox = Me.FBatteryGroupBoxList(Idx)
                GBSlct.IsBattery = False
                GBSlct.FComboBoxPriceNumber.SelectedIndex = 0
                GBSlct.ComboBoxOnChange(Nothing, New System.EventArgs)
                GBSlct.ChangeEnabled(False)
                Me.FBatteryGroupBoxList(Idx) = GBSlct
            Next

            ' Only a connector whose ID is one of these seventeen values gets its battery boxes
            ' set from the query rows. For any other ID the method ends here.
            If (TabToSM.ID = 3 Or TabToSM.ID = 16 Or TabToSM.ID = 20 Or TabToSM.ID = 26 Or TabToSM.ID = 31 Or TabToSM.ID = 36 Or TabToSM.ID = 37 Or TabToSM.ID = 38 Or TabToSM.ID = 39 Or TabToSM.ID = 40 Or TabToSM.ID = 42 Or TabToSM.ID = 44 Or TabToSM.ID = 45 Or TabToSM.ID = 49 Or TabToSM.ID = 50 Or TabToSM.ID = 51 Or TabToSM.ID = 54) = False Then Exit Sub
            ' Row Index is applied to battery box Index, so the row count must not exceed the
            ' number of battery boxes. default_check picks the quantity, and disable decides
            ' whether the user can change it.
            For Index As Integer = 0 To FQuery.DataTable.Rows.Count - 1
                If Me.FBatteryGroupBoxList.Count >= 1 Then
                    Dim GBSlct As TOptionSelectGroupBox = CType(Me.FBatteryGroupBoxList(Index), TOptionSelectGroupBox)
                    GBSlct.FComboBoxPriceNumber.SelectedIndex = CType(FQuery.DataTable.Rows(Index).Item("default_check"), Integer)
                    GBSlct.ComboBoxOnChange(Nothing, New EventArgs)
                    If CType(FQuery.DataTable.Rows(Index).Item("disable"), Boolean) Then
                        GBSlct.ChangeEnabled(False)
                    Else
                        GBSlct.ChangeEnabled(True)
                    End If
                    FBatteryGroupBoxList(Index) = GBSlct
                End If
            Next
        End If
    End Sub
#End Region

#Region "Cable Option"
    Private Sub ComboBoxCableConectorChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCableConector.SelectionChangeCommitted
        Sleep(PanelCable)
        Try
            FBatteryFolder.DefaultCheck = Me.CheckBoxBatteryFolder.Checked
            ' Cable boxes are cleared before the early exit, so with no cable lengths the panel is
            ' left with no cable boxes. WakeUp still runs through Finally.
            ClearGroupBoxList(FCableGroupBoxList)
            If Me.ComboBoxCableLength.Items.Count = 0 Then Exit Sub

            ' The old length index is kept across the rebuild of the length list and restored only
            ' if it is still in range. Example: with index 3 and a rebuilt list of two items, 2 -
            ' 1 >= 3 fails, so whatever selection SetComboBoxValue left stays.
            Dim CableLength As Integer = Me.ComboBoxCableLength.SelectedIndex
            ClearComboBox(ComboBoxCableLength)
            SetComboBoxCableLengthSql()
            SetComboBoxValue(ComboBoxCableLength)

            If Me.ComboBoxCableLength.Items.Count - 1 >= CableLength Then
                Me.ComboBoxCableLength.SelectedIndex = CableLength
            End If

            ' Both combo boxes need a selection here. SetGroupBoxCableSql fills FQuery, and
            ' SetGroupBoxValue turns those rows into the cable boxes, so these two calls must stay
            ' in this order.
            Dim CableKey As DictionaryEntry = Me.ComboBoxCableLength.Items(Me.ComboBoxCableLength.SelectedIndex)
            Dim TabCableValue As TOptionSelectValue = TryCast(CableKey.Value, TOptionSelectValue)
            Dim CtrKey As DictionaryEntry = Me.ComboBoxCableConector.Items(Me.ComboBoxCableConector.SelectedIndex)
            Dim TabCtrValue As TOptionSelectValue = TryCast(CtrKey.Value, TOptionSelectValue)

            SetGroupBoxCableSql(TabCableValue.ID, TabCtrValue.ID)
            SetGroupBoxValue(Me.PanelCable, Me.FCableGroupBoxList)
            SetComboBoxAlert(Me.ComboBoxCableConector)
            ' The second interface box is switched for the new connector ID and the cable combo
            ' boxes are adjusted. The battery-folder handler is then run with Me as sender, so its
            ' Nothing guard lets it through.
            ChangeInterfaceGroupBoxEnabled(TabCtrValue.ID)
            ChangePanelCableComboBox()
            CheckBoxBatteryFolderClick(Me, New EventArgs)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxCableConectorChange")
        Finally
            WakeUp(PanelCable)
        End Try

    End Sub

#End Region

#Region "Setter Cable Option"
    Private Sub ComboBoxSetterCableConectorChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSetterCableConector.SelectionChangeCommitted
        Sleep(PanelSetterCable)
        Try
            ClearGroupBoxList(FSetterCableGroupBoxList)
            If Me.ComboBoxSetterCableLength.Items.Count = 0 Then Exit Sub

            ' The previous length index is restored only when it still fits the rebuilt list.
            Dim CableLength As Integer = Me.ComboBoxSetterCableLength.SelectedIndex
            ClearComboBox(ComboBoxSetterCableLength)
            SetComboBoxCableLengthSqlSetter()
            SetComboBoxValue(ComboBoxSetterCableLength)

            If Me.ComboBoxSetterCableLength.Items.Count - 1 >= CableLength Then
                ' The length handler is detached while the index is set from code, so
                ' ComboBoxSetterCableLengthChange does not run for it. It is attached again
                ' afterwards.
                RemoveHandler ComboBoxSetterCableLength.SelectionChangeCommitted, AddressOf ComboBoxSetterCableLengthChange

                Me.ComboBoxSetterCableLength.SelectedIndex = CableLength

                AddHandler ComboBoxSetterCableLength.SelectionChangeCommitted, AddressOf ComboBoxSetterCableLengthChange
            End If

            Dim CableKey As DictionaryEntry = Me.ComboBoxSetterCableLength.Items(Me.ComboBoxSetterCableLength.SelectedIndex)
            Dim TabCableValue As TOptionSelectValue = TryCast(CableKey.Value, TOptionSelectValue)
            Dim CtrKey As DictionaryEntry = Me.ComboBoxSetterCableConector.Items(Me.ComboBoxSetterCableConector.SelectedIndex)
            Dim TabCtrValue As TOptionSelectValue = TryCast(CtrKey.Value, TOptionSelectValue)

            ClearGroupBoxList(FSetterCableGroupBoxList)
            ' SetGroupBoxCableSqlSetter fills FQuery, and SetGroupBoxValue builds the setter boxes
            ' from those rows, so the two calls keep this order.
            SetGroupBoxCableSqlSetter(TabCableValue.ID, TabCtrValue.ID)
            SetGroupBoxValue(Me.PanelSetterCable, Me.FSetterCableGroupBoxList)
            SetComboBoxAlert(Me.ComboBoxSetterCableConector)

            ' A brushless motor with connector ID 3 locks the length combo; every other case
            ' unlocks it.
            If Me.Motor.IsBrushless And TabCtrValue.ID = 3 Then
                Me.ComboBoxSetterCableLength.Enabled = False
            Else
                Me.ComboBoxSetterCableLength.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxCableConectorChange")
        Finally
            WakeUp(PanelSetterCable)
        End Try
    End Sub
#End Region

#Region "Setter B Cable Option"
    ''' <summary>
    ''' Follows the same steps as the setter-cable handler for the B set of controls, and also
    ''' decides whether the RJ45 group is shown.
    ''' </summary>
    Private Sub ComboBoxSetterBCableConectorChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSetterBCableConector.SelectionChangeCommitted
        Sleep(PanelSetterBCable)
        Try
            ClearGroupBoxList(FSetterBCableGroupBoxList)
            If Me.ComboBoxSetterBCableLength.Items.Count = 0 Then Exit Sub

            Dim CableLength As Integer = Me.ComboBoxSetterBCableLength.SelectedIndex
            ClearComboBox(ComboBoxSetterBCableLength)
            SetComboBoxCableLengthSqlSetterB()
            SetComboBoxValue(ComboBoxSetterBCableLength)

            If Me.ComboBoxSetterBCableLength.Items.Count - 1 >= CableLength Then
                ' Detached for the same reason as in the setter handler: restoring the index from
                ' code does not run ComboBoxSetterBCableLengthChange.
                RemoveHandler ComboBoxSetterBCableLength.SelectionChangeCommitted, AddressOf ComboBoxSetterBCableLengthChange

                Me.ComboBoxSetterBCableLength.SelectedIndex = CableLength

                AddHandler ComboBoxSetterBCableLength.SelectionChangeCommitted, AddressOf ComboBoxSetterBCableLengthChange
            End If

            Dim CableKey As DictionaryEntry = Me.ComboBoxSetterBCableLength.Items(Me.ComboBoxSetterBCableLength.SelectedIndex)
            Dim TabCableValue As TOptionSelectValue = TryCast(CableKey.Value, TOptionSelectValue)
            Dim CtrKey As DictionaryEntry = Me.ComboBoxSetterBCableConector.Items(Me.ComboBoxSetterBCableConector.SelectedIndex)
            Dim TabCtrValue As TOptionSelectValue = TryCast(CtrKey.Value, TOptionSelectValue)

            ClearGroupBoxList(FSetterBCableGroupBoxList)
            SetGroupBoxCableSqlSetterB(TabCableValue.ID, TabCtrValue.ID)
            SetGroupBoxValue(Me.PanelSetterBCable, Me.FSetterBCableGroupBoxList)

            SetComboBoxAlert(Me.ComboBoxSetterBCableConector)

            ' The RJ45 group is hidden first and shown only for a brushless motor with connector
            ' ID 3 whose FunctionValue contains GV, KV or GP. Example: a brushless "GV" motor with
            ' connector 3 gets a locked length combo and a visible RJ45 group. With connector 4
            ' the combo is unlocked and the group stays hidden.
            Me.GroupBoxRJ45.Visible = False
            If Me.Motor.IsBrushless And TabCtrValue.ID = 3 Then
                Me.ComboBoxSetterBCableLength.Enabled = False
                If (Not (Motor.FunctionValue.IndexOf("GV") = -1) Or Not (Motor.FunctionValue.IndexOf("KV") = -1) Or Not (Motor.FunctionValue.IndexOf("GP") = -1)) Then
                    Me.GroupBoxRJ45.Visible = True
                End If
            Else
                Me.ComboBoxSetterBCableLength.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxCableConectorChange")
        Finally
            WakeUp(PanelSetterBCable)
        End Try
    End Sub
#End Region

#Region "Interface Option"
    ''' <summary>
    ''' Enables or disables the second interface box by connector ID; with fewer than two boxes
    ''' there is nothing to change. ID 16 restores FBackInterfaceQty as both selection and
    ''' DefaultCheck, then enables the box. Example: the user sets quantity 2 and switches to
    ''' connector 5, so 2 is saved and the box zeroed. Switching back to 16 shows 2 again.
    ''' </summary>
    Private Sub ChangeInterfaceGroupBoxEnabled(ByVal ID As Integer)
        If Me.FInterfaceGroupBoxList.Count < 2 Then Exit Sub

        If ID = 16 Then
            'グループボックスが選択された場合、それまで無効になっていたIntga I/Fを
            '有効にする。

            'グループボックスが２つ以上選択されるケースはあり得ない
            Dim InterfaceQty As TOptionSelectGroupBox = CType(Me.FInterfaceGroupBoxList(1), TOptionSelectGroupBox)
            InterfaceQty.FComboBoxPriceNumber.SelectedIndex = Me.FBackInterfaceQty
            InterfaceQty.DefaultCheck = Me.FBackInterfaceQty
            InterfaceQty.ChangeEnabled(True)
            ' ComboBoxOnChange runs last, after the index and the enabled state are set, so the
            ' box handles the final values.
            InterfaceQty.ComboBoxOnChange(Nothing, New EventArgs)
        Else
            'グループボックスのValueが 16以外の場合
            '選択されていたInterfaceQtyの数量を記録した後、選択を解除し 無効にする
            Dim InterfaceQty As TOptionSelectGroupBox = CType(Me.FInterfaceGroupBoxList(1), TOptionSelectGroupBox)
            ' The current quantity is saved before the box is zeroed, so selecting connector 16
            ' again can restore it. A box that is already disabled keeps the earlier saved value.
            If InterfaceQty.FComboBoxPriceNumber.Enabled Then
                Me.FBackInterfaceQty = InterfaceQty.FComboBoxPriceNumber.SelectedIndex
            End If
            ' Both SelectedIndex and DefaultCheck are zeroed, so the disabled box neither shows
            ' nor defaults to a quantity.
            InterfaceQty.FComboBoxPriceNumber.SelectedIndex = 0
            InterfaceQty.DefaultCheck = 0
            InterfaceQty.ChangeEnabled(False)
            InterfaceQty.ComboBoxOnChange(Nothing, New EventArgs)
        End If
    End Sub
#End Region

#Region "SET GroupBox Value"

    'GroupBoxのValue
    Private Sub SetGroupBoxSql(ByVal CTable As String, ByVal MTable As String, ByVal CC As String, ByVal MC As String, ByVal SelectID As Integer)
        ' Builds a motor-option query from the table names and alias prefixes passed in. CT and MT
        ' repeat the prefix as both alias and column prefix: with CC = "ab", CT is "ab.ab", so CT
        ' & "_msv_cd" reads "ab.ab_msv_cd". Names are spliced into the text, while the motor ID
        ' and SelectID are bound as parameters.
        Dim CT As String = CC & "." & CC
        Dim MT As String = MC & "." & MC
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = MC & "_default_check AS default_check, " & MC & "_disable AS disable "
        FQuery.SQL = "FROM "
        FQuery.SQL = "((t_motor_value AS msv INNER JOIN " & CTable & " AS " & CC & " ON msv.msv_cd = " & CT & "_msv_cd) "
        ' The master table's column MC_CC_cd links to the cross table's CC_cd. Example: with MC =
        ' "cd" and CC = "ab", the condition reads "ab.ab_cd = cd.cd_ab_cd".
        FQuery.SQL = "INNER JOIN " & MTable & " AS " & MC & " ON  " & CT & "_cd = " & MT & "_" & CC & "_cd) "
        FQuery.SQL = "INNER JOIN m_option_value_master AS movm ON movm.movm_cd = " & MT & "_movm_cd "
        FQuery.SQL = "WHERE msv_cd=? "
        ' SelectID 0 means no connector filter. In that case neither the AND clause nor its
        ' parameter is added, which keeps ? marks and parameters matched one to one.
        If SelectID <> 0 Then FQuery.SQL = "AND " & CC & "_tosm_cd=? "
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        If SelectID <> 0 Then FQuery.SetParam.SelectCommand.Parameters.Add("@" & CC & "_tosm_cd", OleDb.OleDbType.Integer).Value = SelectID
        FQuery.SQL = "ORDER BY " & MT & "_cd"
        FQuery.Open()
    End Sub

    'GroupBoxのValue
    Private Sub SetGroupBoxCableSql(ByVal MoclID As Integer, ByVal ToccID As Integer)
        ' Loads cable option values for the current motor, the cable length MoclID and the
        ' connector ToccID (matched to tocc_tosm_cd), ordered by mocv_cd. The rows stay in
        ' FQuery.DataTable, and callers read them before running another query.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = "mocv_default_check AS default_check, mocv_disable AS disable "
        FQuery.SQL = "FROM "
        FQuery.SQL = "(((t_motor_value AS msv INNER JOIN t_option_cable_cross AS tocc ON msv.msv_cd = tocc.tocc_msv_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_length AS mocl ON mocl.mocl_cd = tocc.tocc_mocl_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_value AS mocv ON tocc.tocc_cd = mocv.mocv_tocc_cd) "
        FQuery.SQL = "INNER JOIN m_option_value_master AS movm ON movm.movm_cd = mocv.mocv_movm_cd "
        FQuery.SQL = "WHERE msv_cd=? AND mocl_cd=? AND tocc_tosm_cd=? ORDER BY mocv_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@mocl_cd", OleDb.OleDbType.Integer).Value = MoclID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ToccID
        FQuery.Open()
    End Sub

    'GroupBoxのValue
    'IsSetter = Trueの時のケーブル
    Private Sub SetGroupBoxCableSqlSetter(ByVal MoclID As Integer, ByVal ToccID As Integer)
        ' Uses the same query shape and parameter order as SetGroupBoxCableSql, but against the
        ' setter cross and value tables. The tocc and mocv aliases are kept, so the selected
        ' columns have the same names.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = "mocv_default_check AS default_check, mocv_disable AS disable "
        FQuery.SQL = "FROM "
        FQuery.SQL = "(((t_motor_value AS msv INNER JOIN t_option_cable_cross_setter AS tocc ON msv.msv_cd = tocc.tocc_msv_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_length AS mocl ON mocl.mocl_cd = tocc.tocc_mocl_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_value_setter AS mocv ON tocc.tocc_cd = mocv.mocv_tocc_cd) "
        FQuery.SQL = "INNER JOIN m_option_value_master AS movm ON movm.movm_cd = mocv.mocv_movm_cd "
        FQuery.SQL = "WHERE msv_cd=? AND mocl_cd=? AND tocc_tosm_cd=? ORDER BY mocv_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@mocl_cd", OleDb.OleDbType.Integer).Value = MoclID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ToccID
        FQuery.Open()
    End Sub

#End Region
End Class
