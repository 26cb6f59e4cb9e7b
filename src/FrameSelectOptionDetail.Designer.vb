Partial Class FrameSelectOptionDetail
    Inherits System.Windows.Forms.UserControl

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.GroupBoxMotorOutline = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelGearHeadPrice = New System.Windows.Forms.Label()
        Me.PanelGearHeadPrice = New System.Windows.Forms.TextBox()
        Me.LabelGearHead = New System.Windows.Forms.Label()
        Me.PanelGearHead = New System.Windows.Forms.TextBox()
        Me.LabelGear = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PanelMotorSubTotal = New System.Windows.Forms.TextBox()
        Me.PanelMotorPrice = New System.Windows.Forms.TextBox()
        Me.PanelMotorNumber = New System.Windows.Forms.TextBox()
        Me.LabelMotorSubTotal = New System.Windows.Forms.Label()
        Me.LabelMotorQty = New System.Windows.Forms.Label()
        Me.ComboBoxMotorQty = New System.Windows.Forms.ComboBox()
        Me.LabelMotorPrice = New System.Windows.Forms.Label()
        Me.LabelMotorNumber = New System.Windows.Forms.Label()
        Me.LabelBrake = New System.Windows.Forms.Label()
        Me.LabelPhase = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PanelAmpSubTotal = New System.Windows.Forms.TextBox()
        Me.PanelAmpPrice = New System.Windows.Forms.TextBox()
        Me.PanelAmpNumber = New System.Windows.Forms.TextBox()
        Me.LabelAmpSubTotal = New System.Windows.Forms.Label()
        Me.LabelAmpQty = New System.Windows.Forms.Label()
        Me.ComboBoxAmpQty = New System.Windows.Forms.ComboBox()
        Me.LabelAmpPrice = New System.Windows.Forms.Label()
        Me.LabelAmpNumber = New System.Windows.Forms.Label()
        Me.LabelEncoder = New System.Windows.Forms.Label()
        Me.LabelSupply = New System.Windows.Forms.Label()
        Me.ButtonConnectImage = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PanelMotorType = New System.Windows.Forms.TextBox()
        Me.LabelMotorFunction = New System.Windows.Forms.Label()
        Me.PanelMotorSeries = New System.Windows.Forms.TextBox()
        Me.LabelMotorSeries = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.LabelAllPrice = New System.Windows.Forms.Label()
        Me.PanelAllPrice = New System.Windows.Forms.TextBox()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ButtonPrintOut = New System.Windows.Forms.Button()
        Me.PanelMessage = New System.Windows.Forms.Panel()
        Me.LabelAlertValue = New System.Windows.Forms.Label()
        Me.LabelAlertAttention = New System.Windows.Forms.Label()
        Me.TabPageComment = New System.Windows.Forms.TabPage()
        Me.LabelComment = New System.Windows.Forms.Label()
        Me.PanelComment = New System.Windows.Forms.Panel()
        Me.MemoComment = New System.Windows.Forms.TextBox()
        Me.TabPageEtc = New System.Windows.Forms.TabPage()
        Me.PanelEtc = New System.Windows.Forms.Panel()
        Me.TabPageBattery = New System.Windows.Forms.TabPage()
        Me.PanelBattery = New System.Windows.Forms.Panel()
        Me.TabPageManual = New System.Windows.Forms.TabPage()
        Me.ComboBoxManual = New System.Windows.Forms.ComboBox()
        Me.PanelManual = New System.Windows.Forms.Panel()
        Me.TabPageConectCable = New System.Windows.Forms.TabPage()
        Me.GroupBoxRS485 = New System.Windows.Forms.GroupBox()
        Me.PanelRS485 = New System.Windows.Forms.Panel()
        Me.ComboBoxRS485 = New System.Windows.Forms.ComboBox()
        Me.GroupBoxRS232C = New System.Windows.Forms.GroupBox()
        Me.PanelRS232C = New System.Windows.Forms.Panel()
        Me.ComboBoxRS232C = New System.Windows.Forms.ComboBox()
        Me.TabPagePowerBox = New System.Windows.Forms.TabPage()
        Me.PanelPowerBox = New System.Windows.Forms.Panel()
        Me.TabPageInterface = New System.Windows.Forms.TabPage()
        Me.ComboBoxInterface = New System.Windows.Forms.ComboBox()
        Me.PanelInterface = New System.Windows.Forms.Panel()
        Me.TabPageCable = New System.Windows.Forms.TabPage()
        Me.LabelEncoderCableInc = New System.Windows.Forms.Label()
        Me.LabelEncoderCableAbs = New System.Windows.Forms.Label()
        Me.CheckBoxBatteryFolder = New System.Windows.Forms.CheckBox()
        Me.ComboBoxCableConector = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCableLength = New System.Windows.Forms.ComboBox()
        Me.LabelCableConector = New System.Windows.Forms.Label()
        Me.LabelCableLength = New System.Windows.Forms.Label()
        Me.PanelCable = New System.Windows.Forms.Panel()
        Me.GroupBoxPriceBox = New System.Windows.Forms.GroupBox()
        Me.PanelPriceSubTotal = New System.Windows.Forms.TextBox()
        Me.PanelPriceValue = New System.Windows.Forms.TextBox()
        Me.PanelPriceName = New System.Windows.Forms.TextBox()
        Me.LabelPriceSubTotal = New System.Windows.Forms.Label()
        Me.ComboBoxPriceNumber = New System.Windows.Forms.ComboBox()
        Me.LabelPriceNumber = New System.Windows.Forms.Label()
        Me.LabelPriceValue = New System.Windows.Forms.Label()
        Me.LabelPriceName = New System.Windows.Forms.Label()
        Me.PageControlOptionSelect = New System.Windows.Forms.TabControl()
        Me.TabPageSoftware = New System.Windows.Forms.TabPage()
        Me.ComboBoxSoftware = New System.Windows.Forms.ComboBox()
        Me.PanelSoftware = New System.Windows.Forms.Panel()
        Me.TabPageSetter = New System.Windows.Forms.TabPage()
        Me.ComboBoxSetterCableConector = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSetterCableLength = New System.Windows.Forms.ComboBox()
        Me.LabelSetterCableConector = New System.Windows.Forms.Label()
        Me.LabelSetterCableLength = New System.Windows.Forms.Label()
        Me.PanelSetterCable = New System.Windows.Forms.Panel()
        Me.TabPageSetterB = New System.Windows.Forms.TabPage()
        Me.ComboBoxSetterBCableConector = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSetterBCableLength = New System.Windows.Forms.ComboBox()
        Me.LabelSetterBCableConector = New System.Windows.Forms.Label()
        Me.LabelSetterBCableLength = New System.Windows.Forms.Label()
        Me.PanelSetterBCable = New System.Windows.Forms.Panel()
        Me.GroupBoxRJ45 = New System.Windows.Forms.GroupBox()
        Me.PanelRJ45 = New System.Windows.Forms.Panel()
        Me.ComboBoxRJ45 = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelTop.SuspendLayout()
        Me.GroupBoxMotorOutline.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.PanelMessage.SuspendLayout()
        Me.TabPageComment.SuspendLayout()
        Me.PanelComment.SuspendLayout()
        Me.TabPageEtc.SuspendLayout()
        Me.TabPageBattery.SuspendLayout()
        Me.TabPageManual.SuspendLayout()
        Me.TabPageConectCable.SuspendLayout()
        Me.GroupBoxRS485.SuspendLayout()
        Me.GroupBoxRS232C.SuspendLayout()
        Me.TabPagePowerBox.SuspendLayout()
        Me.TabPageInterface.SuspendLayout()
        Me.TabPageCable.SuspendLayout()
        Me.PanelCable.SuspendLayout()
        Me.GroupBoxPriceBox.SuspendLayout()
        Me.PageControlOptionSelect.SuspendLayout()
        Me.TabPageSoftware.SuspendLayout()
        Me.TabPageSetter.SuspendLayout()
        Me.TabPageSetterB.SuspendLayout()
        Me.GroupBoxRJ45.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PanelTop.Controls.Add(Me.GroupBoxMotorOutline)
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(900, 138)
        Me.PanelTop.TabIndex = 0
        '
        'GroupBoxMotorOutline
        '
        Me.GroupBoxMotorOutline.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMotorOutline.Controls.Add(Me.GroupBox2)
        Me.GroupBoxMotorOutline.Controls.Add(Me.ButtonConnectImage)
        Me.GroupBoxMotorOutline.Controls.Add(Me.GroupBox1)
        Me.GroupBoxMotorOutline.Location = New System.Drawing.Point(4, 3)
        Me.GroupBoxMotorOutline.Name = "GroupBoxMotorOutline"
        Me.GroupBoxMotorOutline.Size = New System.Drawing.Size(892, 132)
        Me.GroupBoxMotorOutline.TabIndex = 0
        Me.GroupBoxMotorOutline.TabStop = False
        Me.GroupBoxMotorOutline.Text = "MotorOutline"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox2.Controls.Add(Me.LabelGearHeadPrice)
        Me.GroupBox2.Controls.Add(Me.PanelGearHeadPrice)
        Me.GroupBox2.Controls.Add(Me.LabelGearHead)
        Me.GroupBox2.Controls.Add(Me.PanelGearHead)
        Me.GroupBox2.Controls.Add(Me.LabelGear)
        Me.GroupBox2.Controls.Add(Me.Panel3)
        Me.GroupBox2.Controls.Add(Me.LabelBrake)
        Me.GroupBox2.Controls.Add(Me.LabelPhase)
        Me.GroupBox2.Controls.Add(Me.Panel5)
        Me.GroupBox2.Controls.Add(Me.LabelEncoder)
        Me.GroupBox2.Controls.Add(Me.LabelSupply)
        Me.GroupBox2.Location = New System.Drawing.Point(209, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(610, 110)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'LabelGearHeadPrice
        '
        Me.LabelGearHeadPrice.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearHeadPrice.Location = New System.Drawing.Point(222, 88)
        Me.LabelGearHeadPrice.Name = "LabelGearHeadPrice"
        Me.LabelGearHeadPrice.Size = New System.Drawing.Size(115, 15)
        Me.LabelGearHeadPrice.TabIndex = 9
        Me.LabelGearHeadPrice.Text = "LabelGearHeadPrice"
        Me.LabelGearHeadPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearHeadPrice.Visible = False
        '
        'PanelGearHeadPrice
        '
        Me.PanelGearHeadPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGearHeadPrice.Location = New System.Drawing.Point(338, 86)
        Me.PanelGearHeadPrice.Name = "PanelGearHeadPrice"
        Me.PanelGearHeadPrice.ReadOnly = True
        Me.PanelGearHeadPrice.Size = New System.Drawing.Size(110, 19)
        Me.PanelGearHeadPrice.TabIndex = 10
        Me.PanelGearHeadPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PanelGearHeadPrice.Visible = False
        '
        'LabelGearHead
        '
        Me.LabelGearHead.Location = New System.Drawing.Point(3, 89)
        Me.LabelGearHead.Name = "LabelGearHead"
        Me.LabelGearHead.Size = New System.Drawing.Size(114, 15)
        Me.LabelGearHead.TabIndex = 7
        Me.LabelGearHead.Text = "LabelGearHead"
        Me.LabelGearHead.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearHead.Visible = False
        '
        'PanelGearHead
        '
        Me.PanelGearHead.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGearHead.Location = New System.Drawing.Point(119, 86)
        Me.PanelGearHead.Name = "PanelGearHead"
        Me.PanelGearHead.ReadOnly = True
        Me.PanelGearHead.Size = New System.Drawing.Size(110, 19)
        Me.PanelGearHead.TabIndex = 8
        Me.PanelGearHead.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PanelGearHead.Visible = False
        '
        'LabelGear
        '
        Me.LabelGear.AutoSize = True
        Me.LabelGear.Location = New System.Drawing.Point(530, 65)
        Me.LabelGear.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelGear.Name = "LabelGear"
        Me.LabelGear.Size = New System.Drawing.Size(29, 12)
        Me.LabelGear.TabIndex = 6
        Me.LabelGear.Text = "Gear"
        '
        'Panel3
        '
        Me.Panel3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel3.Controls.Add(Me.PanelMotorSubTotal)
        Me.Panel3.Controls.Add(Me.PanelMotorPrice)
        Me.Panel3.Controls.Add(Me.PanelMotorNumber)
        Me.Panel3.Controls.Add(Me.LabelMotorSubTotal)
        Me.Panel3.Controls.Add(Me.LabelMotorQty)
        Me.Panel3.Controls.Add(Me.ComboBoxMotorQty)
        Me.Panel3.Controls.Add(Me.LabelMotorPrice)
        Me.Panel3.Controls.Add(Me.LabelMotorNumber)
        Me.Panel3.Location = New System.Drawing.Point(8, 9)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(300, 50)
        Me.Panel3.TabIndex = 0
        '
        'PanelMotorSubTotal
        '
        Me.PanelMotorSubTotal.Location = New System.Drawing.Point(239, 28)
        Me.PanelMotorSubTotal.Name = "PanelMotorSubTotal"
        Me.PanelMotorSubTotal.ReadOnly = True
        Me.PanelMotorSubTotal.Size = New System.Drawing.Size(58, 19)
        Me.PanelMotorSubTotal.TabIndex = 15
        Me.PanelMotorSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelMotorPrice
        '
        Me.PanelMotorPrice.Location = New System.Drawing.Point(136, 28)
        Me.PanelMotorPrice.Name = "PanelMotorPrice"
        Me.PanelMotorPrice.ReadOnly = True
        Me.PanelMotorPrice.Size = New System.Drawing.Size(58, 19)
        Me.PanelMotorPrice.TabIndex = 13
        Me.PanelMotorPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelMotorNumber
        '
        Me.PanelMotorNumber.BackColor = System.Drawing.Color.Yellow
        Me.PanelMotorNumber.Location = New System.Drawing.Point(101, 6)
        Me.PanelMotorNumber.Name = "PanelMotorNumber"
        Me.PanelMotorNumber.ReadOnly = True
        Me.PanelMotorNumber.Size = New System.Drawing.Size(100, 19)
        Me.PanelMotorNumber.TabIndex = 14
        '
        'LabelMotorSubTotal
        '
        Me.LabelMotorSubTotal.Location = New System.Drawing.Point(192, 30)
        Me.LabelMotorSubTotal.Name = "LabelMotorSubTotal"
        Me.LabelMotorSubTotal.Size = New System.Drawing.Size(48, 15)
        Me.LabelMotorSubTotal.TabIndex = 10
        Me.LabelMotorSubTotal.Text = "PriceSubTotal"
        Me.LabelMotorSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMotorQty
        '
        Me.LabelMotorQty.Location = New System.Drawing.Point(197, 9)
        Me.LabelMotorQty.Name = "LabelMotorQty"
        Me.LabelMotorQty.Size = New System.Drawing.Size(50, 15)
        Me.LabelMotorQty.TabIndex = 9
        Me.LabelMotorQty.Text = "PriceNumber"
        Me.LabelMotorQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxMotorQty
        '
        Me.ComboBoxMotorQty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorQty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorQty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorQty.FormattingEnabled = True
        Me.ComboBoxMotorQty.Location = New System.Drawing.Point(248, 5)
        Me.ComboBoxMotorQty.Name = "ComboBoxMotorQty"
        Me.ComboBoxMotorQty.Size = New System.Drawing.Size(48, 20)
        Me.ComboBoxMotorQty.TabIndex = 7
        '
        'LabelMotorPrice
        '
        Me.LabelMotorPrice.Location = New System.Drawing.Point(-1, 30)
        Me.LabelMotorPrice.Name = "LabelMotorPrice"
        Me.LabelMotorPrice.Size = New System.Drawing.Size(137, 15)
        Me.LabelMotorPrice.TabIndex = 6
        Me.LabelMotorPrice.Text = "MotorPrice"
        Me.LabelMotorPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMotorNumber
        '
        Me.LabelMotorNumber.Location = New System.Drawing.Point(1, 9)
        Me.LabelMotorNumber.Name = "LabelMotorNumber"
        Me.LabelMotorNumber.Size = New System.Drawing.Size(100, 14)
        Me.LabelMotorNumber.TabIndex = 5
        Me.LabelMotorNumber.Text = "MotorNumber"
        Me.LabelMotorNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelBrake
        '
        Me.LabelBrake.AutoSize = True
        Me.LabelBrake.Location = New System.Drawing.Point(411, 65)
        Me.LabelBrake.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelBrake.Name = "LabelBrake"
        Me.LabelBrake.Size = New System.Drawing.Size(35, 12)
        Me.LabelBrake.TabIndex = 5
        Me.LabelBrake.Text = "Brake"
        '
        'LabelPhase
        '
        Me.LabelPhase.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LabelPhase.AutoSize = True
        Me.LabelPhase.Location = New System.Drawing.Point(14, 65)
        Me.LabelPhase.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPhase.Name = "LabelPhase"
        Me.LabelPhase.Size = New System.Drawing.Size(36, 12)
        Me.LabelPhase.TabIndex = 2
        Me.LabelPhase.Text = "Phase"
        '
        'Panel5
        '
        Me.Panel5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel5.Controls.Add(Me.PanelAmpSubTotal)
        Me.Panel5.Controls.Add(Me.PanelAmpPrice)
        Me.Panel5.Controls.Add(Me.PanelAmpNumber)
        Me.Panel5.Controls.Add(Me.LabelAmpSubTotal)
        Me.Panel5.Controls.Add(Me.LabelAmpQty)
        Me.Panel5.Controls.Add(Me.ComboBoxAmpQty)
        Me.Panel5.Controls.Add(Me.LabelAmpPrice)
        Me.Panel5.Controls.Add(Me.LabelAmpNumber)
        Me.Panel5.Location = New System.Drawing.Point(305, 9)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(297, 50)
        Me.Panel5.TabIndex = 1
        '
        'PanelAmpSubTotal
        '
        Me.PanelAmpSubTotal.Location = New System.Drawing.Point(232, 28)
        Me.PanelAmpSubTotal.Name = "PanelAmpSubTotal"
        Me.PanelAmpSubTotal.ReadOnly = True
        Me.PanelAmpSubTotal.Size = New System.Drawing.Size(65, 19)
        Me.PanelAmpSubTotal.TabIndex = 24
        Me.PanelAmpSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelAmpPrice
        '
        Me.PanelAmpPrice.Location = New System.Drawing.Point(133, 28)
        Me.PanelAmpPrice.Name = "PanelAmpPrice"
        Me.PanelAmpPrice.ReadOnly = True
        Me.PanelAmpPrice.Size = New System.Drawing.Size(64, 19)
        Me.PanelAmpPrice.TabIndex = 23
        Me.PanelAmpPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelAmpNumber
        '
        Me.PanelAmpNumber.BackColor = System.Drawing.Color.Yellow
        Me.PanelAmpNumber.Location = New System.Drawing.Point(97, 6)
        Me.PanelAmpNumber.Name = "PanelAmpNumber"
        Me.PanelAmpNumber.ReadOnly = True
        Me.PanelAmpNumber.Size = New System.Drawing.Size(100, 19)
        Me.PanelAmpNumber.TabIndex = 22
        '
        'LabelAmpSubTotal
        '
        Me.LabelAmpSubTotal.Location = New System.Drawing.Point(187, 30)
        Me.LabelAmpSubTotal.Name = "LabelAmpSubTotal"
        Me.LabelAmpSubTotal.Size = New System.Drawing.Size(48, 15)
        Me.LabelAmpSubTotal.TabIndex = 18
        Me.LabelAmpSubTotal.Text = "PriceSubTotal"
        Me.LabelAmpSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAmpQty
        '
        Me.LabelAmpQty.Location = New System.Drawing.Point(195, 9)
        Me.LabelAmpQty.Name = "LabelAmpQty"
        Me.LabelAmpQty.Size = New System.Drawing.Size(50, 15)
        Me.LabelAmpQty.TabIndex = 17
        Me.LabelAmpQty.Text = "PriceNumber"
        Me.LabelAmpQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxAmpQty
        '
        Me.ComboBoxAmpQty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxAmpQty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxAmpQty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAmpQty.FormattingEnabled = True
        Me.ComboBoxAmpQty.Location = New System.Drawing.Point(247, 5)
        Me.ComboBoxAmpQty.Name = "ComboBoxAmpQty"
        Me.ComboBoxAmpQty.Size = New System.Drawing.Size(48, 20)
        Me.ComboBoxAmpQty.TabIndex = 15
        '
        'LabelAmpPrice
        '
        Me.LabelAmpPrice.Location = New System.Drawing.Point(-2, 30)
        Me.LabelAmpPrice.Name = "LabelAmpPrice"
        Me.LabelAmpPrice.Size = New System.Drawing.Size(137, 15)
        Me.LabelAmpPrice.TabIndex = 14
        Me.LabelAmpPrice.Text = "AmpPrice"
        Me.LabelAmpPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAmpNumber
        '
        Me.LabelAmpNumber.Location = New System.Drawing.Point(12, 9)
        Me.LabelAmpNumber.Name = "LabelAmpNumber"
        Me.LabelAmpNumber.Size = New System.Drawing.Size(80, 15)
        Me.LabelAmpNumber.TabIndex = 13
        Me.LabelAmpNumber.Text = "AmpNumber"
        Me.LabelAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelEncoder
        '
        Me.LabelEncoder.AutoSize = True
        Me.LabelEncoder.Location = New System.Drawing.Point(142, 65)
        Me.LabelEncoder.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelEncoder.Name = "LabelEncoder"
        Me.LabelEncoder.Size = New System.Drawing.Size(46, 12)
        Me.LabelEncoder.TabIndex = 4
        Me.LabelEncoder.Text = "Encoder"
        Me.LabelEncoder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSupply
        '
        Me.LabelSupply.AutoSize = True
        Me.LabelSupply.Location = New System.Drawing.Point(77, 65)
        Me.LabelSupply.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelSupply.Name = "LabelSupply"
        Me.LabelSupply.Size = New System.Drawing.Size(39, 12)
        Me.LabelSupply.TabIndex = 3
        Me.LabelSupply.Text = "Supply"
        '
        'ButtonConnectImage
        '
        Me.ButtonConnectImage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonConnectImage.Location = New System.Drawing.Point(827, 27)
        Me.ButtonConnectImage.Name = "ButtonConnectImage"
        Me.ButtonConnectImage.Size = New System.Drawing.Size(60, 61)
        Me.ButtonConnectImage.TabIndex = 2
        Me.ButtonConnectImage.Text = "ConnectImage"
        Me.ButtonConnectImage.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.PanelMotorType)
        Me.GroupBox1.Controls.Add(Me.LabelMotorFunction)
        Me.GroupBox1.Controls.Add(Me.PanelMotorSeries)
        Me.GroupBox1.Controls.Add(Me.LabelMotorSeries)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 110)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'PanelMotorType
        '
        Me.PanelMotorType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMotorType.Location = New System.Drawing.Point(65, 45)
        Me.PanelMotorType.Name = "PanelMotorType"
        Me.PanelMotorType.ReadOnly = True
        Me.PanelMotorType.Size = New System.Drawing.Size(129, 19)
        Me.PanelMotorType.TabIndex = 7
        '
        'LabelMotorFunction
        '
        Me.LabelMotorFunction.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMotorFunction.Location = New System.Drawing.Point(4, 18)
        Me.LabelMotorFunction.Name = "LabelMotorFunction"
        Me.LabelMotorFunction.Size = New System.Drawing.Size(60, 15)
        Me.LabelMotorFunction.TabIndex = 0
        Me.LabelMotorFunction.Text = "Function"
        Me.LabelMotorFunction.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelMotorSeries
        '
        Me.PanelMotorSeries.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMotorSeries.Location = New System.Drawing.Point(65, 15)
        Me.PanelMotorSeries.Name = "PanelMotorSeries"
        Me.PanelMotorSeries.ReadOnly = True
        Me.PanelMotorSeries.Size = New System.Drawing.Size(129, 19)
        Me.PanelMotorSeries.TabIndex = 6
        '
        'LabelMotorSeries
        '
        Me.LabelMotorSeries.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMotorSeries.Location = New System.Drawing.Point(4, 46)
        Me.LabelMotorSeries.Name = "LabelMotorSeries"
        Me.LabelMotorSeries.Size = New System.Drawing.Size(60, 15)
        Me.LabelMotorSeries.TabIndex = 1
        Me.LabelMotorSeries.Text = "Series"
        Me.LabelMotorSeries.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelBottom
        '
        Me.PanelBottom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBottom.Controls.Add(Me.LabelAllPrice)
        Me.PanelBottom.Controls.Add(Me.PanelAllPrice)
        Me.PanelBottom.Controls.Add(Me.GroupBox31)
        Me.PanelBottom.Controls.Add(Me.PanelMessage)
        Me.PanelBottom.Location = New System.Drawing.Point(0, 510)
        Me.PanelBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(900, 63)
        Me.PanelBottom.TabIndex = 1
        '
        'LabelAllPrice
        '
        Me.LabelAllPrice.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LabelAllPrice.Location = New System.Drawing.Point(495, 27)
        Me.LabelAllPrice.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelAllPrice.Name = "LabelAllPrice"
        Me.LabelAllPrice.Size = New System.Drawing.Size(90, 15)
        Me.LabelAllPrice.TabIndex = 1
        Me.LabelAllPrice.Text = "AllPrice"
        Me.LabelAllPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelAllPrice
        '
        Me.PanelAllPrice.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PanelAllPrice.Location = New System.Drawing.Point(587, 24)
        Me.PanelAllPrice.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.PanelAllPrice.Name = "PanelAllPrice"
        Me.PanelAllPrice.ReadOnly = True
        Me.PanelAllPrice.Size = New System.Drawing.Size(75, 19)
        Me.PanelAllPrice.TabIndex = 12
        Me.PanelAllPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox31
        '
        Me.GroupBox31.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox31.Controls.Add(Me.ButtonReturn)
        Me.GroupBox31.Controls.Add(Me.ButtonClear)
        Me.GroupBox31.Controls.Add(Me.ButtonPrintOut)
        Me.GroupBox31.Location = New System.Drawing.Point(665, 12)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(230, 41)
        Me.GroupBox31.TabIndex = 10
        Me.GroupBox31.TabStop = False
        '
        'ButtonReturn
        '
        Me.ButtonReturn.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonReturn.Location = New System.Drawing.Point(159, 12)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(67, 23)
        Me.ButtonReturn.TabIndex = 2
        Me.ButtonReturn.Text = "Return"
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonClear.Location = New System.Drawing.Point(75, 12)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(83, 23)
        Me.ButtonClear.TabIndex = 1
        Me.ButtonClear.Text = "Clear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonPrintOut
        '
        Me.ButtonPrintOut.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonPrintOut.Location = New System.Drawing.Point(6, 12)
        Me.ButtonPrintOut.Name = "ButtonPrintOut"
        Me.ButtonPrintOut.Size = New System.Drawing.Size(67, 23)
        Me.ButtonPrintOut.TabIndex = 0
        Me.ButtonPrintOut.Text = "PrintOut"
        Me.ButtonPrintOut.UseVisualStyleBackColor = True
        '
        'PanelMessage
        '
        Me.PanelMessage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PanelMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelMessage.Controls.Add(Me.LabelAlertValue)
        Me.PanelMessage.Controls.Add(Me.LabelAlertAttention)
        Me.PanelMessage.Location = New System.Drawing.Point(5, 12)
        Me.PanelMessage.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.PanelMessage.Name = "PanelMessage"
        Me.PanelMessage.Size = New System.Drawing.Size(488, 48)
        Me.PanelMessage.TabIndex = 0
        '
        'LabelAlertValue
        '
        Me.LabelAlertValue.AutoSize = True
        Me.LabelAlertValue.Location = New System.Drawing.Point(3, 23)
        Me.LabelAlertValue.Name = "LabelAlertValue"
        Me.LabelAlertValue.Size = New System.Drawing.Size(59, 12)
        Me.LabelAlertValue.TabIndex = 1
        Me.LabelAlertValue.Text = "AlertValue"
        '
        'LabelAlertAttention
        '
        Me.LabelAlertAttention.AutoSize = True
        Me.LabelAlertAttention.Location = New System.Drawing.Point(3, 5)
        Me.LabelAlertAttention.Name = "LabelAlertAttention"
        Me.LabelAlertAttention.Size = New System.Drawing.Size(77, 12)
        Me.LabelAlertAttention.TabIndex = 0
        Me.LabelAlertAttention.Text = "AlertAttention"
        '
        'TabPageComment
        '
        Me.TabPageComment.Controls.Add(Me.LabelComment)
        Me.TabPageComment.Controls.Add(Me.PanelComment)
        Me.TabPageComment.Location = New System.Drawing.Point(4, 22)
        Me.TabPageComment.Name = "TabPageComment"
        Me.TabPageComment.Size = New System.Drawing.Size(892, 346)
        Me.TabPageComment.TabIndex = 8
        Me.TabPageComment.Text = "Comment"
        Me.TabPageComment.UseVisualStyleBackColor = True
        '
        'LabelComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.Location = New System.Drawing.Point(24, 31)
        Me.LabelComment.Name = "LabelComment"
        Me.LabelComment.Size = New System.Drawing.Size(53, 12)
        Me.LabelComment.TabIndex = 9
        Me.LabelComment.Text = "Comment"
        '
        'PanelComment
        '
        Me.PanelComment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelComment.Controls.Add(Me.MemoComment)
        Me.PanelComment.Location = New System.Drawing.Point(6, 60)
        Me.PanelComment.Name = "PanelComment"
        Me.PanelComment.Size = New System.Drawing.Size(880, 284)
        Me.PanelComment.TabIndex = 8
        '
        'MemoComment
        '
        Me.MemoComment.Location = New System.Drawing.Point(18, 3)
        Me.MemoComment.Multiline = True
        Me.MemoComment.Name = "MemoComment"
        Me.MemoComment.Size = New System.Drawing.Size(537, 127)
        Me.MemoComment.TabIndex = 0
        '
        'TabPageEtc
        '
        Me.TabPageEtc.Controls.Add(Me.PanelEtc)
        Me.TabPageEtc.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEtc.Name = "TabPageEtc"
        Me.TabPageEtc.Size = New System.Drawing.Size(892, 346)
        Me.TabPageEtc.TabIndex = 7
        Me.TabPageEtc.Text = "Etc"
        Me.TabPageEtc.UseVisualStyleBackColor = True
        '
        'PanelEtc
        '
        Me.PanelEtc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEtc.Location = New System.Drawing.Point(6, 62)
        Me.PanelEtc.Name = "PanelEtc"
        Me.PanelEtc.Size = New System.Drawing.Size(880, 284)
        Me.PanelEtc.TabIndex = 7
        '
        'TabPageBattery
        '
        Me.TabPageBattery.Controls.Add(Me.PanelBattery)
        Me.TabPageBattery.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBattery.Name = "TabPageBattery"
        Me.TabPageBattery.Size = New System.Drawing.Size(892, 346)
        Me.TabPageBattery.TabIndex = 6
        Me.TabPageBattery.Text = "Battery"
        Me.TabPageBattery.UseVisualStyleBackColor = True
        '
        'PanelBattery
        '
        Me.PanelBattery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBattery.Location = New System.Drawing.Point(6, 61)
        Me.PanelBattery.Name = "PanelBattery"
        Me.PanelBattery.Size = New System.Drawing.Size(880, 284)
        Me.PanelBattery.TabIndex = 6
        '
        'TabPageManual
        '
        Me.TabPageManual.Controls.Add(Me.ComboBoxManual)
        Me.TabPageManual.Controls.Add(Me.PanelManual)
        Me.TabPageManual.Location = New System.Drawing.Point(4, 22)
        Me.TabPageManual.Name = "TabPageManual"
        Me.TabPageManual.Size = New System.Drawing.Size(892, 346)
        Me.TabPageManual.TabIndex = 4
        Me.TabPageManual.Text = "Manual"
        Me.TabPageManual.UseVisualStyleBackColor = True
        '
        'ComboBoxManual
        '
        Me.ComboBoxManual.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxManual.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxManual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxManual.FormattingEnabled = True
        Me.ComboBoxManual.Location = New System.Drawing.Point(24, 31)
        Me.ComboBoxManual.Name = "ComboBoxManual"
        Me.ComboBoxManual.Size = New System.Drawing.Size(180, 20)
        Me.ComboBoxManual.TabIndex = 4
        '
        'PanelManual
        '
        Me.PanelManual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelManual.Location = New System.Drawing.Point(6, 61)
        Me.PanelManual.Name = "PanelManual"
        Me.PanelManual.Size = New System.Drawing.Size(880, 284)
        Me.PanelManual.TabIndex = 3
        '
        'TabPageConectCable
        '
        Me.TabPageConectCable.Controls.Add(Me.GroupBoxRS485)
        Me.TabPageConectCable.Controls.Add(Me.GroupBoxRS232C)
        Me.TabPageConectCable.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConectCable.Name = "TabPageConectCable"
        Me.TabPageConectCable.Size = New System.Drawing.Size(892, 346)
        Me.TabPageConectCable.TabIndex = 3
        Me.TabPageConectCable.Text = "ConectCable"
        Me.TabPageConectCable.UseVisualStyleBackColor = True
        '
        'GroupBoxRS485
        '
        Me.GroupBoxRS485.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxRS485.Controls.Add(Me.PanelRS485)
        Me.GroupBoxRS485.Controls.Add(Me.ComboBoxRS485)
        Me.GroupBoxRS485.Location = New System.Drawing.Point(7, 143)
        Me.GroupBoxRS485.Name = "GroupBoxRS485"
        Me.GroupBoxRS485.Size = New System.Drawing.Size(879, 121)
        Me.GroupBoxRS485.TabIndex = 1
        Me.GroupBoxRS485.TabStop = False
        Me.GroupBoxRS485.Text = "RS485 Cable"
        '
        'PanelRS485
        '
        Me.PanelRS485.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRS485.Location = New System.Drawing.Point(6, 58)
        Me.PanelRS485.Name = "PanelRS485"
        Me.PanelRS485.Size = New System.Drawing.Size(867, 57)
        Me.PanelRS485.TabIndex = 2
        '
        'ComboBoxRS485
        '
        Me.ComboBoxRS485.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxRS485.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxRS485.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRS485.FormattingEnabled = True
        Me.ComboBoxRS485.Location = New System.Drawing.Point(26, 18)
        Me.ComboBoxRS485.Name = "ComboBoxRS485"
        Me.ComboBoxRS485.Size = New System.Drawing.Size(230, 20)
        Me.ComboBoxRS485.TabIndex = 1
        '
        'GroupBoxRS232C
        '
        Me.GroupBoxRS232C.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxRS232C.Controls.Add(Me.PanelRS232C)
        Me.GroupBoxRS232C.Controls.Add(Me.ComboBoxRS232C)
        Me.GroupBoxRS232C.Location = New System.Drawing.Point(7, 16)
        Me.GroupBoxRS232C.Name = "GroupBoxRS232C"
        Me.GroupBoxRS232C.Size = New System.Drawing.Size(879, 121)
        Me.GroupBoxRS232C.TabIndex = 0
        Me.GroupBoxRS232C.TabStop = False
        Me.GroupBoxRS232C.Text = "RS232C Cable"
        '
        'PanelRS232C
        '
        Me.PanelRS232C.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRS232C.Location = New System.Drawing.Point(6, 58)
        Me.PanelRS232C.Name = "PanelRS232C"
        Me.PanelRS232C.Size = New System.Drawing.Size(867, 57)
        Me.PanelRS232C.TabIndex = 1
        '
        'ComboBoxRS232C
        '
        Me.ComboBoxRS232C.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxRS232C.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxRS232C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRS232C.FormattingEnabled = True
        Me.ComboBoxRS232C.Location = New System.Drawing.Point(26, 18)
        Me.ComboBoxRS232C.Name = "ComboBoxRS232C"
        Me.ComboBoxRS232C.Size = New System.Drawing.Size(180, 20)
        Me.ComboBoxRS232C.TabIndex = 0
        '
        'TabPagePowerBox
        '
        Me.TabPagePowerBox.Controls.Add(Me.PanelPowerBox)
        Me.TabPagePowerBox.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePowerBox.Name = "TabPagePowerBox"
        Me.TabPagePowerBox.Size = New System.Drawing.Size(892, 346)
        Me.TabPagePowerBox.TabIndex = 2
        Me.TabPagePowerBox.Text = "PowerBox"
        Me.TabPagePowerBox.UseVisualStyleBackColor = True
        '
        'PanelPowerBox
        '
        Me.PanelPowerBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPowerBox.Location = New System.Drawing.Point(6, 60)
        Me.PanelPowerBox.Name = "PanelPowerBox"
        Me.PanelPowerBox.Size = New System.Drawing.Size(880, 284)
        Me.PanelPowerBox.TabIndex = 2
        '
        'TabPageInterface
        '
        Me.TabPageInterface.Controls.Add(Me.ComboBoxInterface)
        Me.TabPageInterface.Controls.Add(Me.PanelInterface)
        Me.TabPageInterface.Location = New System.Drawing.Point(4, 22)
        Me.TabPageInterface.Name = "TabPageInterface"
        Me.TabPageInterface.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageInterface.Size = New System.Drawing.Size(892, 346)
        Me.TabPageInterface.TabIndex = 1
        Me.TabPageInterface.Text = "Interface"
        Me.TabPageInterface.UseVisualStyleBackColor = True
        '
        'ComboBoxInterface
        '
        Me.ComboBoxInterface.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxInterface.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxInterface.FormattingEnabled = True
        Me.ComboBoxInterface.Location = New System.Drawing.Point(24, 31)
        Me.ComboBoxInterface.Name = "ComboBoxInterface"
        Me.ComboBoxInterface.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxInterface.TabIndex = 2
        '
        'PanelInterface
        '
        Me.PanelInterface.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelInterface.Location = New System.Drawing.Point(6, 60)
        Me.PanelInterface.Name = "PanelInterface"
        Me.PanelInterface.Size = New System.Drawing.Size(880, 284)
        Me.PanelInterface.TabIndex = 1
        '
        'TabPageCable
        '
        Me.TabPageCable.Controls.Add(Me.LabelEncoderCableInc)
        Me.TabPageCable.Controls.Add(Me.LabelEncoderCableAbs)
        Me.TabPageCable.Controls.Add(Me.CheckBoxBatteryFolder)
        Me.TabPageCable.Controls.Add(Me.ComboBoxCableConector)
        Me.TabPageCable.Controls.Add(Me.ComboBoxCableLength)
        Me.TabPageCable.Controls.Add(Me.LabelCableConector)
        Me.TabPageCable.Controls.Add(Me.LabelCableLength)
        Me.TabPageCable.Controls.Add(Me.PanelCable)
        Me.TabPageCable.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCable.Name = "TabPageCable"
        Me.TabPageCable.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCable.Size = New System.Drawing.Size(892, 346)
        Me.TabPageCable.TabIndex = 0
        Me.TabPageCable.Text = "Cable"
        Me.TabPageCable.UseVisualStyleBackColor = True
        '
        'LabelEncoderCableInc
        '
        Me.LabelEncoderCableInc.AutoSize = True
        Me.LabelEncoderCableInc.Location = New System.Drawing.Point(718, 40)
        Me.LabelEncoderCableInc.Name = "LabelEncoderCableInc"
        Me.LabelEncoderCableInc.Size = New System.Drawing.Size(117, 12)
        Me.LabelEncoderCableInc.TabIndex = 7
        Me.LabelEncoderCableInc.Text = "LabelEncoderCableInc"
        Me.LabelEncoderCableInc.Visible = False
        '
        'LabelEncoderCableAbs
        '
        Me.LabelEncoderCableAbs.AutoSize = True
        Me.LabelEncoderCableAbs.Location = New System.Drawing.Point(590, 40)
        Me.LabelEncoderCableAbs.Name = "LabelEncoderCableAbs"
        Me.LabelEncoderCableAbs.Size = New System.Drawing.Size(122, 12)
        Me.LabelEncoderCableAbs.TabIndex = 6
        Me.LabelEncoderCableAbs.Text = "LabelEncoderCableAbs"
        Me.LabelEncoderCableAbs.Visible = False
        '
        'CheckBoxBatteryFolder
        '
        Me.CheckBoxBatteryFolder.AutoSize = True
        Me.CheckBoxBatteryFolder.Location = New System.Drawing.Point(145, 60)
        Me.CheckBoxBatteryFolder.Name = "CheckBoxBatteryFolder"
        Me.CheckBoxBatteryFolder.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxBatteryFolder.TabIndex = 5
        Me.CheckBoxBatteryFolder.UseVisualStyleBackColor = True
        '
        'ComboBoxCableConector
        '
        Me.ComboBoxCableConector.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxCableConector.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxCableConector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCableConector.FormattingEnabled = True
        Me.ComboBoxCableConector.Location = New System.Drawing.Point(145, 34)
        Me.ComboBoxCableConector.Name = "ComboBoxCableConector"
        Me.ComboBoxCableConector.Size = New System.Drawing.Size(425, 20)
        Me.ComboBoxCableConector.TabIndex = 4
        '
        'ComboBoxCableLength
        '
        Me.ComboBoxCableLength.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxCableLength.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxCableLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCableLength.FormattingEnabled = True
        Me.ComboBoxCableLength.Location = New System.Drawing.Point(145, 10)
        Me.ComboBoxCableLength.Name = "ComboBoxCableLength"
        Me.ComboBoxCableLength.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxCableLength.TabIndex = 3
        '
        'LabelCableConector
        '
        Me.LabelCableConector.AutoSize = True
        Me.LabelCableConector.Location = New System.Drawing.Point(8, 37)
        Me.LabelCableConector.Name = "LabelCableConector"
        Me.LabelCableConector.Size = New System.Drawing.Size(104, 12)
        Me.LabelCableConector.TabIndex = 2
        Me.LabelCableConector.Text = "Cable or Connector"
        '
        'LabelCableLength
        '
        Me.LabelCableLength.AutoSize = True
        Me.LabelCableLength.Location = New System.Drawing.Point(8, 13)
        Me.LabelCableLength.Name = "LabelCableLength"
        Me.LabelCableLength.Size = New System.Drawing.Size(68, 12)
        Me.LabelCableLength.TabIndex = 1
        Me.LabelCableLength.Text = "CableLength"
        '
        'PanelCable
        '
        Me.PanelCable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCable.Controls.Add(Me.GroupBoxPriceBox)
        Me.PanelCable.Location = New System.Drawing.Point(6, 82)
        Me.PanelCable.Name = "PanelCable"
        Me.PanelCable.Size = New System.Drawing.Size(880, 259)
        Me.PanelCable.TabIndex = 0
        '
        'GroupBoxPriceBox
        '
        Me.GroupBoxPriceBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPriceBox.Controls.Add(Me.PanelPriceSubTotal)
        Me.GroupBoxPriceBox.Controls.Add(Me.PanelPriceValue)
        Me.GroupBoxPriceBox.Controls.Add(Me.PanelPriceName)
        Me.GroupBoxPriceBox.Controls.Add(Me.LabelPriceSubTotal)
        Me.GroupBoxPriceBox.Controls.Add(Me.ComboBoxPriceNumber)
        Me.GroupBoxPriceBox.Controls.Add(Me.LabelPriceNumber)
        Me.GroupBoxPriceBox.Controls.Add(Me.LabelPriceValue)
        Me.GroupBoxPriceBox.Controls.Add(Me.LabelPriceName)
        Me.GroupBoxPriceBox.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxPriceBox.Name = "GroupBoxPriceBox"
        Me.GroupBoxPriceBox.Size = New System.Drawing.Size(874, 51)
        Me.GroupBoxPriceBox.TabIndex = 0
        Me.GroupBoxPriceBox.TabStop = False
        Me.GroupBoxPriceBox.Text = "PriceBox"
        '
        'PanelPriceSubTotal
        '
        Me.PanelPriceSubTotal.Location = New System.Drawing.Point(741, 20)
        Me.PanelPriceSubTotal.Name = "PanelPriceSubTotal"
        Me.PanelPriceSubTotal.ReadOnly = True
        Me.PanelPriceSubTotal.Size = New System.Drawing.Size(110, 19)
        Me.PanelPriceSubTotal.TabIndex = 15
        Me.PanelPriceSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelPriceValue
        '
        Me.PanelPriceValue.Location = New System.Drawing.Point(392, 20)
        Me.PanelPriceValue.Name = "PanelPriceValue"
        Me.PanelPriceValue.ReadOnly = True
        Me.PanelPriceValue.Size = New System.Drawing.Size(121, 19)
        Me.PanelPriceValue.TabIndex = 14
        Me.PanelPriceValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelPriceName
        '
        Me.PanelPriceName.Location = New System.Drawing.Point(88, 20)
        Me.PanelPriceName.Name = "PanelPriceName"
        Me.PanelPriceName.ReadOnly = True
        Me.PanelPriceName.Size = New System.Drawing.Size(160, 19)
        Me.PanelPriceName.TabIndex = 1
        Me.PanelPriceName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelPriceSubTotal
        '
        Me.LabelPriceSubTotal.Location = New System.Drawing.Point(660, 23)
        Me.LabelPriceSubTotal.Name = "LabelPriceSubTotal"
        Me.LabelPriceSubTotal.Size = New System.Drawing.Size(76, 14)
        Me.LabelPriceSubTotal.TabIndex = 9
        Me.LabelPriceSubTotal.Text = "PriceSubTotal"
        Me.LabelPriceSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxPriceNumber
        '
        Me.ComboBoxPriceNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxPriceNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxPriceNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPriceNumber.FormattingEnabled = True
        Me.ComboBoxPriceNumber.Location = New System.Drawing.Point(591, 20)
        Me.ComboBoxPriceNumber.Name = "ComboBoxPriceNumber"
        Me.ComboBoxPriceNumber.Size = New System.Drawing.Size(65, 20)
        Me.ComboBoxPriceNumber.TabIndex = 8
        '
        'LabelPriceNumber
        '
        Me.LabelPriceNumber.Location = New System.Drawing.Point(517, 23)
        Me.LabelPriceNumber.Name = "LabelPriceNumber"
        Me.LabelPriceNumber.Size = New System.Drawing.Size(70, 14)
        Me.LabelPriceNumber.TabIndex = 7
        Me.LabelPriceNumber.Text = "PriceNumber"
        Me.LabelPriceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPriceValue
        '
        Me.LabelPriceValue.Location = New System.Drawing.Point(252, 23)
        Me.LabelPriceValue.Name = "LabelPriceValue"
        Me.LabelPriceValue.Size = New System.Drawing.Size(137, 14)
        Me.LabelPriceValue.TabIndex = 6
        Me.LabelPriceValue.Text = "PriceValue"
        Me.LabelPriceValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPriceName
        '
        Me.LabelPriceName.Location = New System.Drawing.Point(3, 23)
        Me.LabelPriceName.Name = "LabelPriceName"
        Me.LabelPriceName.Size = New System.Drawing.Size(85, 14)
        Me.LabelPriceName.TabIndex = 0
        Me.LabelPriceName.Text = "PriceName"
        Me.LabelPriceName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PageControlOptionSelect
        '
        Me.PageControlOptionSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageCable)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageInterface)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPagePowerBox)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageConectCable)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageManual)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageSoftware)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageSetter)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageSetterB)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageBattery)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageEtc)
        Me.PageControlOptionSelect.Controls.Add(Me.TabPageComment)
        Me.PageControlOptionSelect.Location = New System.Drawing.Point(0, 138)
        Me.PageControlOptionSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.PageControlOptionSelect.Name = "PageControlOptionSelect"
        Me.PageControlOptionSelect.SelectedIndex = 0
        Me.PageControlOptionSelect.Size = New System.Drawing.Size(900, 372)
        Me.PageControlOptionSelect.TabIndex = 2
        '
        'TabPageSoftware
        '
        Me.TabPageSoftware.Controls.Add(Me.ComboBoxSoftware)
        Me.TabPageSoftware.Controls.Add(Me.PanelSoftware)
        Me.TabPageSoftware.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSoftware.Name = "TabPageSoftware"
        Me.TabPageSoftware.Size = New System.Drawing.Size(892, 346)
        Me.TabPageSoftware.TabIndex = 5
        Me.TabPageSoftware.Text = "Software"
        Me.TabPageSoftware.UseVisualStyleBackColor = True
        '
        'ComboBoxSoftware
        '
        Me.ComboBoxSoftware.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSoftware.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSoftware.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSoftware.FormattingEnabled = True
        Me.ComboBoxSoftware.Location = New System.Drawing.Point(24, 31)
        Me.ComboBoxSoftware.Name = "ComboBoxSoftware"
        Me.ComboBoxSoftware.Size = New System.Drawing.Size(180, 20)
        Me.ComboBoxSoftware.TabIndex = 6
        '
        'PanelSoftware
        '
        Me.PanelSoftware.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSoftware.Location = New System.Drawing.Point(6, 60)
        Me.PanelSoftware.Name = "PanelSoftware"
        Me.PanelSoftware.Size = New System.Drawing.Size(880, 284)
        Me.PanelSoftware.TabIndex = 5
        '
        'TabPageSetter
        '
        Me.TabPageSetter.Controls.Add(Me.ComboBoxSetterCableConector)
        Me.TabPageSetter.Controls.Add(Me.ComboBoxSetterCableLength)
        Me.TabPageSetter.Controls.Add(Me.LabelSetterCableConector)
        Me.TabPageSetter.Controls.Add(Me.LabelSetterCableLength)
        Me.TabPageSetter.Controls.Add(Me.PanelSetterCable)
        Me.TabPageSetter.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSetter.Name = "TabPageSetter"
        Me.TabPageSetter.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSetter.Size = New System.Drawing.Size(892, 346)
        Me.TabPageSetter.TabIndex = 9
        Me.TabPageSetter.Text = "Setter"
        Me.TabPageSetter.UseVisualStyleBackColor = True
        '
        'ComboBoxSetterCableConector
        '
        Me.ComboBoxSetterCableConector.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSetterCableConector.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSetterCableConector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSetterCableConector.FormattingEnabled = True
        Me.ComboBoxSetterCableConector.Location = New System.Drawing.Point(145, 34)
        Me.ComboBoxSetterCableConector.Name = "ComboBoxSetterCableConector"
        Me.ComboBoxSetterCableConector.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxSetterCableConector.TabIndex = 4
        '
        'ComboBoxSetterCableLength
        '
        Me.ComboBoxSetterCableLength.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSetterCableLength.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSetterCableLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSetterCableLength.FormattingEnabled = True
        Me.ComboBoxSetterCableLength.Location = New System.Drawing.Point(145, 10)
        Me.ComboBoxSetterCableLength.Name = "ComboBoxSetterCableLength"
        Me.ComboBoxSetterCableLength.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxSetterCableLength.TabIndex = 3
        '
        'LabelSetterCableConector
        '
        Me.LabelSetterCableConector.AutoSize = True
        Me.LabelSetterCableConector.Location = New System.Drawing.Point(8, 37)
        Me.LabelSetterCableConector.Name = "LabelSetterCableConector"
        Me.LabelSetterCableConector.Size = New System.Drawing.Size(104, 12)
        Me.LabelSetterCableConector.TabIndex = 2
        Me.LabelSetterCableConector.Text = "Cable or Connector"
        '
        'LabelSetterCableLength
        '
        Me.LabelSetterCableLength.AutoSize = True
        Me.LabelSetterCableLength.Location = New System.Drawing.Point(8, 13)
        Me.LabelSetterCableLength.Name = "LabelSetterCableLength"
        Me.LabelSetterCableLength.Size = New System.Drawing.Size(68, 12)
        Me.LabelSetterCableLength.TabIndex = 1
        Me.LabelSetterCableLength.Text = "CableLength"
        '
        'PanelSetterCable
        '
        Me.PanelSetterCable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSetterCable.Location = New System.Drawing.Point(6, 82)
        Me.PanelSetterCable.Name = "PanelSetterCable"
        Me.PanelSetterCable.Size = New System.Drawing.Size(880, 259)
        Me.PanelSetterCable.TabIndex = 0
        '
        'TabPageSetterB
        '
        Me.TabPageSetterB.Controls.Add(Me.ComboBoxSetterBCableConector)
        Me.TabPageSetterB.Controls.Add(Me.ComboBoxSetterBCableLength)
        Me.TabPageSetterB.Controls.Add(Me.LabelSetterBCableConector)
        Me.TabPageSetterB.Controls.Add(Me.LabelSetterBCableLength)
        Me.TabPageSetterB.Controls.Add(Me.PanelSetterBCable)
        Me.TabPageSetterB.Controls.Add(Me.GroupBoxRJ45)
        Me.TabPageSetterB.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSetterB.Name = "TabPageSetterB"
        Me.TabPageSetterB.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSetterB.Size = New System.Drawing.Size(892, 346)
        Me.TabPageSetterB.TabIndex = 10
        Me.TabPageSetterB.Text = "SetterB"
        Me.TabPageSetterB.UseVisualStyleBackColor = True
        '
        'ComboBoxSetterBCableConector
        '
        Me.ComboBoxSetterBCableConector.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSetterBCableConector.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSetterBCableConector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSetterBCableConector.FormattingEnabled = True
        Me.ComboBoxSetterBCableConector.Location = New System.Drawing.Point(145, 34)
        Me.ComboBoxSetterBCableConector.Name = "ComboBoxSetterBCableConector"
        Me.ComboBoxSetterBCableConector.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxSetterBCableConector.TabIndex = 9
        '
        'ComboBoxSetterBCableLength
        '
        Me.ComboBoxSetterBCableLength.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSetterBCableLength.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSetterBCableLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSetterBCableLength.FormattingEnabled = True
        Me.ComboBoxSetterBCableLength.Location = New System.Drawing.Point(145, 10)
        Me.ComboBoxSetterBCableLength.Name = "ComboBoxSetterBCableLength"
        Me.ComboBoxSetterBCableLength.Size = New System.Drawing.Size(145, 20)
        Me.ComboBoxSetterBCableLength.TabIndex = 8
        '
        'LabelSetterBCableConector
        '
        Me.LabelSetterBCableConector.AutoSize = True
        Me.LabelSetterBCableConector.Location = New System.Drawing.Point(8, 37)
        Me.LabelSetterBCableConector.Name = "LabelSetterBCableConector"
        Me.LabelSetterBCableConector.Size = New System.Drawing.Size(104, 12)
        Me.LabelSetterBCableConector.TabIndex = 7
        Me.LabelSetterBCableConector.Text = "Cable or Connector"
        '
        'LabelSetterBCableLength
        '
        Me.LabelSetterBCableLength.AutoSize = True
        Me.LabelSetterBCableLength.Location = New System.Drawing.Point(8, 13)
        Me.LabelSetterBCableLength.Name = "LabelSetterBCableLength"
        Me.LabelSetterBCableLength.Size = New System.Drawing.Size(68, 12)
        Me.LabelSetterBCableLength.TabIndex = 6
        Me.LabelSetterBCableLength.Text = "CableLength"
        '
        'PanelSetterBCable
        '
        Me.PanelSetterBCable.Location = New System.Drawing.Point(6, 82)
        Me.PanelSetterBCable.Name = "PanelSetterBCable"
        Me.PanelSetterBCable.Size = New System.Drawing.Size(880, 178)
        Me.PanelSetterBCable.TabIndex = 5
        '
        'GroupBoxRJ45
        '
        Me.GroupBoxRJ45.Controls.Add(Me.PanelRJ45)
        Me.GroupBoxRJ45.Controls.Add(Me.ComboBoxRJ45)
        Me.GroupBoxRJ45.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBoxRJ45.Location = New System.Drawing.Point(3, 222)
        Me.GroupBoxRJ45.Name = "GroupBoxRJ45"
        Me.GroupBoxRJ45.Size = New System.Drawing.Size(886, 121)
        Me.GroupBoxRJ45.TabIndex = 10
        Me.GroupBoxRJ45.TabStop = False
        Me.GroupBoxRJ45.Text = "RS485 Cable"
        Me.GroupBoxRJ45.Visible = False
        '
        'PanelRJ45
        '
        Me.PanelRJ45.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRJ45.Location = New System.Drawing.Point(6, 58)
        Me.PanelRJ45.Name = "PanelRJ45"
        Me.PanelRJ45.Size = New System.Drawing.Size(874, 57)
        Me.PanelRJ45.TabIndex = 2
        '
        'ComboBoxRJ45
        '
        Me.ComboBoxRJ45.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxRJ45.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxRJ45.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRJ45.FormattingEnabled = True
        Me.ComboBoxRJ45.Location = New System.Drawing.Point(26, 18)
        Me.ComboBoxRJ45.Name = "ComboBoxRJ45"
        Me.ComboBoxRJ45.Size = New System.Drawing.Size(210, 20)
        Me.ComboBoxRJ45.TabIndex = 1
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'FrameSelectOptionDetail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PageControlOptionSelect)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Name = "FrameSelectOptionDetail"
        Me.Size = New System.Drawing.Size(900, 573)
        Me.PanelTop.ResumeLayout(False)
        Me.GroupBoxMotorOutline.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.PanelMessage.ResumeLayout(False)
        Me.PanelMessage.PerformLayout()
        Me.TabPageComment.ResumeLayout(False)
        Me.TabPageComment.PerformLayout()
        Me.PanelComment.ResumeLayout(False)
        Me.PanelComment.PerformLayout()
        Me.TabPageEtc.ResumeLayout(False)
        Me.TabPageBattery.ResumeLayout(False)
        Me.TabPageManual.ResumeLayout(False)
        Me.TabPageConectCable.ResumeLayout(False)
        Me.GroupBoxRS485.ResumeLayout(False)
        Me.GroupBoxRS232C.ResumeLayout(False)
        Me.TabPagePowerBox.ResumeLayout(False)
        Me.TabPageInterface.ResumeLayout(False)
        Me.TabPageCable.ResumeLayout(False)
        Me.TabPageCable.PerformLayout()
        Me.PanelCable.ResumeLayout(False)
        Me.GroupBoxPriceBox.ResumeLayout(False)
        Me.GroupBoxPriceBox.PerformLayout()
        Me.PageControlOptionSelect.ResumeLayout(False)
        Me.TabPageSoftware.ResumeLayout(False)
        Me.TabPageSetter.ResumeLayout(False)
        Me.TabPageSetter.PerformLayout()
        Me.TabPageSetterB.ResumeLayout(False)
        Me.TabPageSetterB.PerformLayout()
        Me.GroupBoxRJ45.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
