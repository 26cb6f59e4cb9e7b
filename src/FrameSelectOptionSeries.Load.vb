' Drives a control for choosing a motor option series, either by searching through linked combo
' boxes or by typing models directly. Load_ must run first: it stores the shared query, fills the
' eleven search descriptors, reads config values and captions from the database, builds the amp
' radio buttons and loads motor functions. Init and the Clear routines later reset that state,
' relying on the descriptors, FQuery and the radio buttons Load_ created. The two mode buttons
' show one of two overlapping group boxes and enable or disable the combo boxes across the
' control. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Exposes the loading flag that ButtonDirectInputClick checks before moving focus, so no focus
    ''' change happens while the control is being filled.
    ''' </summary>
    Public Property LoadingStatus() As Boolean
        Get
            Return _FLoadingStatus
        End Get
        Set(ByVal value As Boolean)
            _FLoadingStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Returns every control nested at any depth under Container, keyed by its Name.
    ''' </summary>
    Private Shared Function CreateControlCollection(ByVal Container As Control) As Hashtable
        Dim Hash As New Hashtable
        FrameSelectOptionSeries.AppendControlCollection(Container, Hash)
        Return Hash
    End Function

    ''' <summary>
    ''' Recurses into a child's children before storing the child, so descendants are added first.
    ''' Because the table is keyed by Name, two controls with the same name keep only the one
    ''' visited last.
    ''' </summary>
    Private Shared Sub AppendControlCollection(ByVal Container As Control, ByVal Hash As Hashtable)
        Dim CC As Control
        For Each CC In Container.Controls
            If CC.Controls.Count > 0 Then
                AppendControlCollection(CC, Hash)
            End If
            Hash(CC.Name) = CC
        Next
    End Sub

    ''' <summary>
    ''' Enables or disables every control whose exact type is ComboBox; the GetType Is test skips
    ''' subclasses. Disabling applies to all of them, but enabling skips an empty combo, so a list
    ''' with nothing to choose stays greyed out. For example, if ComboBoxGear has zero items when
    ''' search mode returns, it remains disabled.
    ''' </summary>
    Private Sub MainPanelAllChange(ByVal CC As Control, ByVal e As Boolean)
        Dim c As Combobox
        Dim Hash As Hashtable = CreateControlCollection(CC)
        Dim CT As Control
        For Each CT In Hash.Values
            If CT.GetType Is GetType(ComboBox) Then
                c = DirectCast(CT, ComboBox)
                If e = False OrElse c.Items.Count <> 0 Then ' ver2.15.0.1
                    CT.Enabled = e
                End If
            End If
        Next
    End Sub

#Region " variables "

    ''' <summary>
    ''' Eleven descriptors, indexes 0 to 10. Each ties one search combo box to the SQL fragments and
    ''' list of names used for that criterion; FMotorSearchHash holds their indexes.
    ''' </summary>
    Private FMotorSearchArray(10) As TMotorSearchRecord

    Private FMotorFunctionList As New Generic.List(Of Object)
    Private ParametersList As New Generic.Dictionary(Of String, String)
    Private FDispSearchResult As Boolean
    Private FDispResultMessage As String
    Private FDispDIResultMessage As String
    Private FDisplayAmp As Integer
    Private FSeriesOrder As Integer
    Private FCurrentOutput As Integer
    Private FCurrentPhase As Integer

