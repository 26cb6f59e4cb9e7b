' Defines a group box that shows one selectable option part with its name, unit price, a quantity
' combo box and a subtotal. Its controls are laid out by copying template controls from the owning
' FrameSelectOptionDetail. A caller constructs it, sets the part properties, calls Load_ to attach
' the owner frame, then calls CreateInside to build the controls and count the default quantity
' into the owner's AllPrice. Each user change of quantity runs SubTotalCalc, which adds only the
' difference from the previously counted quantity to AllPrice and refreshes the frame total.
' Option Compare Text makes the part-name comparisons here case-insensitive.
Option Compare Text
Partial Public Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    'オプション選択用グループボックス
    Public Class TOptionSelectGroupBox
        Inherits GroupBox

        ''' <summary>
        ''' Captions copied from the owner frame's template labels in CreateInside; only the value
        ''' and subtotal labels follow PriceVisible.
        ''' </summary>
        Private FLabelPriceName As Label
        Private FLabelPriceValue As Label
        Private FLabelPriceNumber As Label
        Private FLabelPriceSubTotal As Label
        ''' <summary>
        ''' Read-only display boxes filled by PanelCopy and later by SubTotalCalc.
        ''' </summary>
        Public FPanelPriceName As TextBox
        Public FPanelPriceValue As TextBox
        Public FPanelPriceSubTotal As TextBox
        ''' <summary>
        ''' Public so that ComboBoxOnChange running in one box can reset another instance's quantity
        ''' combo box.
        ''' </summary>
        Public FComboBoxPriceNumber As ComboBox

        ''' <summary>
        ''' Stays Nothing until Load_ runs; CreateInside, SubTotalCalc and ChangeEnabled all read
        ''' it, so Load_ must come first.
        ''' </summary>
        Private FOwnerFrame As FrameSelectOptionDetail

        Private FID As String           '部品マスタの部品ID
        Private FPartsName As String    '部品マスタの部品名称
        Private FPrice As Integer       '部品の価格
        Private FDisable As Boolean     'Enable/Disable
        Private FDefaultCheck As Integer '選択されている数(初期処理設定分)
        ''' <summary>
        ''' Quantity already counted into the owner's AllPrice; SubTotalCalc uses it as the old
        ''' value when applying a change.
        ''' </summary>
        Private FQty As Integer         '現在の選択数
        Private FQtySelectedIdBack As Integer = -1 '現在の選択項目(キャンセル用のバックアップ)
        Private FSubTotal As Integer    '小計金額
        Private FPrintMessage As String '印字メッセージ
        Private FCheckFlag As Boolean 'チェック状態が変更された時にTrueになる
        Private FIsBattery As Boolean = False

        ''' <summary>
        ''' Copies layout and caption from the template label aft onto this box's label bef.
        ''' </summary>
        Private Sub LabelCopy(bef As Label, aft As Label)
            'ラベルコピー
            bef.Name = Name & "_" & aft.Name 'コントロールの名前が重複しないように、この頭に親の名前をつける
            bef.Location = New Point(aft.Location)
            bef.Size = New Size(aft.Size)
            bef.Text = aft.Text
            bef.Font = aft.Font
            bef.TextAlign = aft.TextAlign
        End Sub

        Private Sub PanelCopy(bef As TextBox, aft As TextBox, Caption As String)
            'テキストボックスコピー
            bef.Name = Name & "_" & aft.Name
            bef.Location = New Point(aft.Location)
            bef.Size = New Size(aft.Size)
            bef.BorderStyle = aft.BorderStyle
            bef.BackColor = aft.BackColor
            bef.TabIndex = aft.TabIndex
            bef.Text = Caption

            ' FDisable is used directly as Enabled, so True leaves the box usable and False greys
            ' its text.
            bef.Enabled = FDisable
            bef.Font = aft.Font
            If Not bef.Enabled Then
                bef.ForeColor = DISABLED_COLOR
            End If

            bef.TextAlign = aft.TextAlign
            bef.ReadOnly = True

        End Sub

        ''' <summary>
        ''' Copies the template combo box, fills it with quantities and selects the default; Disable
        ''' and DefaultCheck must be set before this runs.
        ''' </summary>
        Private Sub ComboBoxCopy(bef As ComboBox, aft As ComboBox)
            '数字選択コンボボックス生成
            bef.Name = Name & "_" & aft.Name
            bef.Location = New Point(aft.Location)
            bef.Size = New Size(aft.Size)
            bef.ItemHeight = aft.ItemHeight
            bef.TabIndex = aft.TabIndex
            bef.DropDownStyle = aft.DropDownStyle

            bef.Font = aft.Font

            Dim i As Integer

            ' Items run from 0 to FPriceNumberMax inclusive, so each index equals the quantity it
            ' shows; with a maximum of 5 there are six items, "0" to "5".
            For i = 0 To FOwnerFrame.FPriceNumberMax
                bef.Items.Add(i.ToString)
            Next i

            ' If the default is out of range, the first item (zero) is selected.
            If FDefaultCheck < bef.Items.Count And FDefaultCheck >= 0 Then
                bef.SelectedIndex = FDefaultCheck
            Else
                bef.SelectedIndex = 0
            End If
            ' The default selection has not been counted yet, so the next SubTotalCalc adds its
            ' full subtotal to AllPrice.
            FQty = 0
            ' SelectionChangeCommitted is raised for user choices, not for SelectedIndex set in
            ' code, so the assignments above and in ComboBoxOnChange do not call the handler.
            AddHandler bef.SelectionChangeCommitted, AddressOf ComboBoxOnChange
            bef.Enabled = FDisable
        End Sub

        ''' <summary>
        ''' Recomputes this box's subtotal from the selected quantity and moves the owner's AllPrice
        ''' by the change alone; with price 1500, FQty 2 and a new choice of 3, FSubTotal becomes
        ''' 4500, the old subtotal 3000, and AllPrice rises by 1500.
        ''' </summary>
        Public Sub SubTotalCalc()
            '数値を文字から数値へ変換
            Dim iNum As Integer

            ' The selected item's text is parsed rather than its index; on failure a message is
            ' shown and nothing changes, AllPrice included.
            If Integer.TryParse(FComboBoxPriceNumber.Items.Item(FComboBoxPriceNumber.SelectedIndex), iNum) = False Then
                MessageBox.Show("Number: 数値に変換できない: UnitFrameselectOptionDetail.vb: TOptionSelectGroupBox.SubTotalCalc")
                Return
            End If

            Dim OldSubTotal As Integer

            '小計算出
            FSubTotal = iNum * FPrice
            '古い小計計算
            OldSubTotal = FQty * FPrice
            '既存の全価格に小計を追加。二重計算を避けるため古い小計は除く
            FOwnerFrame.AllPrice = FOwnerFrame.AllPrice + (FSubTotal - OldSubTotal)

            ' Updated only after the delta is applied, so the next call subtracts this quantity's
            ' subtotal.
            FQty = iNum
            '個数が1個以上なら色を変える
            If iNum <> 0 Then
                FPanelPriceName.BackColor = SELECTED_COLOR
                '小計を表示
                If FSubTotal <> 0 Then
                    ' With a zero price the subtotal text is left as it was rather than showing a
                    ' zero amount.
                    FPanelPriceSubTotal.Text = FOwnerFrame.FMoneySymbol & Utility.TFormater.Output.FormatFloat("{0:#,##0}", FSubTotal)
                End If
            Else
                FPanelPriceName.BackColor = DEFAULT_COLOR
                FPanelPriceSubTotal.Text = ""
            End If
            'フレーム本体の総額表示更新
            FOwnerFrame.SetAllPrice()
        End Sub

        ''' <summary>
        ''' Handles a user's quantity change: updates totals, marks the box as changed, and keeps
        ''' the two listed parts mutually exclusive.
        ''' </summary>
        Public Sub ComboBoxOnChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
            '小計値更新
            SubTotalCalc()

            '変更があったことを記憶する
            FCheckFlag = True

            'イーサネットオプション選択済みの場合の処理
            If (Me.PartsName = "DV0PM20103" Or Me.PartsName = "DV0PM20094") Then
                Dim FOptionSelectGroupBox As TOptionSelectGroupBox
                Dim FEtcGroupBoxList As List(Of Object) = FOwnerFrame.EtcGroupBoxList
                ' Stops at the first other box holding the paired part name; each list item is
                ' assigned to a TOptionSelectGroupBox variable, so the list must hold only those.
                For i As Integer = 0 To FEtcGroupBoxList.Count - 1 Step 1
                    FOptionSelectGroupBox = FEtcGroupBoxList.Item(i)
                    If (FOptionSelectGroupBox.PartsName = "DV0PM20103" Or FOptionSelectGroupBox.PartsName = "DV0PM20094") And Not (Me.PartsName = FOptionSelectGroupBox.PartsName) Then
                        ' Deselecting this part re-enables the paired box.
                        If Me.Qty = 0 Then
                            FOptionSelectGroupBox.Enabled = True
                            Exit For
                        ElseIf Me.Qty > 0 Then
                            ' The other box's combo box is reset to zero and its subtotal and
                            ' AllPrice are recalculated.
                            FOptionSelectGroupBox.FComboBoxPriceNumber.SelectedIndex = 0
                            FOptionSelectGroupBox.SubTotalCalc()
                            FOptionSelectGroupBox.Qty = 0
                            ' Only the group box's Enabled changes, not ChangeEnabled, so the
                            ' other box's Disable value and text colours stay as they were.
                            FOptionSelectGroupBox.Enabled = False
                            Exit For
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Creates the child controls and parents them to this box; their layout and contents come
        ''' later from CreateInside.
        ''' </summary>
        Public Sub New(AOwner As Control)
            MyBase.New()

            FLabelPriceName = New Label
            FLabelPriceValue = New Label
            FLabelPriceNumber = New Label
            FLabelPriceSubTotal = New Label
            FPanelPriceName = New TextBox
            FPanelPriceValue = New TextBox
            FPanelPriceSubTotal = New TextBox
            FComboBoxPriceNumber = New ComboBox

            FLabelPriceName.Parent = Me
            FLabelPriceValue.Parent = Me
            FLabelPriceNumber.Parent = Me
            FLabelPriceSubTotal.Parent = Me
            FPanelPriceName.Parent = Me
            FPanelPriceValue.Parent = Me
            FPanelPriceSubTotal.Parent = Me
            FComboBoxPriceNumber.Parent = Me

            FCheckFlag = False
        End Sub

        ''' <summary>
        ''' Must be called before CreateInside; the name and quantity controls stay visible whatever
        ''' PriceVisible is.
        ''' </summary>
        Public Sub Load_(OwnerFrame As FrameSelectOptionDetail)
            'オーナーフレーム情報を変数に取り込み
            FOwnerFrame = OwnerFrame

            'オーナーフレームの設定に応じて表示・非表示の切り替え
            FLabelPriceValue.Visible = FOwnerFrame.PriceVisible
            FLabelPriceSubTotal.Visible = FOwnerFrame.PriceVisible
            FPanelPriceValue.Visible = FOwnerFrame.PriceVisible
            FPanelPriceSubTotal.Visible = FOwnerFrame.PriceVisible
        End Sub

        ''' <summary>
        ''' Builds the visible controls from the owner's templates. The combo box is copied first so
        ''' FQty is reset, and SubTotalCalc runs last so its subtotal text is not cleared by the
        ''' PanelCopy that blanks the subtotal box.
        ''' </summary>
        Public Sub CreateInside()
            Dim PriceValueString As String
            PriceValueString = ""

            '各種コントロールをコピー
            ComboBoxCopy(FComboBoxPriceNumber, FOwnerFrame.ComboBoxPriceNumber)
            LabelCopy(FLabelPriceName, FOwnerFrame.LabelPriceName)
            LabelCopy(FLabelPriceValue, FOwnerFrame.LabelPriceValue)
            LabelCopy(FLabelPriceNumber, FOwnerFrame.LabelPriceNumber)
            LabelCopy(FLabelPriceSubTotal, FOwnerFrame.LabelPriceSubTotal)

            PanelCopy(FPanelPriceName, FOwnerFrame.PanelPriceName, FPartsName)

            ' A zero price leaves the price box blank.
            If FPrice <> 0 Then
                PriceValueString = FOwnerFrame.FMoneySymbol & Utility.TFormater.Output.FormatFloat("{0:#,##0}", FPrice)
            End If

            PanelCopy(FPanelPriceValue, FOwnerFrame.PanelPriceValue, PriceValueString)
            PanelCopy(FPanelPriceSubTotal, FOwnerFrame.PanelPriceSubTotal, "")

            '小計更新
            SubTotalCalc()
        End Sub

        ''' <summary>
        ''' Enables or disables the box and its inputs, keeping FDisable in step so later copies use
        ''' the same state; enabling restores the template text colours.
        ''' </summary>
        Public Sub ChangeEnabled(ToEnabled As Boolean)
            Me.Enabled = ToEnabled
            FDisable = ToEnabled

            FPanelPriceName.Enabled = ToEnabled
            FPanelPriceValue.Enabled = ToEnabled
            FPanelPriceSubTotal.Enabled = ToEnabled
            FComboBoxPriceNumber.Enabled = ToEnabled

            If ToEnabled = True Then
                FPanelPriceName.ForeColor = FOwnerFrame.PanelPriceName.ForeColor
                FPanelPriceValue.ForeColor = FOwnerFrame.PanelPriceValue.ForeColor
                FPanelPriceSubTotal.ForeColor = FOwnerFrame.PanelPriceSubTotal.ForeColor
            Else
                FPanelPriceName.ForeColor = DISABLED_COLOR
                FPanelPriceValue.ForeColor = DISABLED_COLOR
                FPanelPriceSubTotal.ForeColor = DISABLED_COLOR
            End If
        End Sub

        Public Property ID As String
            Get
                Return Me.FID
            End Get

            Set(value As String)
                Me.FID = value
            End Set
        End Property

        Public Property PartsName As String
            Get
                Return Me.FPartsName
            End Get

            Set(value As String)
                Me.FPartsName = value
            End Set
        End Property

        Public Property Price As Integer
            Get
                Return Me.FPrice
            End Get

            Set(value As Integer)
                Me.FPrice = value
            End Set
        End Property

        ''' <summary>
        ''' PanelCopy and ComboBoxCopy assign this value to Enabled, and ChangeEnabled writes it
        ''' alongside Enabled.
        ''' </summary>
        Public Property Disable As Boolean
            Get
                Return Me.FDisable
            End Get
            Set(value As Boolean)
                Me.FDisable = value
            End Set
        End Property

        ''' <summary>
        ''' Index selected in the combo box at creation, which is also the quantity; values outside
        ''' 0 to FPriceNumberMax fall back to 0.
        ''' </summary>
        Public Property DefaultCheck As Integer
            Get
                Return Me.FDefaultCheck
            End Get

            Set(value As Integer)
                Me.FDefaultCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Writing this does not change AllPrice, but the next SubTotalCalc uses the new value as
        ''' the already counted quantity.
        ''' </summary>
        Public Property Qty As Integer
            Get
                Return Me.FQty
            End Get

            Set(value As Integer)
                Me.FQty = value
            End Set
        End Property

        Public Property QtySelectedIdBack As Integer
            Get
                Return Me.FQtySelectedIdBack
            End Get

            Set(value As Integer)
                Me.FQtySelectedIdBack = value
            End Set
        End Property

        Public Property IsBattery As Boolean
            Get
                Return Me.FIsBattery
            End Get
            Set(value As Boolean)
                Me.FIsBattery = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this directly changes neither the display nor AllPrice, and SubTotalCalc
        ''' overwrites it.
        ''' </summary>
        Public Property SubTotal As Integer
            Get
                Return Me.FSubTotal
            End Get

            Set(value As Integer)
                Me.FSubTotal = value
            End Set
        End Property

        Public Property PrintMessage As String
            Get
                Return Me.FPrintMessage
            End Get

            Set(value As String)
                Me.FPrintMessage = value
            End Set
        End Property

        ''' <summary>
        ''' False after construction and set True by ComboBoxOnChange; within this class only this
        ''' setter clears it.
        ''' </summary>
        Public Property CheckFlag As Boolean
            Get
                Return Me.FCheckFlag
            End Get

            Set(value As Boolean)
                Me.FCheckFlag = value
            End Set
        End Property


    End Class

End Class
