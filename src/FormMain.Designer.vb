<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows Form デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.N1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionMeasure = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionChangeDirectory = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionCarryValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionDrivePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommitMotorValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionDefineUserFactor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuOptionLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionJapanese = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionEnglish = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionChinese = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpCatalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.BtnMenuFileCreate = New System.Windows.Forms.ToolStripButton()
        Me.BtnMenuFileOpen = New System.Windows.Forms.ToolStripButton()
        Me.BtnMenuFileSave = New System.Windows.Forms.ToolStripButton()
        Me.LabelMotorCommitState = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonDummy = New System.Windows.Forms.ToolStripButton()
        Me.TabControlMenu = New System.Windows.Forms.TabControl()
        Me.TabPageMotorSelect = New System.Windows.Forms.TabPage()
        Me.TabControlMotorSelect = New System.Windows.Forms.TabControl()
        Me.TabPageChoiceFactor = New System.Windows.Forms.TabPage()
        Me.TabPageInputPattren = New System.Windows.Forms.TabPage()
        Me.TabPageChoiceMotor = New System.Windows.Forms.TabPage()
        Me.TabPageChoiceOption = New System.Windows.Forms.TabPage()
        Me.TabPagePowerParts = New System.Windows.Forms.TabPage()
        Me.TabPageDummy = New System.Windows.Forms.TabPage()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.DataGridViewMOTORDummy2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewMOTORDummy = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewPDMGRDummy = New System.Windows.Forms.DataGridView()
        Me.SaveDialogXml = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialogXml = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.TabControlMenu.SuspendLayout()
        Me.TabPageMotorSelect.SuspendLayout()
        Me.TabControlMotorSelect.SuspendLayout()
        Me.TabPageDummy.SuspendLayout()
        CType(Me.DataGridViewMOTORDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewMOTORDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewPDMGRDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuOption, Me.MenuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(901, 26)
        Me.MainMenu1.TabIndex = 0
        Me.MainMenu1.Text = "MenuStrip1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFileCreate, Me.MenuFileOpen, Me.MenuFileSave, Me.MenuFileSaveAs, Me.N1, Me.MenuFileExit})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(57, 22)
        Me.MenuFile.Text = "File(&F)"
        '
        'MenuFileCreate
        '
        Me.MenuFileCreate.Image = My.Resources.Resources.NewDocument_32x32
        Me.MenuFileCreate.Name = "MenuFileCreate"
        Me.MenuFileCreate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.MenuFileCreate.Size = New System.Drawing.Size(182, 22)
        Me.MenuFileCreate.Text = "Create(&N)"
        '
        'MenuFileOpen
        '
        Me.MenuFileOpen.Image = My.Resources.Resources.Folder
        Me.MenuFileOpen.Name = "MenuFileOpen"
        Me.MenuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.MenuFileOpen.Size = New System.Drawing.Size(182, 22)
        Me.MenuFileOpen.Text = "Open(&O)"
        '
        'MenuFileSave
        '
        Me.MenuFileSave.Image = My.Resources.Resources.base_floppydisk_32
        Me.MenuFileSave.Name = "MenuFileSave"
        Me.MenuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.MenuFileSave.Size = New System.Drawing.Size(182, 22)
        Me.MenuFileSave.Text = "Save(&S)"
        '
        'MenuFileSaveAs
        '
        Me.MenuFileSaveAs.Name = "MenuFileSaveAs"
        Me.MenuFileSaveAs.Size = New System.Drawing.Size(182, 22)
        Me.MenuFileSaveAs.Text = "SaveAs(&A)"
        '
        'N1
        '
        Me.N1.Name = "N1"
        Me.N1.Size = New System.Drawing.Size(179, 6)
        '
        'MenuFileExit
        '
        Me.MenuFileExit.Name = "MenuFileExit"
        Me.MenuFileExit.Size = New System.Drawing.Size(182, 22)
        Me.MenuFileExit.Text = "Exit(&X)"
        '
        'MenuOption
        '
        Me.MenuOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOptionMeasure, Me.MenuOptionChangeDirectory, Me.MenuOptionCarryValue, Me.MenuOptionDrivePattern, Me.CommitMotorValue, Me.MenuOptionDefineUserFactor, Me.MenuOptionToolStripSeparator2, Me.MenuOptionLanguage})
        Me.MenuOption.Name = "MenuOption"
        Me.MenuOption.Size = New System.Drawing.Size(58, 22)
        Me.MenuOption.Text = "Option"
        '
        'MenuOptionMeasure
        '
        Me.MenuOptionMeasure.Name = "MenuOptionMeasure"
        Me.MenuOptionMeasure.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionMeasure.Text = "Measure"
        '
        'MenuOptionChangeDirectory
        '
        Me.MenuOptionChangeDirectory.Name = "MenuOptionChangeDirectory"
        Me.MenuOptionChangeDirectory.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionChangeDirectory.Text = "ChangeDirectory"
        '
        'MenuOptionCarryValue
        '
        Me.MenuOptionCarryValue.Name = "MenuOptionCarryValue"
        Me.MenuOptionCarryValue.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionCarryValue.Text = "CarryValue"
        '
        'MenuOptionDrivePattern
        '
        Me.MenuOptionDrivePattern.Name = "MenuOptionDrivePattern"
        Me.MenuOptionDrivePattern.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionDrivePattern.Text = "DrivePattern"
        '
        'CommitMotorValue
        '
        Me.CommitMotorValue.Name = "CommitMotorValue"
        Me.CommitMotorValue.Size = New System.Drawing.Size(188, 22)
        Me.CommitMotorValue.Text = "CommitMotorValue"
        '
        'MenuOptionDefineUserFactor
        '
        Me.MenuOptionDefineUserFactor.Name = "MenuOptionDefineUserFactor"
        Me.MenuOptionDefineUserFactor.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionDefineUserFactor.Text = "DefineUserFactor"
        '
        'MenuOptionToolStripSeparator2
        '
        Me.MenuOptionToolStripSeparator2.Name = "MenuOptionToolStripSeparator2"
        Me.MenuOptionToolStripSeparator2.Size = New System.Drawing.Size(185, 6)
        '
        'MenuOptionLanguage
        '
        Me.MenuOptionLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOptionJapanese, Me.MenuOptionEnglish, Me.MenuOptionChinese})
        Me.MenuOptionLanguage.Name = "MenuOptionLanguage"
        Me.MenuOptionLanguage.Size = New System.Drawing.Size(188, 22)
        Me.MenuOptionLanguage.Text = "Language"
        '
        'MenuOptionJapanese
        '
        Me.MenuOptionJapanese.Name = "MenuOptionJapanese"
        Me.MenuOptionJapanese.Size = New System.Drawing.Size(129, 22)
        Me.MenuOptionJapanese.Text = "Japanese"
        '
        'MenuOptionEnglish
        '
        Me.MenuOptionEnglish.Name = "MenuOptionEnglish"
        Me.MenuOptionEnglish.Size = New System.Drawing.Size(129, 22)
        Me.MenuOptionEnglish.Text = "English"
        '
        'MenuOptionChinese
        '
        Me.MenuOptionChinese.Name = "MenuOptionChinese"
        Me.MenuOptionChinese.Size = New System.Drawing.Size(129, 22)
        Me.MenuOptionChinese.Text = "Chinese"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuHelpHelp, Me.MenuHelpCatalog, Me.MenuHelpManual})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(46, 22)
        Me.MenuHelp.Text = "Help"
        '
        'MenuHelpHelp
        '
        Me.MenuHelpHelp.Name = "MenuHelpHelp"
        Me.MenuHelpHelp.Size = New System.Drawing.Size(120, 22)
        Me.MenuHelpHelp.Text = "Help"
        '
        'MenuHelpCatalog
        '
        Me.MenuHelpCatalog.Name = "MenuHelpCatalog"
        Me.MenuHelpCatalog.Size = New System.Drawing.Size(120, 22)
        Me.MenuHelpCatalog.Text = "Catalog"
        '
        'MenuHelpManual
        '
        Me.MenuHelpManual.Name = "MenuHelpManual"
        Me.MenuHelpManual.Size = New System.Drawing.Size(120, 22)
        Me.MenuHelpManual.Text = "Manual"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnMenuFileCreate, Me.BtnMenuFileOpen, Me.BtnMenuFileSave, Me.LabelMotorCommitState, Me.ToolStripButtonDummy})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 26)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(901, 25)
        Me.MainToolStrip.TabIndex = 1
        '
        'BtnMenuFileCreate
        '
        Me.BtnMenuFileCreate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnMenuFileCreate.Image = My.Resources.Resources.NewDocument_32x32
        Me.BtnMenuFileCreate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnMenuFileCreate.Name = "BtnMenuFileCreate"
        Me.BtnMenuFileCreate.Size = New System.Drawing.Size(23, 22)
        Me.BtnMenuFileCreate.Text = "ToolStripCreate"
        Me.BtnMenuFileCreate.ToolTipText = "CreateToolStrip"
        '
        'BtnMenuFileOpen
        '
        Me.BtnMenuFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnMenuFileOpen.Image = My.Resources.Resources.Folder
        Me.BtnMenuFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnMenuFileOpen.Name = "BtnMenuFileOpen"
        Me.BtnMenuFileOpen.Size = New System.Drawing.Size(23, 22)
        Me.BtnMenuFileOpen.Text = "ToolStripOpen"
        Me.BtnMenuFileOpen.ToolTipText = "OpenToolStrip"
        '
        'BtnMenuFileSave
        '
        Me.BtnMenuFileSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnMenuFileSave.Image = My.Resources.Resources.base_floppydisk_32
        Me.BtnMenuFileSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnMenuFileSave.Name = "BtnMenuFileSave"
        Me.BtnMenuFileSave.Size = New System.Drawing.Size(23, 22)
        Me.BtnMenuFileSave.Text = "ToolStripSave"
        Me.BtnMenuFileSave.ToolTipText = "SaveToolStrip"
        '
        'LabelMotorCommitState
        '
        Me.LabelMotorCommitState.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelMotorCommitState.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMotorCommitState.ForeColor = System.Drawing.Color.Red
        Me.LabelMotorCommitState.Name = "LabelMotorCommitState"
        Me.LabelMotorCommitState.Size = New System.Drawing.Size(166, 22)
        Me.LabelMotorCommitState.Text = "LabelMotorCommitState"
        Me.LabelMotorCommitState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelMotorCommitState.Visible = False
        '
        'ToolStripButtonDummy
        '
        Me.ToolStripButtonDummy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonDummy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDummy.Image = CType(resources.GetObject("ToolStripButtonDummy.Image"), System.Drawing.Image)
        Me.ToolStripButtonDummy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDummy.Name = "ToolStripButtonDummy"
        Me.ToolStripButtonDummy.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonDummy.Text = "ToolStripButtonDummy"
        Me.ToolStripButtonDummy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonDummy.Visible = False
        '
        'TabControlMenu
        '
        Me.TabControlMenu.Controls.Add(Me.TabPageMotorSelect)
        Me.TabControlMenu.Controls.Add(Me.TabPageChoiceOption)
        Me.TabControlMenu.Controls.Add(Me.TabPagePowerParts)
        Me.TabControlMenu.Controls.Add(Me.TabPageDummy)
        Me.TabControlMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMenu.ItemSize = New System.Drawing.Size(76, 17)
        Me.TabControlMenu.Location = New System.Drawing.Point(0, 51)
        Me.TabControlMenu.Name = "TabControlMenu"
        Me.TabControlMenu.SelectedIndex = 0
        Me.TabControlMenu.Size = New System.Drawing.Size(901, 658)
        Me.TabControlMenu.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControlMenu.TabIndex = 2
        '
        'TabPageMotorSelect
        '
        Me.TabPageMotorSelect.Controls.Add(Me.TabControlMotorSelect)
        Me.TabPageMotorSelect.Location = New System.Drawing.Point(4, 21)
        Me.TabPageMotorSelect.Name = "TabPageMotorSelect"
        Me.TabPageMotorSelect.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMotorSelect.Size = New System.Drawing.Size(893, 633)
        Me.TabPageMotorSelect.TabIndex = 0
        Me.TabPageMotorSelect.Text = "ChoiceMotor"
        Me.TabPageMotorSelect.UseVisualStyleBackColor = True
        '
        'TabControlMotorSelect
        '
        Me.TabControlMotorSelect.Controls.Add(Me.TabPageChoiceFactor)
        Me.TabControlMotorSelect.Controls.Add(Me.TabPageInputPattren)
        Me.TabControlMotorSelect.Controls.Add(Me.TabPageChoiceMotor)
        Me.TabControlMotorSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMotorSelect.Location = New System.Drawing.Point(3, 3)
        Me.TabControlMotorSelect.Name = "TabControlMotorSelect"
        Me.TabControlMotorSelect.SelectedIndex = 0
        Me.TabControlMotorSelect.Size = New System.Drawing.Size(887, 627)
        Me.TabControlMotorSelect.TabIndex = 0
        '
        'TabPageChoiceFactor
        '
        Me.TabPageChoiceFactor.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChoiceFactor.Name = "TabPageChoiceFactor"
        Me.TabPageChoiceFactor.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChoiceFactor.Size = New System.Drawing.Size(879, 601)
        Me.TabPageChoiceFactor.TabIndex = 0
        Me.TabPageChoiceFactor.Text = "ChoiceFactor"
        Me.TabPageChoiceFactor.UseVisualStyleBackColor = True
        '
        'TabPageInputPattren
        '
        Me.TabPageInputPattren.Location = New System.Drawing.Point(4, 22)
        Me.TabPageInputPattren.Name = "TabPageInputPattren"
        Me.TabPageInputPattren.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageInputPattren.Size = New System.Drawing.Size(879, 601)
        Me.TabPageInputPattren.TabIndex = 1
        Me.TabPageInputPattren.Text = "InputPattren"
        Me.TabPageInputPattren.UseVisualStyleBackColor = True
        '
        'TabPageChoiceMotor
        '
        Me.TabPageChoiceMotor.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChoiceMotor.Name = "TabPageChoiceMotor"
        Me.TabPageChoiceMotor.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChoiceMotor.Size = New System.Drawing.Size(879, 601)
        Me.TabPageChoiceMotor.TabIndex = 2
        Me.TabPageChoiceMotor.Text = "ChoiceMotor"
        Me.TabPageChoiceMotor.UseVisualStyleBackColor = True
        '
        'TabPageChoiceOption
        '
        Me.TabPageChoiceOption.Location = New System.Drawing.Point(4, 21)
        Me.TabPageChoiceOption.Name = "TabPageChoiceOption"
        Me.TabPageChoiceOption.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChoiceOption.Size = New System.Drawing.Size(893, 633)
        Me.TabPageChoiceOption.TabIndex = 1
        Me.TabPageChoiceOption.Text = "ChoiceOption"
        Me.TabPageChoiceOption.UseVisualStyleBackColor = True
        '
        'TabPagePowerParts
        '
        Me.TabPagePowerParts.Location = New System.Drawing.Point(4, 21)
        Me.TabPagePowerParts.Name = "TabPagePowerParts"
        Me.TabPagePowerParts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePowerParts.Size = New System.Drawing.Size(893, 633)
        Me.TabPagePowerParts.TabIndex = 2
        Me.TabPagePowerParts.Text = "CallCAD"
        Me.TabPagePowerParts.UseVisualStyleBackColor = True
        '
        'TabPageDummy
        '
        Me.TabPageDummy.Controls.Add(Me.ListBox1)
        Me.TabPageDummy.Controls.Add(Me.ComboBox1)
        Me.TabPageDummy.Controls.Add(Me.HScrollBar1)
        Me.TabPageDummy.Controls.Add(Me.VScrollBar1)
        Me.TabPageDummy.Controls.Add(Me.DataGridViewMOTORDummy2)
        Me.TabPageDummy.Controls.Add(Me.DataGridViewMOTORDummy)
        Me.TabPageDummy.Controls.Add(Me.DataGridViewPDMGRDummy)
        Me.TabPageDummy.Location = New System.Drawing.Point(4, 21)
        Me.TabPageDummy.Name = "TabPageDummy"
        Me.TabPageDummy.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDummy.Size = New System.Drawing.Size(893, 633)
        Me.TabPageDummy.TabIndex = 3
        Me.TabPageDummy.Text = "Dummy"
        Me.TabPageDummy.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(47, 17)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 88)
        Me.ListBox1.TabIndex = 6
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(480, 17)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox1.TabIndex = 5
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(155, 143)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.TabIndex = 4
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(414, 56)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 80)
        Me.VScrollBar1.TabIndex = 3
        '
        'DataGridViewMOTORDummy2
        '
        Me.DataGridViewMOTORDummy2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMOTORDummy2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewMOTORDummy2.Location = New System.Drawing.Point(471, 6)
        Me.DataGridViewMOTORDummy2.Name = "DataGridViewMOTORDummy2"
        Me.DataGridViewMOTORDummy2.RowTemplate.Height = 21
        Me.DataGridViewMOTORDummy2.Size = New System.Drawing.Size(328, 170)
        Me.DataGridViewMOTORDummy2.TabIndex = 2
        '
        'DataGridViewMOTORDummy
        '
        Me.DataGridViewMOTORDummy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMOTORDummy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridViewMOTORDummy.Location = New System.Drawing.Point(8, 199)
        Me.DataGridViewMOTORDummy.Name = "DataGridViewMOTORDummy"
        Me.DataGridViewMOTORDummy.RowTemplate.Height = 21
        Me.DataGridViewMOTORDummy.Size = New System.Drawing.Size(432, 340)
        Me.DataGridViewMOTORDummy.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        '
        'DataGridViewPDMGRDummy
        '
        Me.DataGridViewPDMGRDummy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPDMGRDummy.Location = New System.Drawing.Point(6, 6)
        Me.DataGridViewPDMGRDummy.Name = "DataGridViewPDMGRDummy"
        Me.DataGridViewPDMGRDummy.RowTemplate.Height = 21
        Me.DataGridViewPDMGRDummy.Size = New System.Drawing.Size(434, 170)
        Me.DataGridViewPDMGRDummy.TabIndex = 0
        '
        'SaveDialogXml
        '
        Me.SaveDialogXml.DefaultExt = "pmb"
        Me.SaveDialogXml.Filter = "*.pmb|*.pmb"
        '
        'OpenDialogXml
        '
        Me.OpenDialogXml.DefaultExt = "pmb"
        Me.OpenDialogXml.Filter = "*.pmb|*.pmb"
        '
        'BackgroundWorker1
        '
        '
        'Timer1
        '
        '
        'FormMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(901, 709)
        Me.Controls.Add(Me.TabControlMenu)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.MainMenu1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "start window title"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.TabControlMenu.ResumeLayout(False)
        Me.TabPageMotorSelect.ResumeLayout(False)
        Me.TabControlMotorSelect.ResumeLayout(False)
        Me.TabPageDummy.ResumeLayout(False)
        CType(Me.DataGridViewMOTORDummy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewMOTORDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewPDMGRDummy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileCreate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents N1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionMeasure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionChangeDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionCarryValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionDrivePattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommitMotorValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionDefineUserFactor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuOptionLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionJapanese As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionEnglish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpCatalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnMenuFileCreate As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnMenuFileOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnMenuFileSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControlMenu As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMotorSelect As System.Windows.Forms.TabPage
    Friend WithEvents TabPageChoiceOption As System.Windows.Forms.TabPage
    Friend WithEvents TabPagePowerParts As System.Windows.Forms.TabPage
    Friend WithEvents TabControlMotorSelect As System.Windows.Forms.TabControl
    Friend WithEvents TabPageChoiceFactor As System.Windows.Forms.TabPage
    Friend WithEvents TabPageInputPattren As System.Windows.Forms.TabPage
    Friend WithEvents TabPageChoiceMotor As System.Windows.Forms.TabPage
    Friend WithEvents LabelMotorCommitState As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButtonDummy As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageDummy As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewPDMGRDummy As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewMOTORDummy As System.Windows.Forms.DataGridView
    Friend WithEvents SaveDialogXml As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDialogXml As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuOptionChinese As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewMOTORDummy2 As System.Windows.Forms.DataGridView
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