#End Region

    ''' <summary>
    ''' Resets both selection modes and reloads motor functions under the wait cursor returned by
    ''' SleepListBoxMotor. Finally restores that cursor even when a step throws, and the error is
    ''' only shown in a message box, so the font setup below still runs.
    ''' </summary>
    Public Sub Init()
        Dim OldCursor As Cursor = SleepListBoxMotor()
        Try
            Call ClearSelectMotor()
            Call ClearDirectMotor()
            Call ClearFunctionSeries()
            Call LoadFunctionSeries()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionSeries.vb: FrameSelectOptionSeries.Init")
        Finally
            Call WakeUpListBoxMotor(OldCursor)
        End Try

        Dim BaseFontName As String
        BaseFontName = Utility.TUserLanguage.FontName
        ' The feature memo is drawn one point smaller than the user's base font; the two
        ' direct-input edit boxes use the base size.
        MemoFunctionFeatue.Font = New Font(BaseFontName, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        EditDIMotorModel.Font = New Font(BaseFontName, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
        EditDIAmpModel.Font = New Font(BaseFontName, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
    End Sub

#Region " control events "
    ''' <summary>
    ''' Switches to direct-input mode: the input group takes the place of the search group at the
    ''' same position, and every ComboBox in the control is disabled.
    ''' </summary>
    Private Sub ButtonDirectInputClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDirectInput.Click
        ButtonDirectInput.Enabled = False
        ButtonSearchItem.Enabled = True
        GroupBoxDirectInput.Visible = True
        GroupBoxMotorNumber.Visible = False
        ' Focus is skipped while LoadingStatus is set, for example when the mode is switched
        ' programmatically during loading.
        If _FLoadingStatus = False Then
            EditDIMotorModel.Focus()
        End If
        Call MainPanelAllChange(Me, False)
    End Sub

    ''' <summary>
    ''' Returns to search mode. Re-enabling goes through MainPanelAllChange, so combos left empty
    ''' stay disabled.
    ''' </summary>
    Private Sub ButtonSearchItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSearchItem.Click
        ButtonDirectInput.Enabled = True
        ButtonSearchItem.Enabled = False
        GroupBoxDirectInput.Visible = False
        GroupBoxMotorNumber.Visible = True
        Call MainPanelAllChange(Me, True)
    End Sub
#End Region

    ''' <summary>
    ''' Empties the given motor list in place; callers pass the select or direct list so both can be
    ''' reset the same way.
    ''' </summary>
    Public Sub ClearMotorList(ByVal List As TMotorList)
        Dim i As Integer
        For i = 0 To List.Count - 1
            Dim Motor As TMotor = List(i)
        Next i
        List.Clear()
    End Sub

    ''' <summary>
    ''' Both group boxes are placed at the same point so that only the visible one shows.
    ''' FirstLoadFlag stays True until Load_ finishes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LabelFeature.Text = ""
        FMotorSelectList = New TMotorList()
        FMotorDirectList = New TMotorList()
        FMotorFunctionList = New Generic.List(Of Object)
        GroupBoxMotorNumber.Left = 20
        GroupBoxMotorNumber.Top = 5
        GroupBoxDirectInput.Left = 20
        GroupBoxDirectInput.Top = 5
        FirstLoadFlag = True
    End Sub

    ''' <summary>
    ''' Stores the query that later methods share through FQuery and resets the current function and
    ''' series IDs to 0 before any list is built.
    ''' </summary>
    Public Sub Load_(ByVal Query As TADOQuery)
        FQuery = Query
        FCurrentFunctionID = 0
        FCurrentSeriesID = 0
        ButtonDISelectOption.Enabled = False
        GroupBoxDirectInput.Location = New Point(GroupBoxMotorNumber.Location.X, GroupBoxMotorNumber.Location.Y)
        GroupBoxDirectInput.Visible = False
        GroupBoxMotorNumber.Visible = True
        ButtonSearchItem.Enabled = False
        ButtonDirectInput.Enabled = True

        ' Product type 2 shows the amp group and fills the power-cable combo from
        ' m_search_with_cable. Remove("") drops only the first empty name. SelectedIndex = 0 then
        ' requires at least one name to remain.
        If FormMain.intProductType = 2 Then
            GroupBoxAmp.Visible = True
            FWithCableMaster = New Generic.List(Of String)
            LoadMaster(FWithCableMaster, "mswc_name", "m_search_with_cable", "mswc_orderby")
            FWithCableMaster.Remove("")
            Me.ComboBoxWithPowerCable.Items.AddRange(FWithCableMaster.ToArray())
            ComboBoxWithPowerCable.SelectedIndex = 0
        End If

        Dim i As Integer
        ' Each descriptor gets a fresh name list and CurrentSelectID -1, the same empty state
        ' ClearSelectMotor restores, before its combo and SQL pieces are set.
        For i = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(i).ListName = New Generic.List(Of String)
            FMotorSearchArray(i).CurrentSelectID = -1
        Next i
        ' Each descriptor joins one lookup table onto the msv or mxc alias and filters on its code
        ' column. Brake, gear and gear rate join on both aliases; only the gear entry also gets
        ' SqlWhere2. Oil seal, motor shaft, gear type and gear shaft filter on mxc columns, the
        ' rest on msv columns. SqlOrderBy groups by code and name so each option appears once,
        ' sorted by its orderby column.
        FMotorSearchArray(0).ComboName = ComboBoxOutput
        FMotorSearchArray(0).XMLName = XML_CONST.XML_OPTION_SELECT_OUTPUT
        FMotorSearchArray(0).MotorSqlSelect = " mso_name, mso_n_output "
        FMotorSearchArray(0).SqlSelect = " mso_cd, mso_name "
        FMotorSearchArray(0).SqlFromJoin = " INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd "
        FMotorSearchArray(0).SqlWhere1 = " msv_mso_cd = "
        FMotorSearchArray(0).SqlOrderBy = " GROUP BY mso_cd, mso_name, mso_orderby ORDER BY mso_orderby "

        FMotorSearchArray(1).ComboName = ComboBoxPhase
        FMotorSearchArray(1).XMLName = XML_CONST.XML_OPTION_SELECT_PHASE
        FMotorSearchArray(1).MotorSqlSelect = " msp_name "
        FMotorSearchArray(1).SqlSelect = " msp_cd, msp_name "
        FMotorSearchArray(1).SqlFromJoin = " INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd "
        FMotorSearchArray(1).SqlWhere1 = " msv_msp_cd = "
        FMotorSearchArray(1).SqlOrderBy = " GROUP BY msp_cd, msp_name, msp_orderby ORDER BY msp_orderby "

        FMotorSearchArray(2).ComboName = ComboBoxSupply
        FMotorSearchArray(2).XMLName = XML_CONST.XML_OPTION_SELECT_SUPPLY
        FMotorSearchArray(2).MotorSqlSelect = " mss_name, mss_n_supply "
        FMotorSearchArray(2).SqlSelect = " mss_cd, mss_name "
        FMotorSearchArray(2).SqlFromJoin = " INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd "
        FMotorSearchArray(2).SqlWhere1 = " msv_mss_cd = "
        FMotorSearchArray(2).SqlOrderBy = " GROUP BY mss_cd, mss_name, mss_orderby ORDER BY mss_orderby "

        FMotorSearchArray(3).ComboName = ComboBoxBrake
        FMotorSearchArray(3).XMLName = XML_CONST.XML_OPTION_SELECT_BRAKE
        FMotorSearchArray(3).MotorSqlSelect = " msb_name, msb_n_brake "
        FMotorSearchArray(3).SqlSelect = " msb_cd, msb_name "
        FMotorSearchArray(3).SqlFromJoin = " INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd) "
        FMotorSearchArray(3).SqlWhere1 = " msv_msb_cd = "
        FMotorSearchArray(3).SqlOrderBy = " GROUP BY msb_cd, msb_name, msb_orderby ORDER BY msb_orderby "

        FMotorSearchArray(4).ComboName = ComboBoxEncoder
        FMotorSearchArray(4).XMLName = XML_CONST.XML_OPTION_SELECT_ENCODER
        FMotorSearchArray(4).MotorSqlSelect = " mse_name, mse_range, mse_m_res "
        FMotorSearchArray(4).SqlSelect = " mse_cd, mse_name "
        FMotorSearchArray(4).SqlFromJoin = " INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd "
        FMotorSearchArray(4).SqlWhere1 = " msv_mse_cd = "
        FMotorSearchArray(4).SqlOrderBy = " GROUP BY mse_cd, mse_name, mse_orderby ORDER BY mse_orderby "

        FMotorSearchArray(5).ComboName = ComboBoxGear
        FMotorSearchArray(5).XMLName = XML_CONST.XML_OPTION_SELECT_GEAR
        FMotorSearchArray(5).MotorSqlSelect = " msmg_name "
        FMotorSearchArray(5).SqlSelect = " msmg_cd, msmg_name "
        FMotorSearchArray(5).SqlFromJoin = " INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd) "
        FMotorSearchArray(5).SqlWhere1 = " msv_msmg_cd = "
        FMotorSearchArray(5).SqlWhere2 = " mxc_msmg_cd = "
        FMotorSearchArray(5).SqlOrderBy = " GROUP BY msmg_cd, msmg_name, msmg_orderby ORDER BY msmg_orderby "

        FMotorSearchArray(6).ComboName = ComboBoxOilSeal
        FMotorSearchArray(6).XMLName = XML_CONST.XML_OPTION_SELECT_OILSEAL
        FMotorSearchArray(6).MotorSqlSelect = " msos_name "
        FMotorSearchArray(6).SqlSelect = " msos_cd, msos_name "
        FMotorSearchArray(6).SqlFromJoin = " INNER JOIN m_search_oil_seal AS msos ON mxc.mxc_msos_cd = msos.msos_cd "
        FMotorSearchArray(6).SqlWhere1 = " mxc_msos_cd = "
        FMotorSearchArray(6).SqlOrderBy = " GROUP BY msos_cd, msos_name, msos_orderby ORDER BY msos_orderby "

        FMotorSearchArray(7).ComboName = ComboBoxMotorShaft
        FMotorSearchArray(7).XMLName = XML_CONST.XML_OPTION_SELECT_MOTORSHAFT
        FMotorSearchArray(7).MotorSqlSelect = " msms_name "
        FMotorSearchArray(7).SqlSelect = " msms_cd, msms_name "
        FMotorSearchArray(7).SqlFromJoin = " INNER JOIN m_search_motor_shaft AS msms ON mxc.mxc_msms_cd = msms.msms_cd "
        FMotorSearchArray(7).SqlWhere1 = " mxc_msms_cd = "
        FMotorSearchArray(7).SqlOrderBy = " GROUP BY msms_cd, msms_name, msms_orderby ORDER BY msms_orderby "

        FMotorSearchArray(8).ComboName = ComboBoxGearType
        FMotorSearchArray(8).XMLName = XML_CONST.XML_OPTION_SELECT_GEARTYPE
        FMotorSearchArray(8).MotorSqlSelect = " msgt_name "
        FMotorSearchArray(8).SqlSelect = " msgt_cd, msgt_name "
        FMotorSearchArray(8).SqlFromJoin = " INNER JOIN m_search_gear_type AS msgt ON mxc.mxc_msgt_cd = msgt.msgt_cd "
        FMotorSearchArray(8).SqlWhere1 = " mxc_msgt_cd = "
        FMotorSearchArray(8).SqlOrderBy = " GROUP BY msgt_cd, msgt_name, msgt_orderby ORDER BY msgt_orderby "

        FMotorSearchArray(9).ComboName = ComboBoxGearRate
        FMotorSearchArray(9).XMLName = XML_CONST.XML_OPTION_SELECT_GEARRATE
        FMotorSearchArray(9).MotorSqlSelect = " msgr_name, msgr_value "
        FMotorSearchArray(9).SqlSelect = " msgr_cd, msgr_name "
        FMotorSearchArray(9).SqlFromJoin = " INNER JOIN m_search_gear_rate AS msgr ON (msv.msv_msgr_cd = msgr.msgr_cd) AND (mxc.mxc_msgr_cd = msgr.msgr_cd) "
        FMotorSearchArray(9).SqlWhere1 = " msv_msgr_cd = "
        FMotorSearchArray(9).SqlOrderBy = " GROUP BY msgr_cd, msgr_name, msgr_orderby ORDER BY msgr_orderby "

        FMotorSearchArray(10).ComboName = ComboBoxGearShaft
        FMotorSearchArray(10).XMLName = XML_CONST.XML_OPTION_SELECT_GEARSHAFT
        FMotorSearchArray(10).MotorSqlSelect = " msgs_name "
        FMotorSearchArray(10).SqlSelect = " msgs_cd, msgs_name "
        FMotorSearchArray(10).SqlFromJoin = " INNER JOIN m_search_gear_shaft AS msgs ON mxc.mxc_msgs_cd = msgs.msgs_cd "
        FMotorSearchArray(10).SqlWhere1 = " mxc_msgs_cd = "
        FMotorSearchArray(10).SqlOrderBy = " GROUP BY msgs_cd, msgs_name, msgs_orderby ORDER BY msgs_orderby "

        ' These indexes must match the array positions above. Reordering the descriptors without
        ' updating them would make a named lookup reach the wrong combo box.
        FMotorSearchHash.Output = 0
        FMotorSearchHash.Phase = 1
        FMotorSearchHash.Supply = 2
        FMotorSearchHash.Brake = 3
        FMotorSearchHash.Encoder = 4
        FMotorSearchHash.Gear = 5
        FMotorSearchHash.OilSeal = 6
        FMotorSearchHash.MotorShaft = 7
        FMotorSearchHash.GearType = 8
        FMotorSearchHash.GearRate = 9
        FMotorSearchHash.GearShaft = 10

        Query.DatasetClear()
        Query.SQLClear()
        ' OleDb binds the ? placeholder by position, so the parameter name does not matter.
        ' Rows(0) is read without a check, so the money_symbol row must exist.
        Query.SQL = "SELECT cfg_value,cfg_name FROM s_config WHERE cfg_class=?"
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@cfg_class", OleDb.OleDbType.VarChar).Value = "money_symbol"
        Query.Open()
        FMoneySymbol = Query.DataTable.Rows(0).Item("cfg_name")
        Query.DatasetClear()

        ' The SQL text is not cleared between the two config reads, so the same statement runs
        ' again with a new price_visible parameter. Prices are shown only when cfg_value equals 1.
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@cfg_class", OleDb.OleDbType.VarChar).Value = "price_visible"
        Query.Open()
        PriceVisible = (Query.DataTable.Rows(0).Item("cfg_value") = 1)
        Query.DatasetClear()

        Query.SQLClear()

        LabelMotorPrice.Visible = PriceVisible
        StaticTextMotorPrice.Visible = PriceVisible
        LabelAmpPrice.Visible = PriceVisible
        StaticTextAmpPrice.Visible = PriceVisible
        LabelDIMotorPrice.Visible = PriceVisible
        StaticTextDIMotorPrice.Visible = PriceVisible
        LabelDIAmpPrice.Visible = PriceVisible
        StaticTextDIAmpPrice.Visible = PriceVisible

        ' Gear head model fields appear only for product type 2; their price fields still follow
        ' PriceVisible.
        If FormMain.intProductType = 2 Then
            LabelGearHeadNumber.Visible = True
            StaticTextGearHeadModel.Visible = True
            LabelGearHeadPrice.Visible = PriceVisible
            StaticTextGearHeadPrice.Visible = PriceVisible
            LabelDIGearHeadNumber.Visible = True
            EditDIGearHeadModel.Visible = True
            LabelDIGearHeadPrice.Visible = PriceVisible
            EditDIGearHeadPrice.Visible = PriceVisible
        End If

        ' The message statement is set before the AllPaster calls and kept afterwards, so the
        ' message reads below only add a new msg_control value each time.
        Query.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_series' AND msg_control=? ORDER BY msg_cd"

        AllPaster(Query, PanelMain)
        AllPaster(Query, PanelSearchResult)

        Query.DatasetClear()
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "ClearOptionMessage"
        Query.Open()

        ' ClearOptionMessage and DIMissingMotor are read from Rows(0) directly, so those rows must
        ' exist. The amp and gear head messages below fall back to an empty string when no row is
        ' returned.
        FClearMessage = Query.DataTable.Rows(0).Item("msg_value")
        Query.DatasetClear()

        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "DIMissingMotor"
        Query.Open()

        FDIMissingMotor = Query.DataTable.Rows(0).Item("msg_value")
        Query.DatasetClear()

        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "DIMissingAmp"
        Query.Open()

        If Query.DataTable.Rows.Count = 0 Then
            FDIMissingAmp = ""
        Else
            FDIMissingAmp = Query.DataTable.Rows(0).Item("msg_value")
        End If

        Query.DatasetClear()
        Query.SetAdapter()
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "DIMissingGearHead"
        Query.Open()

        If Query.DataTable.Rows.Count = 0 Then
            FDIMissingGearHead = ""
        Else
            FDIMissingGearHead = Query.DataTable.Rows(0).Item("msg_value")
        End If


        Query.DatasetClear()
        ' AddRadioGroupAmp uses FQuery, which is set at the top of this method, and
        ' LoadFunctionSeries needs the query as well, so both come last.
        AddRadioGroupAmp()
        Call LoadFunctionSeries()
        FirstLoadFlag = False
        Dim BaseFontName As String
        BaseFontName = Utility.TUserLanguage.FontName
        MemoFunctionFeatue.Font = New Font(BaseFontName, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))

    End Sub

    ''' <summary>
    ''' Adds three amp radio buttons, each captioned from s_message row RadioGroupAmp[1], [2] or
    ''' [3]. Each carries a WHERE fragment on msv_msp_cd and msv_mss_cd plus the same two codes as
    ''' numbers: 1/1, 1/2 and 2/2. Each caption row must exist.
    ''' </summary>
    Public Sub AddRadioGroupAmp()
        Dim RadioButtonAmp As TRadioGroupAmp

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_series' AND msg_control=? ORDER BY msg_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "RadioGroupAmp[1]"
        FQuery.Open()
        RadioButtonAmp = New TRadioGroupAmp(FQuery.DataTable.Rows(0).Item("msg_value"), " msv_msp_cd = 1 AND msv_mss_cd = 1 ", 1, 1)
        RadioButtonAmp.Text = FQuery.DataTable.Rows(0).Item("msg_value")
        ' Buttons sit 154 pixels apart (x = 5, 159, 313), which equals their width, so they form
        ' one row without overlapping.
        RadioButtonAmp.Location = New Point(5, 12)
        RadioButtonAmp.Width = 154
        RadioGroupAmp.Controls.Add(RadioButtonAmp)
        ' The first button is checked by default; ClearDirectMotor later re-checks it through
        ' RadioGroupAmp.Controls(0), which relies on it being added first.
        RadioButtonAmp.Checked = True

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_series' AND msg_control=? ORDER BY msg_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "RadioGroupAmp[2]"
        FQuery.Open()
        RadioButtonAmp = New TRadioGroupAmp(FQuery.DataTable.Rows(0).Item("msg_value"), " msv_msp_cd = 1 AND msv_mss_cd = 2 ", 1, 2)
        RadioButtonAmp.Text = FQuery.DataTable.Rows(0).Item("msg_value")
        RadioButtonAmp.Location = New Point(159, 12)
        RadioButtonAmp.Width = 154
        RadioGroupAmp.Controls.Add(RadioButtonAmp)

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_series' AND msg_control=? ORDER BY msg_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "RadioGroupAmp[3]"
        FQuery.Open()
        RadioButtonAmp = New TRadioGroupAmp(FQuery.DataTable.Rows(0).Item("msg_value"), " msv_msp_cd = 2 AND msv_mss_cd = 2 ", 2, 2)
        RadioButtonAmp.Text = FQuery.DataTable.Rows(0).Item("msg_value")
        RadioButtonAmp.Location = New Point(313, 12)
        RadioButtonAmp.Width = 154
        RadioGroupAmp.Controls.Add(RadioButtonAmp)

        FQuery.DatasetClear()
        FQuery.SQLClear()

    End Sub

#Region " selection motor "
    ''' <summary>
    ''' Returns search mode to its empty state: every descriptor goes back to CurrentSelectID -1
    ''' with no names or combo items, and the function and series IDs go back to 0. It relies on
    ''' Load_ having set each descriptor's list and combo box. ComboBoxAmpNumber must hold at least
    ''' one item for SelectedIndex = 0.
    ''' </summary>
    Public Sub ClearSelectMotor()
        Dim i As Integer
        For i = LBound(FMotorSearchArray) To UBound(FMotorSearchArray)
            FMotorSearchArray(i).CurrentSelectID = -1
            FMotorSearchArray(i).ListName.Clear()
            FMotorSearchArray(i).ComboName.Items.Clear()
        Next i
        Call ClearMotorList(FMotorSelectList)
        ComboBoxMotorFunction.Items.Clear()
        ComboBoxMotorSeries.Items.Clear()
        FCurrentFunctionID = 0
        FCurrentSeriesID = 0
        ComboBoxAmpNumber.SelectedIndex = 0
        Call ClearSearchWhere()
    End Sub

    ''' <summary>
    ''' Clears the direct-input list and fields and re-checks the first amp radio button. The cast
    ''' of Controls(0) to RadioButton requires AddRadioGroupAmp to have run.
    ''' </summary>
    Public Sub ClearDirectMotor()
        Call ClearMotorList(FMotorDirectList)
        Dim RadioButtonAmp As RadioButton
        RadioButtonAmp = RadioGroupAmp.Controls(0)
        RadioButtonAmp.Checked = True
        EditDIMotorModel.Text = ""
        StaticTextDIMotorPrice.Text = ""
        EditDIAmpModel.Text = ""
        StaticTextDIAmpPrice.Text = ""
        StaticTextDIAmpFeature.Text = ""
        EditDIGearHeadModel.Text = ""
        EditDIGearHeadPrice.Text = ""
    End Sub
#End Region

#Region " load function series "

    ''' <summary>
    ''' Only functions with mmf_hide = 0 are loaded, in mmf_order order.
    ''' </summary>
    Public Sub LoadFunctionSeries()
        Call SetMotorFunction("SELECT * FROM m_motor_function WHERE mmf_hide = 0 ORDER BY mmf_order")
        Call LoadMotorFunction()
    End Sub

    ''' <summary>
    ''' Appends one TMotorFunction per returned row, built from mmf_cd, mmf_name and mmf_feature.
    ''' The list is not cleared here, so rows add to whatever entries it already holds.
    ''' </summary>
    Public Sub SetMotorFunction(ByVal Sql As String)
        Dim i As Integer

        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = Sql
        FQuery.SetAdapter()

        FQuery.Open()
        For i = 0 To FQuery.DataTable.Rows.Count - 1
            FMotorFunctionList.Add(New TMotorFunction(FQuery.DataTable.Rows(i).Item("mmf_cd"), FQuery.DataTable.Rows(i).Item("mmf_name"), FQuery.DataTable.Rows(i).Item("mmf_feature")))
        Next i

        FQuery.DatasetClear()
        FQuery.SQLClear()
    End Sub

    ''' <summary>
    ''' Removes in place every function whose ID is above 900000 and returns the same list. After
    ''' each removal it restarts from the beginning through recursion, because removeAt shifts the
    ''' remaining indexes. For example, IDs [1, 900001, 2, 900002] become [1, 2, 900002] and then
    ''' [1, 2], at which point no entry matches and the recursion stops.
    ''' </summary>
    Public Function removeDebugFunction(FMotorFunctionList)
        Dim m As TMotorFunction
        Dim j
        For j = 0 To FMotorFunctionList.Count - 1
            m = FMotorFunctionList(j)
            If m.ID > 900000 Then
                FMotorFunctionList.removeAt(j)
                Call removeDebugFunction(FMotorFunctionList)
                Exit For
            End If
        Next

        Return FMotorFunctionList
    End Function


    ''' <summary>
    ''' Fills the function combo in list order, so combo index i matches FMotorFunctionList(i), and
    ''' has each function load its own series through FQuery.
    ''' </summary>
    Public Sub LoadMotorFunction()
        Dim i As Integer
        Dim MotorFunction As TMotorFunction

        ComboBoxMotorFunction.Items.Clear()
        Call removeDebugFunction(FMotorFunctionList)
        For i = 0 To FMotorFunctionList.Count - 1
            MotorFunction = FMotorFunctionList(i)
            ComboBoxMotorFunction.Items.Add(MotorFunction.Name)
            Call MotorFunction.LoadSeries(FQuery)
        Next i
        ' Needs at least one function left after filtering. The change handler is then called
        ' directly with a Nothing sender, so it runs for this initial selection.
        ComboBoxMotorFunction.SelectedIndex = 0
        Call ComboBoxMotorFunctionChange(Nothing, New EventArgs)
    End Sub

#End Region

End Class
