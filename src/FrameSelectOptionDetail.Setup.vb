Option Compare Text

Partial Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    Private TabSheetCable_Brushless As String = ""
    Private TabSheetInterface_Brushless As String = ""

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '　関数名    ：SetGroupBoxCableSqlSetterB
    '　機能      ：モータIDとケーブル長IDのコネクターに対する数量のSQL
    '　            クエリのデータセットを取得
    '　返り値    ：
    '　機能説明  ：
    '　備考      ：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub SetGroupBoxCableSqlSetterB(ByVal MoclID As Integer, ByVal ToccID As Integer)
        ''SQLのクリア
        FQuery.DatasetClear()
        ' Both the dataset and the statement are cleared first, so nothing from the previous query
        ' on the shared FQuery carries into this one.
        FQuery.SQLClear()

        ''SQL設定
        FQuery.SQL = "SELECT movm_cd AS cd, movm_title AS title, movm_name AS name, movm_price AS price, "
        ' The statement is assigned piece by piece, in order. The aliases cd, title, name, price,
        ' print_message, default_check and disable are the column names CreateGroupBoxValue reads
        ' from each row, so they must keep these names.
        FQuery.SQL = "movm_message AS print_message, "
        FQuery.SQL = "mocv_default_check AS default_check, mocv_disable AS disable "
        FQuery.SQL = "FROM "
        ' The joins run from motor to the setter B cross table, then to cable length, the setter B
        ' value table and the option value master. Each row is one option value attached to one
        ' cross entry.
        FQuery.SQL = "(((t_motor_value AS msv INNER JOIN t_option_cable_cross_setterB AS tocc ON msv.msv_cd = tocc.tocc_msv_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_length AS mocl ON mocl.mocl_cd = tocc.tocc_mocl_cd) "
        FQuery.SQL = "INNER JOIN m_option_cable_value_setterB AS mocv ON tocc.tocc_cd = mocv.mocv_tocc_cd) "
        FQuery.SQL = "INNER JOIN m_option_value_master AS movm ON movm.movm_cd = mocv.mocv_movm_cd "
        ' Rows come back in mocl_cd order. That order becomes the order of the group boxes, so it
        ' decides which six land on the first panel.
        FQuery.SQL = "WHERE msv_cd=? AND mocl_cd=? AND tocc_tosm_cd=? ORDER BY mocv_cd"
        FQuery.SetAdapter()
        ' OleDb binds ? markers by position, not by name. These three Adds must stay in the WHERE
        ' clause order: motor, length, connector.
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@mocl_cd", OleDb.OleDbType.Integer).Value = MoclID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ToccID

        ''SQLクエリ実行
        FQuery.Open()

    End Sub


    ''' <summary>
    ''' Fills the option combos for the current FMotor. Every step runs one query on the shared
    ''' FQuery and reads it into a combo before the next query starts, so the pairs of calls below
    ''' must stay together and in this order.
    ''' </summary>
    Private Sub CreateAllComboBox()
        ''ComboBoxBegininUpdate
        ComboBoxCableLength.BeginUpdate()
        ' BeginUpdate stops repainting while items are added. EndUpdate in the Finally block below
        ' undoes it for the same eight combos. The setter cable combos are filled without it.
        ComboBoxCableConector.BeginUpdate()

        ComboBoxInterface.BeginUpdate()
        ComboBoxManual.BeginUpdate()

        ComboBoxSoftware.BeginUpdate()

        ComboBoxRS232C.BeginUpdate()

        ComboBoxRS485.BeginUpdate()

        ComboBoxRJ45.BeginUpdate()

        Try
            ''ケーブルE
            SetComboBoxSql("t_option_cable_cross", "tocc")
            ' The connector combo is filled first. SetComboBoxValue selects its first entry, and
            ' the length query on the next line reads that selection through SelectedIndex.
            SetComboBoxValue(ComboBoxCableConector)

            ''ケーブルC
            SetComboBoxCableLengthSql()
            ' After this step both the length and the connector have a selection, which
            ' SetCheckBoxBatteryFolder needs because it indexes both combos.
            SetComboBoxValue(ComboBoxCableLength)

            ''バッテリーフォルダ
            SetCheckBoxBatteryFolder()

            ''インターフェース
            SetComboBoxSql("t_option_interface_select", "tois")
            ' SetComboBoxValue also runs SetComboBoxAlert for the entry it selects. Whichever
            ' combo first shows a non-empty alert claims the alert label.
            SetComboBoxValue(ComboBoxInterface)

            ''マニュアル
            SetComboBoxSql("t_option_manual_select", "toms")
            SetComboBoxValue(ComboBoxManual)

            ''ソフトウェア
            SetComboBoxSql("t_option_software_select", "toss")
            SetComboBoxValue(ComboBoxSoftware)

            ''RS232C
            SetComboBoxSql("t_option_rs232c_select", "to2s")
            SetComboBoxValue(ComboBoxRS232C)

            ''RS485
            SetComboBoxSql("t_option_rs485_select", "to4s")
            SetComboBoxValue(ComboBoxRS485)

            ' RJ45 and the two setter cable pairs are queried only for brushless motors. For other
            ' motors this method leaves those combos as they are.
            If Motor.IsBrushless = True Then
                ' The three IndexOf tests are joined with Or and compared with False. The block
                ' runs when FunctionValue contains GV, KV or GP at any position.
                If ((Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Or (Motor.FunctionValue.IndexOf("GP") <> -1)) <> False Then
                    ''RJ45
                    SetComboBoxSql("t_option_rj45_select", "to4s")
                    SetComboBoxValue(ComboBoxRJ45)
                End If

                ''セッタケーブルE
                SetComboBoxSql("t_option_cable_cross_setter", "tocc")
                SetComboBoxValue(ComboBoxSetterCableConector)

                ' SetComboBoxCableLengthSqlSetter indexes the setter connector combo by
                ' SelectedIndex. That index stays -1 when the connector list came back empty, so
                ' the length combo is loaded only when at least one connector exists.
                If ComboBoxSetterCableConector.Items.Count() <> 0 Then
                    ''セッタケーブルC
                    SetComboBoxCableLengthSqlSetter()
                    SetComboBoxValue(ComboBoxSetterCableLength)
                End If

                ''セッタBケーブルE
                SetComboBoxSql("t_option_cable_cross_setterB", "tocc")
                SetComboBoxValue(ComboBoxSetterBCableConector)

                ' Uses the same guard for the setter B pair: no connectors means no length query.
                If ComboBoxSetterBCableConector.Items.Count() <> 0 Then
                    ''セッタBケーブルC
                    SetComboBoxCableLengthSqlSetterB()
                    SetComboBoxValue(ComboBoxSetterBCableLength)
                End If
            End If
        Catch ex As Exception
            ' An exception stops the loads that remain. Later combos keep their previous items,
            ' and the message names this method.
            MessageBox.Show(ex.Message, "UnitFrameselectOptionDetail.vb: FrameselectOptionDetail.CreateAllComboBox")
        Finally
            ''ComboBoxEndinUpdate
            ComboBoxCableLength.EndUpdate()
            ComboBoxCableConector.EndUpdate()

            ComboBoxInterface.EndUpdate()
            ComboBoxManual.EndUpdate()

            ComboBoxSoftware.EndUpdate()

            ComboBoxRS232C.EndUpdate()

            ComboBoxRS485.EndUpdate()

            ComboBoxRJ45.EndUpdate()
        End Try
    End Sub


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '　関数名    ：SetCheckBoxBatteryFolder
    '　機能      ：モータIDとケーブル長IDのコネクターに対するバッテリーフォルダ名の
    '　            データベースクエリを実行する
    '　返り値    ：
    '　機能説明  ：
    '　備考      ：
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub SetCheckBoxBatteryFolder()
        ''バッテリーフォルダ
        Dim PairObjectB As DictionaryEntry
        Dim ObjectB As TOptionSelectValue = Nothing
        PairObjectB = New DictionaryEntry
        ' Both selections are read before the Try. If the length or connector combo is empty, the
        ' index error goes to the caller instead of the message box below.
        PairObjectB = CType(ComboBoxCableLength.Items(ComboBoxCableLength.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObjectB) = False Then
            ObjectB = TryCast(PairObjectB.Value, TOptionSelectValue)
        End If

        ''ケーブルE
        Dim PairObjectE As DictionaryEntry
        Dim ObjectE As TOptionSelectValue = Nothing
        PairObjectE = New DictionaryEntry
        PairObjectE = CType(ComboBoxCableConector.Items(ComboBoxCableConector.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObjectE) = False Then
            ObjectE = TryCast(PairObjectE.Value, TOptionSelectValue)
        End If

        Try
            ''SQLのクリア
            FQuery.DatasetClear()
            FQuery.SQLClear()

            ''SQL設定
            FQuery.SQL = "SELECT tocxs_cd AS cd, tocxs_default_check AS default_check, tocxs_disable AS disable, "
            FQuery.SQL = "tosm_name AS name, tosm_alert AS alert, tosm_alert_color AS alert_color "
            FQuery.SQL = "FROM (t_option_cable_cross AS tocc INNER JOIN t_option_cable_exchange_select AS tocxs ON "
            FQuery.SQL = "tocc.tocc_cd = tocxs.tocxs_tocc_cd) INNER JOIN t_option_select_master AS tosm ON "
            FQuery.SQL = "tocxs.tocxs_tosm_cd = tosm.tosm_cd "
            FQuery.SQL = "WHERE tocc_msv_cd=? AND tocc_mocl_cd=? AND tocc_tosm_cd=?"
            FQuery.SetAdapter()
            ' These positional parameters follow the WHERE order: motor ID, then length ID, then
            ' connector ID.
            FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
            FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_mocl_cd", OleDb.OleDbType.Integer).Value = ObjectB.ID
            FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ObjectE.ID

            ''SQLクエリ実行
            FQuery.Open()

            ''バッテリーフォルダ名の設定
            FBatteryFolder.ID = CInt(FQuery.DataTable.Rows(0).Item("cd"))
            ' Only the first row is read. If no row matches, Rows(0) throws, the Catch reports it
            ' and the checkbox keeps its previous state.
            FBatteryFolder.Name = FQuery.DataTable.Rows(0).Item("name").ToString
            FBatteryFolder.Alert = FQuery.DataTable.Rows(0).Item("alert").ToString
            FBatteryFolder.AlertColor = StrToColor(FQuery.DataTable.Rows(0).Item("alert_color").ToString)
            ' default_check counts as checked when CBool gives True, or when the column's integer
            ' value is 1.
            FBatteryFolder.DefaultCheck = CBool(FQuery.DataTable.Rows(0).Item("default_check"))
            If FBatteryFolder.DefaultCheck = False Then
                If CType(FQuery.DataTable.Rows(0).Item("default_check"), Integer) = 1 Then
                    FBatteryFolder.DefaultCheck = True
                End If
            End If
            ' Disable is the inverse of the column. A value of 1 gives False and any other value
            ' gives True. It then becomes the checkbox's Enabled state: disable 0 leaves the box
            ' enabled in the default alert color, and disable 1 turns it gray and disabled.
            If CType(FQuery.DataTable.Rows(0).Item("disable"), Integer) <> 1 Then
                FBatteryFolder.Disable = True
            Else
                FBatteryFolder.Disable = False
            End If

            Me.CheckBoxBatteryFolder.Text = FBatteryFolder.Name
            If FBatteryFolder.Disable = True Then
                Me.CheckBoxBatteryFolder.ForeColor = DEFAULT_ALERT_COLOR
            Else
                Me.CheckBoxBatteryFolder.ForeColor = DISABLED_COLOR
            End If
            Me.CheckBoxBatteryFolder.Checked = FBatteryFolder.DefaultCheck
            Me.CheckBoxBatteryFolder.Enabled = FBatteryFolder.Disable
            ' The folder's alert is shown only when the folder is checked by default, enabled and
            ' has text. FCurrentAlertComboBoxName then names the checkbox, so SetComboBoxAlert
            ' calls for the combos no longer take over the label.
            If FBatteryFolder.DefaultCheck = True Then
                If FBatteryFolder.Disable = True Then
                    If FBatteryFolder.Alert.Length > 0 Then
                        LabelAlertValue.Text = FBatteryFolder.Alert
                        LabelAlertValue.ForeColor = FBatteryFolder.AlertColor
                        FCurrentAlertComboBoxName = Me.CheckBoxBatteryFolder.Name
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.SetCheckBoxBatteryFolder")
        Finally
            ' The shared query is cleared whether or not the lookup succeeded, so the next caller
            ' starts from an empty statement.
            FQuery.DatasetClear()
            FQuery.SQLClear()
        End Try

    End Sub


    ''ケーブルサイドC用のSQL生成
    Private Sub SetComboBoxCableLengthSql()
        ''ケーブルE
        Dim PairObjectName As DictionaryEntry
        Dim ObjectE As TOptionSelectValue = Nothing
        PairObjectName = New DictionaryEntry
        ' The connector combo must already have a selection. Its entry's TOptionSelectValue ID is
        ' the connector filter for the lengths.
        PairObjectName = CType(ComboBoxCableConector.Items(ComboBoxCableConector.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObjectName) = False Then
            ObjectE = TryCast(PairObjectName.Value, TOptionSelectValue)
        End If

        ''SQLのクリア
        FQuery.DatasetClear()
        FQuery.SQLClear()

        ''SQL設定
        FQuery.SQL = "SELECT mocl_cd AS cd, mocl_name AS name, NULL AS alert, NULL AS alert_color "
        FQuery.SQL = "FROM t_motor_value AS msv INNER JOIN "
        FQuery.SQL = "(t_option_cable_cross AS tocc INNER JOIN m_option_cable_length AS mocl "
        FQuery.SQL = "ON tocc.tocc_mocl_cd = mocl.mocl_cd) ON msv.msv_cd = tocc.tocc_msv_cd "
        FQuery.SQL = "WHERE msv_cd=? AND tocc_tosm_cd=? "
        ' GROUP BY returns each cable length once, even when several cross entries share it, and
        ' sorts by mocl_cd.
        FQuery.SQL = "GROUP BY mocl_cd, mocl_name ORDER BY mocl_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ObjectE.ID

        ''SQLクエリ実行
        FQuery.Open()

    End Sub

    ''セッタケーブルサイドC用のSQL生成
    Private Sub SetComboBoxCableLengthSqlSetter()
        ''ケーブルE
        Dim PairObjectName As DictionaryEntry
        Dim ObjectE As TOptionSelectValue = Nothing
        PairObjectName = New DictionaryEntry
        ' This works like SetComboBoxCableLengthSql but reads the setter connector combo and the
        ' setter cross table. CreateAllComboBox calls it only when that combo has items.
        PairObjectName = CType(ComboBoxSetterCableConector.Items(ComboBoxSetterCableConector.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObjectName) = False Then
            ObjectE = TryCast(PairObjectName.Value, TOptionSelectValue)
        End If

        ''SQLのクリア
        FQuery.DatasetClear()
        FQuery.SQLClear()

        ''SQL設定
        FQuery.SQL = "SELECT mocl_cd AS cd, mocl_name AS name, NULL AS alert, NULL AS alert_color "
        FQuery.SQL = "FROM t_motor_value AS msv INNER JOIN "
        FQuery.SQL = "(t_option_cable_cross_setter AS tocc INNER JOIN m_option_cable_length AS mocl "
        FQuery.SQL = "ON tocc.tocc_mocl_cd = mocl.mocl_cd) ON msv.msv_cd = tocc.tocc_msv_cd "
        FQuery.SQL = "WHERE msv_cd=? AND tocc_tosm_cd=? "
        FQuery.SQL = "GROUP BY mocl_cd, mocl_name ORDER BY mocl_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ObjectE.ID

        ''SQLクエリ実行
        FQuery.Open()

    End Sub

    ''セッタBケーブルサイドC用のSQL生成
    Private Sub SetComboBoxCableLengthSqlSetterB()
        ''ケーブルE
        Dim PairObjectName As DictionaryEntry
        Dim ObjectE As TOptionSelectValue = Nothing
        PairObjectName = New DictionaryEntry
        ' The setter B variant reads its own connector combo and cross table, behind the same
        ' non-empty guard in CreateAllComboBox.
        PairObjectName = CType(ComboBoxSetterBCableConector.Items(ComboBoxSetterBCableConector.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObjectName) = False Then
            ObjectE = TryCast(PairObjectName.Value, TOptionSelectValue)
        End If

        ''SQLのクリア
        FQuery.DatasetClear()
        FQuery.SQLClear()

        ''SQL設定
        FQuery.SQL = "SELECT mocl_cd AS cd, mocl_name AS name, NULL AS alert, NULL AS alert_color "
        FQuery.SQL = "FROM t_motor_value AS msv INNER JOIN "
        FQuery.SQL = "(t_option_cable_cross_setterB AS tocc INNER JOIN m_option_cable_length AS mocl "
        FQuery.SQL = "ON tocc.tocc_mocl_cd = mocl.mocl_cd) ON msv.msv_cd = tocc.tocc_msv_cd "
        FQuery.SQL = "WHERE msv_cd=? AND tocc_tosm_cd=? "
        FQuery.SQL = "GROUP BY mocl_cd, mocl_name ORDER BY mocl_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID
        FQuery.SetParam.SelectCommand.Parameters.Add("@tocc_tosm_cd", OleDb.OleDbType.Integer).Value = ObjectE.ID

        ''SQLクエリ実行
        FQuery.Open()

    End Sub


    Private Sub SetComboBoxSql(ByVal TableName As String, ByVal ColumnName As String)
        ' ColumnName is the table alias, and ToccName doubles it so the column suffix can be
        ' appended. For example, ("t_option_interface_select", "tois") gives tois.tois, so the
        ' joins use tois.tois_tosm_cd and tois.tois_msv_cd.
        Dim ToccName As String = ColumnName + "." + ColumnName

        ''SQLのクリア
        FQuery.DatasetClear()
        FQuery.SQLClear()

        ''SQL設定
        FQuery.SQL = "SELECT tosm_cd AS cd, tosm_name AS name, "
        FQuery.SQL = "tosm_alert AS alert, tosm_alert_color AS alert_color "
        FQuery.SQL = "FROM t_motor_value AS msv INNER JOIN "
        ' TableName and ColumnName go into the statement as text. Only the motor ID is passed as a
        ' parameter.
        FQuery.SQL = "(" + TableName + " AS " + ColumnName + " INNER JOIN t_option_select_master AS tosm "
        FQuery.SQL = "ON " + ToccName + "_tosm_cd = tosm.tosm_cd) ON msv.msv_cd = " + ToccName + "_msv_cd "
        ' Grouping by every selected master column returns each option once per motor, even when
        ' the cross table links it more than once. Results are ordered by tosm_cd.
        FQuery.SQL = "WHERE msv_cd=? GROUP BY tosm_cd, tosm_name, "
        FQuery.SQL = "tosm_alert, tosm_alert_color ORDER BY tosm_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = FMotor.ID

        ''SQLクエリ実行
        FQuery.Open()

    End Sub

    ''' <summary>
    ''' Reads the rows of the most recently opened query into CBox. It must come right after the
    ''' matching Set...Sql call, because it clears the shared dataset when done.
    ''' </summary>
    Private Sub SetComboBoxValue(ByVal CBox As ComboBox)
        CBox.Items.Clear()

        ''オプションセレクト値（ID, Name）をコンボボックスに登録
        Dim OSVal As TOptionSelectValue
        Dim i As Integer
        For i = 0 To FQuery.DataTable.Rows.Count - 1
            OSVal = New TOptionSelectValue
            OSVal.ID = CType(FQuery.DataTable.Rows(i).Item("cd"), Integer)
            OSVal.Name = FQuery.DataTable.Rows(i).Item("name").ToString
            ' Each item is a DictionaryEntry whose Key is the display name and whose Value is the
            ' TOptionSelectValue. The change handlers read Value back with TryCast to get the ID.
            CBox.Items.Add(New DictionaryEntry(OSVal.Name, OSVal))
        Next
        CBox.DisplayMember = "Key"
        CBox.ValueMember = "Value"

        ''SQL設定クリア
        FQuery.DatasetClear()
        FQuery.SQLClear()
        ' An empty list leaves SelectedIndex at -1, which ComboBoxRS232CChange checks for. Setting
        ' SelectedIndex in code does not raise SelectionChangeCommitted, which the handlers listen
        ' to, so group boxes are built by calling those handlers directly.
        If CBox.Items.Count <> 0 Then
            CBox.SelectedIndex = 0
            SetComboBoxAlert(CBox)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for an empty combo. Otherwise it looks up the selected entry's alert in the
    ''' option select master.
    ''' </summary>
    Private Sub SetComboBoxAlert(ByVal CBox As ComboBox)
        If CBox.Items.Count = 0 Then
            Exit Sub
        End If

        ''CBoxのコンボエントリと値取得
        Dim PairObject As DictionaryEntry
        Dim Object1 As TOptionSelectValue = Nothing
        PairObject = New DictionaryEntry
        PairObject = CType(CBox.Items(CBox.SelectedIndex), DictionaryEntry)
        If IsNothing(PairObject) = False Then
            Object1 = TryCast(PairObject.Value, TOptionSelectValue)
        End If

        If IsNothing(Object1) = False Then
            ''SQLのクリア
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ''SQL設定
            FQuery.SQL = "SELECT tosm_cd AS cd, tosm_name AS name, tosm_alert AS alert, tosm_alert_color AS alert_color "
            FQuery.SQL = "FROM t_option_select_master WHERE tosm_cd=?"
            FQuery.SetAdapter()
            ' The ID is the selected entry's TOptionSelectValue ID. Only row 0 is read, so an ID
            ' missing from the master throws here.
            FQuery.SetParam.SelectCommand.Parameters.Add("@tosm_cd", OleDb.OleDbType.Integer).Value = Object1.ID

            ''SQLクエリ実行
            FQuery.Open()

            ''アラート値の設定
            If ((FCurrentAlertComboBoxName = CBox.Name) Or ((FQuery.DataTable.Rows(0).Item("alert").ToString.Length <> 0) AndAlso (FCurrentAlertComboBoxName.Length = 0))) Then
                LabelAlertValue.Text = FQuery.DataTable.Rows(0).Item("alert").ToString
                LabelAlertValue.ForeColor = StrToColor(FQuery.DataTable.Rows(0).Item("alert_color").ToString)
                FCurrentAlertComboBoxName = CBox.Name
            End If
        End If

    End Sub

    ''' <summary>
    ''' Matching is case-insensitive under Option Compare Text, so Red and RED also match. Any other
    ''' text falls back to DEFAULT_ALERT_COLOR.
    ''' </summary>
    Private Function StrToColor(ByVal Color As String) As Drawing.Color
        StrToColor = DEFAULT_ALERT_COLOR
        If (Color = "red") Then
            StrToColor = Drawing.Color.Red
        ElseIf (Color = "blue") Then
            StrToColor = Drawing.Color.Blue
        ElseIf (Color = "yellow") Then
            StrToColor = Drawing.Color.Yellow
        ElseIf (Color = "gray") Then
            StrToColor = Drawing.Color.Gray
        ElseIf (Color = "silver") Then
            StrToColor = Drawing.Color.Silver
        ElseIf (Color = "black") Then
            StrToColor = Drawing.Color.Black
        End If
    End Function


    ''' <summary>
    ''' InitializeComponent must run first so the designer controls, including
    ''' PageControlOptionSelect, exist before the TabPageManager is built around it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ''コントロール初期化
        FConnectImageForm = Nothing     ''接続図イメージはまだつくられていない

        ' Each group box list is created once here and then reused. ClearGroupBoxList and the
        ' change handlers only empty and refill these lists and expect them to be non-Nothing.
        FCableGroupBoxList = New System.Collections.Generic.List(Of Object)
        FInterfaceGroupBoxList = New System.Collections.Generic.List(Of Object)
        ''バッテリーフォルダのオプションセレクトコンボボックスのリストの作成
        FBatteryGroupBoxList = New System.Collections.Generic.List(Of Object)
        FManualGroupBoxList = New System.Collections.Generic.List(Of Object)
        FSoftwareGroupBoxList = New System.Collections.Generic.List(Of Object)
        FPowerBoxGroupBoxList = New System.Collections.Generic.List(Of Object)   ''x4028
        FRS232CGroupBoxList = New System.Collections.Generic.List(Of Object) ''x4035
        FRS485GroupBoxList = New System.Collections.Generic.List(Of Object)   ''x4036
        FEtcGroupBoxList = New System.Collections.Generic.List(Of Object)   ''x4036
        FRJ45GroupBoxList = New System.Collections.Generic.List(Of Object)   ''x4035
        ''ToolTipMotorType初期化
        FToolTipMotorType = New System.Windows.Forms.ToolTip
        ''セッタケーブルGroupBoxList初期化
        FSetterCableGroupBoxList = New System.Collections.Generic.List(Of Object)
        ''セッタBケーブルGroupBoxList初期化
        FSetterBCableGroupBoxList = New System.Collections.Generic.List(Of Object)

        ''TabPageManagerの生成
        _tabPageManager = New TabPageManager(PageControlOptionSelect)
    End Sub

    ''' <summary>
    ''' Sets up control text, price settings and the quantity combos through the shared Query. It
    ''' stores Query in FQuery, and every later query in this control uses it.
    ''' </summary>
    Public Overloads Sub Load_(ByVal Query As TADOQuery)
        ' Only the English path moves controls. The Japanese path keeps the designer layout.
        Select Case Utility.TUserLanguage.UserLanguageType
            Case Utility.TUserLanguage.TUserLanguageType.ultJapanese
                InitJapanese()
            Case Else
                InitEnglish()
        End Select

        ''RS485のスレーブQty数初期化
        FBackInterfaceQty = 0
        ''RS485のバッテリー数量バックアップ用初期化
        FBackBatteryQty = -1
        ''RS485の退避I/F数量バックアップ用初期化
        FBackOuttabInterfaceQty = -1
        ''RS485のパワー数量バックアップ用初期化
        FBackPowerBoxQty = -1

        ''共有DBAccess
        FQuery = Query

        Dim i As Integer

        ''Controlにつけるメッセージの名前取得
        Query.DatasetClear()
        Query.SQLClear()
        ' AutoPaster reuses this statement, with its single ? for msg_control, for every control,
        ' and the ClearMessage lookup below reuses it again. Between lookups only a new adapter
        ' and parameter are set, never a new statement.
        Query.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_detail' AND msg_control=? ORDER BY msg_cd"
        AutoPaster(Query, PanelTop)
        AutoPaster(Query, PageControlOptionSelect)
        AutoPaster(Query, PanelBottom)

        ''セレクタのメッセージクリア値をFClearMessgeに設定
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "ClearMessage"
        Query.Open()
        ' Rows(0) is read without a row count check, so a missing message row throws out of Load_.
        FClearMessage = CType(Query.DataTable.Rows(0).Item("msg_value"), String)

        ''接続図ウィンドウ右上の閉じるボタンフォーカスを設定
        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'select_option_image' AND msg_control='ButtonClose'"
        Query.SetAdapter()
        Query.Open()
        FConnectImageCloseButton = CType(Query.DataTable.Rows(0).Item("msg_value"), String)

        ''価格周りの初期化
        Query.DatasetClear()
        Query.SQLClear()
        ' The parameter is named @msg_control, but OleDb binds by position, so its value fills
        ' cfg_class.
        Query.SQL = "SELECT cfg_value FROM s_config WHERE cfg_class=?"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "price_visible"
        ''SQLクエリ実行
        Query.Open()
        FPriceVisible = CType(Query.DataTable.Rows(0).Item("cfg_value"), Boolean)

        ' Only the dataset is cleared here. The same cfg_class statement runs again with a new
        ' parameter value.
        Query.DatasetClear()
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "option_select_combobox_max"
        ''SQLクエリ実行
        Query.Open()
        FPriceNumberMax = CType(Query.DataTable.Rows(0).Item("cfg_value"), Integer)

        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "SELECT cfg_name FROM s_config WHERE cfg_class = 'money_symbol'"
        Query.SetAdapter()
        Query.Open()
        FMoneySymbol = CType(Query.DataTable.Rows(0).Item("cfg_name"), String)

        Query.DatasetClear()
        ''モータ数量文字列
        For i = 0 To FPriceNumberMax
            ComboBoxMotorQty.Items.Add(i.ToString)
            ComboBoxAmpQty.Items.Add(i.ToString)
        Next
        ' Index 1 is the entry 1, which requires FPriceNumberMax to be at least 1. FMotorQty and
        ' FAmpQty are set to match the combos.
        ComboBoxMotorQty.SelectedIndex = 1
        ComboBoxAmpQty.SelectedIndex = 1
        FMotorQty = 1
        FAmpQty = 1

        ' Every motor, amp and total price control follows the price_visible setting.
        LabelMotorPrice.Visible = FPriceVisible
        PanelMotorPrice.Visible = FPriceVisible
        LabelAmpPrice.Visible = FPriceVisible
        PanelAmpPrice.Visible = FPriceVisible
        PanelAllPrice.Visible = FPriceVisible
        LabelMotorSubTotal.Visible = FPriceVisible
        PanelMotorSubTotal.Visible = FPriceVisible
        LabelAmpSubTotal.Visible = FPriceVisible
        PanelAmpSubTotal.Visible = FPriceVisible
        LabelAllPrice.Visible = FPriceVisible

        ' Gear head controls are shown only for product type 2. Their price parts still follow
        ' price_visible.
        If FormMain.intProductType = 2 Then
            LabelGearHead.Visible = True
            PanelGearHead.Visible = True
            PanelGearHeadPrice.Visible = FPriceVisible
            LabelGearHeadPrice.Visible = FPriceVisible
        End If

        ' GroupBoxPriceBox stays hidden. CreateGroupBoxValue copies its Left, Top, Height and
        ' Anchor to lay out the generated boxes.
        GroupBoxPriceBox.Visible = False

        Dim MessageFontName As String = Utility.TUserLanguage.FontName
        ' The font name, size and charset come from the user language settings, with the charset
        ' converted to Byte.
        Me.Font = New Font(MessageFontName, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CType(Utility.TUserLanguage.FontCharset, Byte))
    End Sub


    ''' <summary>
    ''' Walks the control tree depth first and sets each Label, GroupBox, Button and TabPage's text
    ''' from s_message. It uses the statement Load_ prepared, and returns at once for a control with
    ''' no children.
    ''' </summary>
    Private Sub AutoPaster(ByVal Query As TADOQuery, ByVal CurrentControl As Control)
        If CurrentControl.Controls.Count = 0 Then
            Exit Sub
        End If

        Dim i As Integer
        Dim msg_name As String
        Dim Control As Control

        For i = 0 To CurrentControl.Controls.Count - 1
            Control = CurrentControl.Controls.Item(i)

            If TypeOf (Control) Is Label Or TypeOf (Control) Is GroupBox Or TypeOf (Control) Is Button Or TypeOf (Control) Is TabPage Then
                Query.SetAdapter()

                ' Tab page names map to message keys by replacing TabPage with TabSheet, ignoring
                ' case. For example, TabPageCable is looked up as TabSheetCable.
                If InStr(Control.Name, "TabPage", CompareMethod.Text) > 0 Then
                    msg_name = Replace(Control.Name, "TabPage", "TabSheet", 1, -1, CompareMethod.Text)
                Else
                    msg_name = Control.Name
                End If
                Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = msg_name
                Query.Open()
                ' If no row matches, the control keeps its designer text.
                If (Query.DataTable.Rows.Count <> 0) Then
                    Control.Text = CType(Query.DataTable.Rows(0).Item("msg_value"), String)
                End If
                Query.DatasetClear()
            End If

            ' Recurses into every child, whether or not it received text.
            If TypeOf (Control) Is Control Then
                AutoPaster(Query, Control)
            End If
        Next i
    End Sub

    Private Sub InitJapanese()
    End Sub

    ''' <summary>
    ''' Moves and resizes controls with fixed pixel values to fit the English texts.
    ''' </summary>
    Private Sub InitEnglish()
        ''Phase文字前の設定
        LabelPhase.Left = 1

        LabelSupply.Left = 88
        ' LabelEncoder starts 7 pixels before LabelSupply's right edge. With a width of 60 it
        ' lands at 88 + 60 - 7 = 141.
        LabelEncoder.Left = LabelSupply.Left + LabelSupply.Width - 7

        LabelBrake.Left = 430
        LabelGear.Left = 520

        LabelMotorSubTotal.Width = 43
        LabelMotorQty.Left = 160
        LabelMotorQty.Width = 57
        LabelMotorNumber.Left = -8
        LabelMotorNumber.Width = 83
        ComboBoxMotorQty.Left = 220
        PanelMotorNumber.Left = 76
        PanelMotorSubTotal.Left = 200
        PanelMotorSubTotal.Width = 71

        LabelAmpQty.Left = 168
        LabelAmpQty.Width = 49
        LabelAmpSubTotal.Width = 41
        LabelAmpNumber.Left = 0
        LabelAmpNumber.Width = 73
        PanelAmpNumber.Left = 75
        ComboBoxAmpQty.Left = 220
        PanelAmpSubTotal.Left = 192
        PanelAmpSubTotal.Width = 73

        ButtonConnectImage.Left = 823
        ButtonConnectImage.Top = 25
        ButtonConnectImage.Width = 68
        ButtonConnectImage.Height = 90

        LabelPriceValue.Left = 256
        LabelPriceValue.Width = 57
        LabelPriceNumber.Left = 464
        LabelPriceNumber.Width = 49
        LabelPriceSubTotal.Left = 600
        LabelPriceSubTotal.Width = 49

        PanelPriceName.Left = 104
        PanelPriceName.Width = 230
        PanelPriceValue.Left = 312
        PanelPriceSubTotal.Left = 648

        ComboBoxPriceNumber.Left = 515

        LabelComment.Width = 54
        LabelComment.Height = 15
        PanelComment.Top = 39
        PanelComment.Height = 327
        MemoComment.Left = 4
        MemoComment.Top = 16
        MemoComment.Width = 541
        MemoComment.Height = 177

        ''Message
        PanelMessage.Width = PanelMessage.Width + 150
    End Sub

    ''' <summary>
    ''' Stores the motor, then runs Init with FSetMotorFlag set to True. The Finally block resets
    ''' the flag even if Init throws, so the flag is True only while Init runs.
    ''' </summary>
    Public Sub SetMotor(ByVal Motor As TMotor)
        ''モータの設定
        FMotor = Motor

        ''モータフラグの設定
        FSetMotorFlag = True

        Try
            Init()
        Finally
            FSetMotorFlag = False
        End Try


    End Sub

End Class
