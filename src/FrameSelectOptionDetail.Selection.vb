' Builds the option selection group boxes for the current motor and rebuilds them when the user
' changes a selection. Each selection handler first clears its own group box list, then calls
' SetGroupBoxSql or a cable variant to fill FQuery, then SetGroupBoxValue, which turns each result
' row into a TOptionSelectGroupBox through CreateGroupBoxValue and moves rows beyond the sixth
' onto added tab pages. FQuery and the per-category lists are shared by all of these methods, so
' each SQL call must be followed by its SetGroupBoxValue call before the next query is set.
' CreateAllGroupBox builds the fixed panels, runs each selection handler once and then calls
' SetAllPrice, while ClearControls empties everything again. Option Compare Text makes the =
' string comparison with "PanelPowerBox" ignore case.
Option Compare Text

Partial Public Class FrameSelectOptionDetail
    Inherits UserControl

#Region "コントロール"
#End Region


#Region "定数"
    ''' <summary>
    ''' These colors are Shared fields rather than Const because VB allows constants only of
    ''' primitive types, string and enums, not Color.
    ''' </summary>
    Private Shared SELECTED_COLOR As System.Drawing.Color = Color.Yellow
    Private Shared DEFAULT_COLOR As System.Drawing.Color = Color.LightGray
    Private Shared DISABLED_COLOR As System.Drawing.Color = Color.Gray
    Private Shared DEFAULT_ALERT_COLOR As System.Drawing.Color = Color.Black
#End Region


#Region "プロパティ"
    Public Property AllPrice() As Integer
        Get
            Return FAllPrice
        End Get
        Set(ByVal Value As Integer)
            FAllPrice = Value
        End Set
    End Property

    Public ReadOnly Property PriceVisible() As Boolean
        Get
            Return FPriceVisible
        End Get
    End Property

    Public Property Motor() As TMotor
        Get
            Return FMotor
        End Get
        Set(ByVal Value As TMotor)
            FMotor = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy, so a caller sees boxes as SetGroupBoxValue adds
    ''' them and loses them when ClearGroupBoxList empties the list.
    ''' </summary>
    Public ReadOnly Property EtcGroupBoxList() As List(Of Object)
        Get
            Return FEtcGroupBoxList
        End Get
    End Property

#End Region

