' Displays the selected motor's identity, amplifier, gear head and prices in this option panel,
' keeps a running total as the motor and amplifier quantities change, and gathers the displayed
' values into dictionaries for the print dialog. Init resets state, chooses which tabs are visible
' and loads their captions from the message table by product type, then calls LoadMotor when a
' motor is set. LoadMotor seeds FAllPrice and the stored quantities, and the two quantity handlers
' later adjust that total by difference. Sleep and WakeUp bracket Init so the cable panel does not
' redraw and a wait cursor shows during the rebuild. Option Strict Off lets the integer flags
' written in GetPrinterValue convert implicitly to strings.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Text
Imports Utility
Imports System.Data.OleDb

Partial Public Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl


#Region "メンバー"
    ''' <summary>
    ''' Standard Windows message number: a wParam of 0 stops a window from repainting and 1 lets it
    ''' repaint again, as Sleep and WakeUp use it.
    ''' </summary>
    Public Const WM_SETREDRAW As Int32 = &HB

#End Region

    ''' <summary>
    ''' Shows the motor, amplifier and gear head texts and prices, sets both quantities to their
    ''' initial selection and the total to one of each, then rebuilds the option combo boxes and
    ''' group boxes.
    ''' </summary>
    Private Sub LoadMotor()
        PanelMotorSeries.Text = FMotor.FunctionValue
        PanelMotorType.Text = FMotor.SeriesValue
        PanelMotorNumber.Text = FMotor.Model

        Dim LItemCount As Integer = ComboBoxMotorQty.Items.Count
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the stored
        ' quantities are set by hand just below. The quantity handlers subtract the stored
        ' quantity times the unit price as the old amount, so these values must match the selected
        ' item or the total drifts.
        ComboBoxMotorQty.SelectedIndex = 1
        ComboBoxAmpQty.SelectedIndex = 1

        'Form Motorの数量を取得するためのコードだと思われる
        FMotorQty = 1
        FAmpQty = 1

        PanelMotorNumber.BackColor = SELECTED_COLOR
        PanelAmpNumber.BackColor = SELECTED_COLOR

        PanelMotorPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.MotorPrice)
        PanelMotorSubTotal.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.MotorPrice)

        ' For product type 2, a motor sold with cable shows its second amplifier model; all other
        ' cases show the first.
        If FormMain.intProductType = 2 AndAlso FMotor.IsWithCable = True Then
            PanelAmpNumber.Text = FMotor.Amplifier2
        Else
            PanelAmpNumber.Text = FMotor.Amplifier1
        End If

        If FormMain.intProductType = 2 Then 'Brushless
            '減速機（+価格是正用処理）
            If FMotor.GearHead = "" Or FMotor.GearHead = "-" Then '2017.10.05(条件式の括弧追加)
                PanelGearHead.Text = "-"
            Else
                PanelGearHead.Text = FMotor.GearHead
            End If
            '2016.12.14 ADD
            If Motor.GearHeadPrice = 0 Then
                LabelGearHead.Visible = False
                PanelGearHead.Visible = False
                LabelGearHeadPrice.Visible = False
                PanelGearHeadPrice.Visible = False
            Else
                LabelGearHead.Visible = True
                PanelGearHead.Visible = True
                ' Gear head price rows follow PriceVisible, so hidden-price mode keeps them hidden
                ' even when the gear head row is shown.
                LabelGearHeadPrice.Visible = PriceVisible
                PanelGearHeadPrice.Visible = PriceVisible
            End If
            '~2016.12.14 ADD
        End If

        '2017.10.05 MODIFY START 
        'ケーブル付きアンプの価格が無いのにケーブル付きの価格が0以上だと、価格表示がおかしくなるため
        If FMotor.AmpPrice <> 0 Then
            ' When AmpPrice is zero, both amplifier price panels are left untouched. The displayed
            ' price uses AmpPrice2 for cabled motors, but FAllPrice below and ComboBoxAmpQtyChange
            ' use AmpPrice in both cases.
            If FMotor.IsWithCable = True Then
                PanelAmpPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.AmpPrice2)
                PanelAmpSubTotal.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.AmpPrice2)
            Else
                PanelAmpPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.AmpPrice)
                PanelAmpSubTotal.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.AmpPrice)
            End If
        End If
        '2017.10.05 MODIFY E.N.D 

        If FormMain.intProductType = 2 Then 'Brushless
            ' Both branches set the same tab captions, read from the message table in Init, which
            ' runs before LoadMotor. Only the gear head price text differs: a zero price shows as
            ' empty.
            If FMotor.GearHeadPrice <> 0 Then
                PanelGearHeadPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FMotor.GearHeadPrice)
                TabPageCable.Text = TabSheetCable_Brushless
                TabPageInterface.Text = TabSheetInterface_Brushless
            Else
                PanelGearHeadPrice.Text = ""
                TabPageCable.Text = TabSheetCable_Brushless
                TabPageInterface.Text = TabSheetInterface_Brushless
            End If
        End If

        LabelPhase.Text = FMotor.Phase
        LabelSupply.Text = FMotor.Supply
        LabelEncoder.Text = FMotor.Encoder
        LabelBrake.Text = FMotor.BrakeValue
        LabelGear.Text = FMotor.GearValue

        ' Worked example: motor 100,000, amplifier 50,000, gear head 0 gives a total of 150,000
        ' for one of each. The gear head price is added whatever the product type.
        FAllPrice = FMotor.MotorPrice + FMotor.AmpPrice + FMotor.GearHeadPrice

        SetAllPrice()

        CreateAllComboBox()
        CreateAllGroupBox()
    End Sub

    ''' <summary>
    ''' A zero total shows as an empty panel rather than a formatted zero.
    ''' </summary>
    Public Sub SetAllPrice()
        If (FAllPrice <> 0) Then
            PanelAllPrice.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,###}", FAllPrice)
        Else
            PanelAllPrice.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' 内容の初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init()
        Dim LBatteryFolder As TBatteryFolderRecord = Nothing
        Dim LBatteryGroupBoxValue As TBackUpGroupBoxValue = Nothing

        'FormMain/TabSheetInfo.Show のため，初期化時に元に戻すコードを追加 2017.2.27
        '- コードの追加 START 2017.2.27
        'Show the optionselect tab
        If PageControlOptionSelect.SelectedIndex <> 0 Then
            ' Returns to the first tab so that a reset always starts from the option selection
            ' page.
            PageControlOptionSelect.SelectedIndex = 0
        End If
        '- コードの追加 E.N.D. 2017.2.27

        Sleep(PanelCable)
        ' BeginUpdate pairs with the EndUpdate calls in the Finally block, so the combo boxes
        ' resume painting even if loading throws.
        ComboBoxCableLength.BeginUpdate()
        ComboBoxCableConector.BeginUpdate()
        If FormMain.intProductType = 2 Then 'Brushless
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' OleDb binds ? placeholders by position, so the two parameters added below fill them
            ' in order, even though both use the same name. ORDER BY msg_cd fixes which row
            ' becomes the cable caption (row 0) and which the interface caption (row 1). If fewer
            ' than two rows come back, Rows(1) throws before the Try block.
            FQuery.SQL = "SELECT msg_value FROM s_message WHERE msg_class = 'frame_select_option_detail' AND (msg_control=? OR msg_control=? ) ORDER BY msg_cd"
            FQuery.SetAdapter()
            ' Motors whose FunctionValue contains "GP" hide tab 6 and read the _Brushless caption
            ' keys. Other brushless motors show tabs 6 and 7 and read the plain keys. Both cases
            ' hide tab 8.
            If Motor IsNot Nothing AndAlso Motor.FunctionValue.IndexOf("GP") <> -1 Then 'GoldLine
                _tabPageManager.ChangeTabPageVisible(6, False)
                _tabPageManager.ChangeTabPageVisible(7, True)
                _tabPageManager.ChangeTabPageVisible(8, False)
                FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "TabSheetCable_Brushless"
                FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "TabSheetInterface_Brushless"

            Else 'BL
                _tabPageManager.ChangeTabPageVisible(6, True)
                _tabPageManager.ChangeTabPageVisible(7, True)
                _tabPageManager.ChangeTabPageVisible(8, False)
                FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "TabSheetCable"
                FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "TabSheetInterface"
            End If
            FQuery.Open()
            TabSheetCable_Brushless = CStr(FQuery.DataTable.Rows(0)("msg_value"))
            TabSheetInterface_Brushless = CStr(FQuery.DataTable.Rows(1)("msg_value"))

            FQuery.DatasetClear()
            FQuery.SQLClear()

            GroupBoxRJ45.Visible = False 'ここでFalseにしてから、インタフェースタブを選択すると処理を回避
        ElseIf PageControlOptionSelect.TabCount > 10 Then
            ' For other product types, tab 8 is shown in place of 6 and 7, but only when the
            ' control has more than ten tabs.
            _tabPageManager.ChangeTabPageVisible(6, False)
            _tabPageManager.ChangeTabPageVisible(7, False)
            _tabPageManager.ChangeTabPageVisible(8, True)

        End If

        ' The Finally block restores combo box painting and panel redraw even if ClearControls or
        ' LoadMotor throws.
        Try
            ClearControls()
            FBatteryFolder = LBatteryFolder
            FBatteryFolder.DefaultCheck = False
            FBatteryFolder.Disable = True

            FCurrentAlertComboBoxName = ""
            FBackInterfaceQty = 0
            FBackBatteryGroupBoxValue = LBatteryGroupBoxValue
            FBackBatteryQty = -1
            FBackOuttabInterfaceQty = -1
            FBackPowerBoxQty = -1
            FBackCablePartsName = ""
            FBackCablePrintMessage = ""
            LabelAlertValue.Text = ""
            CheckBoxBatteryFolder.Checked = False

            ' Without a motor, the panels keep the state left by ClearControls and FAllPrice is
            ' not recomputed.
            If FMotor IsNot Nothing Then
                LoadMotor()
            End If

        Finally
            ComboBoxCableLength.EndUpdate()
            ComboBoxCableConector.EndUpdate()
            WakeUp(PanelCable)

        End Try

    End Sub

    ''' <summary>
    ''' Skips all work when the form or the current cursor already shows a wait cursor. An outer
    ''' operation is then assumed to own the suspension, and FSaveCursor is not overwritten with the
    ''' wait cursor.
    ''' </summary>
    Public Sub Sleep(ByVal Panel As Panel)
        If FormMain.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If
        If System.Windows.Forms.Cursor.Current = Cursors.WaitCursor Then
            Exit Sub
        End If
        FSaveCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' wParam 0 stops the panel from repainting, so child controls rebuilt during Init do not
        ' flicker.
        SendMessage(Panel.Handle, WM_SETREDRAW, 0, 0)
    End Sub

    Public Sub WakeUp(ByVal Panel As Panel)
        If FormMain.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If
        ' A saved wait cursor means Sleep took over from another wait state, so redraw and the
        ' cursor are left for that state to restore.
        If FSaveCursor = Cursors.WaitCursor Then
            Exit Sub
        End If
        SendMessage(Panel.Handle, WM_SETREDRAW, 1, 0)
        System.Windows.Forms.Cursor.Current = FSaveCursor
        ' Changes made while redraw was off are not painted on their own, so an explicit Refresh
        ' is needed after turning redraw back on.
        Panel.Refresh()
    End Sub

    Private Sub ButtonConnectImageClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnectImage.Click
        ' The image form is reused across clicks and recreated only after it has been disposed,
        ' for example by closing it. It is shown only when SetImage reports success.
        If IsNothing(FConnectImageForm) OrElse FConnectImageForm.IsDisposed Then
            FConnectImageForm = New TForrenbeBexOptionImage
        End If
        If FConnectImageForm.SetImage(FMotor.ConnectImage, FConnectImageCloseButton) = True Then
            FConnectImageForm.Show()
            FConnectImageForm.Activate()
        End If
    End Sub

    '2017.2.15 ADD START 
    Private Sub MemoCommentChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemoComment.TextChanged
        ' Caps the comment at 9 lines. An edit that pushes the count past 9, such as a paste that
        ' makes 12 lines, is reverted as a whole by Undo. ClearUndo after every change leaves only
        ' the latest edit undoable. The TextChanged event raised by Undo sees 9 or fewer lines, so
        ' it does not undo again.
        Dim LLine As Integer = 9
        If MemoComment.Lines.Count > LLine Then
            MemoComment.Undo()
        End If
        MemoComment.ClearUndo()
    End Sub
    '2017.2.15 ADD E.N.D. 

    Private Sub ButtonClearClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        '2017.2.27 ADD START 
        Dim LResult As DialogResult
        ' Only Yes resets the panel; No and Cancel both leave it unchanged.
        LResult = TrMessageDlg.MessageDlgEx(FClearMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0)
        If LResult <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        '2017.2.27 ADD E.N.D. 

        Init()
    End Sub

    Private Sub ButtonPrintOutClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrintOut.Click
        ' Keys compare case-insensitively, so the print form can look them up without matching
        ' case.
        Dim LPrinterStr As New System.Collections.Generic.Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)
        Dim LPrinterList As New List(Of System.Collections.Generic.Dictionary(Of String, String))
        Dim LItem As System.Collections.Generic.Dictionary(Of String, String)
        Dim LForm As TFormPrinterSelectOption

        ' The inner handler reports dialog errors and always disposes the form. The outer handler
        ' catches failures in GetPrinterValue, which happen before any form exists. FPrintTitle
        ' carries the edited title over to the next print.
        Try
            GetPrinterValue(LPrinterStr, LPrinterList)
            LForm = New TFormPrinterSelectOption
            Try
                LForm.Init(FQuery, LPrinterStr, LPrinterList)
                LForm.EditInputTitle.Text = FPrintTitle
                LForm.ShowDialog()
                FPrintTitle = LForm.EditInputTitle.Text
            Catch ex As Exception
                MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ButtonPrintOutClick（内側）")
            Finally
                If Not IsNothing(LForm) Then
                    LForm.Dispose()
                End If
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameSelectOptionDetail.vb: FrameSelectOptionDetail.ButtonPrintOutClick（外側）")
        Finally
            ' Both dictionaries and every row dictionary are emptied after printing, whatever the
            ' outcome.
            If Not IsNothing(LPrinterStr) Then
                LPrinterStr.Clear()
                LPrinterStr = Nothing
            End If
            If Not IsNothing(LPrinterList) Then
                For I As Integer = 0 To LPrinterList.Count - 1
                    LItem = LPrinterList(I)
                    LItem.Clear()
                    LItem = Nothing
                Next
                LPrinterList.Clear()
                LPrinterList = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Dictionary.Add throws on a key that is already present, so Str must be empty on entry. Each
    ''' button click passes a fresh dictionary.
    ''' </summary>
    Public Sub GetPrinterValue(ByVal Str As Dictionary(Of String, String), ByVal List As List(Of System.Collections.Generic.Dictionary(Of String, String)))
        Str.Add("PanelMotorSeries", PanelMotorSeries.Text)
        Str.Add("PanelMotorType", PanelMotorType.Text)
        Str.Add("PanelMotorNumber", PanelMotorNumber.Text)
        Str.Add("ComboBoxMotorQty", ComboBoxMotorQty.Text)
        Str.Add("LabelOutput", FMotor.Output)
        Str.Add("LabelPhase", LabelPhase.Text)
        Str.Add("LabelSupply", LabelSupply.Text)
        Str.Add("LabelEncoder", LabelEncoder.Text)
        Str.Add("LabelGear", LabelGear.Text)
        Str.Add("LabelBrake", LabelBrake.Text)
        Str.Add("PanelAmpNumber", PanelAmpNumber.Text)
        Str.Add("PanelGearHead", PanelGearHead.Text)
        Str.Add("ComboBoxAmpQty", ComboBoxAmpQty.Text)
        Str.Add("EditComment", MemoComment.Text)
        ' Price fields are added only when prices are visible, so the print form must cope with
        ' these keys being absent.
        If FPriceVisible Then
            Str.Add("PanelMotorPrice", PanelMotorPrice.Text)
            Str.Add("PanelMotorSubTotal", PanelMotorSubTotal.Text)
            Str.Add("PanelAmpPrice", PanelAmpPrice.Text)
            Str.Add("PanelAmpSubTotal", PanelAmpSubTotal.Text)
            Str.Add("PanelAllPrice", PanelAllPrice.Text)
            Str.Add("PanelGearHeadPrice", PanelGearHeadPrice.Text)
        End If

        Str.Add("ComboBoxCableLength", ComboBoxCableLength.Text)
        Str.Add("ComboBoxCableConector", ComboBoxCableConector.Text)
        Str.Add("CheckBoxBatteryFolderCaption", CheckBoxBatteryFolder.Text)
        ' The battery folder counts as chosen only when the box is both enabled and checked. The 1
        ' or 0 becomes the text "1" or "0" under Option Strict Off.
        If CheckBoxBatteryFolder.Enabled And CheckBoxBatteryFolder.Checked Then
            Str.Add("CheckBoxBatteryFolderChecked", 1)
        Else
            Str.Add("CheckBoxBatteryFolderChecked", 0)
        End If
        Str.Add("ComboBoxInterface", ComboBoxInterface.Text)
        Str.Add("ComboBoxManual", ComboBoxManual.Text)
        Str.Add("ComboBoxSoftware", ComboBoxSoftware.Text)
        Str.Add("ComboBoxRS232C", ComboBoxRS232C.Text)
        Str.Add("ComboBoxRS485", ComboBoxRS485.Text)
        Str.Add("ComboBoxRJ45", ComboBoxRJ45.Text)

        ' Rows are appended in the order of these calls, so the printed option groups follow this
        ' order.
        GetGroupBoxListPrinterValue(FCableGroupBoxList, List)
        GetGroupBoxListPrinterValue(FSetterCableGroupBoxList, List)
        GetGroupBoxListPrinterValue(FSetterBCableGroupBoxList, List)
        GetGroupBoxListPrinterValue(FInterfaceGroupBoxList, List)
        GetGroupBoxListPrinterValue(FBatteryGroupBoxList, List)
        GetGroupBoxListPrinterValue(FManualGroupBoxList, List)
        GetGroupBoxListPrinterValue(FSoftwareGroupBoxList, List)
        GetGroupBoxListPrinterValue(FPowerBoxGroupBoxList, List)
        GetGroupBoxListPrinterValue(FRS232CGroupBoxList, List)
        GetGroupBoxListPrinterValue(FRS485GroupBoxList, List)
        GetGroupBoxListPrinterValue(FEtcGroupBoxList, List)
        GetGroupBoxListPrinterValue(FRJ45GroupBoxList, List)
    End Sub

    ''' <summary>
    ''' Turns each option group box into a row dictionary with Title, PartsName, Qty and
    ''' PrintMessage, plus Price and SubTotal when prices are visible. Groups whose quantity text is
    ''' "0" are skipped, so unselected options do not print.
    ''' </summary>
    Public Sub GetGroupBoxListPrinterValue(ByVal List As List(Of Object), ByVal RtnList As List(Of Dictionary(Of String, String)))
        Dim I As Integer
        Dim LGroupBox As TOptionSelectGroupBox
        Dim LItem As Dictionary(Of String, String)

        For I = 0 To List.Count - 1
            LGroupBox = TryCast(List(I), TOptionSelectGroupBox)
            If LGroupBox.FComboBoxPriceNumber.Text = "0" Then
                Continue For
            End If
            LItem = New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)
            LItem.Add("Title", LGroupBox.Text)
            LItem.Add("PartsName", LGroupBox.FPanelPriceName.Text)
            LItem.Add("Qty", LGroupBox.FComboBoxPriceNumber.Text)
            LItem.Add("PrintMessage", LGroupBox.PrintMessage)
            If FPriceVisible Then
                LItem.Add("Price", LGroupBox.FPanelPriceValue.Text)
                LItem.Add("SubTotal", LGroupBox.FPanelPriceSubTotal.Text)
            End If
            RtnList.Add(LItem)
        Next

    End Sub

    ''' <summary>
    ''' Worked example: MotorPrice 100,000, stored quantity 1, user picks 3. The new amount is
    ''' 300,000, the old one 100,000, so FAllPrice rises by 200,000 and the stored quantity becomes
    ''' 3. An item whose text is not an integer leaves LNumber at 0 and is treated as quantity 0.
    ''' </summary>
    Private Sub ComboBoxMotorQtyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotorQty.SelectionChangeCommitted
        Dim LOldPrice As Integer
        Dim LNewPrice As Integer
        Dim LNumber As Integer

        Integer.TryParse(CStr(ComboBoxMotorQty.Items(ComboBoxMotorQty.SelectedIndex)), LNumber) '2014.7.29

        If IsNothing(FMotor) Then
            Exit Sub
        End If

        LNewPrice = LNumber * FMotor.MotorPrice 'モータ
        LOldPrice = FMotorQty * FMotor.MotorPrice 'モータ

        FAllPrice = FAllPrice + (LNewPrice - LOldPrice)
        FMotorQty = LNumber

        If LNumber <> 0 Then
            PanelMotorNumber.BackColor = SELECTED_COLOR
            ' A nonzero quantity with a zero unit price leaves the previous subtotal text
            ' unchanged. Quantity 0 clears the subtotal and restores the default color.
            If (LNewPrice <> 0) Then
                PanelMotorSubTotal.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", LNewPrice)
            End If
        Else
            PanelMotorNumber.BackColor = DEFAULT_COLOR
            PanelMotorSubTotal.Text = ""
        End If
        SetAllPrice()
    End Sub

    ''' <summary>
    ''' Works the same way as ComboBoxMotorQtyChange, using AmpPrice and FAmpQty. For example, going
    ''' from 2 to 0 at 50,000 each lowers FAllPrice by 100,000 and clears the subtotal.
    ''' </summary>
    Private Sub ComboBoxAmpQtyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAmpQty.SelectionChangeCommitted
        Dim LOldPrice As Integer
        Dim LNewPrice As Integer
        Dim LNumber As Integer

        Integer.TryParse(CStr(ComboBoxAmpQty.Items(ComboBoxAmpQty.SelectedIndex)), LNumber)

        If IsNothing(FMotor) Then
            Exit Sub
        End If

        LNewPrice = LNumber * FMotor.AmpPrice
        LOldPrice = FAmpQty * FMotor.AmpPrice

        FAllPrice = FAllPrice + (LNewPrice - LOldPrice)
        FAmpQty = LNumber

        If LNumber <> 0 Then
            PanelAmpNumber.BackColor = SELECTED_COLOR
            If (LNewPrice <> 0) Then
                PanelAmpSubTotal.Text = FMoneySymbol & TFormater.Output.FormatFloat("{0:#,##0}", LNewPrice)
            End If
        Else
            PanelAmpNumber.BackColor = DEFAULT_COLOR
            PanelAmpSubTotal.Text = ""
        End If
        SetAllPrice()
    End Sub

End Class
