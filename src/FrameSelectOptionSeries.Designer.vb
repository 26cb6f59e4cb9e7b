Partial Class FrameSelectOptionSeries
    Inherits System.Windows.Forms.UserControl

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxChoiceFunction = New System.Windows.Forms.GroupBox()
        Me.ComboBoxMotorFunction = New System.Windows.Forms.ComboBox()
        Me.GroupBoxChoiceSeries = New System.Windows.Forms.GroupBox()
        Me.LabelFeature = New System.Windows.Forms.Label()
        Me.ComboBoxMotorSeries = New System.Windows.Forms.ComboBox()
        Me.MemoFunctionFeatue = New System.Windows.Forms.TextBox()
        Me.ImageMotor = New System.Windows.Forms.PictureBox()
        Me.GroupBoxSearchItem = New System.Windows.Forms.GroupBox()
        Me.GroupBoxAmp = New System.Windows.Forms.GroupBox()
        Me.LabelWithPowerCable = New System.Windows.Forms.Label()
        Me.ComboBoxWithPowerCable = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelMotorShaft = New System.Windows.Forms.Label()
        Me.LabelEncoder = New System.Windows.Forms.Label()
        Me.ComboBoxMotorShaft = New System.Windows.Forms.ComboBox()
        Me.ComboBoxEncoder = New System.Windows.Forms.ComboBox()
        Me.LabelOilSeal = New System.Windows.Forms.Label()
        Me.ComboBoxBrake = New System.Windows.Forms.ComboBox()
        Me.ComboBoxOilSeal = New System.Windows.Forms.ComboBox()
        Me.LabelBrake = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGearShaft = New System.Windows.Forms.ComboBox()
        Me.LabelGearShaft = New System.Windows.Forms.Label()
        Me.LabelGear = New System.Windows.Forms.Label()
        Me.LabelGearRate = New System.Windows.Forms.Label()
        Me.ComboBoxGear = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearRate = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearType = New System.Windows.Forms.ComboBox()
        Me.LabelGearType = New System.Windows.Forms.Label()
        Me.ButtonDirectInput = New System.Windows.Forms.Button()
        Me.ButtonSearchItem = New System.Windows.Forms.Button()
        Me.LabelSupply = New System.Windows.Forms.Label()
        Me.LabelPhase = New System.Windows.Forms.Label()
        Me.LabelOutput = New System.Windows.Forms.Label()
        Me.ComboBoxSupply = New System.Windows.Forms.ComboBox()
        Me.ComboBoxPhase = New System.Windows.Forms.ComboBox()
        Me.ComboBoxOutput = New System.Windows.Forms.ComboBox()
        Me.GroupBoxMotorNumber = New System.Windows.Forms.GroupBox()
        Me.StaticTextGearHeadPrice = New System.Windows.Forms.TextBox()
        Me.LabelGearHeadPrice = New System.Windows.Forms.Label()
        Me.LabelAmpAlert = New System.Windows.Forms.Label()
        Me.StaticTextGearHeadModel = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.StaticTextAmpFeature = New System.Windows.Forms.TextBox()
        Me.LabelAmpNumber = New System.Windows.Forms.Label()
        Me.StaticTextAmpPrice = New System.Windows.Forms.TextBox()
        Me.LabelAmpPrice = New System.Windows.Forms.Label()
        Me.ComboBoxAmpNumber = New System.Windows.Forms.ComboBox()
        Me.LabelGearHeadNumber = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.StaticTextMotorPrice = New System.Windows.Forms.TextBox()
        Me.LabelMotorNumber = New System.Windows.Forms.Label()
        Me.StaticTextMotorNumber = New System.Windows.Forms.TextBox()
        Me.LabelMotorPrice = New System.Windows.Forms.Label()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ButtonSelectOption = New System.Windows.Forms.Button()
        Me.GroupBoxDirectInput = New System.Windows.Forms.GroupBox()
        Me.LabelDIGearHeadPrice = New System.Windows.Forms.Label()
        Me.EditDIGearHeadPrice = New System.Windows.Forms.TextBox()
        Me.EditDIGearHeadModel = New System.Windows.Forms.TextBox()
        Me.LabelDIGearHeadNumber = New System.Windows.Forms.Label()
        Me.RadioGroupAmp = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.EditDIAmpModel = New System.Windows.Forms.TextBox()
        Me.LabelDIAmpNumber = New System.Windows.Forms.Label()
        Me.StaticTextDIAmpFeature = New System.Windows.Forms.TextBox()
        Me.LabelDIAmpPrice = New System.Windows.Forms.Label()
        Me.StaticTextDIAmpPrice = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.StaticTextDIMotorPrice = New System.Windows.Forms.TextBox()
        Me.LabelDIMotorNumber = New System.Windows.Forms.Label()
        Me.EditDIMotorModel = New System.Windows.Forms.TextBox()
        Me.LabelDIMotorPrice = New System.Windows.Forms.Label()
        Me.ButtonDISelectPrice = New System.Windows.Forms.Button()
        Me.ButtonDIClear = New System.Windows.Forms.Button()
        Me.ButtonDISelectOption = New System.Windows.Forms.Button()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelSearchResult = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxChoiceFunction.SuspendLayout()
        Me.GroupBoxChoiceSeries.SuspendLayout()
        CType(Me.ImageMotor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSearchItem.SuspendLayout()
        Me.GroupBoxAmp.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxMotorNumber.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxDirectInput.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.PanelSearchResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxChoiceFunction
        '
        Me.GroupBoxChoiceFunction.Controls.Add(Me.ComboBoxMotorFunction)
        Me.GroupBoxChoiceFunction.Location = New System.Drawing.Point(24, 16)
        Me.GroupBoxChoiceFunction.Name = "GroupBoxChoiceFunction"
        Me.GroupBoxChoiceFunction.Size = New System.Drawing.Size(265, 98)
        Me.GroupBoxChoiceFunction.TabIndex = 0
        Me.GroupBoxChoiceFunction.TabStop = False
        Me.GroupBoxChoiceFunction.Text = "ChoiceFunction"
        '
        'ComboBoxMotorFunction
        '
        Me.ComboBoxMotorFunction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorFunction.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorFunction.FormattingEnabled = True
        Me.ComboBoxMotorFunction.Location = New System.Drawing.Point(8, 25)
        Me.ComboBoxMotorFunction.Name = "ComboBoxMotorFunction"
        Me.ComboBoxMotorFunction.Size = New System.Drawing.Size(250, 20)
        Me.ComboBoxMotorFunction.TabIndex = 0
        '
        'GroupBoxChoiceSeries
        '
        Me.GroupBoxChoiceSeries.Controls.Add(Me.LabelFeature)
        Me.GroupBoxChoiceSeries.Controls.Add(Me.ComboBoxMotorSeries)
        Me.GroupBoxChoiceSeries.Location = New System.Drawing.Point(24, 120)
        Me.GroupBoxChoiceSeries.Name = "GroupBoxChoiceSeries"
        Me.GroupBoxChoiceSeries.Size = New System.Drawing.Size(265, 148)
        Me.GroupBoxChoiceSeries.TabIndex = 1
        Me.GroupBoxChoiceSeries.TabStop = False
        Me.GroupBoxChoiceSeries.Text = "ChoiceSeries"
        '
        'LabelFeature
        '
        Me.LabelFeature.AutoSize = True
        Me.LabelFeature.Location = New System.Drawing.Point(25, 51)
        Me.LabelFeature.Name = "LabelFeature"
        Me.LabelFeature.Size = New System.Drawing.Size(44, 12)
        Me.LabelFeature.TabIndex = 3
        Me.LabelFeature.Text = "Feature"
        '
        'ComboBoxMotorSeries
        '
        Me.ComboBoxMotorSeries.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorSeries.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorSeries.FormattingEnabled = True
        Me.ComboBoxMotorSeries.Location = New System.Drawing.Point(8, 24)
        Me.ComboBoxMotorSeries.Name = "ComboBoxMotorSeries"
        Me.ComboBoxMotorSeries.Size = New System.Drawing.Size(250, 20)
        Me.ComboBoxMotorSeries.TabIndex = 2
        '
        'MemoFunctionFeatue
        '
        Me.MemoFunctionFeatue.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MemoFunctionFeatue.BackColor = System.Drawing.SystemColors.Window
        Me.MemoFunctionFeatue.Location = New System.Drawing.Point(295, 22)
        Me.MemoFunctionFeatue.Multiline = True
        Me.MemoFunctionFeatue.Name = "MemoFunctionFeatue"
        Me.MemoFunctionFeatue.ReadOnly = True
        Me.MemoFunctionFeatue.Size = New System.Drawing.Size(271, 246)
        Me.MemoFunctionFeatue.TabIndex = 2
        '
        'ImageMotor
        '
        Me.ImageMotor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageMotor.Location = New System.Drawing.Point(571, 22)
        Me.ImageMotor.Name = "ImageMotor"
        Me.ImageMotor.Size = New System.Drawing.Size(312, 246)
        Me.ImageMotor.TabIndex = 3
        Me.ImageMotor.TabStop = False
        '
        'GroupBoxSearchItem
        '
        Me.GroupBoxSearchItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBoxAmp)
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBox1)
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBox2)
        Me.GroupBoxSearchItem.Controls.Add(Me.ButtonDirectInput)
        Me.GroupBoxSearchItem.Controls.Add(Me.ButtonSearchItem)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelPhase)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelOutput)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxPhase)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxOutput)
        Me.GroupBoxSearchItem.Location = New System.Drawing.Point(24, 274)
        Me.GroupBoxSearchItem.Name = "GroupBoxSearchItem"
        Me.GroupBoxSearchItem.Size = New System.Drawing.Size(859, 185)
        Me.GroupBoxSearchItem.TabIndex = 4
        Me.GroupBoxSearchItem.TabStop = False
        Me.GroupBoxSearchItem.Text = "SearchItem"
        '
        'GroupBoxAmp
        '
        Me.GroupBoxAmp.Controls.Add(Me.LabelWithPowerCable)
        Me.GroupBoxAmp.Controls.Add(Me.ComboBoxWithPowerCable)
        Me.GroupBoxAmp.Location = New System.Drawing.Point(727, 44)
        Me.GroupBoxAmp.Name = "GroupBoxAmp"
        Me.GroupBoxAmp.Size = New System.Drawing.Size(127, 105)
        Me.GroupBoxAmp.TabIndex = 14
        Me.GroupBoxAmp.TabStop = False
        Me.GroupBoxAmp.Visible = False
        '
        'LabelWithPowerCable
        '
        Me.LabelWithPowerCable.Location = New System.Drawing.Point(5, 41)
        Me.LabelWithPowerCable.Name = "LabelWithPowerCable"
        Me.LabelWithPowerCable.Size = New System.Drawing.Size(115, 35)
        Me.LabelWithPowerCable.TabIndex = 12
        Me.LabelWithPowerCable.Text = "LabelWithPowerCable"
        Me.LabelWithPowerCable.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'ComboBoxWithPowerCable
        '
        Me.ComboBoxWithPowerCable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWithPowerCable.FormattingEnabled = True
        Me.ComboBoxWithPowerCable.Location = New System.Drawing.Point(8, 79)
        Me.ComboBoxWithPowerCable.Name = "ComboBoxWithPowerCable"
        Me.ComboBoxWithPowerCable.Size = New System.Drawing.Size(50, 20)
        Me.ComboBoxWithPowerCable.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelMotorShaft)
        Me.GroupBox1.Controls.Add(Me.LabelEncoder)
        Me.GroupBox1.Controls.Add(Me.ComboBoxMotorShaft)
        Me.GroupBox1.Controls.Add(Me.ComboBoxEncoder)
        Me.GroupBox1.Controls.Add(Me.LabelOilSeal)
        Me.GroupBox1.Controls.Add(Me.ComboBoxBrake)
        Me.GroupBox1.Controls.Add(Me.ComboBoxOilSeal)
        Me.GroupBox1.Controls.Add(Me.LabelBrake)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(715, 62)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        '
        'LabelMotorShaft
        '
        Me.LabelMotorShaft.Location = New System.Drawing.Point(390, 38)
        Me.LabelMotorShaft.Name = "LabelMotorShaft"
        Me.LabelMotorShaft.Size = New System.Drawing.Size(160, 15)
        Me.LabelMotorShaft.TabIndex = 7
        Me.LabelMotorShaft.Text = "MotorShaft"
        Me.LabelMotorShaft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelEncoder
        '
        Me.LabelEncoder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelEncoder.Location = New System.Drawing.Point(7, 10)
        Me.LabelEncoder.Name = "LabelEncoder"
        Me.LabelEncoder.Size = New System.Drawing.Size(144, 17)
        Me.LabelEncoder.TabIndex = 1
        Me.LabelEncoder.Text = "Encoder"
        Me.LabelEncoder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxMotorShaft
        '
        Me.ComboBoxMotorShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorShaft.FormattingEnabled = True
        Me.ComboBoxMotorShaft.Location = New System.Drawing.Point(551, 35)
        Me.ComboBoxMotorShaft.Name = "ComboBoxMotorShaft"
        Me.ComboBoxMotorShaft.Size = New System.Drawing.Size(160, 20)
        Me.ComboBoxMotorShaft.TabIndex = 6
        '
        'ComboBoxEncoder
        '
        Me.ComboBoxEncoder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBoxEncoder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxEncoder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxEncoder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEncoder.FormattingEnabled = True
        Me.ComboBoxEncoder.Location = New System.Drawing.Point(154, 9)
        Me.ComboBoxEncoder.Name = "ComboBoxEncoder"
        Me.ComboBoxEncoder.Size = New System.Drawing.Size(420, 20)
        Me.ComboBoxEncoder.TabIndex = 0
        '
        'LabelOilSeal
        '
        Me.LabelOilSeal.Location = New System.Drawing.Point(213, 38)
        Me.LabelOilSeal.Name = "LabelOilSeal"
        Me.LabelOilSeal.Size = New System.Drawing.Size(90, 15)
        Me.LabelOilSeal.TabIndex = 5
        Me.LabelOilSeal.Text = "OilSeal"
        Me.LabelOilSeal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxBrake
        '
        Me.ComboBoxBrake.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxBrake.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxBrake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBrake.FormattingEnabled = True
        Me.ComboBoxBrake.Location = New System.Drawing.Point(155, 35)
        Me.ComboBoxBrake.Name = "ComboBoxBrake"
        Me.ComboBoxBrake.Size = New System.Drawing.Size(57, 20)
        Me.ComboBoxBrake.TabIndex = 2
        '
        'ComboBoxOilSeal
        '
        Me.ComboBoxOilSeal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxOilSeal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxOilSeal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOilSeal.FormattingEnabled = True
        Me.ComboBoxOilSeal.Location = New System.Drawing.Point(305, 35)
        Me.ComboBoxOilSeal.Name = "ComboBoxOilSeal"
        Me.ComboBoxOilSeal.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxOilSeal.TabIndex = 4
        '
        'LabelBrake
        '
        Me.LabelBrake.Location = New System.Drawing.Point(4, 38)
        Me.LabelBrake.Name = "LabelBrake"
        Me.LabelBrake.Size = New System.Drawing.Size(150, 15)
        Me.LabelBrake.TabIndex = 3
        Me.LabelBrake.Text = "Brake"
        Me.LabelBrake.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearShaft)
        Me.GroupBox2.Controls.Add(Me.LabelGearShaft)
        Me.GroupBox2.Controls.Add(Me.LabelGear)
        Me.GroupBox2.Controls.Add(Me.LabelGearRate)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGear)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearRate)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearType)
        Me.GroupBox2.Controls.Add(Me.LabelGearType)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 110)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(715, 40)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'ComboBoxGearShaft
        '
        Me.ComboBoxGearShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearShaft.FormattingEnabled = True
        Me.ComboBoxGearShaft.Location = New System.Drawing.Point(592, 14)
        Me.ComboBoxGearShaft.Name = "ComboBoxGearShaft"
        Me.ComboBoxGearShaft.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxGearShaft.TabIndex = 7
        '
        'LabelGearShaft
        '
        Me.LabelGearShaft.Location = New System.Drawing.Point(493, 17)
        Me.LabelGearShaft.Name = "LabelGearShaft"
        Me.LabelGearShaft.Size = New System.Drawing.Size(97, 15)
        Me.LabelGearShaft.TabIndex = 6
        Me.LabelGearShaft.Text = "GearShaft"
        Me.LabelGearShaft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelGear
        '
        Me.LabelGear.Location = New System.Drawing.Point(3, 17)
        Me.LabelGear.Name = "LabelGear"
        Me.LabelGear.Size = New System.Drawing.Size(65, 15)
        Me.LabelGear.TabIndex = 1
        Me.LabelGear.Text = "Gear"
        Me.LabelGear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelGearRate
        '
        Me.LabelGearRate.Location = New System.Drawing.Point(346, 17)
        Me.LabelGearRate.Name = "LabelGearRate"
        Me.LabelGearRate.Size = New System.Drawing.Size(80, 15)
        Me.LabelGearRate.TabIndex = 5
        Me.LabelGearRate.Text = "GearRate"
        Me.LabelGearRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxGear
        '
        Me.ComboBoxGear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGear.FormattingEnabled = True
        Me.ComboBoxGear.Location = New System.Drawing.Point(71, 14)
        Me.ComboBoxGear.Name = "ComboBoxGear"
        Me.ComboBoxGear.Size = New System.Drawing.Size(55, 20)
        Me.ComboBoxGear.TabIndex = 0
        '
        'ComboBoxGearRate
        '
        Me.ComboBoxGearRate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearRate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearRate.FormattingEnabled = True
        Me.ComboBoxGearRate.Location = New System.Drawing.Point(428, 14)
        Me.ComboBoxGearRate.Name = "ComboBoxGearRate"
        Me.ComboBoxGearRate.Size = New System.Drawing.Size(59, 20)
        Me.ComboBoxGearRate.TabIndex = 4
        '
        'ComboBoxGearType
        '
        Me.ComboBoxGearType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearType.FormattingEnabled = True
        Me.ComboBoxGearType.Location = New System.Drawing.Point(215, 14)
        Me.ComboBoxGearType.Name = "ComboBoxGearType"
        Me.ComboBoxGearType.Size = New System.Drawing.Size(130, 20)
        Me.ComboBoxGearType.TabIndex = 2
        '
        'LabelGearType
        '
        Me.LabelGearType.Location = New System.Drawing.Point(129, 17)
        Me.LabelGearType.Name = "LabelGearType"
        Me.LabelGearType.Size = New System.Drawing.Size(84, 15)
        Me.LabelGearType.TabIndex = 3
        Me.LabelGearType.Text = "GearType"
        Me.LabelGearType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonDirectInput
        '
        Me.ButtonDirectInput.Location = New System.Drawing.Point(472, 156)
        Me.ButtonDirectInput.Name = "ButtonDirectInput"
        Me.ButtonDirectInput.Size = New System.Drawing.Size(190, 23)
        Me.ButtonDirectInput.TabIndex = 8
        Me.ButtonDirectInput.Text = "DirectInput"
        Me.ButtonDirectInput.UseVisualStyleBackColor = True
        '
        'ButtonSearchItem
        '
        Me.ButtonSearchItem.Location = New System.Drawing.Point(664, 156)
        Me.ButtonSearchItem.Name = "ButtonSearchItem"
        Me.ButtonSearchItem.Size = New System.Drawing.Size(188, 23)
        Me.ButtonSearchItem.TabIndex = 9
        Me.ButtonSearchItem.Text = "SearchItem"
        Me.ButtonSearchItem.UseVisualStyleBackColor = True
        '
        'LabelSupply
        '
        Me.LabelSupply.Location = New System.Drawing.Point(485, 21)
        Me.LabelSupply.Name = "LabelSupply"
        Me.LabelSupply.Size = New System.Drawing.Size(130, 15)
        Me.LabelSupply.TabIndex = 5
        Me.LabelSupply.Text = "Supply"
        Me.LabelSupply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPhase
        '
        Me.LabelPhase.Location = New System.Drawing.Point(264, 21)
        Me.LabelPhase.Name = "LabelPhase"
        Me.LabelPhase.Size = New System.Drawing.Size(70, 15)
        Me.LabelPhase.TabIndex = 4
        Me.LabelPhase.Text = "Phase"
        Me.LabelPhase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelOutput
        '
        Me.LabelOutput.Location = New System.Drawing.Point(8, 21)
        Me.LabelOutput.Name = "LabelOutput"
        Me.LabelOutput.Size = New System.Drawing.Size(150, 15)
        Me.LabelOutput.TabIndex = 3
        Me.LabelOutput.Text = "Output"
        Me.LabelOutput.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxSupply
        '
        Me.ComboBoxSupply.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSupply.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSupply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSupply.FormattingEnabled = True
        Me.ComboBoxSupply.Location = New System.Drawing.Point(618, 18)
        Me.ComboBoxSupply.Name = "ComboBoxSupply"
        Me.ComboBoxSupply.Size = New System.Drawing.Size(100, 20)
        Me.ComboBoxSupply.TabIndex = 2
        '
        'ComboBoxPhase
        '
        Me.ComboBoxPhase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxPhase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxPhase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPhase.FormattingEnabled = True
        Me.ComboBoxPhase.Location = New System.Drawing.Point(337, 18)
        Me.ComboBoxPhase.Name = "ComboBoxPhase"
        Me.ComboBoxPhase.Size = New System.Drawing.Size(130, 20)
        Me.ComboBoxPhase.TabIndex = 1
        '
        'ComboBoxOutput
        '
        Me.ComboBoxOutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxOutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOutput.FormattingEnabled = True
        Me.ComboBoxOutput.Location = New System.Drawing.Point(162, 18)
        Me.ComboBoxOutput.Name = "ComboBoxOutput"
        Me.ComboBoxOutput.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxOutput.TabIndex = 0
        '
        'GroupBoxMotorNumber
        '
        Me.GroupBoxMotorNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMotorNumber.Controls.Add(Me.StaticTextGearHeadPrice)
        Me.GroupBoxMotorNumber.Controls.Add(Me.LabelGearHeadPrice)
        Me.GroupBoxMotorNumber.Controls.Add(Me.LabelAmpAlert)
        Me.GroupBoxMotorNumber.Controls.Add(Me.StaticTextGearHeadModel)
        Me.GroupBoxMotorNumber.Controls.Add(Me.GroupBox4)
        Me.GroupBoxMotorNumber.Controls.Add(Me.LabelGearHeadNumber)
        Me.GroupBoxMotorNumber.Controls.Add(Me.GroupBox3)
        Me.GroupBoxMotorNumber.Controls.Add(Me.ButtonClear)
        Me.GroupBoxMotorNumber.Controls.Add(Me.ButtonSelectOption)
        Me.GroupBoxMotorNumber.Location = New System.Drawing.Point(72, 13)
        Me.GroupBoxMotorNumber.Name = "GroupBoxMotorNumber"
        Me.GroupBoxMotorNumber.Size = New System.Drawing.Size(858, 159)
        Me.GroupBoxMotorNumber.TabIndex = 6
        Me.GroupBoxMotorNumber.TabStop = False
        Me.GroupBoxMotorNumber.Text = "MotorNumber"
        '
        'StaticTextGearHeadPrice
        '
        Me.StaticTextGearHeadPrice.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextGearHeadPrice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextGearHeadPrice.Location = New System.Drawing.Point(146, 126)
        Me.StaticTextGearHeadPrice.Name = "StaticTextGearHeadPrice"
        Me.StaticTextGearHeadPrice.ReadOnly = True
        Me.StaticTextGearHeadPrice.Size = New System.Drawing.Size(130, 19)
        Me.StaticTextGearHeadPrice.TabIndex = 7
        Me.StaticTextGearHeadPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.StaticTextGearHeadPrice.Visible = False
        '
        'LabelGearHeadPrice
        '
        Me.LabelGearHeadPrice.Location = New System.Drawing.Point(36, 129)
        Me.LabelGearHeadPrice.Name = "LabelGearHeadPrice"
        Me.LabelGearHeadPrice.Size = New System.Drawing.Size(106, 15)
        Me.LabelGearHeadPrice.TabIndex = 6
        Me.LabelGearHeadPrice.Text = "MotorPrice"
        Me.LabelGearHeadPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearHeadPrice.Visible = False
        '
        'LabelAmpAlert
        '
        Me.LabelAmpAlert.AutoSize = True
        Me.LabelAmpAlert.Location = New System.Drawing.Point(116, 110)
        Me.LabelAmpAlert.Name = "LabelAmpAlert"
        Me.LabelAmpAlert.Size = New System.Drawing.Size(0, 12)
        Me.LabelAmpAlert.TabIndex = 7
        '
        'StaticTextGearHeadModel
        '
        Me.StaticTextGearHeadModel.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextGearHeadModel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextGearHeadModel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.StaticTextGearHeadModel.Location = New System.Drawing.Point(146, 104)
        Me.StaticTextGearHeadModel.Name = "StaticTextGearHeadModel"
        Me.StaticTextGearHeadModel.Size = New System.Drawing.Size(130, 19)
        Me.StaticTextGearHeadModel.TabIndex = 5
        Me.StaticTextGearHeadModel.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.StaticTextAmpFeature)
        Me.GroupBox4.Controls.Add(Me.LabelAmpNumber)
        Me.GroupBox4.Controls.Add(Me.StaticTextAmpPrice)
        Me.GroupBox4.Controls.Add(Me.LabelAmpPrice)
        Me.GroupBox4.Controls.Add(Me.ComboBoxAmpNumber)
        Me.GroupBox4.Location = New System.Drawing.Point(295, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(560, 80)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        '
        'StaticTextAmpFeature
        '
        Me.StaticTextAmpFeature.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextAmpFeature.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextAmpFeature.Location = New System.Drawing.Point(260, 18)
        Me.StaticTextAmpFeature.Name = "StaticTextAmpFeature"
        Me.StaticTextAmpFeature.ReadOnly = True
        Me.StaticTextAmpFeature.Size = New System.Drawing.Size(285, 19)
        Me.StaticTextAmpFeature.TabIndex = 5
        '
        'LabelAmpNumber
        '
        Me.LabelAmpNumber.Location = New System.Drawing.Point(17, 21)
        Me.LabelAmpNumber.Name = "LabelAmpNumber"
        Me.LabelAmpNumber.Size = New System.Drawing.Size(90, 17)
        Me.LabelAmpNumber.TabIndex = 0
        Me.LabelAmpNumber.Text = "AmpNumber"
        Me.LabelAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StaticTextAmpPrice
        '
        Me.StaticTextAmpPrice.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextAmpPrice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextAmpPrice.Location = New System.Drawing.Point(115, 46)
        Me.StaticTextAmpPrice.Name = "StaticTextAmpPrice"
        Me.StaticTextAmpPrice.ReadOnly = True
        Me.StaticTextAmpPrice.Size = New System.Drawing.Size(140, 19)
        Me.StaticTextAmpPrice.TabIndex = 4
        Me.StaticTextAmpPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelAmpPrice
        '
        Me.LabelAmpPrice.Location = New System.Drawing.Point(17, 49)
        Me.LabelAmpPrice.Name = "LabelAmpPrice"
        Me.LabelAmpPrice.Size = New System.Drawing.Size(90, 15)
        Me.LabelAmpPrice.TabIndex = 1
        Me.LabelAmpPrice.Text = "AmpPrice"
        Me.LabelAmpPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxAmpNumber
        '
        Me.ComboBoxAmpNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxAmpNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxAmpNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAmpNumber.FormattingEnabled = True
        Me.ComboBoxAmpNumber.Location = New System.Drawing.Point(115, 18)
        Me.ComboBoxAmpNumber.Name = "ComboBoxAmpNumber"
        Me.ComboBoxAmpNumber.Size = New System.Drawing.Size(140, 20)
        Me.ComboBoxAmpNumber.TabIndex = 2
        '
        'LabelGearHeadNumber
        '
        Me.LabelGearHeadNumber.Location = New System.Drawing.Point(36, 107)
        Me.LabelGearHeadNumber.Name = "LabelGearHeadNumber"
        Me.LabelGearHeadNumber.Size = New System.Drawing.Size(107, 15)
        Me.LabelGearHeadNumber.TabIndex = 4
        Me.LabelGearHeadNumber.Text = "GearNumber"
        Me.LabelGearHeadNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearHeadNumber.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.StaticTextMotorPrice)
        Me.GroupBox3.Controls.Add(Me.LabelMotorNumber)
        Me.GroupBox3.Controls.Add(Me.StaticTextMotorNumber)
        Me.GroupBox3.Controls.Add(Me.LabelMotorPrice)
        Me.GroupBox3.Location = New System.Drawing.Point(36, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(256, 80)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'StaticTextMotorPrice
        '
        Me.StaticTextMotorPrice.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextMotorPrice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextMotorPrice.Location = New System.Drawing.Point(110, 46)
        Me.StaticTextMotorPrice.Name = "StaticTextMotorPrice"
        Me.StaticTextMotorPrice.ReadOnly = True
        Me.StaticTextMotorPrice.Size = New System.Drawing.Size(130, 19)
        Me.StaticTextMotorPrice.TabIndex = 3
        Me.StaticTextMotorPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelMotorNumber
        '
        Me.LabelMotorNumber.Location = New System.Drawing.Point(6, 21)
        Me.LabelMotorNumber.Name = "LabelMotorNumber"
        Me.LabelMotorNumber.Size = New System.Drawing.Size(101, 16)
        Me.LabelMotorNumber.TabIndex = 0
        Me.LabelMotorNumber.Text = "MotorNumber"
        Me.LabelMotorNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StaticTextMotorNumber
        '
        Me.StaticTextMotorNumber.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextMotorNumber.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextMotorNumber.Location = New System.Drawing.Point(110, 18)
        Me.StaticTextMotorNumber.Name = "StaticTextMotorNumber"
        Me.StaticTextMotorNumber.ReadOnly = True
        Me.StaticTextMotorNumber.Size = New System.Drawing.Size(130, 19)
        Me.StaticTextMotorNumber.TabIndex = 2
        '
        'LabelMotorPrice
        '
        Me.LabelMotorPrice.Location = New System.Drawing.Point(6, 49)
        Me.LabelMotorPrice.Name = "LabelMotorPrice"
        Me.LabelMotorPrice.Size = New System.Drawing.Size(101, 16)
        Me.LabelMotorPrice.TabIndex = 1
        Me.LabelMotorPrice.Text = "MotorPrice"
        Me.LabelMotorPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(737, 112)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(113, 23)
        Me.ButtonClear.TabIndex = 3
        Me.ButtonClear.Text = "Clear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonSelectOption
        '
        Me.ButtonSelectOption.Location = New System.Drawing.Point(598, 112)
        Me.ButtonSelectOption.Name = "ButtonSelectOption"
        Me.ButtonSelectOption.Size = New System.Drawing.Size(138, 23)
        Me.ButtonSelectOption.TabIndex = 2
        Me.ButtonSelectOption.Text = "SelectOption"
        Me.ButtonSelectOption.UseVisualStyleBackColor = True
        '
        'GroupBoxDirectInput
        '
        Me.GroupBoxDirectInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDirectInput.Controls.Add(Me.LabelDIGearHeadPrice)
        Me.GroupBoxDirectInput.Controls.Add(Me.EditDIGearHeadPrice)
        Me.GroupBoxDirectInput.Controls.Add(Me.EditDIGearHeadModel)
        Me.GroupBoxDirectInput.Controls.Add(Me.LabelDIGearHeadNumber)
        Me.GroupBoxDirectInput.Controls.Add(Me.RadioGroupAmp)
        Me.GroupBoxDirectInput.Controls.Add(Me.GroupBox7)
        Me.GroupBoxDirectInput.Controls.Add(Me.GroupBox6)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDISelectPrice)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDIClear)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDISelectOption)
        Me.GroupBoxDirectInput.Location = New System.Drawing.Point(27, 38)
        Me.GroupBoxDirectInput.Name = "GroupBoxDirectInput"
        Me.GroupBoxDirectInput.Size = New System.Drawing.Size(860, 153)
        Me.GroupBoxDirectInput.TabIndex = 5
        Me.GroupBoxDirectInput.TabStop = False
        Me.GroupBoxDirectInput.Text = "DirectInput"
        Me.GroupBoxDirectInput.Visible = False
        '
        'LabelDIGearHeadPrice
        '
        Me.LabelDIGearHeadPrice.Location = New System.Drawing.Point(335, 84)
        Me.LabelDIGearHeadPrice.Name = "LabelDIGearHeadPrice"
        Me.LabelDIGearHeadPrice.Size = New System.Drawing.Size(110, 15)
        Me.LabelDIGearHeadPrice.TabIndex = 11
        Me.LabelDIGearHeadPrice.Text = "GearHeadPrice"
        Me.LabelDIGearHeadPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelDIGearHeadPrice.Visible = False
        '
        'EditDIGearHeadPrice
        '
        Me.EditDIGearHeadPrice.BackColor = System.Drawing.SystemColors.Control
        Me.EditDIGearHeadPrice.Location = New System.Drawing.Point(450, 80)
        Me.EditDIGearHeadPrice.Name = "EditDIGearHeadPrice"
        Me.EditDIGearHeadPrice.Size = New System.Drawing.Size(125, 19)
        Me.EditDIGearHeadPrice.TabIndex = 10
        Me.EditDIGearHeadPrice.Visible = False
        '
        'EditDIGearHeadModel
        '
        Me.EditDIGearHeadModel.BackColor = System.Drawing.SystemColors.Window
        Me.EditDIGearHeadModel.Location = New System.Drawing.Point(166, 82)
        Me.EditDIGearHeadModel.Name = "EditDIGearHeadModel"
        Me.EditDIGearHeadModel.Size = New System.Drawing.Size(125, 19)
        Me.EditDIGearHeadModel.TabIndex = 9
        Me.EditDIGearHeadModel.Visible = False
        '
        'LabelDIGearHeadNumber
        '
        Me.LabelDIGearHeadNumber.Location = New System.Drawing.Point(54, 85)
        Me.LabelDIGearHeadNumber.Name = "LabelDIGearHeadNumber"
        Me.LabelDIGearHeadNumber.Size = New System.Drawing.Size(110, 15)
        Me.LabelDIGearHeadNumber.TabIndex = 8
        Me.LabelDIGearHeadNumber.Text = "GearHeadNumber"
        Me.LabelDIGearHeadNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelDIGearHeadNumber.Visible = False
        '
        'RadioGroupAmp
        '
        Me.RadioGroupAmp.Location = New System.Drawing.Point(5, 105)
        Me.RadioGroupAmp.Name = "RadioGroupAmp"
        Me.RadioGroupAmp.Size = New System.Drawing.Size(464, 40)
        Me.RadioGroupAmp.TabIndex = 7
        Me.RadioGroupAmp.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.EditDIAmpModel)
        Me.GroupBox7.Controls.Add(Me.LabelDIAmpNumber)
        Me.GroupBox7.Controls.Add(Me.StaticTextDIAmpFeature)
        Me.GroupBox7.Controls.Add(Me.LabelDIAmpPrice)
        Me.GroupBox7.Controls.Add(Me.StaticTextDIAmpPrice)
        Me.GroupBox7.Location = New System.Drawing.Point(290, 16)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(565, 60)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        '
        'EditDIAmpModel
        '
        Me.EditDIAmpModel.BackColor = System.Drawing.SystemColors.Window
        Me.EditDIAmpModel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditDIAmpModel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.EditDIAmpModel.Location = New System.Drawing.Point(157, 13)
        Me.EditDIAmpModel.Name = "EditDIAmpModel"
        Me.EditDIAmpModel.Size = New System.Drawing.Size(110, 19)
        Me.EditDIAmpModel.TabIndex = 6
        '
        'LabelDIAmpNumber
        '
        Me.LabelDIAmpNumber.Location = New System.Drawing.Point(13, 16)
        Me.LabelDIAmpNumber.Name = "LabelDIAmpNumber"
        Me.LabelDIAmpNumber.Size = New System.Drawing.Size(140, 15)
        Me.LabelDIAmpNumber.TabIndex = 0
        Me.LabelDIAmpNumber.Text = "AmpNumber"
        Me.LabelDIAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StaticTextDIAmpFeature
        '
        Me.StaticTextDIAmpFeature.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextDIAmpFeature.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextDIAmpFeature.Location = New System.Drawing.Point(271, 13)
        Me.StaticTextDIAmpFeature.Name = "StaticTextDIAmpFeature"
        Me.StaticTextDIAmpFeature.ReadOnly = True
        Me.StaticTextDIAmpFeature.Size = New System.Drawing.Size(285, 19)
        Me.StaticTextDIAmpFeature.TabIndex = 5
        '
        'LabelDIAmpPrice
        '
        Me.LabelDIAmpPrice.Location = New System.Drawing.Point(12, 40)
        Me.LabelDIAmpPrice.Name = "LabelDIAmpPrice"
        Me.LabelDIAmpPrice.Size = New System.Drawing.Size(140, 15)
        Me.LabelDIAmpPrice.TabIndex = 1
        Me.LabelDIAmpPrice.Text = "AmpPrice"
        Me.LabelDIAmpPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StaticTextDIAmpPrice
        '
        Me.StaticTextDIAmpPrice.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextDIAmpPrice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextDIAmpPrice.Location = New System.Drawing.Point(158, 37)
        Me.StaticTextDIAmpPrice.Name = "StaticTextDIAmpPrice"
        Me.StaticTextDIAmpPrice.ReadOnly = True
        Me.StaticTextDIAmpPrice.Size = New System.Drawing.Size(110, 19)
        Me.StaticTextDIAmpPrice.TabIndex = 4
        Me.StaticTextDIAmpPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.StaticTextDIMotorPrice)
        Me.GroupBox6.Controls.Add(Me.LabelDIMotorNumber)
        Me.GroupBox6.Controls.Add(Me.EditDIMotorModel)
        Me.GroupBox6.Controls.Add(Me.LabelDIMotorPrice)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(280, 60)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        '
        'StaticTextDIMotorPrice
        '
        Me.StaticTextDIMotorPrice.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextDIMotorPrice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextDIMotorPrice.Location = New System.Drawing.Point(160, 37)
        Me.StaticTextDIMotorPrice.Name = "StaticTextDIMotorPrice"
        Me.StaticTextDIMotorPrice.ReadOnly = True
        Me.StaticTextDIMotorPrice.Size = New System.Drawing.Size(110, 19)
        Me.StaticTextDIMotorPrice.TabIndex = 3
        Me.StaticTextDIMotorPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDIMotorNumber
        '
        Me.LabelDIMotorNumber.Location = New System.Drawing.Point(58, 16)
        Me.LabelDIMotorNumber.Name = "LabelDIMotorNumber"
        Me.LabelDIMotorNumber.Size = New System.Drawing.Size(100, 15)
        Me.LabelDIMotorNumber.TabIndex = 0
        Me.LabelDIMotorNumber.Text = "MotorNumber"
        Me.LabelDIMotorNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditDIMotorModel
        '
        Me.EditDIMotorModel.BackColor = System.Drawing.SystemColors.Window
        Me.EditDIMotorModel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditDIMotorModel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.EditDIMotorModel.Location = New System.Drawing.Point(160, 13)
        Me.EditDIMotorModel.Name = "EditDIMotorModel"
        Me.EditDIMotorModel.Size = New System.Drawing.Size(110, 19)
        Me.EditDIMotorModel.TabIndex = 2
        '
        'LabelDIMotorPrice
        '
        Me.LabelDIMotorPrice.Location = New System.Drawing.Point(20, 40)
        Me.LabelDIMotorPrice.Name = "LabelDIMotorPrice"
        Me.LabelDIMotorPrice.Size = New System.Drawing.Size(137, 15)
        Me.LabelDIMotorPrice.TabIndex = 1
        Me.LabelDIMotorPrice.Text = "MotorPrice"
        Me.LabelDIMotorPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonDISelectPrice
        '
        Me.ButtonDISelectPrice.Location = New System.Drawing.Point(470, 115)
        Me.ButtonDISelectPrice.Name = "ButtonDISelectPrice"
        Me.ButtonDISelectPrice.Size = New System.Drawing.Size(135, 23)
        Me.ButtonDISelectPrice.TabIndex = 4
        Me.ButtonDISelectPrice.Text = "SelectPrice"
        Me.ButtonDISelectPrice.UseVisualStyleBackColor = True
        '
        'ButtonDIClear
        '
        Me.ButtonDIClear.Location = New System.Drawing.Point(743, 115)
        Me.ButtonDIClear.Name = "ButtonDIClear"
        Me.ButtonDIClear.Size = New System.Drawing.Size(115, 23)
        Me.ButtonDIClear.TabIndex = 3
        Me.ButtonDIClear.Text = "Clear"
        Me.ButtonDIClear.UseVisualStyleBackColor = True
        '
        'ButtonDISelectOption
        '
        Me.ButtonDISelectOption.Location = New System.Drawing.Point(605, 115)
        Me.ButtonDISelectOption.Name = "ButtonDISelectOption"
        Me.ButtonDISelectOption.Size = New System.Drawing.Size(138, 23)
        Me.ButtonDISelectOption.TabIndex = 2
        Me.ButtonDISelectOption.Text = "SelectOption"
        Me.ButtonDISelectOption.UseVisualStyleBackColor = True
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GroupBoxChoiceFunction)
        Me.PanelMain.Controls.Add(Me.GroupBoxChoiceSeries)
        Me.PanelMain.Controls.Add(Me.GroupBoxSearchItem)
        Me.PanelMain.Controls.Add(Me.ImageMotor)
        Me.PanelMain.Controls.Add(Me.MemoFunctionFeatue)
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(895, 469)
        Me.PanelMain.TabIndex = 7
        '
        'PanelSearchResult
        '
        Me.PanelSearchResult.Controls.Add(Me.GroupBoxMotorNumber)
        Me.PanelSearchResult.Controls.Add(Me.GroupBoxDirectInput)
        Me.PanelSearchResult.Location = New System.Drawing.Point(3, 465)
        Me.PanelSearchResult.Name = "PanelSearchResult"
        Me.PanelSearchResult.Size = New System.Drawing.Size(890, 172)
        Me.PanelSearchResult.TabIndex = 8
        '
        'FrameSelectOptionSeries
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.PanelSearchResult)
        Me.Name = "FrameSelectOptionSeries"
        Me.Size = New System.Drawing.Size(898, 644)
        Me.GroupBoxChoiceFunction.ResumeLayout(False)
        Me.GroupBoxChoiceSeries.ResumeLayout(False)
        Me.GroupBoxChoiceSeries.PerformLayout()
        CType(Me.ImageMotor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSearchItem.ResumeLayout(False)
        Me.GroupBoxAmp.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBoxMotorNumber.ResumeLayout(False)
        Me.GroupBoxMotorNumber.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBoxDirectInput.ResumeLayout(False)
        Me.GroupBoxDirectInput.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.PanelSearchResult.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
