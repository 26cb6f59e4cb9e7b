Partial Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LabelChoiceFunction = New System.Windows.Forms.Label()
        Me.LabelChoiceSeries = New System.Windows.Forms.Label()
        Me.ListBoxMotorFunction = New System.Windows.Forms.ListBox()
        Me.ListBoxMotorSeries = New System.Windows.Forms.ListBox()
        Me.MemoFeature = New System.Windows.Forms.TextBox()
        Me.GroupBoxSearchItem = New System.Windows.Forms.GroupBox()
        Me.LabelWithPowerCable = New System.Windows.Forms.Label()
        Me.ComboBoxWithPowerCable = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearShaft = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearRate = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGear = New System.Windows.Forms.ComboBox()
        Me.ComboBoxEncoder = New System.Windows.Forms.ComboBox()
        Me.ComboBoxMotorShaft = New System.Windows.Forms.ComboBox()
        Me.ComboBoxOilSeal = New System.Windows.Forms.ComboBox()
        Me.ComboBoxBrake = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSupply = New System.Windows.Forms.ComboBox()
        Me.ComboBoxPhase = New System.Windows.Forms.ComboBox()
        Me.LabelGearShaft = New System.Windows.Forms.Label()
        Me.LabelGearRate = New System.Windows.Forms.Label()
        Me.LabelGearType = New System.Windows.Forms.Label()
        Me.LabelGear = New System.Windows.Forms.Label()
        Me.LabelEncoder = New System.Windows.Forms.Label()
        Me.LabelMotorShaft = New System.Windows.Forms.Label()
        Me.LabelOilSeal = New System.Windows.Forms.Label()
        Me.LabelBrake = New System.Windows.Forms.Label()
        Me.LabelSupply = New System.Windows.Forms.Label()
        Me.LabelPhase = New System.Windows.Forms.Label()
        Me.ImageMotor = New System.Windows.Forms.PictureBox()
        Me.GroupBoxSearchInput = New System.Windows.Forms.GroupBox()
        Me.LabelStoppingAccuracymm = New System.Windows.Forms.Label()
        Me.LabelStoppingAccuracyPuls = New System.Windows.Forms.Label()
        Me.TextStoppingAccuracy = New System.Windows.Forms.TextBox()
        Me.EditPositionRange = New System.Windows.Forms.TextBox()
        Me.EditInputSupply = New System.Windows.Forms.TextBox()
        Me.LabelStoppingAccuracy = New System.Windows.Forms.Label()
        Me.LabelPositionRangePulse = New System.Windows.Forms.Label()
        Me.LabelPositionRangePuls = New System.Windows.Forms.Label()
        Me.LabelPositionRange = New System.Windows.Forms.Label()
        Me.LabelInputSupplyVoltage = New System.Windows.Forms.Label()
        Me.LabelInputSupply = New System.Windows.Forms.Label()
        Me.GroupBoxAdjudication = New System.Windows.Forms.GroupBox()
        Me.BtnAdjudicationCustom = New System.Windows.Forms.RadioButton()
        Me.LabelMotorCount = New System.Windows.Forms.Label()
        Me.BtnAdjudication100 = New System.Windows.Forms.RadioButton()
        Me.LabelCorrespond = New System.Windows.Forms.Label()
        Me.BtnAdjudication80 = New System.Windows.Forms.RadioButton()
        Me.TextBoxBevel2 = New System.Windows.Forms.TextBox()
        Me.BtnAdjudication60 = New System.Windows.Forms.RadioButton()
        Me.BtnAdjudication = New System.Windows.Forms.Button()
        Me.BtnAdjudicationAll = New System.Windows.Forms.RadioButton()
        Me.LabelTorqueAdjudicationLevel = New System.Windows.Forms.Label()
        Me.MemoFunctionFeatue = New System.Windows.Forms.TextBox()
        Me.PanelMotorGrid = New System.Windows.Forms.Panel()
        Me.ButtonMotorCommit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxSearchItem.SuspendLayout()
        CType(Me.ImageMotor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSearchInput.SuspendLayout()
        Me.GroupBoxAdjudication.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelChoiceFunction
        '
        Me.LabelChoiceFunction.AutoSize = True
        Me.LabelChoiceFunction.Location = New System.Drawing.Point(3, 6)
        Me.LabelChoiceFunction.Name = "LabelChoiceFunction"
        Me.LabelChoiceFunction.Size = New System.Drawing.Size(84, 12)
        Me.LabelChoiceFunction.TabIndex = 0
        Me.LabelChoiceFunction.Text = "ChoiceFunction"
        '
        'LabelChoiceSeries
        '
        Me.LabelChoiceSeries.AutoSize = True
        Me.LabelChoiceSeries.Location = New System.Drawing.Point(190, 5)
        Me.LabelChoiceSeries.Name = "LabelChoiceSeries"
        Me.LabelChoiceSeries.Size = New System.Drawing.Size(72, 12)
        Me.LabelChoiceSeries.TabIndex = 1
        Me.LabelChoiceSeries.Text = "ChoiceSeries"
        '
        'ListBoxMotorFunction
        '
        Me.ListBoxMotorFunction.FormattingEnabled = True
        Me.ListBoxMotorFunction.ItemHeight = 12
        Me.ListBoxMotorFunction.Location = New System.Drawing.Point(3, 20)
        Me.ListBoxMotorFunction.Name = "ListBoxMotorFunction"
        Me.ListBoxMotorFunction.Size = New System.Drawing.Size(185, 100)
        Me.ListBoxMotorFunction.TabIndex = 2
        '
        'ListBoxMotorSeries
        '
        Me.ListBoxMotorSeries.FormattingEnabled = True
        Me.ListBoxMotorSeries.ItemHeight = 12
        Me.ListBoxMotorSeries.Location = New System.Drawing.Point(192, 20)
        Me.ListBoxMotorSeries.Name = "ListBoxMotorSeries"
        Me.ListBoxMotorSeries.Size = New System.Drawing.Size(209, 100)
        Me.ListBoxMotorSeries.TabIndex = 3
        '
        'MemoFeature
        '
        Me.MemoFeature.BackColor = System.Drawing.SystemColors.Window
        Me.MemoFeature.Location = New System.Drawing.Point(405, 20)
        Me.MemoFeature.Margin = New System.Windows.Forms.Padding(0)
        Me.MemoFeature.Multiline = True
        Me.MemoFeature.Name = "MemoFeature"
        Me.MemoFeature.ReadOnly = True
        Me.MemoFeature.Size = New System.Drawing.Size(200, 100)
        Me.MemoFeature.TabIndex = 4
        '
        'GroupBoxSearchItem
        '
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelWithPowerCable)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxWithPowerCable)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxGearShaft)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxGearRate)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxGearType)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxGear)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxEncoder)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxMotorShaft)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxOilSeal)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxBrake)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxPhase)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelGearShaft)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelGearRate)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelGearType)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelGear)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelEncoder)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelMotorShaft)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelOilSeal)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelBrake)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelPhase)
        Me.GroupBoxSearchItem.Location = New System.Drawing.Point(5, 124)
        Me.GroupBoxSearchItem.Name = "GroupBoxSearchItem"
        Me.GroupBoxSearchItem.Size = New System.Drawing.Size(593, 137)
        Me.GroupBoxSearchItem.TabIndex = 6
        Me.GroupBoxSearchItem.TabStop = False
        Me.GroupBoxSearchItem.Text = "SearchItem"
        '
        'LabelWithPowerCable
        '
        Me.LabelWithPowerCable.Location = New System.Drawing.Point(5, 59)
        Me.LabelWithPowerCable.Name = "LabelWithPowerCable"
        Me.LabelWithPowerCable.Size = New System.Drawing.Size(129, 50)
        Me.LabelWithPowerCable.TabIndex = 22
        Me.LabelWithPowerCable.Text = "LabelWithPowerCable"
        Me.LabelWithPowerCable.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'ComboBoxWithPowerCable
        '
        Me.ComboBoxWithPowerCable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWithPowerCable.FormattingEnabled = True
        Me.ComboBoxWithPowerCable.Location = New System.Drawing.Point(5, 112)
        Me.ComboBoxWithPowerCable.Name = "ComboBoxWithPowerCable"
        Me.ComboBoxWithPowerCable.Size = New System.Drawing.Size(56, 20)
        Me.ComboBoxWithPowerCable.TabIndex = 21
        '
        'ComboBoxGearShaft
        '
        Me.ComboBoxGearShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearShaft.FormattingEnabled = True
        Me.ComboBoxGearShaft.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ComboBoxGearShaft.Location = New System.Drawing.Point(482, 113)
        Me.ComboBoxGearShaft.Name = "ComboBoxGearShaft"
        Me.ComboBoxGearShaft.Size = New System.Drawing.Size(105, 20)
        Me.ComboBoxGearShaft.TabIndex = 19
        '
        'ComboBoxGearRate
        '
        Me.ComboBoxGearRate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearRate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearRate.FormattingEnabled = True
        Me.ComboBoxGearRate.Location = New System.Drawing.Point(405, 113)
        Me.ComboBoxGearRate.Name = "ComboBoxGearRate"
        Me.ComboBoxGearRate.Size = New System.Drawing.Size(56, 20)
        Me.ComboBoxGearRate.TabIndex = 18
        '
        'ComboBoxGearType
        '
        Me.ComboBoxGearType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearType.FormattingEnabled = True
        Me.ComboBoxGearType.Location = New System.Drawing.Point(247, 113)
        Me.ComboBoxGearType.Name = "ComboBoxGearType"
        Me.ComboBoxGearType.Size = New System.Drawing.Size(140, 20)
        Me.ComboBoxGearType.TabIndex = 17
        '
        'ComboBoxGear
        '
        Me.ComboBoxGear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGear.FormattingEnabled = True
        Me.ComboBoxGear.Location = New System.Drawing.Point(153, 113)
        Me.ComboBoxGear.Name = "ComboBoxGear"
        Me.ComboBoxGear.Size = New System.Drawing.Size(76, 20)
        Me.ComboBoxGear.TabIndex = 16
        '
        'ComboBoxEncoder
        '
        Me.ComboBoxEncoder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxEncoder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxEncoder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEncoder.FormattingEnabled = True
        Me.ComboBoxEncoder.Location = New System.Drawing.Point(155, 74)
        Me.ComboBoxEncoder.Name = "ComboBoxEncoder"
        Me.ComboBoxEncoder.Size = New System.Drawing.Size(290, 20)
        Me.ComboBoxEncoder.TabIndex = 15
        '
        'ComboBoxMotorShaft
        '
        Me.ComboBoxMotorShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorShaft.FormattingEnabled = True
        Me.ComboBoxMotorShaft.Location = New System.Drawing.Point(462, 34)
        Me.ComboBoxMotorShaft.Name = "ComboBoxMotorShaft"
        Me.ComboBoxMotorShaft.Size = New System.Drawing.Size(125, 20)
        Me.ComboBoxMotorShaft.TabIndex = 14
        '
        'ComboBoxOilSeal
        '
        Me.ComboBoxOilSeal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxOilSeal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxOilSeal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOilSeal.FormattingEnabled = True
        Me.ComboBoxOilSeal.Location = New System.Drawing.Point(350, 34)
        Me.ComboBoxOilSeal.Name = "ComboBoxOilSeal"
        Me.ComboBoxOilSeal.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxOilSeal.TabIndex = 13
        '
        'ComboBoxBrake
        '
        Me.ComboBoxBrake.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxBrake.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxBrake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBrake.FormattingEnabled = True
        Me.ComboBoxBrake.Location = New System.Drawing.Point(258, 34)
        Me.ComboBoxBrake.Name = "ComboBoxBrake"
        Me.ComboBoxBrake.Size = New System.Drawing.Size(57, 20)
        Me.ComboBoxBrake.TabIndex = 12
        '
        'ComboBoxSupply
        '
        Me.ComboBoxSupply.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSupply.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSupply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSupply.FormattingEnabled = True
        Me.ComboBoxSupply.Location = New System.Drawing.Point(156, 34)
        Me.ComboBoxSupply.Name = "ComboBoxSupply"
        Me.ComboBoxSupply.Size = New System.Drawing.Size(66, 20)
        Me.ComboBoxSupply.TabIndex = 11
        '
        'ComboBoxPhase
        '
        Me.ComboBoxPhase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxPhase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxPhase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPhase.FormattingEnabled = True
        Me.ComboBoxPhase.Location = New System.Drawing.Point(8, 34)
        Me.ComboBoxPhase.Name = "ComboBoxPhase"
        Me.ComboBoxPhase.Size = New System.Drawing.Size(110, 20)
        Me.ComboBoxPhase.TabIndex = 10
        '
        'LabelGearShaft
        '
        Me.LabelGearShaft.Location = New System.Drawing.Point(482, 97)
        Me.LabelGearShaft.Name = "LabelGearShaft"
        Me.LabelGearShaft.Size = New System.Drawing.Size(105, 15)
        Me.LabelGearShaft.TabIndex = 9
        Me.LabelGearShaft.Text = "GearShaft"
        '
        'LabelGearRate
        '
        Me.LabelGearRate.Location = New System.Drawing.Point(395, 98)
        Me.LabelGearRate.Name = "LabelGearRate"
        Me.LabelGearRate.Size = New System.Drawing.Size(80, 15)
        Me.LabelGearRate.TabIndex = 8
        Me.LabelGearRate.Text = "GearRate"
        '
        'LabelGearType
        '
        Me.LabelGearType.Location = New System.Drawing.Point(248, 97)
        Me.LabelGearType.Name = "LabelGearType"
        Me.LabelGearType.Size = New System.Drawing.Size(130, 15)
        Me.LabelGearType.TabIndex = 7
        Me.LabelGearType.Text = "GearType"
        '
        'LabelGear
        '
        Me.LabelGear.Location = New System.Drawing.Point(144, 97)
        Me.LabelGear.Name = "LabelGear"
        Me.LabelGear.Size = New System.Drawing.Size(100, 15)
        Me.LabelGear.TabIndex = 6
        Me.LabelGear.Text = "Gear"
        '
        'LabelEncoder
        '
        Me.LabelEncoder.Location = New System.Drawing.Point(144, 59)
        Me.LabelEncoder.Name = "LabelEncoder"
        Me.LabelEncoder.Size = New System.Drawing.Size(150, 15)
        Me.LabelEncoder.TabIndex = 5
        Me.LabelEncoder.Text = "Encoder"
        '
        'LabelMotorShaft
        '
        Me.LabelMotorShaft.Location = New System.Drawing.Point(460, 19)
        Me.LabelMotorShaft.Name = "LabelMotorShaft"
        Me.LabelMotorShaft.Size = New System.Drawing.Size(125, 15)
        Me.LabelMotorShaft.TabIndex = 4
        Me.LabelMotorShaft.Text = "MotorShaft"
        '
        'LabelOilSeal
        '
        Me.LabelOilSeal.Location = New System.Drawing.Point(348, 19)
        Me.LabelOilSeal.Name = "LabelOilSeal"
        Me.LabelOilSeal.Size = New System.Drawing.Size(90, 15)
        Me.LabelOilSeal.TabIndex = 3
        Me.LabelOilSeal.Text = "OilSeal"
        '
        'LabelBrake
        '
        Me.LabelBrake.Location = New System.Drawing.Point(256, 19)
        Me.LabelBrake.Name = "LabelBrake"
        Me.LabelBrake.Size = New System.Drawing.Size(70, 15)
        Me.LabelBrake.TabIndex = 2
        Me.LabelBrake.Text = "Brake"
        '
        'LabelSupply
        '
        Me.LabelSupply.Location = New System.Drawing.Point(144, 19)
        Me.LabelSupply.Name = "LabelSupply"
        Me.LabelSupply.Size = New System.Drawing.Size(90, 15)
        Me.LabelSupply.TabIndex = 1
        Me.LabelSupply.Text = "Supply"
        '
        'LabelPhase
        '
        Me.LabelPhase.Location = New System.Drawing.Point(5, 19)
        Me.LabelPhase.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPhase.Name = "LabelPhase"
        Me.LabelPhase.Size = New System.Drawing.Size(110, 15)
        Me.LabelPhase.TabIndex = 0
        Me.LabelPhase.Text = "Phase"
        Me.LabelPhase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageMotor
        '
        Me.ImageMotor.Location = New System.Drawing.Point(609, 25)
        Me.ImageMotor.Name = "ImageMotor"
        Me.ImageMotor.Size = New System.Drawing.Size(247, 200)
        Me.ImageMotor.TabIndex = 5
        Me.ImageMotor.TabStop = False
        '
        'GroupBoxSearchInput
        '
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelStoppingAccuracymm)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelStoppingAccuracyPuls)
        Me.GroupBoxSearchInput.Controls.Add(Me.TextStoppingAccuracy)
        Me.GroupBoxSearchInput.Controls.Add(Me.EditPositionRange)
        Me.GroupBoxSearchInput.Controls.Add(Me.EditInputSupply)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelStoppingAccuracy)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelPositionRangePulse)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelPositionRangePuls)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelPositionRange)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelInputSupplyVoltage)
        Me.GroupBoxSearchInput.Controls.Add(Me.LabelInputSupply)
        Me.GroupBoxSearchInput.Location = New System.Drawing.Point(5, 267)
        Me.GroupBoxSearchInput.Name = "GroupBoxSearchInput"
        Me.GroupBoxSearchInput.Size = New System.Drawing.Size(593, 49)
        Me.GroupBoxSearchInput.TabIndex = 7
        Me.GroupBoxSearchInput.TabStop = False
        Me.GroupBoxSearchInput.Text = "SearchInput"
        '
        'LabelStoppingAccuracymm
        '
        Me.LabelStoppingAccuracymm.AutoSize = True
        Me.LabelStoppingAccuracymm.Location = New System.Drawing.Point(554, 19)
        Me.LabelStoppingAccuracymm.Name = "LabelStoppingAccuracymm"
        Me.LabelStoppingAccuracymm.Size = New System.Drawing.Size(23, 12)
        Me.LabelStoppingAccuracymm.TabIndex = 10
        Me.LabelStoppingAccuracymm.Text = "mm"
        '
        'LabelStoppingAccuracyPuls
        '
        Me.LabelStoppingAccuracyPuls.Location = New System.Drawing.Point(467, 19)
        Me.LabelStoppingAccuracyPuls.Name = "LabelStoppingAccuracyPuls"
        Me.LabelStoppingAccuracyPuls.Size = New System.Drawing.Size(25, 15)
        Me.LabelStoppingAccuracyPuls.TabIndex = 9
        Me.LabelStoppingAccuracyPuls.Text = "Plus"
        Me.LabelStoppingAccuracyPuls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextStoppingAccuracy
        '
        Me.TextStoppingAccuracy.BackColor = System.Drawing.SystemColors.Control
        Me.TextStoppingAccuracy.Location = New System.Drawing.Point(494, 16)
        Me.TextStoppingAccuracy.Name = "TextStoppingAccuracy"
        Me.TextStoppingAccuracy.ReadOnly = True
        Me.TextStoppingAccuracy.Size = New System.Drawing.Size(57, 19)
        Me.TextStoppingAccuracy.TabIndex = 8
        Me.TextStoppingAccuracy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EditPositionRange
        '
        Me.EditPositionRange.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.EditPositionRange.Location = New System.Drawing.Point(281, 16)
        Me.EditPositionRange.Name = "EditPositionRange"
        Me.EditPositionRange.Size = New System.Drawing.Size(49, 19)
        Me.EditPositionRange.TabIndex = 7
        Me.EditPositionRange.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EditInputSupply
        '
        Me.EditInputSupply.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.EditInputSupply.Location = New System.Drawing.Point(76, 16)
        Me.EditInputSupply.Name = "EditInputSupply"
        Me.EditInputSupply.Size = New System.Drawing.Size(33, 19)
        Me.EditInputSupply.TabIndex = 6
        '
        'LabelStoppingAccuracy
        '
        Me.LabelStoppingAccuracy.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelStoppingAccuracy.Location = New System.Drawing.Point(374, 19)
        Me.LabelStoppingAccuracy.Name = "LabelStoppingAccuracy"
        Me.LabelStoppingAccuracy.Size = New System.Drawing.Size(90, 15)
        Me.LabelStoppingAccuracy.TabIndex = 5
        Me.LabelStoppingAccuracy.Text = "StoppingAccuracy"
        Me.LabelStoppingAccuracy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPositionRangePulse
        '
        Me.LabelPositionRangePulse.Location = New System.Drawing.Point(331, 19)
        Me.LabelPositionRangePulse.Name = "LabelPositionRangePulse"
        Me.LabelPositionRangePulse.Size = New System.Drawing.Size(52, 15)
        Me.LabelPositionRangePulse.TabIndex = 4
        Me.LabelPositionRangePulse.Text = "P"
        Me.LabelPositionRangePulse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelPositionRangePuls
        '
        Me.LabelPositionRangePuls.Location = New System.Drawing.Point(252, 19)
        Me.LabelPositionRangePuls.Name = "LabelPositionRangePuls"
        Me.LabelPositionRangePuls.Size = New System.Drawing.Size(27, 15)
        Me.LabelPositionRangePuls.TabIndex = 3
        Me.LabelPositionRangePuls.Text = "Plus"
        Me.LabelPositionRangePuls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPositionRange
        '
        Me.LabelPositionRange.Location = New System.Drawing.Point(124, 19)
        Me.LabelPositionRange.Name = "LabelPositionRange"
        Me.LabelPositionRange.Size = New System.Drawing.Size(130, 15)
        Me.LabelPositionRange.TabIndex = 2
        Me.LabelPositionRange.Text = "PositionRange"
        Me.LabelPositionRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputSupplyVoltage
        '
        Me.LabelInputSupplyVoltage.AutoSize = True
        Me.LabelInputSupplyVoltage.Location = New System.Drawing.Point(112, 19)
        Me.LabelInputSupplyVoltage.Name = "LabelInputSupplyVoltage"
        Me.LabelInputSupplyVoltage.Size = New System.Drawing.Size(13, 12)
        Me.LabelInputSupplyVoltage.TabIndex = 1
        Me.LabelInputSupplyVoltage.Text = "V"
        '
        'LabelInputSupply
        '
        Me.LabelInputSupply.Location = New System.Drawing.Point(4, 19)
        Me.LabelInputSupply.Name = "LabelInputSupply"
        Me.LabelInputSupply.Size = New System.Drawing.Size(70, 15)
        Me.LabelInputSupply.TabIndex = 0
        Me.LabelInputSupply.Text = "InputSupply"
        Me.LabelInputSupply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBoxAdjudication
        '
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudicationCustom)
        Me.GroupBoxAdjudication.Controls.Add(Me.LabelMotorCount)
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudication100)
        Me.GroupBoxAdjudication.Controls.Add(Me.LabelCorrespond)
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudication80)
        Me.GroupBoxAdjudication.Controls.Add(Me.TextBoxBevel2)
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudication60)
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudication)
        Me.GroupBoxAdjudication.Controls.Add(Me.BtnAdjudicationAll)
        Me.GroupBoxAdjudication.Controls.Add(Me.LabelTorqueAdjudicationLevel)
        Me.GroupBoxAdjudication.Location = New System.Drawing.Point(5, 322)
        Me.GroupBoxAdjudication.Name = "GroupBoxAdjudication"
        Me.GroupBoxAdjudication.Size = New System.Drawing.Size(593, 46)
        Me.GroupBoxAdjudication.TabIndex = 8
        Me.GroupBoxAdjudication.TabStop = False
        '
        'BtnAdjudicationCustom
        '
        Me.BtnAdjudicationCustom.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnAdjudicationCustom.Location = New System.Drawing.Point(315, 13)
        Me.BtnAdjudicationCustom.Margin = New System.Windows.Forms.Padding(1)
        Me.BtnAdjudicationCustom.Name = "BtnAdjudicationCustom"
        Me.BtnAdjudicationCustom.Size = New System.Drawing.Size(60, 25)
        Me.BtnAdjudicationCustom.TabIndex = 4
        Me.BtnAdjudicationCustom.Text = "Custom"
        Me.BtnAdjudicationCustom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnAdjudicationCustom.UseVisualStyleBackColor = True
        '
        'LabelMotorCount
        '
        Me.LabelMotorCount.Location = New System.Drawing.Point(526, 19)
        Me.LabelMotorCount.Name = "LabelMotorCount"
        Me.LabelMotorCount.Size = New System.Drawing.Size(60, 15)
        Me.LabelMotorCount.TabIndex = 12
        Me.LabelMotorCount.Text = "LabelMotorCount"
        Me.LabelMotorCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnAdjudication100
        '
        Me.BtnAdjudication100.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnAdjudication100.Location = New System.Drawing.Point(269, 13)
        Me.BtnAdjudication100.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAdjudication100.Name = "BtnAdjudication100"
        Me.BtnAdjudication100.Size = New System.Drawing.Size(43, 25)
        Me.BtnAdjudication100.TabIndex = 3
        Me.BtnAdjudication100.Text = "100%"
        Me.BtnAdjudication100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnAdjudication100.UseVisualStyleBackColor = True
        '
        'LabelCorrespond
        '
        Me.LabelCorrespond.Location = New System.Drawing.Point(445, 18)
        Me.LabelCorrespond.Name = "LabelCorrespond"
        Me.LabelCorrespond.Size = New System.Drawing.Size(90, 15)
        Me.LabelCorrespond.TabIndex = 11
        Me.LabelCorrespond.Text = "LabelCorrespond"
        Me.LabelCorrespond.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnAdjudication80
        '
        Me.BtnAdjudication80.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnAdjudication80.Location = New System.Drawing.Point(232, 13)
        Me.BtnAdjudication80.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAdjudication80.Name = "BtnAdjudication80"
        Me.BtnAdjudication80.Size = New System.Drawing.Size(36, 25)
        Me.BtnAdjudication80.TabIndex = 2
        Me.BtnAdjudication80.Text = "80%"
        Me.BtnAdjudication80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnAdjudication80.UseVisualStyleBackColor = True
        '
        'TextBoxBevel2
        '
        Me.TextBoxBevel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TextBoxBevel2.Font = New System.Drawing.Font("MS UI Gothic", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBevel2.Location = New System.Drawing.Point(443, 13)
        Me.TextBoxBevel2.Name = "TextBoxBevel2"
        Me.TextBoxBevel2.ReadOnly = True
        Me.TextBoxBevel2.Size = New System.Drawing.Size(145, 25)
        Me.TextBoxBevel2.TabIndex = 9
        '
        'BtnAdjudication60
        '
        Me.BtnAdjudication60.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnAdjudication60.Location = New System.Drawing.Point(196, 13)
        Me.BtnAdjudication60.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAdjudication60.Name = "BtnAdjudication60"
        Me.BtnAdjudication60.Size = New System.Drawing.Size(36, 25)
        Me.BtnAdjudication60.TabIndex = 1
        Me.BtnAdjudication60.Text = "60%"
        Me.BtnAdjudication60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnAdjudication60.UseVisualStyleBackColor = True
        '
        'BtnAdjudication
        '
        Me.BtnAdjudication.Location = New System.Drawing.Point(375, 13)
        Me.BtnAdjudication.Name = "BtnAdjudication"
        Me.BtnAdjudication.Size = New System.Drawing.Size(65, 25)
        Me.BtnAdjudication.TabIndex = 10
        Me.BtnAdjudication.Text = "Adjudication"
        Me.BtnAdjudication.UseVisualStyleBackColor = True
        '
        'BtnAdjudicationAll
        '
        Me.BtnAdjudicationAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtnAdjudicationAll.Checked = True
        Me.BtnAdjudicationAll.Location = New System.Drawing.Point(155, 13)
        Me.BtnAdjudicationAll.Margin = New System.Windows.Forms.Padding(1)
        Me.BtnAdjudicationAll.Name = "BtnAdjudicationAll"
        Me.BtnAdjudicationAll.Size = New System.Drawing.Size(40, 25)
        Me.BtnAdjudicationAll.TabIndex = 0
        Me.BtnAdjudicationAll.TabStop = True
        Me.BtnAdjudicationAll.Text = "ALL"
        Me.BtnAdjudicationAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnAdjudicationAll.UseVisualStyleBackColor = True
        '
        'LabelTorqueAdjudicationLevel
        '
        Me.LabelTorqueAdjudicationLevel.Location = New System.Drawing.Point(3, 20)
        Me.LabelTorqueAdjudicationLevel.Name = "LabelTorqueAdjudicationLevel"
        Me.LabelTorqueAdjudicationLevel.Size = New System.Drawing.Size(150, 15)
        Me.LabelTorqueAdjudicationLevel.TabIndex = 0
        Me.LabelTorqueAdjudicationLevel.Text = "Torque Adjudication Level"
        Me.LabelTorqueAdjudicationLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MemoFunctionFeatue
        '
        Me.MemoFunctionFeatue.BackColor = System.Drawing.SystemColors.Window
        Me.MemoFunctionFeatue.Location = New System.Drawing.Point(603, 231)
        Me.MemoFunctionFeatue.Margin = New System.Windows.Forms.Padding(0)
        Me.MemoFunctionFeatue.Multiline = True
        Me.MemoFunctionFeatue.Name = "MemoFunctionFeatue"
        Me.MemoFunctionFeatue.ReadOnly = True
        Me.MemoFunctionFeatue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MemoFunctionFeatue.Size = New System.Drawing.Size(260, 138)
        Me.MemoFunctionFeatue.TabIndex = 9
        '
        'PanelMotorGrid
        '
        Me.PanelMotorGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMotorGrid.AutoSize = True
        Me.PanelMotorGrid.Location = New System.Drawing.Point(5, 374)
        Me.PanelMotorGrid.Name = "PanelMotorGrid"
        Me.PanelMotorGrid.Size = New System.Drawing.Size(855, 174)
        Me.PanelMotorGrid.TabIndex = 11
        '
        'ButtonMotorCommit
        '
        Me.ButtonMotorCommit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMotorCommit.Enabled = False
        Me.ButtonMotorCommit.Location = New System.Drawing.Point(711, 554)
        Me.ButtonMotorCommit.Name = "ButtonMotorCommit"
        Me.ButtonMotorCommit.Size = New System.Drawing.Size(150, 31)
        Me.ButtonMotorCommit.TabIndex = 12
        Me.ButtonMotorCommit.Text = "ButtonMotorCommit"
        Me.ButtonMotorCommit.UseVisualStyleBackColor = True
        '
        'TFrameChoiceMotor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ButtonMotorCommit)
        Me.Controls.Add(Me.PanelMotorGrid)
        Me.Controls.Add(Me.MemoFunctionFeatue)
        Me.Controls.Add(Me.GroupBoxAdjudication)
        Me.Controls.Add(Me.GroupBoxSearchInput)
        Me.Controls.Add(Me.GroupBoxSearchItem)
        Me.Controls.Add(Me.ImageMotor)
        Me.Controls.Add(Me.MemoFeature)
        Me.Controls.Add(Me.ListBoxMotorSeries)
        Me.Controls.Add(Me.ListBoxMotorFunction)
        Me.Controls.Add(Me.LabelChoiceSeries)
        Me.Controls.Add(Me.LabelChoiceFunction)
        Me.Name = "TFrameChoiceMotor"
        Me.Size = New System.Drawing.Size(866, 588)
        Me.GroupBoxSearchItem.ResumeLayout(False)
        CType(Me.ImageMotor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSearchInput.ResumeLayout(False)
        Me.GroupBoxSearchInput.PerformLayout()
        Me.GroupBoxAdjudication.ResumeLayout(False)
        Me.GroupBoxAdjudication.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
