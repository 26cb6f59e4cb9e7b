<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrameSelectPowerParts
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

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
        Me.GroupBoxSearchItem = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGearShaft = New System.Windows.Forms.ComboBox()
        Me.LabelGear = New System.Windows.Forms.Label()
        Me.LabelGearShaft = New System.Windows.Forms.Label()
        Me.ComboBoxGear = New System.Windows.Forms.ComboBox()
        Me.LabelGearRate = New System.Windows.Forms.Label()
        Me.ComboBoxGearType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGearRate = New System.Windows.Forms.ComboBox()
        Me.LabelGearType = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelMotorShaft = New System.Windows.Forms.Label()
        Me.LabelEncoder = New System.Windows.Forms.Label()
        Me.ComboBoxMotorShaft = New System.Windows.Forms.ComboBox()
        Me.ComboBoxEncoder = New System.Windows.Forms.ComboBox()
        Me.LabelOilSeal = New System.Windows.Forms.Label()
        Me.ComboBoxBrake = New System.Windows.Forms.ComboBox()
        Me.ComboBoxOilSeal = New System.Windows.Forms.ComboBox()
        Me.LabelBrake = New System.Windows.Forms.Label()
        Me.ButtonSearchItem = New System.Windows.Forms.Button()
        Me.ButtonDirectInput = New System.Windows.Forms.Button()
        Me.LabelSupply = New System.Windows.Forms.Label()
        Me.LabelPhase = New System.Windows.Forms.Label()
        Me.LabelOutput = New System.Windows.Forms.Label()
        Me.ComboBoxSupply = New System.Windows.Forms.ComboBox()
        Me.ComboBoxPhase = New System.Windows.Forms.ComboBox()
        Me.ComboBoxOutput = New System.Windows.Forms.ComboBox()
        Me.GroupBoxAmp = New System.Windows.Forms.GroupBox()
        Me.LabelWithPowerCable = New System.Windows.Forms.Label()
        Me.ComboBoxWithPowerCable = New System.Windows.Forms.ComboBox()
        Me.GroupBoxMotorNumber = New System.Windows.Forms.GroupBox()
        Me.StaticTextAmpFeature = New System.Windows.Forms.TextBox()
        Me.LabelAmpNumber = New System.Windows.Forms.Label()
        Me.ComboBoxAmpNumber = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.StaticTextMotorNumber = New System.Windows.Forms.TextBox()
        Me.LabelMotorNumber = New System.Windows.Forms.Label()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ButtonSelectOption = New System.Windows.Forms.Button()
        Me.GroupBoxDirectInput = New System.Windows.Forms.GroupBox()
        Me.EditDIAmpModel = New System.Windows.Forms.TextBox()
        Me.LabelDIAmpNumber = New System.Windows.Forms.Label()
        Me.StaticTextDIAmpFeature = New System.Windows.Forms.TextBox()
        Me.LabelDIGearRate = New System.Windows.Forms.Label()
        Me.ComboBoxDIGearRate = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LabelDIMotorNumber = New System.Windows.Forms.Label()
        Me.TextBoxDIMotorModel = New System.Windows.Forms.TextBox()
        Me.ButtonDISelectPrice = New System.Windows.Forms.Button()
        Me.ButtonDIClear = New System.Windows.Forms.Button()
        Me.ButtonDISelectOption = New System.Windows.Forms.Button()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelSearchResult = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxChoiceFunction.SuspendLayout()
        Me.GroupBoxChoiceSeries.SuspendLayout()
        Me.GroupBoxSearchItem.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxAmp.SuspendLayout()
        Me.GroupBoxMotorNumber.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxDirectInput.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.PanelSearchResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxChoiceFunction
        '
        Me.GroupBoxChoiceFunction.Controls.Add(Me.ComboBoxMotorFunction)
        Me.GroupBoxChoiceFunction.Location = New System.Drawing.Point(24, 14)
        Me.GroupBoxChoiceFunction.Name = "GroupBoxChoiceFunction"
        Me.GroupBoxChoiceFunction.Size = New System.Drawing.Size(342, 125)
        Me.GroupBoxChoiceFunction.TabIndex = 0
        Me.GroupBoxChoiceFunction.TabStop = False
        Me.GroupBoxChoiceFunction.Text = "ChoiceFunction"
        '
        'ComboBoxMotorFunction
        '
        Me.ComboBoxMotorFunction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxMotorFunction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorFunction.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorFunction.FormattingEnabled = True
        Me.ComboBoxMotorFunction.Location = New System.Drawing.Point(6, 20)
        Me.ComboBoxMotorFunction.Name = "ComboBoxMotorFunction"
        Me.ComboBoxMotorFunction.Size = New System.Drawing.Size(320, 20)
        Me.ComboBoxMotorFunction.TabIndex = 1
        '
        'GroupBoxChoiceSeries
        '
        Me.GroupBoxChoiceSeries.Controls.Add(Me.LabelFeature)
        Me.GroupBoxChoiceSeries.Controls.Add(Me.ComboBoxMotorSeries)
        Me.GroupBoxChoiceSeries.Location = New System.Drawing.Point(372, 14)
        Me.GroupBoxChoiceSeries.Name = "GroupBoxChoiceSeries"
        Me.GroupBoxChoiceSeries.Size = New System.Drawing.Size(333, 125)
        Me.GroupBoxChoiceSeries.TabIndex = 1
        Me.GroupBoxChoiceSeries.TabStop = False
        Me.GroupBoxChoiceSeries.Text = "ChoiceSeries"
        '
        'LabelFeature
        '
        Me.LabelFeature.AutoSize = True
        Me.LabelFeature.Location = New System.Drawing.Point(25, 42)
        Me.LabelFeature.Name = "LabelFeature"
        Me.LabelFeature.Size = New System.Drawing.Size(44, 12)
        Me.LabelFeature.TabIndex = 4
        Me.LabelFeature.Text = "Feature"
        '
        'ComboBoxMotorSeries
        '
        Me.ComboBoxMotorSeries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxMotorSeries.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorSeries.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorSeries.FormattingEnabled = True
        Me.ComboBoxMotorSeries.Location = New System.Drawing.Point(6, 20)
        Me.ComboBoxMotorSeries.Name = "ComboBoxMotorSeries"
        Me.ComboBoxMotorSeries.Size = New System.Drawing.Size(314, 20)
        Me.ComboBoxMotorSeries.TabIndex = 1
        '
        'GroupBoxSearchItem
        '
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBox2)
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBox1)
        Me.GroupBoxSearchItem.Controls.Add(Me.ButtonSearchItem)
        Me.GroupBoxSearchItem.Controls.Add(Me.ButtonDirectInput)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelPhase)
        Me.GroupBoxSearchItem.Controls.Add(Me.LabelOutput)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxSupply)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxPhase)
        Me.GroupBoxSearchItem.Controls.Add(Me.ComboBoxOutput)
        Me.GroupBoxSearchItem.Controls.Add(Me.GroupBoxAmp)
        Me.GroupBoxSearchItem.Location = New System.Drawing.Point(22, 145)
        Me.GroupBoxSearchItem.Name = "GroupBoxSearchItem"
        Me.GroupBoxSearchItem.Size = New System.Drawing.Size(860, 185)
        Me.GroupBoxSearchItem.TabIndex = 5
        Me.GroupBoxSearchItem.TabStop = False
        Me.GroupBoxSearchItem.Text = "SearchItem"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearShaft)
        Me.GroupBox2.Controls.Add(Me.LabelGear)
        Me.GroupBox2.Controls.Add(Me.LabelGearShaft)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGear)
        Me.GroupBox2.Controls.Add(Me.LabelGearRate)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearType)
        Me.GroupBox2.Controls.Add(Me.ComboBoxGearRate)
        Me.GroupBox2.Controls.Add(Me.LabelGearType)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 111)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(715, 41)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'ComboBoxGearShaft
        '
        Me.ComboBoxGearShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearShaft.FormattingEnabled = True
        Me.ComboBoxGearShaft.Location = New System.Drawing.Point(592, 12)
        Me.ComboBoxGearShaft.Name = "ComboBoxGearShaft"
        Me.ComboBoxGearShaft.Size = New System.Drawing.Size(120, 20)
        Me.ComboBoxGearShaft.TabIndex = 7
        '
        'LabelGear
        '
        Me.LabelGear.Location = New System.Drawing.Point(5, 15)
        Me.LabelGear.Name = "LabelGear"
        Me.LabelGear.Size = New System.Drawing.Size(65, 15)
        Me.LabelGear.TabIndex = 1
        Me.LabelGear.Text = "Gear"
        Me.LabelGear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelGearShaft
        '
        Me.LabelGearShaft.Location = New System.Drawing.Point(494, 15)
        Me.LabelGearShaft.Name = "LabelGearShaft"
        Me.LabelGearShaft.Size = New System.Drawing.Size(97, 15)
        Me.LabelGearShaft.TabIndex = 6
        Me.LabelGearShaft.Text = "GearShaft"
        Me.LabelGearShaft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxGear
        '
        Me.ComboBoxGear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGear.FormattingEnabled = True
        Me.ComboBoxGear.Location = New System.Drawing.Point(72, 12)
        Me.ComboBoxGear.Name = "ComboBoxGear"
        Me.ComboBoxGear.Size = New System.Drawing.Size(55, 20)
        Me.ComboBoxGear.TabIndex = 0
        '
        'LabelGearRate
        '
        Me.LabelGearRate.Location = New System.Drawing.Point(345, 15)
        Me.LabelGearRate.Name = "LabelGearRate"
        Me.LabelGearRate.Size = New System.Drawing.Size(80, 15)
        Me.LabelGearRate.TabIndex = 5
        Me.LabelGearRate.Text = "GearRate"
        Me.LabelGearRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxGearType
        '
        Me.ComboBoxGearType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearType.FormattingEnabled = True
        Me.ComboBoxGearType.Location = New System.Drawing.Point(214, 12)
        Me.ComboBoxGearType.Name = "ComboBoxGearType"
        Me.ComboBoxGearType.Size = New System.Drawing.Size(130, 20)
        Me.ComboBoxGearType.TabIndex = 2
        '
        'ComboBoxGearRate
        '
        Me.ComboBoxGearRate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxGearRate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGearRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGearRate.FormattingEnabled = True
        Me.ComboBoxGearRate.Location = New System.Drawing.Point(433, 12)
        Me.ComboBoxGearRate.Name = "ComboBoxGearRate"
        Me.ComboBoxGearRate.Size = New System.Drawing.Size(59, 20)
        Me.ComboBoxGearRate.TabIndex = 4
        '
        'LabelGearType
        '
        Me.LabelGearType.Location = New System.Drawing.Point(130, 15)
        Me.LabelGearType.Name = "LabelGearType"
        Me.LabelGearType.Size = New System.Drawing.Size(84, 15)
        Me.LabelGearType.TabIndex = 3
        Me.LabelGearType.Text = "GearType"
        Me.LabelGearType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.GroupBox1.Location = New System.Drawing.Point(5, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(715, 61)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'LabelMotorShaft
        '
        Me.LabelMotorShaft.Location = New System.Drawing.Point(420, 38)
        Me.LabelMotorShaft.Name = "LabelMotorShaft"
        Me.LabelMotorShaft.Size = New System.Drawing.Size(160, 15)
        Me.LabelMotorShaft.TabIndex = 7
        Me.LabelMotorShaft.Text = "MotorShaft"
        Me.LabelMotorShaft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelEncoder
        '
        Me.LabelEncoder.AutoSize = True
        Me.LabelEncoder.Location = New System.Drawing.Point(5, 15)
        Me.LabelEncoder.Name = "LabelEncoder"
        Me.LabelEncoder.Size = New System.Drawing.Size(46, 12)
        Me.LabelEncoder.TabIndex = 1
        Me.LabelEncoder.Text = "Encoder"
        '
        'ComboBoxMotorShaft
        '
        Me.ComboBoxMotorShaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMotorShaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMotorShaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMotorShaft.FormattingEnabled = True
        Me.ComboBoxMotorShaft.Location = New System.Drawing.Point(581, 35)
        Me.ComboBoxMotorShaft.Name = "ComboBoxMotorShaft"
        Me.ComboBoxMotorShaft.Size = New System.Drawing.Size(130, 20)
        Me.ComboBoxMotorShaft.TabIndex = 6
        '
        'ComboBoxEncoder
        '
        Me.ComboBoxEncoder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxEncoder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxEncoder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEncoder.FormattingEnabled = True
        Me.ComboBoxEncoder.Location = New System.Drawing.Point(153, 12)
        Me.ComboBoxEncoder.Name = "ComboBoxEncoder"
        Me.ComboBoxEncoder.Size = New System.Drawing.Size(420, 20)
        Me.ComboBoxEncoder.TabIndex = 0
        '
        'LabelOilSeal
        '
        Me.LabelOilSeal.Location = New System.Drawing.Point(230, 38)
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
        Me.ComboBoxBrake.Location = New System.Drawing.Point(153, 35)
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
        Me.ComboBoxOilSeal.Location = New System.Drawing.Point(325, 35)
        Me.ComboBoxOilSeal.Name = "ComboBoxOilSeal"
        Me.ComboBoxOilSeal.Size = New System.Drawing.Size(90, 20)
        Me.ComboBoxOilSeal.TabIndex = 4
        '
        'LabelBrake
        '
        Me.LabelBrake.AutoSize = True
        Me.LabelBrake.Location = New System.Drawing.Point(5, 38)
        Me.LabelBrake.Name = "LabelBrake"
        Me.LabelBrake.Size = New System.Drawing.Size(35, 12)
        Me.LabelBrake.TabIndex = 3
        Me.LabelBrake.Text = "Brake"
        '
        'ButtonSearchItem
        '
        Me.ButtonSearchItem.Location = New System.Drawing.Point(500, 156)
        Me.ButtonSearchItem.Name = "ButtonSearchItem"
        Me.ButtonSearchItem.Size = New System.Drawing.Size(188, 23)
        Me.ButtonSearchItem.TabIndex = 9
        Me.ButtonSearchItem.Text = "SearchItem"
        Me.ButtonSearchItem.UseVisualStyleBackColor = True
        '
        'ButtonDirectInput
        '
        Me.ButtonDirectInput.Location = New System.Drawing.Point(309, 156)
        Me.ButtonDirectInput.Name = "ButtonDirectInput"
        Me.ButtonDirectInput.Size = New System.Drawing.Size(190, 23)
        Me.ButtonDirectInput.TabIndex = 8
        Me.ButtonDirectInput.Text = "DirectInput"
        Me.ButtonDirectInput.UseVisualStyleBackColor = True
        '
        'LabelSupply
        '
        Me.LabelSupply.Location = New System.Drawing.Point(478, 22)
        Me.LabelSupply.Name = "LabelSupply"
        Me.LabelSupply.Size = New System.Drawing.Size(100, 15)
        Me.LabelSupply.TabIndex = 5
        Me.LabelSupply.Text = "Supply"
        Me.LabelSupply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPhase
        '
        Me.LabelPhase.AutoSize = True
        Me.LabelPhase.Location = New System.Drawing.Point(286, 22)
        Me.LabelPhase.Name = "LabelPhase"
        Me.LabelPhase.Size = New System.Drawing.Size(36, 12)
        Me.LabelPhase.TabIndex = 4
        Me.LabelPhase.Text = "Phase"
        '
        'LabelOutput
        '
        Me.LabelOutput.AutoSize = True
        Me.LabelOutput.Location = New System.Drawing.Point(87, 22)
        Me.LabelOutput.Name = "LabelOutput"
        Me.LabelOutput.Size = New System.Drawing.Size(39, 12)
        Me.LabelOutput.TabIndex = 3
        Me.LabelOutput.Text = "Output"
        '
        'ComboBoxSupply
        '
        Me.ComboBoxSupply.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxSupply.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxSupply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSupply.FormattingEnabled = True
        Me.ComboBoxSupply.Location = New System.Drawing.Point(581, 19)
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
        Me.ComboBoxPhase.Location = New System.Drawing.Point(335, 19)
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
        Me.ComboBoxOutput.Location = New System.Drawing.Point(185, 19)
        Me.ComboBoxOutput.Name = "ComboBoxOutput"
        Me.ComboBoxOutput.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxOutput.TabIndex = 0
        '
        'GroupBoxAmp
        '
        Me.GroupBoxAmp.Controls.Add(Me.LabelWithPowerCable)
        Me.GroupBoxAmp.Controls.Add(Me.ComboBoxWithPowerCable)
        Me.GroupBoxAmp.Location = New System.Drawing.Point(727, 48)
        Me.GroupBoxAmp.Name = "GroupBoxAmp"
        Me.GroupBoxAmp.Size = New System.Drawing.Size(127, 105)
        Me.GroupBoxAmp.TabIndex = 15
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
        'GroupBoxMotorNumber
        '
        Me.GroupBoxMotorNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMotorNumber.Controls.Add(Me.StaticTextAmpFeature)
        Me.GroupBoxMotorNumber.Controls.Add(Me.LabelAmpNumber)
        Me.GroupBoxMotorNumber.Controls.Add(Me.ComboBoxAmpNumber)
        Me.GroupBoxMotorNumber.Controls.Add(Me.GroupBox3)
        Me.GroupBoxMotorNumber.Controls.Add(Me.ButtonClear)
        Me.GroupBoxMotorNumber.Controls.Add(Me.ButtonSelectOption)
        Me.GroupBoxMotorNumber.Location = New System.Drawing.Point(24, 0)
        Me.GroupBoxMotorNumber.Name = "GroupBoxMotorNumber"
        Me.GroupBoxMotorNumber.Size = New System.Drawing.Size(845, 145)
        Me.GroupBoxMotorNumber.TabIndex = 6
        Me.GroupBoxMotorNumber.TabStop = False
        Me.GroupBoxMotorNumber.Text = "MotorNumber"
        '
        'StaticTextAmpFeature
        '
        Me.StaticTextAmpFeature.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextAmpFeature.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextAmpFeature.Location = New System.Drawing.Point(535, 34)
        Me.StaticTextAmpFeature.Name = "StaticTextAmpFeature"
        Me.StaticTextAmpFeature.ReadOnly = True
        Me.StaticTextAmpFeature.Size = New System.Drawing.Size(285, 19)
        Me.StaticTextAmpFeature.TabIndex = 9
        '
        'LabelAmpNumber
        '
        Me.LabelAmpNumber.Location = New System.Drawing.Point(299, 37)
        Me.LabelAmpNumber.Name = "LabelAmpNumber"
        Me.LabelAmpNumber.Size = New System.Drawing.Size(105, 17)
        Me.LabelAmpNumber.TabIndex = 7
        Me.LabelAmpNumber.Text = "AmpNumber"
        Me.LabelAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxAmpNumber
        '
        Me.ComboBoxAmpNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxAmpNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxAmpNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAmpNumber.FormattingEnabled = True
        Me.ComboBoxAmpNumber.Location = New System.Drawing.Point(404, 34)
        Me.ComboBoxAmpNumber.Name = "ComboBoxAmpNumber"
        Me.ComboBoxAmpNumber.Size = New System.Drawing.Size(126, 20)
        Me.ComboBoxAmpNumber.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.StaticTextMotorNumber)
        Me.GroupBox3.Controls.Add(Me.LabelMotorNumber)
        Me.GroupBox3.Location = New System.Drawing.Point(71, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(222, 56)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'StaticTextMotorNumber
        '
        Me.StaticTextMotorNumber.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextMotorNumber.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextMotorNumber.Location = New System.Drawing.Point(87, 18)
        Me.StaticTextMotorNumber.Name = "StaticTextMotorNumber"
        Me.StaticTextMotorNumber.ReadOnly = True
        Me.StaticTextMotorNumber.Size = New System.Drawing.Size(125, 19)
        Me.StaticTextMotorNumber.TabIndex = 2
        '
        'LabelMotorNumber
        '
        Me.LabelMotorNumber.AutoSize = True
        Me.LabelMotorNumber.Location = New System.Drawing.Point(9, 20)
        Me.LabelMotorNumber.Name = "LabelMotorNumber"
        Me.LabelMotorNumber.Size = New System.Drawing.Size(73, 12)
        Me.LabelMotorNumber.TabIndex = 0
        Me.LabelMotorNumber.Text = "MotorNumber"
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(575, 116)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(113, 23)
        Me.ButtonClear.TabIndex = 5
        Me.ButtonClear.Text = "Clear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonSelectOption
        '
        Me.ButtonSelectOption.Location = New System.Drawing.Point(450, 116)
        Me.ButtonSelectOption.Name = "ButtonSelectOption"
        Me.ButtonSelectOption.Size = New System.Drawing.Size(125, 23)
        Me.ButtonSelectOption.TabIndex = 4
        Me.ButtonSelectOption.Text = "SelectOption"
        Me.ButtonSelectOption.UseVisualStyleBackColor = True
        '
        'GroupBoxDirectInput
        '
        Me.GroupBoxDirectInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDirectInput.Controls.Add(Me.EditDIAmpModel)
        Me.GroupBoxDirectInput.Controls.Add(Me.LabelDIAmpNumber)
        Me.GroupBoxDirectInput.Controls.Add(Me.StaticTextDIAmpFeature)
        Me.GroupBoxDirectInput.Controls.Add(Me.LabelDIGearRate)
        Me.GroupBoxDirectInput.Controls.Add(Me.ComboBoxDIGearRate)
        Me.GroupBoxDirectInput.Controls.Add(Me.GroupBox4)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDISelectPrice)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDIClear)
        Me.GroupBoxDirectInput.Controls.Add(Me.ButtonDISelectOption)
        Me.GroupBoxDirectInput.Location = New System.Drawing.Point(25, 162)
        Me.GroupBoxDirectInput.Name = "GroupBoxDirectInput"
        Me.GroupBoxDirectInput.Size = New System.Drawing.Size(845, 145)
        Me.GroupBoxDirectInput.TabIndex = 7
        Me.GroupBoxDirectInput.TabStop = False
        Me.GroupBoxDirectInput.Text = "DirectInput"
        '
        'EditDIAmpModel
        '
        Me.EditDIAmpModel.BackColor = System.Drawing.SystemColors.Window
        Me.EditDIAmpModel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditDIAmpModel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.EditDIAmpModel.Location = New System.Drawing.Point(401, 34)
        Me.EditDIAmpModel.Name = "EditDIAmpModel"
        Me.EditDIAmpModel.Size = New System.Drawing.Size(126, 19)
        Me.EditDIAmpModel.TabIndex = 14
        '
        'LabelDIAmpNumber
        '
        Me.LabelDIAmpNumber.Location = New System.Drawing.Point(296, 37)
        Me.LabelDIAmpNumber.Name = "LabelDIAmpNumber"
        Me.LabelDIAmpNumber.Size = New System.Drawing.Size(105, 17)
        Me.LabelDIAmpNumber.TabIndex = 12
        Me.LabelDIAmpNumber.Text = "AmpNumber"
        Me.LabelDIAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StaticTextDIAmpFeature
        '
        Me.StaticTextDIAmpFeature.BackColor = System.Drawing.SystemColors.Control
        Me.StaticTextDIAmpFeature.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StaticTextDIAmpFeature.Location = New System.Drawing.Point(535, 34)
        Me.StaticTextDIAmpFeature.Name = "StaticTextDIAmpFeature"
        Me.StaticTextDIAmpFeature.ReadOnly = True
        Me.StaticTextDIAmpFeature.Size = New System.Drawing.Size(285, 19)
        Me.StaticTextDIAmpFeature.TabIndex = 13
        '
        'LabelDIGearRate
        '
        Me.LabelDIGearRate.AutoSize = True
        Me.LabelDIGearRate.Location = New System.Drawing.Point(89, 78)
        Me.LabelDIGearRate.Name = "LabelDIGearRate"
        Me.LabelDIGearRate.Size = New System.Drawing.Size(53, 12)
        Me.LabelDIGearRate.TabIndex = 11
        Me.LabelDIGearRate.Text = "GearRate"
        Me.LabelDIGearRate.Visible = False
        '
        'ComboBoxDIGearRate
        '
        Me.ComboBoxDIGearRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDIGearRate.FormattingEnabled = True
        Me.ComboBoxDIGearRate.Location = New System.Drawing.Point(159, 73)
        Me.ComboBoxDIGearRate.Name = "ComboBoxDIGearRate"
        Me.ComboBoxDIGearRate.Size = New System.Drawing.Size(56, 20)
        Me.ComboBoxDIGearRate.TabIndex = 10
        Me.ComboBoxDIGearRate.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LabelDIMotorNumber)
        Me.GroupBox4.Controls.Add(Me.TextBoxDIMotorModel)
        Me.GroupBox4.Location = New System.Drawing.Point(70, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(222, 56)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'LabelDIMotorNumber
        '
        Me.LabelDIMotorNumber.AutoSize = True
        Me.LabelDIMotorNumber.Location = New System.Drawing.Point(9, 20)
        Me.LabelDIMotorNumber.Name = "LabelDIMotorNumber"
        Me.LabelDIMotorNumber.Size = New System.Drawing.Size(73, 12)
        Me.LabelDIMotorNumber.TabIndex = 0
        Me.LabelDIMotorNumber.Text = "MotorNumber"
        '
        'TextBoxDIMotorModel
        '
        Me.TextBoxDIMotorModel.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDIMotorModel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDIMotorModel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBoxDIMotorModel.Location = New System.Drawing.Point(87, 18)
        Me.TextBoxDIMotorModel.Name = "TextBoxDIMotorModel"
        Me.TextBoxDIMotorModel.Size = New System.Drawing.Size(125, 19)
        Me.TextBoxDIMotorModel.TabIndex = 2
        '
        'ButtonDISelectPrice
        '
        Me.ButtonDISelectPrice.Location = New System.Drawing.Point(315, 116)
        Me.ButtonDISelectPrice.Name = "ButtonDISelectPrice"
        Me.ButtonDISelectPrice.Size = New System.Drawing.Size(135, 23)
        Me.ButtonDISelectPrice.TabIndex = 6
        Me.ButtonDISelectPrice.Text = "SelectPrice"
        Me.ButtonDISelectPrice.UseVisualStyleBackColor = True
        '
        'ButtonDIClear
        '
        Me.ButtonDIClear.Location = New System.Drawing.Point(575, 116)
        Me.ButtonDIClear.Name = "ButtonDIClear"
        Me.ButtonDIClear.Size = New System.Drawing.Size(113, 23)
        Me.ButtonDIClear.TabIndex = 5
        Me.ButtonDIClear.Text = "Clear"
        Me.ButtonDIClear.UseVisualStyleBackColor = True
        '
        'ButtonDISelectOption
        '
        Me.ButtonDISelectOption.Location = New System.Drawing.Point(450, 116)
        Me.ButtonDISelectOption.Name = "ButtonDISelectOption"
        Me.ButtonDISelectOption.Size = New System.Drawing.Size(125, 23)
        Me.ButtonDISelectOption.TabIndex = 4
        Me.ButtonDISelectOption.Text = "SelectOption"
        Me.ButtonDISelectOption.UseVisualStyleBackColor = True
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GroupBoxChoiceFunction)
        Me.PanelMain.Controls.Add(Me.GroupBoxChoiceSeries)
        Me.PanelMain.Controls.Add(Me.GroupBoxSearchItem)
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(889, 349)
        Me.PanelMain.TabIndex = 8
        '
        'PanelSearchResult
        '
        Me.PanelSearchResult.Controls.Add(Me.GroupBoxMotorNumber)
        Me.PanelSearchResult.Controls.Add(Me.GroupBoxDirectInput)
        Me.PanelSearchResult.Location = New System.Drawing.Point(0, 348)
        Me.PanelSearchResult.Name = "PanelSearchResult"
        Me.PanelSearchResult.Size = New System.Drawing.Size(898, 348)
        Me.PanelSearchResult.TabIndex = 9
        '
        'FrameSelectPowerParts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PanelSearchResult)
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "FrameSelectPowerParts"
        Me.Size = New System.Drawing.Size(898, 684)
        Me.GroupBoxChoiceFunction.ResumeLayout(False)
        Me.GroupBoxChoiceSeries.ResumeLayout(False)
        Me.GroupBoxChoiceSeries.PerformLayout()
        Me.GroupBoxSearchItem.ResumeLayout(False)
        Me.GroupBoxSearchItem.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxAmp.ResumeLayout(False)
        Me.GroupBoxMotorNumber.ResumeLayout(False)
        Me.GroupBoxMotorNumber.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBoxDirectInput.ResumeLayout(False)
        Me.GroupBoxDirectInput.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelSearchResult.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxChoiceFunction As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxMotorFunction As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxChoiceSeries As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxMotorSeries As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxSearchItem As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSearchItem As System.Windows.Forms.Button
    Friend WithEvents ButtonDirectInput As System.Windows.Forms.Button
    Friend WithEvents ComboBoxGearShaft As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGearShaft As System.Windows.Forms.Label
    Friend WithEvents LabelGearRate As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGearRate As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGearType As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGearType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGear As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGear As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMotorShaft As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMotorShaft As System.Windows.Forms.ComboBox
    Friend WithEvents LabelOilSeal As System.Windows.Forms.Label
    Friend WithEvents ComboBoxOilSeal As System.Windows.Forms.ComboBox
    Friend WithEvents LabelBrake As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBrake As System.Windows.Forms.ComboBox
    Friend WithEvents LabelEncoder As System.Windows.Forms.Label
    Friend WithEvents ComboBoxEncoder As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSupply As System.Windows.Forms.Label
    Friend WithEvents LabelPhase As System.Windows.Forms.Label
    Friend WithEvents LabelOutput As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSupply As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPhase As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxOutput As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxMotorNumber As System.Windows.Forms.GroupBox
    Friend WithEvents StaticTextMotorNumber As System.Windows.Forms.TextBox
    Friend WithEvents LabelMotorNumber As System.Windows.Forms.Label
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectOption As System.Windows.Forms.Button
    ' DirectInput
    Friend WithEvents GroupBoxDirectInput As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonDISelectPrice As System.Windows.Forms.Button
    Friend WithEvents ButtonDIClear As System.Windows.Forms.Button
    Friend WithEvents ButtonDISelectOption As System.Windows.Forms.Button
    Friend WithEvents LabelFeature As System.Windows.Forms.Label
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelSearchResult As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDIMotorNumber As System.Windows.Forms.Label
    Friend WithEvents TextBoxDIMotorModel As System.Windows.Forms.TextBox
    Friend WithEvents LabelDIGearRate As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDIGearRate As System.Windows.Forms.ComboBox
    Friend WithEvents StaticTextAmpFeature As System.Windows.Forms.TextBox
    Friend WithEvents LabelAmpNumber As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAmpNumber As System.Windows.Forms.ComboBox
    Friend WithEvents EditDIAmpModel As System.Windows.Forms.TextBox
    Friend WithEvents LabelDIAmpNumber As System.Windows.Forms.Label
    Friend WithEvents StaticTextDIAmpFeature As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBoxAmp As System.Windows.Forms.GroupBox
    Friend WithEvents LabelWithPowerCable As System.Windows.Forms.Label
    Friend WithEvents ComboBoxWithPowerCable As System.Windows.Forms.ComboBox
End Class
