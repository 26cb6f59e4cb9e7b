' Sets up a motor-selection user control from the database. Initialize applies a per-language
' layout, fills master value lists and the optional power-cable combo, and builds the motor grid
' with its click handler and two callbacks. It then binds ten search slots in FMotorSearchArray to
' labels, combos and SQL fragments, and loads label text and default torque/inertia conditions
' from s_message rows of class 'frame_choice_motor'. Last, it reads visible motor functions into
' FMotorFunctionList, lists them in ListBoxMotorFunction and runs the "all" adjudication and combo
' loaders. The order matters: FCustomDisplayCondition must exist before CopyValues,
' SetMotorFunction must fill the list before LoadMotorFunction, and HonyakuList must be filled
' before any label or default is read.
Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    Public Sub Initialize()

        Dim i, LTmp As Integer
        Dim strTmp As String

        Dim LoopListBoxHonyaku As Integer
        Dim HonyakuList As New Generic.Dictionary(Of String, String)
        Dim objDictionaryEntry As DictionaryEntry

        FLoadingStatus = True
        '言語判定
        Select Case Utility.TUserLanguage.UserLanguageType
            ' Chinese users get the same branch as Japanese, InitJapanese, which changes nothing.
            ' Every other language goes through InitEnglish's repositioned pixel layout.
            Case Utility.TUserLanguage.TUserLanguageType.ultJapanese
                InitJapanese()
            Case Utility.TUserLanguage.TUserLanguageType.ultChinese
                InitJapanese()
            Case Else
                InitEnglish()
        End Select

        'マスター用のリストを生成
        FPositionRangeMaster = New List(Of String)
        FSupplyVoltageMaster = New List(Of String)
        FEncoderResolutionMaster = New List(Of String)
        FGearRateMaster = New List(Of String)
        FWithCableMaster = New List(Of String)

        'マスターから取得するテーブル,名称,ID列(mse_range等)
        LoadMaster(FPositionRangeMaster, "mse_range", "m_search_encoder", "mse_cd")
        LoadMaster(FSupplyVoltageMaster, "mss_n_supply", "m_search_supply", "mss_cd")
        LoadMaster(FEncoderResolutionMaster, "mse_m_res", "m_search_encoder", "mse_cd")
        LoadMaster(FGearRateMaster, "msgr_value", "m_search_gear_rate", "msgr_cd")

        '電源ケーブルセット(産機のみ)
        If FormMain.intProductType = 2 Then
            ' Unlike the other masters, the fourth argument here is the ordering column
            ' mswc_orderby rather than a cd column.
            LoadMaster(FWithCableMaster, "mswc_name", "m_search_with_cable", "mswc_orderby")
            ' List.Remove drops only the first empty string it finds, so blank names don't show in
            ' the combo.
            FWithCableMaster.Remove("")
            ComboBoxWithPowerCable.Items.AddRange(FWithCableMaster.ToArray)
            ' Setting SelectedIndex to 0 on an empty combo raises ArgumentOutOfRangeException. At
            ' least one non-blank cable name is required.
            ComboBoxWithPowerCable.SelectedIndex = 0
        End If

        '検索コンボ
        FCurrentSeriesID = 0
        FCurrentFunctionID = 0
        ' FCustomDisplayCondition must be created here, before
        ' FDefaultDisplayCondition(3).CopyValues uses it further down.
        FDisplayCondition = New TDisplayCondition
        FCustomDisplayCondition = New TDisplayCondition
        FMotorList = New TMotorList

        '//////////////////////////////////////////////////
        'TMotorGridクラスの作成とイベント設定
        '//////////////////////////////////////////////////
        FMotorGrid = New TMotorGrid(Me)
        FMotorGrid.Parent = Me.PanelMotorGrid
        FMotorGrid.Dock = DockStyle.Fill
        FMotorGrid.Initialize(Query)
        '
        '   以下はFrameChoiceMotor側のコントロールで処理する場合
        '
        ' ^^mtgに新しく定義したイベントのイベントハンドラで
        ' ^^書き込む場合、以下の一行が必要にdevelop.html参照
        AddHandler FMotorGrid.CellContentClick, AddressOf MotorGridMotorNameOnClick
        '
        '　停止精度計算ルーチンの設定
        '
        FMotorGrid.SetCalcStoppingAccuracyFunction(AddressOf CalcStoppingAccuracy)
        '
        '　検索窓のモーター表示判定ルーチンの設定
        '
        FMotorGrid.SetAdjudicateMotor(AddressOf AdjudicateMotor)

        '垂直使用ブレーキオプションのID設定
        FVerticalityBrakeID = 1
        FNotVerticalityBrakeID = 2

        '//////////////////////////////////////////////////
        '                 コンボ場所設定 
        '//////////////////////////////////////////////////

        For i = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(i).ListName = New ArrayList
            FMotorSearchArray(i).CurrentSelectID = -1
            ReDim FMotorSearchArray(i).SqlSearchSqlWhere(11)
        Next i

        ' Each slot ties a label, its s_message msg_control key, a combo, an XML name and SQL
        ' fragments together. The fragments join tables onto the aliases msv and mxc, and each
        ' SqlWhere1 ends in "= " so a code value can be appended. The slot indices must match
        ' FMotorSearchHash below.
        FMotorSearchArray(0).LabelName = LabelPhase
        FMotorSearchArray(0).LabelMsgControl = "LabelPhase"
        FMotorSearchArray(0).ComboName = ComboBoxPhase
        FMotorSearchArray(0).XMLName = XML_CONST.XML_MOTOR_PHASE
        FMotorSearchArray(0).MotorSqlSelect = " msp_name "
        FMotorSearchArray(0).SqlSelect = " msp_cd, msp_name "
        FMotorSearchArray(0).SqlFromJoin = " INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd "
        FMotorSearchArray(0).SqlWhere1 = " msv_msp_cd = "
        FMotorSearchArray(0).SqlOrderBy = " GROUP BY msp_cd, msp_name, msp_orderby ORDER BY msp_orderby "

        FMotorSearchArray(1).LabelName = LabelSupply
        FMotorSearchArray(1).LabelMsgControl = "LabelSupply"
        FMotorSearchArray(1).ComboName = ComboBoxSupply
        FMotorSearchArray(1).XMLName = XML_CONST.XML_MOTOR_SUPPLY
        FMotorSearchArray(1).MotorSqlSelect = " mss_name, mss_n_supply "
        FMotorSearchArray(1).SqlSelect = " mss_cd, mss_name "
        FMotorSearchArray(1).SqlFromJoin = " INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd "
        FMotorSearchArray(1).SqlWhere1 = " msv_mss_cd = "
        FMotorSearchArray(1).SqlOrderBy = " GROUP BY mss_cd, mss_name, mss_orderby ORDER BY mss_orderby "

        FMotorSearchArray(2).LabelName = LabelBrake
        FMotorSearchArray(2).LabelMsgControl = "LabelBrake"
        FMotorSearchArray(2).ComboName = ComboBoxBrake
        FMotorSearchArray(2).XMLName = XML_CONST.XML_MOTOR_BRAKE
        FMotorSearchArray(2).MotorSqlSelect = " msb_name, msb_n_brake, msb_value "
        FMotorSearchArray(2).SqlSelect = " msb_cd, msb_name, msb_value "
        ' Brake joins on both msv and mxc. A brake row therefore has to match the codes in both
        ' joined tables.
        FMotorSearchArray(2).SqlFromJoin = " INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd) "
        FMotorSearchArray(2).SqlWhere1 = " msv_msb_cd = "
        FMotorSearchArray(2).SqlOrderBy = " GROUP BY msb_cd, msb_name, msb_value, msb_orderby ORDER BY msb_orderby "

        FMotorSearchArray(3).LabelName = LabelEncoder
        FMotorSearchArray(3).LabelMsgControl = "LabelEncoder"
        FMotorSearchArray(3).ComboName = ComboBoxEncoder
        FMotorSearchArray(3).XMLName = XML_CONST.XML_MOTOR_ENCODER
        FMotorSearchArray(3).MotorSqlSelect = " mse_name, mse_range, mse_m_res "
        FMotorSearchArray(3).SqlSelect = " mse_cd, mse_name "
        FMotorSearchArray(3).SqlFromJoin = " INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd "
        FMotorSearchArray(3).SqlWhere1 = " msv_mse_cd = "
        FMotorSearchArray(3).SqlOrderBy = " GROUP BY mse_cd, mse_name, mse_orderby ORDER BY mse_orderby "

        FMotorSearchArray(4).LabelName = LabelGear
        FMotorSearchArray(4).LabelMsgControl = "LabelGear"
        FMotorSearchArray(4).ComboName = ComboBoxGear
        FMotorSearchArray(4).XMLName = XML_CONST.XML_MOTOR_GEAR
        FMotorSearchArray(4).MotorSqlSelect = " msmg_name, msmg_value "
        FMotorSearchArray(4).SqlSelect = " msmg_cd, msmg_name, msmg_value "
        FMotorSearchArray(4).SqlFromJoin = " INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd) "
        FMotorSearchArray(4).SqlWhere1 = " msv_msmg_cd = "
        ' Only the gear slot sets SqlWhere2, giving a second condition on the mxc side besides
        ' msv_msmg_cd.
        FMotorSearchArray(4).SqlWhere2 = " mxc_msmg_cd = "
        FMotorSearchArray(4).SqlOrderBy = " GROUP BY msmg_cd, msmg_name, msmg_value, msmg_orderby ORDER BY msmg_orderby "

        FMotorSearchArray(5).LabelName = LabelOilSeal
        FMotorSearchArray(5).LabelMsgControl = "LabelOilSeal"
        FMotorSearchArray(5).ComboName = ComboBoxOilSeal
        FMotorSearchArray(5).XMLName = XML_CONST.XML_MOTOR_OILSEAL
        FMotorSearchArray(5).MotorSqlSelect = " msos_name "
        FMotorSearchArray(5).SqlSelect = " msos_cd, msos_name "
        ' Oil seal, motor shaft and gear shaft join only through mxc, so their SqlWhere1 tests mxc
        ' columns.
        FMotorSearchArray(5).SqlFromJoin = " INNER JOIN m_search_oil_seal AS msos ON mxc.mxc_msos_cd = msos.msos_cd "
        FMotorSearchArray(5).SqlWhere1 = " mxc_msos_cd = "
        FMotorSearchArray(5).SqlOrderBy = " GROUP BY msos_cd, msos_name, msos_orderby ORDER BY msos_orderby "

        FMotorSearchArray(6).LabelName = LabelMotorShaft
        FMotorSearchArray(6).LabelMsgControl = "LabelMotorShaft"
        FMotorSearchArray(6).ComboName = ComboBoxMotorShaft
        FMotorSearchArray(6).XMLName = XML_CONST.XML_MOTOR_MOTORSHAFT
        FMotorSearchArray(6).MotorSqlSelect = " msms_name "
        FMotorSearchArray(6).SqlSelect = " msms_cd, msms_name "
        FMotorSearchArray(6).SqlFromJoin = " INNER JOIN m_search_motor_shaft AS msms ON mxc.mxc_msms_cd = msms.msms_cd "
        FMotorSearchArray(6).SqlWhere1 = " mxc_msms_cd = "
        FMotorSearchArray(6).SqlOrderBy = " GROUP BY msms_cd, msms_name, msms_orderby ORDER BY msms_orderby "

        FMotorSearchArray(7).LabelName = LabelGearType
        FMotorSearchArray(7).LabelMsgControl = "LabelGearType"
        FMotorSearchArray(7).ComboName = ComboBoxGearType
        FMotorSearchArray(7).XMLName = XML_CONST.XML_MOTOR_GEARTYPE
        FMotorSearchArray(7).MotorSqlSelect = " msgt_name "
        FMotorSearchArray(7).SqlSelect = " msgt_cd, msgt_name "
        FMotorSearchArray(7).SqlFromJoin = " INNER JOIN m_search_gear_type AS msgt ON (msv.msv_msgt_cd = msgt.msgt_cd) AND (mxc.mxc_msgt_cd = msgt.msgt_cd) "
        ' Gear type joins on both msv and mxc, but its SqlWhere1 tests only the mxc column.
        FMotorSearchArray(7).SqlWhere1 = " mxc_msgt_cd = "
        FMotorSearchArray(7).SqlOrderBy = " GROUP BY msgt_cd, msgt_name, msgt_orderby ORDER BY msgt_orderby "

        FMotorSearchArray(8).LabelName = LabelGearRate
        FMotorSearchArray(8).LabelMsgControl = "LabelGearRate"
        FMotorSearchArray(8).ComboName = ComboBoxGearRate
        FMotorSearchArray(8).XMLName = XML_CONST.XML_MOTOR_GEARRATE
        FMotorSearchArray(8).MotorSqlSelect = " msgr_name, msgr_value "
        FMotorSearchArray(8).SqlSelect = " msgr_cd, msgr_name "
        FMotorSearchArray(8).SqlFromJoin = " INNER JOIN m_search_gear_rate AS msgr ON (msv.msv_msgr_cd = msgr.msgr_cd) AND (mxc.mxc_msgr_cd = msgr.msgr_cd) "
        FMotorSearchArray(8).SqlWhere1 = " msv_msgr_cd = "
        FMotorSearchArray(8).SqlOrderBy = " GROUP BY msgr_cd, msgr_name, msgr_orderby ORDER BY msgr_orderby "

        FMotorSearchArray(9).LabelName = LabelGearShaft
        FMotorSearchArray(9).LabelMsgControl = "LabelGearShaft"
        FMotorSearchArray(9).ComboName = ComboBoxGearShaft
        FMotorSearchArray(9).XMLName = XML_CONST.XML_MOTOR_GEARSHAFT
        FMotorSearchArray(9).MotorSqlSelect = " msgs_name "
        FMotorSearchArray(9).SqlSelect = " msgs_cd, msgs_name "
        FMotorSearchArray(9).SqlFromJoin = " INNER JOIN m_search_gear_shaft AS msgs ON mxc.mxc_msgs_cd = msgs.msgs_cd "
        FMotorSearchArray(9).SqlWhere1 = " mxc_msgs_cd = "
        FMotorSearchArray(9).SqlOrderBy = " GROUP BY msgs_cd, msgs_name, msgs_orderby ORDER BY msgs_orderby "

        ' These names map to the slot indices 0 to 9 assigned above. Reordering FMotorSearchArray
        ' means changing these numbers too.
        FMotorSearchHash.Phase = 0
        FMotorSearchHash.Supply = 1
        FMotorSearchHash.Brake = 2
        FMotorSearchHash.Encoder = 3
        FMotorSearchHash.Gear = 4
        FMotorSearchHash.OilSeal = 5
        FMotorSearchHash.MotorShaft = 6
        FMotorSearchHash.GearType = 7
        FMotorSearchHash.GearRate = 8
        FMotorSearchHash.GearShaft = 9

        '//////////////////////////////////////////////////
        '           ラベル翻訳の設定 s_message
        '//////////////////////////////////////////////////

        '//////////////////////////////////////////////////
        '               フレーム独自部分      s_message
        '//////////////////////////////////////////////////

        Query.DatasetClear()
        Query.SQLClear()
        ' The ? is an OleDb positional parameter. ORDER BY msg_cd makes Rows(0) the row with the
        ' lowest msg_cd for that control key.
        Query.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_choice_motor' AND msg_control=? ORDER BY msg_cd"

        For i = 0 To FMotorSearchArray.Length - 1
            ' The adapter is rebuilt and one parameter added for each slot, so each query sees
            ' only its own control key.
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = FMotorSearchArray(i).LabelMsgControl
            Query.Open()
            ' Rows(0) raises an exception if s_message has no row for the key. CType raises one if
            ' msg_value is DBNull, so every LabelMsgControl needs a non-null row.
            FMotorSearchArray(i).LabelName.Text = CType(Query.DataTable.Rows(0)("msg_value"), String)
        Next i

        Query.DatasetClear()
        Query.SQLClear()
        ' This second query loads every message of the class at once, with no ordering. Each
        ' msg_control becomes a key in HonyakuList.
        Query.SQL = "SELECT msg_value,msg_control FROM s_message WHERE msg_class = 'frame_choice_motor'"
        Query.SetAdapter()
        Query.Open()

        For LoopListBoxHonyaku = 0 To Query.DataTable.Rows.Count - 1
            ' Null values are skipped, leaving their key absent. If two rows share a msg_control,
            ' the later row read overwrites the earlier one.
            If Not IsDBNull(Query.DataTable.Rows(LoopListBoxHonyaku)("msg_value")) Then
                HonyakuList(CStr(Query.DataTable.Rows(LoopListBoxHonyaku)("msg_control"))) = CStr(Query.DataTable.Rows(LoopListBoxHonyaku)("msg_value"))
            End If
        Next LoopListBoxHonyaku

        Query.DatasetClear()
        Query.SQLClear()

        ' The Dictionary indexer raises KeyNotFoundException for any missing key, including keys
        ' whose value was null. Every key read from here on must exist in s_message.
        GroupBoxSearchInput.Text = HonyakuList("GroupBoxSearchInput")
        LabelInputSupply.Text = HonyakuList("LabelInputSupply")
        LabelInputSupplyVoltage.Text = HonyakuList("LabelInputSupplyVoltage")
        LabelPositionRangePuls.Text = HonyakuList("LabelPositionRangePuls")
        LabelPositionRangePulse.Text = HonyakuList("LabelPositionRangePulse")
        LabelStoppingAccuracymm.Text = HonyakuList("LabelStoppingAccuracymm")
        LabelStoppingAccuracyPuls.Text = HonyakuList("LabelStoppingAccuracyPuls")
        ButtonMotorCommit.Text = HonyakuList("ButtonMotorCommit")
        LabelChoiceFunction.Text = HonyakuList("LabelChoiceFunction")
        LabelChoiceSeries.Text = HonyakuList("LabelChoiceSeries")
        GroupBoxSearchItem.Text = HonyakuList("GroupBoxSearchItem")
        BtnAdjudication.Text = HonyakuList("BtnAdjudication")
        BtnAdjudication60.Text = HonyakuList("BtnAdjudication60")
        BtnAdjudication80.Text = HonyakuList("BtnAdjudication80")
        BtnAdjudication100.Text = HonyakuList("BtnAdjudication100")
        BtnAdjudicationAll.Text = HonyakuList("BtnAdjudicationAll")
        BtnAdjudicationCustom.Text = HonyakuList("BtnAdjudicationCustom")
        LabelCorrespond.Text = HonyakuList("LabelCorrespond")
        ' These three texts are kept in fields instead of being written to a control here.
        FLabelParts = HonyakuList("LabelParts")
        LabelPositionRange.Text = HonyakuList("LabelPositionRange")
        LabelStoppingAccuracy.Text = HonyakuList("LabelStoppingAccuracy")
        LabelTorqueAdjudicationLevel.Text = HonyakuList("LabelTorqueAdjudicationLevel")
        FLabelStoppingAccuracyMeasureStraight = HonyakuList("LabelStoppingAccuracyMeasureStraight")
        FLabelStoppingAccuracyMeasureRolling = HonyakuList("LabelStoppingAccuracyMeasureRolling")

        '電源ケーブル有無表示(産機のみ)
        If FormMain.intProductType = 2 Then
            LabelWithPowerCable.Text = HonyakuList("LabelWithPowerCable")
        Else
            LabelWithPowerCable.Visible = False
            ComboBoxWithPowerCable.Visible = False
        End If

        'デフォルトのモータ展開条件を設定
        For i = LBound(FDefaultDisplayCondition) To UBound(FDefaultDisplayCondition)
            If FDefaultDisplayCondition(i) IsNot Nothing Then FDefaultDisplayCondition(i) = Nothing
        Next

        ' Indices 0, 1, 2 and 3 hold the conditions keyed with the suffixes (60), (80), (100) and
        ' (Custom). CDbl parses with the current culture and raises InvalidCastException on
        ' non-numeric text. For example, a stored "1.5" gives 1.5 under a culture that uses a dot
        ' as decimal separator.
        FDefaultDisplayCondition(0) = New TDisplayCondition
        FDefaultDisplayCondition(0).MaxTorque = CDbl(HonyakuList("MaxTorque(60)"))
        FDefaultDisplayCondition(0).EffectiveTorque = CDbl(HonyakuList("EffectiveTorque(60)"))
        FDefaultDisplayCondition(0).MinFrequency = CDbl(HonyakuList("MinFrequency(60)"))
        FDefaultDisplayCondition(0).MaxFrequency = CDbl(HonyakuList("MaxFrequency(60)"))
        FDefaultDisplayCondition(0).RunningTorque = CDbl(HonyakuList("RunningTorque(60)"))
        FDefaultDisplayCondition(0).Inertia = CDbl(HonyakuList("Inertia(60)"))

        FDefaultDisplayCondition(1) = New TDisplayCondition
        FDefaultDisplayCondition(1).MaxTorque = CDbl(HonyakuList("MaxTorque(80)"))
        FDefaultDisplayCondition(1).EffectiveTorque = CDbl(HonyakuList("EffectiveTorque(80)"))
        FDefaultDisplayCondition(1).MinFrequency = CDbl(HonyakuList("MinFrequency(80)"))
        FDefaultDisplayCondition(1).MaxFrequency = CDbl(HonyakuList("MaxFrequency(80)"))
        FDefaultDisplayCondition(1).RunningTorque = CDbl(HonyakuList("RunningTorque(80)"))
        FDefaultDisplayCondition(1).Inertia = CDbl(HonyakuList("Inertia(80)"))

        FDefaultDisplayCondition(2) = New TDisplayCondition
        FDefaultDisplayCondition(2).MaxTorque = CDbl(HonyakuList("MaxTorque(100)"))
        FDefaultDisplayCondition(2).EffectiveTorque = CDbl(HonyakuList("EffectiveTorque(100)"))
        FDefaultDisplayCondition(2).MinFrequency = CDbl(HonyakuList("MinFrequency(100)"))
        FDefaultDisplayCondition(2).MaxFrequency = CDbl(HonyakuList("MaxFrequency(100)"))
        FDefaultDisplayCondition(2).RunningTorque = CDbl(HonyakuList("RunningTorque(100)"))
        FDefaultDisplayCondition(2).Inertia = CDbl(HonyakuList("Inertia(100)"))

        FDefaultDisplayCondition(3) = New TDisplayCondition
        FDefaultDisplayCondition(3).MaxTorque = CDbl(HonyakuList("MaxTorque(Custom)"))
        FDefaultDisplayCondition(3).EffectiveTorque = CDbl(HonyakuList("EffectiveTorque(Custom)"))
        FDefaultDisplayCondition(3).MinFrequency = CDbl(HonyakuList("MinFrequency(Custom)"))
        FDefaultDisplayCondition(3).MaxFrequency = CDbl(HonyakuList("MaxFrequency(Custom)"))
        FDefaultDisplayCondition(3).RunningTorque = CDbl(HonyakuList("RunningTorque(Custom)"))
        FDefaultDisplayCondition(3).Inertia = CDbl(HonyakuList("Inertia(Custom)"))
        ' CopyValues is called again after the brushless override below, so
        ' FCustomDisplayCondition's setup reflects the final Inertia.
        FDefaultDisplayCondition(3).CopyValues(FCustomDisplayCondition)

        ' FUpdateSearchComboBox is True only while EditPositionRange is cleared.
        ' TextStoppingAccuracy is cleared after the flag is back to False.
        FUpdateSearchComboBox = True '検索コンボボックスの更新防止を解除

        EditPositionRange.Text = ""
        FUpdateSearchComboBox = False
        TextStoppingAccuracy.Text = ""

        ' Only functions with mmf_hide = 0 are loaded, in mmf_order. SetMotorFunction appends to
        ' FMotorFunctionList, and ClearMotorFunction is what empties it.
        SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_hide = 0 ORDER BY mmf_order")
        LoadMotorFunction()

        ' LoadMotorFunction has just selected index 0, so this is the first listed function. Its
        ' Value is the function's name.
        objDictionaryEntry = CType(ListBoxMotorFunction.SelectedItem, DictionaryEntry)

        '5月発売 アプローチ２対応
        'GV、KV、GPがブラシレスのときはお客様イナーシャ計算値を異なる値で設定する
        If objDictionaryEntry.Value.ToString.Contains("GV") Or objDictionaryEntry.Value.ToString.Contains("KV") Or objDictionaryEntry.Value.ToString.Contains("GP") Then
            FDefaultDisplayCondition(3).Inertia = CDbl(HonyakuList("Inertia(Custom)_Brushless"))
            FDefaultDisplayCondition(3).CopyValues(FCustomDisplayCondition)
        End If
        '5月発売 アプローチ２対応 ここまで

        'モーター展開条件の設定
        BtnAdjudicationAllClick(Me)

        '各コンボ読込み
        LoadSupplyVoltage()
        LoadEncoderResolution()
        LoadPositionRange()

        'フォントチェンジ
        Dim FontNameTMP As String = Utility.TUserLanguage.FontName

        ' The control's font takes its family from FormMain, while the controls below use
        ' TUserLanguage.FontName. CByte raises OverflowException if FontCharset is outside 0 to
        ' 255.
        Me.Font = New Font(FormMain.Font.Name, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))

        ' The 60, 80 and 100 buttons and MemoFunctionFeatue are drawn one point smaller than the
        ' base size. MemoFeature keeps the full size.
        BtnAdjudication60.Font = New Font(FontNameTMP, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        BtnAdjudication80.Font = New Font(FontNameTMP, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        BtnAdjudication100.Font = New Font(FontNameTMP, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        MemoFeature.Font = New Font(FontNameTMP, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        MemoFunctionFeatue.Font = New Font(FontNameTMP, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))

    End Sub

    Private Sub FrameChoiceMotor_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub ClearMotorFunction()
        Dim mf As TMotorFunction
        Dim i As Integer
        '
        '　MotorFunctionListの内容をクリア
        '
        For i = 0 To FMotorFunctionList.Count - 1
            mf = CType(FMotorFunctionList(i), TMotorFunction)
            mf = Nothing
        Next
        ' Emptying the list lets SetMotorFunction reload it without duplicating entries.
        FMotorFunctionList.Clear()
    End Sub

    ''' <summary>
    ''' Left empty, so the designer layout is kept as is for Japanese and Chinese.
    ''' </summary>
    Public Sub InitJapanese()
    End Sub

    ''' <summary>
    ''' Repositions the search-input row in pixel coordinates. Each edit or unit label is placed at
    ''' the previous control's Left plus Width, so changing one width shifts everything after it.
    ''' </summary>
    Public Sub InitEnglish()
        Me.LabelTorqueAdjudicationLevel.Font = New Font("", 12, GraphicsUnit.Pixel)

        Me.MemoFunctionFeatue.Height = 126

        '検索入力窓
        Me.GroupBoxSearchInput.Top = Me.GroupBoxSearchItem.Top + Me.GroupBoxSearchItem.Height
        Me.GroupBoxSearchInput.Height = 59

        '入力電源
        Me.LabelInputSupply.Left = 2
        Me.LabelInputSupply.Top = 36
        Me.LabelInputSupply.Width = 130
        Me.LabelInputSupply.Height = 15

        ' With Left 2 and Width 130, the supply edit starts at 132.
        Me.EditInputSupply.Left = Me.LabelInputSupply.Left + Me.LabelInputSupply.Width
        Me.EditInputSupply.Top = 32

        Me.LabelInputSupplyVoltage.Left = Me.EditInputSupply.Left + Me.EditInputSupply.Width
        Me.LabelInputSupplyVoltage.Top = 36
        Me.LabelInputSupplyVoltage.Width = 7
        Me.LabelInputSupplyVoltage.Height = 15

        '位置決め範囲
        Me.LabelPositionRange.Left = 200
        Me.LabelPositionRange.Top = 12
        Me.LabelPositionRange.Width = 120
        Me.LabelPositionRange.Height = 15

        Me.LabelPositionRangePuls.Left = 210
        Me.LabelPositionRangePuls.Top = 36
        Me.LabelPositionRangePuls.Width = 80
        Me.LabelPositionRangePuls.Height = 15

        Me.EditPositionRange.Top = 32
        ' With Left 210 and Width 80, the position-range edit starts at 290.
        Me.EditPositionRange.Left = Me.LabelPositionRangePuls.Left + Me.LabelPositionRangePuls.Width

        Me.LabelPositionRangePulse.Left = Me.EditPositionRange.Left + Me.EditPositionRange.Width
        Me.LabelPositionRangePulse.Top = 36
        Me.LabelPositionRangePulse.Width = 50
        Me.LabelPositionRangePulse.Height = 15

        '停止精度
        Me.LabelStoppingAccuracy.Left = 400
        Me.LabelStoppingAccuracy.Top = 12
        Me.LabelStoppingAccuracy.Width = 140
        Me.LabelStoppingAccuracy.Height = 15

        Me.LabelStoppingAccuracyPuls.Left = 400
        Me.LabelStoppingAccuracyPuls.Top = 36
        Me.LabelStoppingAccuracyPuls.Width = 80
        Me.LabelStoppingAccuracyPuls.Height = 15

        ' With Left 400 and Width 80, the accuracy text box starts at 480, and the mm label after
        ' it starts at 480 + 49 = 529.
        Me.TextStoppingAccuracy.Left = Me.LabelStoppingAccuracyPuls.Left + Me.LabelStoppingAccuracyPuls.Width
        Me.TextStoppingAccuracy.Top = 34
        Me.TextStoppingAccuracy.Width = 49

        Me.LabelStoppingAccuracymm.Left = Me.TextStoppingAccuracy.Left + Me.TextStoppingAccuracy.Width
        Me.LabelStoppingAccuracymm.Top = 36
        Me.LabelStoppingAccuracymm.Width = 22
        Me.LabelStoppingAccuracymm.Height = 15

        'モータグリッド
        Me.GroupBoxAdjudication.Top = 320
        Me.PanelMotorGrid.Top = 368
        ' The grid panel stretches from 368 down to 4 pixels above ButtonMotorCommit. For example,
        ' a button Top of 600 gives a Height of 228.
        Me.PanelMotorGrid.Height = Me.ButtonMotorCommit.Top - Me.PanelMotorGrid.Top - 4
    End Sub

    '伝達関数の取得SQL
    '1 - ステップモータドライバセット(基本)
    '2 - ステップモータドライバセット(ネット)
    '3 - リニアモータドライバセット
    '4 - サーボモータドライバセット
    Public Sub SetMotorFunction(ByVal Sql As String)
        Dim ADOConnection As New OleDb.OleDbConnection
        Dim cnt As Integer

        ' Borrows FormMain's shared connection for the query.
        ADOConnection = FormMain.ADOConnection

        ' A separate TADOQuery is used, so this read doesn't disturb the control's Query.
        Dim ADOQuery As New TADOQuery(ADOConnection)
        ADOQuery.DatasetClear()
        ADOQuery.SQLClear()

        ADOQuery.SQL = Sql
        ADOQuery.SetAdapter()
        ADOQuery.Open()

        For cnt = 0 To ADOQuery.DataTable.Rows.Count - 1
            ' Each row becomes a TMotorFunction from mmf_cd, mmf_name and mmf_feature. All three
            ' columns must be present and non-null, or CType raises an exception.
            FMotorFunctionList.Add(New TMotorFunction(CType(ADOQuery.DataTable.Rows(cnt)("mmf_cd"), Integer), CType(ADOQuery.DataTable.Rows(cnt)("mmf_name"), String), CType(ADOQuery.DataTable.Rows(cnt)("mmf_feature"), String)))
        Next

        ADOQuery.DatasetClear()
        ADOQuery.SQLClear()
    End Sub

    '伝達関数をリストボックスへ読込みシリーズを読込む
    Public Sub LoadMotorFunction()
        Dim i As Integer
        Dim mf As TMotorFunction

        ' Each item is a DictionaryEntry whose Key is the TMotorFunction and whose Value is its
        ' name. The list shows the name, and SelectedItem gives back the object.
        ListBoxMotorFunction.DisplayMember = "Value"
        ListBoxMotorFunction.ValueMember = "Key"

        Dim ADOConnection As New OleDb.OleDbConnection
        ADOConnection = FormMain.ADOConnection

        ' One query object is shared by every LoadSeries call in the loop below.
        Dim ADOQuery As New TADOQuery(ADOConnection)
        ListBoxMotorFunction.Items.Clear()
        '
        '　MotorFunctionListからアイテム取り出し
        '
        For i = 0 To FMotorFunctionList.Count - 1
            mf = CType(FMotorFunctionList(i), TMotorFunction)
            ListBoxMotorFunction.Items.Add(New System.Collections.DictionaryEntry(mf, mf.Name))
            ' Series are loaded for every function up front, not only for the selected one.
            mf.LoadSeries(ADOQuery)
        Next
        ' Raises ArgumentOutOfRangeException if no functions were loaded, so at least one unhidden
        ' row must exist.
        ListBoxMotorFunction.SelectedIndex = 0

        ' Called directly so the first function's details appear as if the user had clicked it.
        ListBoxMotorFunctionClick(Me)

    End Sub

    Private Sub ListBoxMotorFunction_Click(sender As Object, e As EventArgs) Handles ListBoxMotorFunction.Click
        ' Forwards the clicking control as sender, while Initialize passes Me.
        ListBoxMotorFunctionClick(sender)
    End Sub

End Class