#Region "Functionメソッド"
    ''' <summary>
    ''' Empties each combo box and disposes each group box list. The two setter length combo boxes
    ''' are re-enabled. ComboBoxRS232C, which ComboBoxRS232CChange disables when nothing is
    ''' selected, is not re-enabled here.
    ''' </summary>
    Public Sub ClearControls()
        ClearComboBox(ComboBoxCableLength)
        ClearComboBox(ComboBoxCableConector)
        ClearComboBox(ComboBoxInterface)
        ClearComboBox(ComboBoxManual) 'ComboBoxManual
        ClearComboBox(ComboBoxSoftware) 'ComboBoxSoftware
        ClearComboBox(ComboBoxRS232C)
        ClearComboBox(ComboBoxRS485)
        ClearComboBox(ComboBoxRJ45)

        ClearGroupBoxList(FCableGroupBoxList)
        ClearGroupBoxList(FInterfaceGroupBoxList)
        ClearGroupBoxList(FBatteryGroupBoxList)
        ClearGroupBoxList(FManualGroupBoxList)
        ClearGroupBoxList(FSoftwareGroupBoxList)
        ClearGroupBoxList(FPowerBoxGroupBoxList)
        ClearGroupBoxList(FRS232CGroupBoxList)
        ClearGroupBoxList(FRS485GroupBoxList)
        ClearGroupBoxList(FEtcGroupBoxList)
        ClearGroupBoxList(FRJ45GroupBoxList)

        ClearComboBox(ComboBoxSetterCableLength)
        ComboBoxSetterCableLength.Enabled = True
        ClearComboBox(ComboBoxSetterCableConector)
        ClearGroupBoxList(FSetterCableGroupBoxList)

        ClearComboBox(ComboBoxSetterBCableLength)
        ComboBoxSetterBCableLength.Enabled = True
        ClearComboBox(ComboBoxSetterBCableConector)
        ClearGroupBoxList(FSetterBCableGroupBoxList)

    End Sub

    ''' <summary>
    ''' Returns at once for Nothing and otherwise removes every item.
    ''' </summary>
    Private Sub ClearComboBox(ByVal CBox As ComboBox)
        Dim Selected As TOptionSelectValue
        Dim i As Integer
        Dim Value As DictionaryEntry
        Dim Empty As DictionaryEntry

        If CBox Is Nothing Then
            Exit Sub
        End If

        Selected = Nothing
        Value = Nothing
        ' Each item must unbox as a DictionaryEntry, so any other item type makes CType throw
        ' before Items.Clear runs.
        For i = 0 To CBox.Items.Count - 1
            Value = CType(CBox.Items(i), DictionaryEntry)
            If Not IsNothing(Value) Then
                Selected = TryCast(Value.Key, TOptionSelectValue)
            End If

            If Not IsNothing(Selected) Then
                Selected = Nothing
            End If

        Next

        CBox.Items.Clear()

    End Sub

    Private Sub ClearGroupBoxList(ByVal List As List(Of Object))
        Dim box As TOptionSelectGroupBox
        Dim i As Integer
        Dim Pages As New List(Of Control)
        ' Overflow tabs exist only when the list holds more than six boxes. Each group of six
        ' overflow boxes sits on its own panel and tab page, found through the first box's parents.
        If List.Count > 6 Then
            ' Each overflow page is found through the box's Parent.Parent, so this must run before
            ' the boxes are disposed. With 14 boxes, i takes the values 6 and 12, which gives two
            ' pages.
            For i = 6 To List.Count - 1 Step 6
                Pages.Add(DirectCast(List(i), Control).Parent.Parent)
            Next i
        End If

        For i = 0 To List.Count - 1
            box = TryCast(List(i), TOptionSelectGroupBox)

            If Not IsNothing(box) Then
                ' The quantity combo is reset to its first entry and the subtotal is recalculated
                ' before the box is disposed.
                box.FComboBoxPriceNumber.SelectedIndex = 0
            End If
            box.SubTotalCalc()
            box.Dispose()
        Next i
        ' The list must end up empty, because SetGroupBoxValue uses List.Count as the vertical
        ' slot for the first six boxes.
        List.Clear()

        ' Only the added overflow pages are removed and disposed. The original panel's tab stays
        ' in PageControlOptionSelect.
        For Each Page As Control In Pages
            Me.PageControlOptionSelect.Controls.Remove(Page)
            Page.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Reads the rows that the preceding SetGroupBoxSql or SetGroupBoxCableSql call loaded into
    ''' FQuery.DataTable. The first TabPage and Panel created here are replaced at row 6 before they
    ''' are used.
    ''' </summary>
    Private Sub SetGroupBoxValue(ByVal Panel As Panel, ByVal List As List(Of Object))
        Dim i As Integer
        Dim Flame As New System.Windows.Forms.TabPage
        Dim SubPanel As New System.Windows.Forms.Panel
        For i = 0 To FQuery.DataTable.Rows.Count - 1
            ' The first six rows go on the original panel. Later rows go on an extra tab page and
            ' panel created for each further group of six rows.
            If i < 6 Then
                ' Slot numbers start from List.Count, so a list that was not cleared first would
                ' push the new boxes further down the panel.
                List.Add(CreateGroupBoxValue(i, List.Count, Panel))
            Else
                If i Mod 6 = 0 Then
                    Flame = New System.Windows.Forms.TabPage
                    SubPanel = New System.Windows.Forms.Panel
                    ' The suffix is the group number, so rows 6 to 11 give "2".
                    Flame.Name = Panel.Parent.Name + CStr(i \ 6 + 1)
                    Flame.Text = Panel.Parent.Text + CStr(i \ 6 + 1)
                    Flame.UseVisualStyleBackColor = True

                    ' The pages are inserted after the original tab at Panel.Parent.TabIndex + i \
                    ' 6, so row 6 gives an offset of 1 and row 12 an offset of 2, which keeps the
                    ' pages in order.
                    PageControlOptionSelect.TabPages.Insert((Panel.Parent.TabIndex + i \ 6), Flame)

                    ' The new panel copies the original panel's size and position, so boxes sit in
                    ' the same places on each page.
                    SubPanel.Anchor = Windows.Forms.AnchorStyles.None
                    SubPanel.Width = Panel.Width
                    SubPanel.Height = Panel.Height
                    SubPanel.Left = Panel.Left
                    SubPanel.Top = Panel.Top
                    SubPanel.Name = Panel.Name + CStr(i \ 6 + 1)

                    Flame.Controls.Add(SubPanel)
                End If
                ' The slot restarts at i Mod 6, so rows 6 to 11 take slots 0 to 5 on their page.
                List.Add(CreateGroupBoxValue(i, i Mod 6, SubPanel))
            End If
        Next i

        ' The dataset and SQL are cleared once all rows are placed, so the next category starts
        ' from an empty query.
        FQuery.DatasetClear()
        FQuery.SQLClear()
    End Sub

    ''' <summary>
    ''' Creates one box from row DataRow, using GroupBoxPriceBox as the layout template. Count picks
    ''' the vertical slot: with a template Top of 8 and Height of 40, the pitch is 8 + 40 + 3 = 51,
    ''' so slot 2 sits at y = 102.
    ''' </summary>
    Private Function CreateGroupBoxValue(ByVal DataRow As Integer, ByVal Count As Integer, ByVal Panel As Panel) As TOptionSelectGroupBox
        Dim i As Integer
        Dim Position As Integer
        Dim Size As Integer
        Dim Box As New TOptionSelectGroupBox(Panel)
        Box.Load_(Me)

        Box.Name = Panel.Name + "_GBox_" + Count.ToString
        Box.Parent = Panel
        Position = Count * (Me.GroupBoxPriceBox.Top + Me.GroupBoxPriceBox.Height + 3)   ' 3はポジショニングのサイズ
        Size = Me.GroupBoxPriceBox.Left                                                 ' 左のマージン
        Box.Location = New System.Drawing.Point(Size, Position)                           ' 配置
        ' The box fills the panel width minus 5 pixels and takes its height from the template.
        Box.Size = New System.Drawing.Size(Panel.Width - 5, Me.GroupBoxPriceBox.Height)   ' サイズ
        Box.Anchor = Me.GroupBoxPriceBox.Anchor

        With FQuery.DataTable
            i = DataRow

            ' The row must supply the columns cd, title, name, default_check, disable, price and
            ' print_message. A missing column throws, and the exception reaches the caller's
            ' Catch.
            Box.ID = .Rows(i).Item("cd").ToString()
            Box.Text = .Rows(i).Item("title").ToString()
            Box.PartsName = .Rows(i).Item("name").ToString()

            'デフォルトの設定

            Box.DefaultCheck = CInt(.Rows(i).Item("default_check"))

            ' Only a disable value of exactly 1 leaves Disable False. Any other number, 0
            ' included, sets it True.
            If CInt(.Rows(i).Item("disable")) <> 1 Then
                Box.Disable = True
            Else
                Box.Disable = False
            End If

            ' A null price becomes 0. Otherwise the text is parsed, so a non-integer value such as
            ' "12.5" throws FormatException.
            If IsDBNull(.Rows(i).Item("price")) Then
                Box.Price = 0
            Else
                Box.Price = Integer.Parse(CStr(.Rows(i).Item("price")))
            End If

            Box.PrintMessage = .Rows(i).Item("print_message").ToString

            ' CreateInside runs only after every value from the row has been assigned to the box.
            Box.CreateInside()

            ' Motor must already be set, or this line throws. Because AndAlso short-circuits,
            ' CInt(Box.ID) is evaluated only for PanelPowerBox boxes, so a non-numeric cd
            ' elsewhere does not fail here. The matching box is disabled with quantity 0, and
            ' ComboBoxOnChange is called directly so its change handling runs for the reset.
            If Motor.IsBrushless AndAlso Motor.IsWithCable AndAlso Panel.Name = "PanelPowerBox" AndAlso CInt(Box.ID) = 157 Then
                Box.Enabled = False
                Box.Qty = 0
                Box.FComboBoxPriceNumber.SelectedIndex = 0
                Box.ComboBoxOnChange(Nothing, New System.EventArgs())

            End If

        End With

        Return Box
    End Function

    '+++++++++++++++++++++++++++++++++++++++++++++++++
    '全てのオプション選択ボタングループボックスを生成
    '+++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CreateAllGroupBox()

        '+++++++++++++++++
        'バッテリー
        '+++++++++++++++++
        SetGroupBoxSql("t_option_battery_select", "m_option_battery_value", "tobs", "mobv", 0)
        ' Each fixed category passes 0 as the last SQL argument, where the combo-driven categories
        ' pass the selected entry's ID.
        SetGroupBoxValue(PanelBattery, FBatteryGroupBoxList)

        '+++++++++++++++++
        '電源ボックス
        '+++++++++++++++++
        SetGroupBoxSql("t_option_power_select", "m_option_power_value", "tops", "mopv", 0)
        SetGroupBoxValue(PanelPowerBox, FPowerBoxGroupBoxList)

        '+++++++++++++++++
        'その他
        '+++++++++++++++++
        SetGroupBoxSql("t_option_etc_select", "m_option_etc_value", "toes", "moev", 0)
        SetGroupBoxValue(PanelEtc, FEtcGroupBoxList)

        ' The handlers are called directly with Me as sender, so the combo-driven panels are built
        ' from whatever each combo box currently selects.
        ComboBoxInterfaceChange(Me, New System.EventArgs)
        ComboBoxManualChange(Me, New System.EventArgs)
        ComboBoxSoftwareChange(Me, New System.EventArgs)
        ComboBoxRS232CChange(Me, New System.EventArgs)
        ComboBoxRS485Change(Me, New System.EventArgs)

        ' Product type 2 adds the RJ45 and setter panels. RJ45 is built only when FunctionValue
        ' contains "GV", "KV" or "GP". Or evaluates all three IndexOf calls.
        If FormMain.intProductType = 2 Then
            If (Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Or (Motor.FunctionValue.IndexOf("GP") <> -1) Then
                ComboBoxRJ45Change(Me, New System.EventArgs)
            End If
            ' The item count converts to Boolean, so any nonzero count is True and the first
            ' setter cable is built only when its length combo has items. The second setter cable
            ' handler is called regardless.
            If ComboBoxSetterCableLength.Items.Count Then
                ComboBoxSetterCableLengthChange(Me, New System.EventArgs)
            End If
            ComboBoxSetterBCableLengthChange(Me, New System.EventArgs)
        End If

        ' Cable panels are built last, and SetAllPrice runs only after every list has been filled.
        ComboBoxCableLengthChange(Me, New System.EventArgs)
        ComboBoxCableConectorChange(Me, New System.EventArgs)
        SetAllPrice()

    End Sub

#Region "選択*****************"

    ''' <summary>
    ''' Sleep and WakeUp bracket the rebuild, and WakeUp sits in Finally so the panel is restored
    ''' even when the rebuild throws.
    ''' </summary>
    Private Sub ComboBoxInterfaceChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxInterface.SelectionChangeCommitted
        Sleep(PanelInterface)
        Try
            ' Both counters are reset before the interface list is rebuilt.
            FBackInterfaceQty = 0
            FBackOuttabInterfaceQty = -1
            ComboBoxInterfaceChangeValue()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxInterfaceChange")
        Finally
            WakeUp(PanelInterface)
        End Try


    End Sub

    ''' <summary>
    ''' With SelectedIndex at -1, Items.Item throws ArgumentOutOfRangeException, which
    ''' ComboBoxInterfaceChange catches and shows.
    ''' </summary>
    Private Sub ComboBoxInterfaceChangeValue()

        ClearGroupBoxList(FInterfaceGroupBoxList)

        '+++++++++++++++++
        'インタフェース
        '+++++++++++++++++
        Dim Value As DictionaryEntry = DirectCast(Me.ComboBoxInterface.Items.Item(Me.ComboBoxInterface.SelectedIndex), DictionaryEntry)
        Dim Data As TOptionSelectValue = TryCast(Value.Value, TOptionSelectValue)

        ' When the entry's Value is not a TOptionSelectValue, an error box is shown and the
        ' interface list stays empty from the earlier clear.
        If Not IsNothing(Data) Then
            SetGroupBoxSql("t_option_interface_select", "m_option_interface_value", "tois", "moiv", Data.ID)
            SetGroupBoxValue(PanelInterface, FInterfaceGroupBoxList)
            SetComboBoxAlert(ComboBoxInterface)
        Else
            MessageBox.Show("エラー！: UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxInterfaceChange")
        End If

    End Sub

    ''' <summary>
    ''' If the entry's Value is not a TOptionSelectValue, Data2 is Nothing, so Data2.ID throws
    ''' NullReferenceException and its message is shown.
    ''' </summary>
    Private Sub ComboBoxManualChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxManual.SelectionChangeCommitted
        Sleep(PanelManual)
        Try
            ClearGroupBoxList(FManualGroupBoxList)

            '+++++++++++++++++
            'マニュアル
            '+++++++++++++++++
            Dim Value2 As DictionaryEntry = DirectCast(Me.ComboBoxManual.Items.Item(Me.ComboBoxManual.SelectedIndex), DictionaryEntry)
            Dim Data2 As TOptionSelectValue = TryCast(Value2.Value, TOptionSelectValue)

            SetGroupBoxSql("t_option_manual_select", "m_option_manual_value", "toms", "momv", Data2.ID)
            SetGroupBoxValue(PanelManual, FManualGroupBoxList)
            SetComboBoxAlert(ComboBoxManual)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxManualChange")
        Finally
            WakeUp(PanelManual)
        End Try
    End Sub

    Private Sub ComboBoxSoftwareChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSoftware.SelectionChangeCommitted
        Sleep(PanelSoftware)
        Try
            ClearGroupBoxList(FSoftwareGroupBoxList)

            '+++++++++++++++++
            'ソフトウェア
            '+++++++++++++++++
            Dim Value3 As DictionaryEntry = DirectCast(Me.ComboBoxSoftware.Items.Item(Me.ComboBoxSoftware.SelectedIndex), DictionaryEntry)
            Dim Data3 As TOptionSelectValue = TryCast(Value3.Value, TOptionSelectValue)

            SetGroupBoxSql("t_option_software_select", "m_option_software_value", "toss", "mosv", Data3.ID)
            SetGroupBoxValue(PanelSoftware, FSoftwareGroupBoxList)
            SetComboBoxAlert(ComboBoxSoftware)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxSoftwareChange")
        Finally
            WakeUp(PanelSoftware)
        End Try

    End Sub

    Private Sub ComboBoxRS232CChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxRS232C.SelectionChangeCommitted

        Dim Data As New TOptionSelectValue

        Sleep(PanelRS232C)
        Try
            ClearGroupBoxList(FRS232CGroupBoxList)
            ' With no selection, the query still runs with ID 0 and the combo box is disabled,
            ' instead of the lookup throwing as it does in the other handlers.
            If Me.ComboBoxRS232C.SelectedIndex = -1 Then
                Data.ID = 0
                Me.ComboBoxRS232C.Enabled = False
            Else
                '+++++++++++++++++
                'RS232C
                '+++++++++++++++++
                Dim Value4 As DictionaryEntry = DirectCast(Me.ComboBoxRS232C.Items.Item(Me.ComboBoxRS232C.SelectedIndex), DictionaryEntry)
                ' TryCast replaces the new instance and can give Nothing, in which case Data.ID
                ' below throws and the exception is shown.
                Data = TryCast(Value4.Value, TOptionSelectValue)

            End If
            SetGroupBoxSql("t_option_rs232c_select", "m_option_rs232c_value", "to2s", "mo2v", Data.ID)
            SetGroupBoxValue(PanelRS232C, FRS232CGroupBoxList)
            SetComboBoxAlert(ComboBoxRS232C)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxRS232CChange")
        Finally
            WakeUp(PanelRS232C)
        End Try

    End Sub

    Private Sub ComboBoxRS485Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxRS485.SelectionChangeCommitted
        Sleep(PanelRS485)
        Try
            ClearGroupBoxList(FRS485GroupBoxList)

            '+++++++++++++++++
            'RS485
            '+++++++++++++++++
            Dim Value5 As DictionaryEntry = DirectCast(Me.ComboBoxRS485.Items.Item(Me.ComboBoxRS485.SelectedIndex), DictionaryEntry)
            Dim Data5 As TOptionSelectValue = TryCast(Value5.Value, TOptionSelectValue)

            SetGroupBoxSql("t_option_rs485_select", "m_option_rs485_value", "to4s", "mo4v", Data5.ID)
            SetGroupBoxValue(PanelRS485, FRS485GroupBoxList)
            SetComboBoxAlert(ComboBoxRS485)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxRS485Change")
        Finally
            WakeUp(PanelRS485)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same Sleep, clear, query, build and alert order as the other combo handlers.
    ''' </summary>
    Private Sub ComboBoxRJ45Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxRJ45.SelectionChangeCommitted
        Sleep(PanelRJ45)
        Try
            ClearGroupBoxList(FRJ45GroupBoxList)

            ''+++++++++++++++++
            ''RJ45
            ''+++++++++++++++++
            Dim Value6 As DictionaryEntry = DirectCast(Me.ComboBoxRJ45.Items.Item(Me.ComboBoxRJ45.SelectedIndex), DictionaryEntry)
            Dim Data6 As TOptionSelectValue = TryCast(Value6.Value, TOptionSelectValue)

            SetGroupBoxSql("t_option_rj45_select", "m_option_rj45_value", "to4s", "mo4v", Data6.ID)
            SetGroupBoxValue(PanelRJ45, FRJ45GroupBoxList)
            SetComboBoxAlert(ComboBoxRJ45)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxRJ45Change")
        Finally
            WakeUp(PanelRJ45)
        End Try
    End Sub

    ''' <summary>
    ''' Both the cable length and the cable connector combos need a selection, because both IDs feed
    ''' SetGroupBoxCableSql. Sleep sits inside Try here, so WakeUp runs even if Sleep throws.
    ''' </summary>
    Private Sub ComboBoxCableLengthChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxCableLength.SelectionChangeCommitted

        Try

            Sleep(PanelCable)
            ClearGroupBoxList(FCableGroupBoxList)
            '+++++++++++++++++
            'ケーブル
            '+++++++++++++++++
            Dim Value1 As DictionaryEntry = DirectCast(Me.ComboBoxCableLength.Items.Item(Me.ComboBoxCableLength.SelectedIndex), DictionaryEntry)
            Dim Selected1 As TOptionSelectValue = TryCast(Value1.Value, TOptionSelectValue)

            Dim Value2 As DictionaryEntry = DirectCast(Me.ComboBoxCableConector.Items.Item(Me.ComboBoxCableConector.SelectedIndex), DictionaryEntry)
            Dim Selected2 As TOptionSelectValue = TryCast(Value2.Value, TOptionSelectValue)

            SetGroupBoxCableSql(Selected1.ID, Selected2.ID)
            SetGroupBoxValue(PanelCable, FCableGroupBoxList)

            ' After the cable boxes exist, the cable-related combo state is updated and the
            ' battery folder click handler is run directly.
            ChangePanelCableComboBox()

            CheckBoxBatteryFolderClick(Me, New System.EventArgs)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxCableLengthChange")
        Finally
            WakeUp(PanelCable)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the main cable handler, using the setter combos and SetGroupBoxCableSqlSetter,
    ''' without the follow-up cable and battery updates.
    ''' </summary>
    Private Sub ComboBoxSetterCableLengthChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSetterCableLength.SelectionChangeCommitted

        Try
            Sleep(PanelSetterCable)

            ClearGroupBoxList(FSetterCableGroupBoxList)

            Dim Value As DictionaryEntry = DirectCast(Me.ComboBoxSetterCableLength.Items.Item(Me.ComboBoxSetterCableLength.SelectedIndex), DictionaryEntry)
            Dim Selected As TOptionSelectValue = TryCast(Value.Value, TOptionSelectValue)

            Dim Value2 As DictionaryEntry = DirectCast(Me.ComboBoxSetterCableConector.Items.Item(Me.ComboBoxSetterCableConector.SelectedIndex), DictionaryEntry)
            Dim Selected2 As TOptionSelectValue = TryCast(Value2.Value, TOptionSelectValue)

            SetGroupBoxCableSqlSetter(Selected.ID, Selected2.ID)
            SetGroupBoxValue(PanelSetterCable, FSetterCableGroupBoxList)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxSetterCableLengthChange")
        Finally
            WakeUp(PanelSetterCable)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for the second setter, using SetGroupBoxCableSqlSetterB.
    ''' </summary>
    Private Sub ComboBoxSetterBCableLengthChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSetterBCableLength.SelectionChangeCommitted

        Try
            Sleep(PanelSetterBCable)

            ClearGroupBoxList(FSetterBCableGroupBoxList)

            Dim Value As DictionaryEntry = DirectCast(Me.ComboBoxSetterBCableLength.Items.Item(Me.ComboBoxSetterBCableLength.SelectedIndex), DictionaryEntry)
            Dim Selected As TOptionSelectValue = TryCast(Value.Value, TOptionSelectValue)

            Dim Value2 As DictionaryEntry = DirectCast(Me.ComboBoxSetterBCableConector.Items.Item(Me.ComboBoxSetterBCableConector.SelectedIndex), DictionaryEntry)
            Dim Selected2 As TOptionSelectValue = TryCast(Value2.Value, TOptionSelectValue)

            SetGroupBoxCableSqlSetterB(Selected.ID, Selected2.ID)
            SetGroupBoxValue(PanelSetterBCable, FSetterBCableGroupBoxList)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ComboBoxSetterBCableLengthChange")
        Finally
            WakeUp(PanelSetterBCable)
        End Try
    End Sub

    ''' <summary>
    ''' Runs SetCheckBoxBatteryFolder before SetOuttabValue.
    ''' </summary>
    Private Sub ChangePanelCableComboBox()

        SetCheckBoxBatteryFolder()
        SetOuttabValue()

    End Sub
#End Region

#End Region
End Class
