<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FramePowerParts
    Inherits System.Windows.Forms.UserControl

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupBoxOutpuOption = New System.Windows.Forms.GroupBox()
        Me.LabelGearRate = New System.Windows.Forms.Label()
        Me.TextBoxGearRate = New System.Windows.Forms.TextBox()
        Me.ButtonPcomAmp = New System.Windows.Forms.Button()
        Me.ButtonPcomMotor = New System.Windows.Forms.Button()
        Me.TextBoxGearNumber = New System.Windows.Forms.TextBox()
        Me.LabelGearNumber = New System.Windows.Forms.Label()
        Me.TextBoxAmpNumber = New System.Windows.Forms.TextBox()
        Me.LabelAmpNumber = New System.Windows.Forms.Label()
        Me.BtnSelectDir = New System.Windows.Forms.Button()
        Me.TextBoxFileName = New System.Windows.Forms.TextBox()
        Me.ComboBoxConnector = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFileType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxViewType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxDataCategoryType = New System.Windows.Forms.ComboBox()
        Me.TextBoxMotorNumber = New System.Windows.Forms.TextBox()
        Me.LabelFileName = New System.Windows.Forms.Label()
        Me.LabelConnector = New System.Windows.Forms.Label()
        Me.LabelFileType = New System.Windows.Forms.Label()
        Me.LabelViewType = New System.Windows.Forms.Label()
        Me.LabelCategoryType = New System.Windows.Forms.Label()
        Me.LabelMotorNumber = New System.Windows.Forms.Label()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.BtnExecute = New System.Windows.Forms.Button()
        Me.SaveDialogFile = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.GroupBoxOutpuOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxOutpuOption
        '
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelGearRate)
        Me.GroupBoxOutpuOption.Controls.Add(Me.TextBoxGearRate)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ButtonPcomAmp)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ButtonPcomMotor)
        Me.GroupBoxOutpuOption.Controls.Add(Me.TextBoxGearNumber)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelGearNumber)
        Me.GroupBoxOutpuOption.Controls.Add(Me.TextBoxAmpNumber)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelAmpNumber)
        Me.GroupBoxOutpuOption.Controls.Add(Me.BtnSelectDir)
        Me.GroupBoxOutpuOption.Controls.Add(Me.TextBoxFileName)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ComboBoxConnector)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ComboBoxFileType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ComboBoxViewType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.ComboBoxDataCategoryType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.TextBoxMotorNumber)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelFileName)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelConnector)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelFileType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelViewType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelCategoryType)
        Me.GroupBoxOutpuOption.Controls.Add(Me.LabelMotorNumber)
        Me.GroupBoxOutpuOption.Location = New System.Drawing.Point(17, 14)
        Me.GroupBoxOutpuOption.Name = "GroupBoxOutpuOption"
        Me.GroupBoxOutpuOption.Size = New System.Drawing.Size(845, 193)
        Me.GroupBoxOutpuOption.TabIndex = 0
        Me.GroupBoxOutpuOption.TabStop = False
        Me.GroupBoxOutpuOption.Text = "OutputOption"
        '
        'LabelGearRate
        '
        Me.LabelGearRate.Location = New System.Drawing.Point(15, 68)
        Me.LabelGearRate.Name = "LabelGearRate"
        Me.LabelGearRate.Size = New System.Drawing.Size(100, 15)
        Me.LabelGearRate.TabIndex = 20
        Me.LabelGearRate.Text = "LabelGearRate"
        Me.LabelGearRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearRate.Visible = False
        '
        'TextBoxGearRate
        '
        Me.TextBoxGearRate.Location = New System.Drawing.Point(118, 66)
        Me.TextBoxGearRate.Name = "TextBoxGearRate"
        Me.TextBoxGearRate.ReadOnly = True
        Me.TextBoxGearRate.Size = New System.Drawing.Size(256, 19)
        Me.TextBoxGearRate.TabIndex = 19
        Me.TextBoxGearRate.Visible = False
        '
        'ButtonPcomAmp
        '
        Me.ButtonPcomAmp.Location = New System.Drawing.Point(380, 114)
        Me.ButtonPcomAmp.Name = "ButtonPcomAmp"
        Me.ButtonPcomAmp.Size = New System.Drawing.Size(230, 25)
        Me.ButtonPcomAmp.TabIndex = 18
        Me.ButtonPcomAmp.Text = "Go To Pcom For Amp"
        Me.ButtonPcomAmp.UseVisualStyleBackColor = True
        '
        'ButtonPcomMotor
        '
        Me.ButtonPcomMotor.Location = New System.Drawing.Point(380, 20)
        Me.ButtonPcomMotor.Name = "ButtonPcomMotor"
        Me.ButtonPcomMotor.Size = New System.Drawing.Size(230, 43)
        Me.ButtonPcomMotor.TabIndex = 4
        Me.ButtonPcomMotor.Text = "Go To Pcom For Motor"
        Me.ButtonPcomMotor.UseVisualStyleBackColor = True
        '
        'TextBoxGearNumber
        '
        Me.TextBoxGearNumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGearNumber.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.TextBoxGearNumber.Location = New System.Drawing.Point(118, 44)
        Me.TextBoxGearNumber.Name = "TextBoxGearNumber"
        Me.TextBoxGearNumber.ReadOnly = True
        Me.TextBoxGearNumber.Size = New System.Drawing.Size(256, 19)
        Me.TextBoxGearNumber.TabIndex = 16
        Me.TextBoxGearNumber.Visible = False
        '
        'LabelGearNumber
        '
        Me.LabelGearNumber.Location = New System.Drawing.Point(10, 45)
        Me.LabelGearNumber.Name = "LabelGearNumber"
        Me.LabelGearNumber.Size = New System.Drawing.Size(104, 16)
        Me.LabelGearNumber.TabIndex = 15
        Me.LabelGearNumber.Text = "GearNumber :"
        Me.LabelGearNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGearNumber.Visible = False
        '
        'TextBoxAmpNumber
        '
        Me.TextBoxAmpNumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmpNumber.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.TextBoxAmpNumber.Location = New System.Drawing.Point(118, 116)
        Me.TextBoxAmpNumber.Name = "TextBoxAmpNumber"
        Me.TextBoxAmpNumber.ReadOnly = True
        Me.TextBoxAmpNumber.Size = New System.Drawing.Size(256, 19)
        Me.TextBoxAmpNumber.TabIndex = 14
        '
        'LabelAmpNumber
        '
        Me.LabelAmpNumber.Location = New System.Drawing.Point(10, 117)
        Me.LabelAmpNumber.Name = "LabelAmpNumber"
        Me.LabelAmpNumber.Size = New System.Drawing.Size(104, 16)
        Me.LabelAmpNumber.TabIndex = 13
        Me.LabelAmpNumber.Text = "AmpNumber :"
        Me.LabelAmpNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnSelectDir
        '
        Me.BtnSelectDir.Location = New System.Drawing.Point(675, 155)
        Me.BtnSelectDir.Name = "BtnSelectDir"
        Me.BtnSelectDir.Size = New System.Drawing.Size(75, 23)
        Me.BtnSelectDir.TabIndex = 12
        Me.BtnSelectDir.Text = "Select"
        Me.BtnSelectDir.UseVisualStyleBackColor = True
        '
        'TextBoxFileName
        '
        Me.TextBoxFileName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFileName.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.TextBoxFileName.Location = New System.Drawing.Point(578, 133)
        Me.TextBoxFileName.Name = "TextBoxFileName"
        Me.TextBoxFileName.Size = New System.Drawing.Size(256, 19)
        Me.TextBoxFileName.TabIndex = 11
        '
        'ComboBoxConnector
        '
        Me.ComboBoxConnector.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxConnector.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxConnector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxConnector.Enabled = False
        Me.ComboBoxConnector.FormattingEnabled = True
        Me.ComboBoxConnector.Location = New System.Drawing.Point(118, 92)
        Me.ComboBoxConnector.Name = "ComboBoxConnector"
        Me.ComboBoxConnector.Size = New System.Drawing.Size(256, 20)
        Me.ComboBoxConnector.TabIndex = 10
        Me.ComboBoxConnector.Visible = False
        '
        'ComboBoxFileType
        '
        Me.ComboBoxFileType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxFileType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxFileType.FormattingEnabled = True
        Me.ComboBoxFileType.Location = New System.Drawing.Point(576, 107)
        Me.ComboBoxFileType.Name = "ComboBoxFileType"
        Me.ComboBoxFileType.Size = New System.Drawing.Size(256, 20)
        Me.ComboBoxFileType.TabIndex = 9
        '
        'ComboBoxViewType
        '
        Me.ComboBoxViewType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxViewType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxViewType.FormattingEnabled = True
        Me.ComboBoxViewType.Location = New System.Drawing.Point(578, 81)
        Me.ComboBoxViewType.Name = "ComboBoxViewType"
        Me.ComboBoxViewType.Size = New System.Drawing.Size(256, 20)
        Me.ComboBoxViewType.TabIndex = 8
        '
        'ComboBoxDataCategoryType
        '
        Me.ComboBoxDataCategoryType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxDataCategoryType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxDataCategoryType.FormattingEnabled = True
        Me.ComboBoxDataCategoryType.Location = New System.Drawing.Point(578, 57)
        Me.ComboBoxDataCategoryType.Name = "ComboBoxDataCategoryType"
        Me.ComboBoxDataCategoryType.Size = New System.Drawing.Size(256, 20)
        Me.ComboBoxDataCategoryType.TabIndex = 7
        '
        'TextBoxMotorNumber
        '
        Me.TextBoxMotorNumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMotorNumber.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.TextBoxMotorNumber.Location = New System.Drawing.Point(118, 22)
        Me.TextBoxMotorNumber.Name = "TextBoxMotorNumber"
        Me.TextBoxMotorNumber.ReadOnly = True
        Me.TextBoxMotorNumber.Size = New System.Drawing.Size(256, 19)
        Me.TextBoxMotorNumber.TabIndex = 6
        '
        'LabelFileName
        '
        Me.LabelFileName.Location = New System.Drawing.Point(468, 133)
        Me.LabelFileName.Name = "LabelFileName"
        Me.LabelFileName.Size = New System.Drawing.Size(104, 17)
        Me.LabelFileName.TabIndex = 5
        Me.LabelFileName.Text = "FileName :"
        Me.LabelFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelConnector
        '
        Me.LabelConnector.Enabled = False
        Me.LabelConnector.Location = New System.Drawing.Point(11, 93)
        Me.LabelConnector.Name = "LabelConnector"
        Me.LabelConnector.Size = New System.Drawing.Size(104, 17)
        Me.LabelConnector.TabIndex = 4
        Me.LabelConnector.Text = "Connector :"
        Me.LabelConnector.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelConnector.Visible = False
        '
        'LabelFileType
        '
        Me.LabelFileType.Location = New System.Drawing.Point(475, 110)
        Me.LabelFileType.Name = "LabelFileType"
        Me.LabelFileType.Size = New System.Drawing.Size(104, 17)
        Me.LabelFileType.TabIndex = 3
        Me.LabelFileType.Text = "FileType :"
        Me.LabelFileType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelViewType
        '
        Me.LabelViewType.Location = New System.Drawing.Point(468, 84)
        Me.LabelViewType.Name = "LabelViewType"
        Me.LabelViewType.Size = New System.Drawing.Size(104, 17)
        Me.LabelViewType.TabIndex = 2
        Me.LabelViewType.Text = "ViewType :"
        Me.LabelViewType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCategoryType
        '
        Me.LabelCategoryType.Location = New System.Drawing.Point(468, 60)
        Me.LabelCategoryType.Name = "LabelCategoryType"
        Me.LabelCategoryType.Size = New System.Drawing.Size(104, 17)
        Me.LabelCategoryType.TabIndex = 1
        Me.LabelCategoryType.Text = "CategoryType :"
        Me.LabelCategoryType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMotorNumber
        '
        Me.LabelMotorNumber.Location = New System.Drawing.Point(10, 25)
        Me.LabelMotorNumber.Name = "LabelMotorNumber"
        Me.LabelMotorNumber.Size = New System.Drawing.Size(104, 17)
        Me.LabelMotorNumber.TabIndex = 0
        Me.LabelMotorNumber.Text = "MotorNumber :"
        Me.LabelMotorNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonReturn
        '
        Me.ButtonReturn.Location = New System.Drawing.Point(699, 213)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(163, 25)
        Me.ButtonReturn.TabIndex = 1
        Me.ButtonReturn.Text = "Return"
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'BtnExecute
        '
        Me.BtnExecute.Location = New System.Drawing.Point(618, 213)
        Me.BtnExecute.Name = "BtnExecute"
        Me.BtnExecute.Size = New System.Drawing.Size(75, 25)
        Me.BtnExecute.TabIndex = 2
        Me.BtnExecute.Text = "BtnExecute"
        Me.BtnExecute.UseVisualStyleBackColor = True
        '
        'LabelDescription
        '
        Me.LabelDescription.AutoSize = True
        Me.LabelDescription.Location = New System.Drawing.Point(133, 224)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(38, 12)
        Me.LabelDescription.TabIndex = 17
        Me.LabelDescription.Text = "Label1"
        Me.LabelDescription.Visible = False
        '
        'FramePowerParts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnExecute)
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.GroupBoxOutpuOption)
        Me.Controls.Add(Me.LabelDescription)
        Me.Name = "FramePowerParts"
        Me.Size = New System.Drawing.Size(922, 328)
        Me.GroupBoxOutpuOption.ResumeLayout(False)
        Me.GroupBoxOutpuOption.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBoxOutpuOption As System.Windows.Forms.GroupBox
    Friend WithEvents BtnSelectDir As System.Windows.Forms.Button
    Friend WithEvents TextBoxFileName As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxConnector As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFileType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxViewType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxDataCategoryType As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxMotorNumber As System.Windows.Forms.TextBox
    Friend WithEvents LabelFileName As System.Windows.Forms.Label
    Friend WithEvents LabelConnector As System.Windows.Forms.Label
    Friend WithEvents LabelFileType As System.Windows.Forms.Label
    Friend WithEvents LabelViewType As System.Windows.Forms.Label
    Friend WithEvents LabelCategoryType As System.Windows.Forms.Label
    Friend WithEvents LabelMotorNumber As System.Windows.Forms.Label
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents BtnExecute As System.Windows.Forms.Button
    Friend WithEvents SaveDialogFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBoxGearNumber As System.Windows.Forms.TextBox
    Friend WithEvents LabelGearNumber As System.Windows.Forms.Label
    Friend WithEvents TextBoxAmpNumber As System.Windows.Forms.TextBox
    Friend WithEvents LabelAmpNumber As System.Windows.Forms.Label
    Friend WithEvents ButtonPcomMotor As System.Windows.Forms.Button
    Friend WithEvents ButtonPcomAmp As System.Windows.Forms.Button
    Friend WithEvents LabelGearRate As System.Windows.Forms.Label
    Friend WithEvents TextBoxGearRate As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescription As Label
End Class
