<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFormCommitMotorPrintMenu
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelHeader = New System.Windows.Forms.Label()
        Me.EditHeader = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonSaveCsv = New System.Windows.Forms.Button()
        Me.ButtonStartPreview = New System.Windows.Forms.Button()
        Me.RadioButtonDischarge = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTorque = New System.Windows.Forms.RadioButton()
        Me.RadioButtonBlockPattern = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDrivePattern = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSummury = New System.Windows.Forms.RadioButton()
        Me.GroupBoxStartPrint = New System.Windows.Forms.GroupBox()
        Me.ButtonStartPrint = New System.Windows.Forms.Button()
        Me.CheckBoxDischarge = New System.Windows.Forms.CheckBox()
        Me.CheckBoxTorque = New System.Windows.Forms.CheckBox()
        Me.CheckBoxBlockPattern = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDrivePattern = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSummury = New System.Windows.Forms.CheckBox()
        Me.ComboBoxSelectPaperSize = New System.Windows.Forms.ComboBox()
        Me.LabelSelectPaperSize = New System.Windows.Forms.Label()
        Me.ComboBoxSelectPrinter = New System.Windows.Forms.ComboBox()
        Me.LabelSelectPrinter = New System.Windows.Forms.Label()
        Me.LabelComment = New System.Windows.Forms.Label()
        Me.MemoComment = New System.Windows.Forms.TextBox()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.SaveDialogCsv = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxStartPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelHeader
        '
        Me.LabelHeader.AutoSize = True
        Me.LabelHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHeader.Location = New System.Drawing.Point(30, 20)
        Me.LabelHeader.Name = "LabelHeader"
        Me.LabelHeader.Size = New System.Drawing.Size(67, 13)
        Me.LabelHeader.TabIndex = 0
        Me.LabelHeader.Text = "LabelHeader"
        '
        'EditHeader
        '
        Me.EditHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditHeader.Location = New System.Drawing.Point(30, 56)
        Me.EditHeader.Name = "EditHeader"
        Me.EditHeader.Size = New System.Drawing.Size(707, 20)
        Me.EditHeader.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ButtonSaveCsv)
        Me.GroupBox2.Controls.Add(Me.ButtonStartPreview)
        Me.GroupBox2.Controls.Add(Me.RadioButtonDischarge)
        Me.GroupBox2.Controls.Add(Me.RadioButtonTorque)
        Me.GroupBox2.Controls.Add(Me.RadioButtonBlockPattern)
        Me.GroupBox2.Controls.Add(Me.RadioButtonDrivePattern)
        Me.GroupBox2.Controls.Add(Me.RadioButtonSummury)
        Me.GroupBox2.Location = New System.Drawing.Point(30, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(349, 271)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'ButtonSaveCsv
        '
        Me.ButtonSaveCsv.Location = New System.Drawing.Point(10, 230)
        Me.ButtonSaveCsv.Name = "ButtonSaveCsv"
        Me.ButtonSaveCsv.Size = New System.Drawing.Size(330, 31)
        Me.ButtonSaveCsv.TabIndex = 6
        Me.ButtonSaveCsv.Text = "SaveCsv"
        Me.ButtonSaveCsv.UseVisualStyleBackColor = True
        '
        'ButtonStartPreview
        '
        Me.ButtonStartPreview.Location = New System.Drawing.Point(10, 190)
        Me.ButtonStartPreview.Name = "ButtonStartPreview"
        Me.ButtonStartPreview.Size = New System.Drawing.Size(330, 31)
        Me.ButtonStartPreview.TabIndex = 5
        Me.ButtonStartPreview.Text = "StartPreview"
        Me.ButtonStartPreview.UseVisualStyleBackColor = True
        '
        'RadioButtonDischarge
        '
        Me.RadioButtonDischarge.AutoSize = True
        Me.RadioButtonDischarge.Location = New System.Drawing.Point(20, 140)
        Me.RadioButtonDischarge.Name = "RadioButtonDischarge"
        Me.RadioButtonDischarge.Size = New System.Drawing.Size(74, 16)
        Me.RadioButtonDischarge.TabIndex = 4
        Me.RadioButtonDischarge.TabStop = True
        Me.RadioButtonDischarge.Text = "Discharge"
        Me.RadioButtonDischarge.UseVisualStyleBackColor = True
        '
        'RadioButtonTorque
        '
        Me.RadioButtonTorque.AutoSize = True
        Me.RadioButtonTorque.Location = New System.Drawing.Point(20, 110)
        Me.RadioButtonTorque.Name = "RadioButtonTorque"
        Me.RadioButtonTorque.Size = New System.Drawing.Size(58, 16)
        Me.RadioButtonTorque.TabIndex = 3
        Me.RadioButtonTorque.TabStop = True
        Me.RadioButtonTorque.Text = "Torque"
        Me.RadioButtonTorque.UseVisualStyleBackColor = True
        '
        'RadioButtonBlockPattern
        '
        Me.RadioButtonBlockPattern.AutoSize = True
        Me.RadioButtonBlockPattern.Location = New System.Drawing.Point(20, 80)
        Me.RadioButtonBlockPattern.Name = "RadioButtonBlockPattern"
        Me.RadioButtonBlockPattern.Size = New System.Drawing.Size(89, 16)
        Me.RadioButtonBlockPattern.TabIndex = 2
        Me.RadioButtonBlockPattern.TabStop = True
        Me.RadioButtonBlockPattern.Text = "BlockPattern"
        Me.RadioButtonBlockPattern.UseVisualStyleBackColor = True
        '
        'RadioButtonDrivePattern
        '
        Me.RadioButtonDrivePattern.AutoSize = True
        Me.RadioButtonDrivePattern.Location = New System.Drawing.Point(20, 50)
        Me.RadioButtonDrivePattern.Name = "RadioButtonDrivePattern"
        Me.RadioButtonDrivePattern.Size = New System.Drawing.Size(87, 16)
        Me.RadioButtonDrivePattern.TabIndex = 1
        Me.RadioButtonDrivePattern.TabStop = True
        Me.RadioButtonDrivePattern.Text = "DrivePattern"
        Me.RadioButtonDrivePattern.UseVisualStyleBackColor = True
        '
        'RadioButtonSummury
        '
        Me.RadioButtonSummury.AutoSize = True
        Me.RadioButtonSummury.Checked = True
        Me.RadioButtonSummury.Location = New System.Drawing.Point(20, 20)
        Me.RadioButtonSummury.Name = "RadioButtonSummury"
        Me.RadioButtonSummury.Size = New System.Drawing.Size(70, 16)
        Me.RadioButtonSummury.TabIndex = 0
        Me.RadioButtonSummury.TabStop = True
        Me.RadioButtonSummury.Text = "Summury"
        Me.RadioButtonSummury.UseVisualStyleBackColor = True
        '
        'GroupBoxStartPrint
        '
        Me.GroupBoxStartPrint.Controls.Add(Me.ButtonStartPrint)
        Me.GroupBoxStartPrint.Controls.Add(Me.CheckBoxDischarge)
        Me.GroupBoxStartPrint.Controls.Add(Me.CheckBoxTorque)
        Me.GroupBoxStartPrint.Controls.Add(Me.CheckBoxBlockPattern)
        Me.GroupBoxStartPrint.Controls.Add(Me.CheckBoxDrivePattern)
        Me.GroupBoxStartPrint.Controls.Add(Me.CheckBoxSummury)
        Me.GroupBoxStartPrint.Controls.Add(Me.ComboBoxSelectPaperSize)
        Me.GroupBoxStartPrint.Controls.Add(Me.LabelSelectPaperSize)
        Me.GroupBoxStartPrint.Controls.Add(Me.ComboBoxSelectPrinter)
        Me.GroupBoxStartPrint.Controls.Add(Me.LabelSelectPrinter)
        Me.GroupBoxStartPrint.Location = New System.Drawing.Point(388, 90)
        Me.GroupBoxStartPrint.Name = "GroupBoxStartPrint"
        Me.GroupBoxStartPrint.Size = New System.Drawing.Size(349, 271)
        Me.GroupBoxStartPrint.TabIndex = 3
        Me.GroupBoxStartPrint.TabStop = False
        '
        'ButtonStartPrint
        '
        Me.ButtonStartPrint.Location = New System.Drawing.Point(10, 230)
        Me.ButtonStartPrint.Name = "ButtonStartPrint"
        Me.ButtonStartPrint.Size = New System.Drawing.Size(330, 31)
        Me.ButtonStartPrint.TabIndex = 9
        Me.ButtonStartPrint.Text = "StartPrint"
        Me.ButtonStartPrint.UseVisualStyleBackColor = True
        '
        'CheckBoxDischarge
        '
        Me.CheckBoxDischarge.AutoSize = True
        Me.CheckBoxDischarge.Location = New System.Drawing.Point(10, 201)
        Me.CheckBoxDischarge.Name = "CheckBoxDischarge"
        Me.CheckBoxDischarge.Size = New System.Drawing.Size(75, 16)
        Me.CheckBoxDischarge.TabIndex = 8
        Me.CheckBoxDischarge.Text = "Discharge"
        Me.CheckBoxDischarge.UseVisualStyleBackColor = True
        '
        'CheckBoxTorque
        '
        Me.CheckBoxTorque.AutoSize = True
        Me.CheckBoxTorque.Location = New System.Drawing.Point(10, 179)
        Me.CheckBoxTorque.Name = "CheckBoxTorque"
        Me.CheckBoxTorque.Size = New System.Drawing.Size(59, 16)
        Me.CheckBoxTorque.TabIndex = 7
        Me.CheckBoxTorque.Text = "Torque"
        Me.CheckBoxTorque.UseVisualStyleBackColor = True
        '
        'CheckBoxBlockPattern
        '
        Me.CheckBoxBlockPattern.AutoSize = True
        Me.CheckBoxBlockPattern.Location = New System.Drawing.Point(10, 158)
        Me.CheckBoxBlockPattern.Name = "CheckBoxBlockPattern"
        Me.CheckBoxBlockPattern.Size = New System.Drawing.Size(90, 16)
        Me.CheckBoxBlockPattern.TabIndex = 6
        Me.CheckBoxBlockPattern.Text = "BlockPattern"
        Me.CheckBoxBlockPattern.UseVisualStyleBackColor = True
        '
        'CheckBoxDrivePattern
        '
        Me.CheckBoxDrivePattern.AutoSize = True
        Me.CheckBoxDrivePattern.Location = New System.Drawing.Point(10, 135)
        Me.CheckBoxDrivePattern.Name = "CheckBoxDrivePattern"
        Me.CheckBoxDrivePattern.Size = New System.Drawing.Size(88, 16)
        Me.CheckBoxDrivePattern.TabIndex = 5
        Me.CheckBoxDrivePattern.Text = "DrivePattern"
        Me.CheckBoxDrivePattern.UseVisualStyleBackColor = True
        '
        'CheckBoxSummury
        '
        Me.CheckBoxSummury.AutoSize = True
        Me.CheckBoxSummury.Location = New System.Drawing.Point(10, 113)
        Me.CheckBoxSummury.Name = "CheckBoxSummury"
        Me.CheckBoxSummury.Size = New System.Drawing.Size(71, 16)
        Me.CheckBoxSummury.TabIndex = 4
        Me.CheckBoxSummury.Text = "Summury"
        Me.CheckBoxSummury.UseVisualStyleBackColor = True
        '
        'ComboBoxSelectPaperSize
        '
        Me.ComboBoxSelectPaperSize.FormattingEnabled = True
        Me.ComboBoxSelectPaperSize.Location = New System.Drawing.Point(10, 81)
        Me.ComboBoxSelectPaperSize.Name = "ComboBoxSelectPaperSize"
        Me.ComboBoxSelectPaperSize.Size = New System.Drawing.Size(322, 20)
        Me.ComboBoxSelectPaperSize.TabIndex = 3
        '
        'LabelSelectPaperSize
        '
        Me.LabelSelectPaperSize.AutoSize = True
        Me.LabelSelectPaperSize.Location = New System.Drawing.Point(9, 63)
        Me.LabelSelectPaperSize.Name = "LabelSelectPaperSize"
        Me.LabelSelectPaperSize.Size = New System.Drawing.Size(87, 12)
        Me.LabelSelectPaperSize.TabIndex = 2
        Me.LabelSelectPaperSize.Text = "SelectPaperSize"
        '
        'ComboBoxSelectPrinter
        '
        Me.ComboBoxSelectPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSelectPrinter.FormattingEnabled = True
        Me.ComboBoxSelectPrinter.Location = New System.Drawing.Point(10, 31)
        Me.ComboBoxSelectPrinter.Name = "ComboBoxSelectPrinter"
        Me.ComboBoxSelectPrinter.Size = New System.Drawing.Size(322, 20)
        Me.ComboBoxSelectPrinter.TabIndex = 1
        '
        'LabelSelectPrinter
        '
        Me.LabelSelectPrinter.AutoSize = True
        Me.LabelSelectPrinter.Location = New System.Drawing.Point(9, 15)
        Me.LabelSelectPrinter.Name = "LabelSelectPrinter"
        Me.LabelSelectPrinter.Size = New System.Drawing.Size(71, 12)
        Me.LabelSelectPrinter.TabIndex = 0
        Me.LabelSelectPrinter.Text = "SelectPrinter"
        '
        'LabelComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.Location = New System.Drawing.Point(30, 371)
        Me.LabelComment.Name = "LabelComment"
        Me.LabelComment.Size = New System.Drawing.Size(53, 12)
        Me.LabelComment.TabIndex = 4
        Me.LabelComment.Text = "Comment"
        '
        'MemoComment
        '
        Me.MemoComment.Location = New System.Drawing.Point(30, 390)
        Me.MemoComment.Multiline = True
        Me.MemoComment.Name = "MemoComment"
        Me.MemoComment.Size = New System.Drawing.Size(707, 98)
        Me.MemoComment.TabIndex = 5
        '
        'ButtonReturn
        '
        Me.ButtonReturn.Location = New System.Drawing.Point(388, 498)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(349, 31)
        Me.ButtonReturn.TabIndex = 6
        Me.ButtonReturn.Text = "Return"
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'TFormCommitMotorPrintMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(766, 558)
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.MemoComment)
        Me.Controls.Add(Me.LabelComment)
        Me.Controls.Add(Me.GroupBoxStartPrint)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.EditHeader)
        Me.Controls.Add(Me.LabelHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFormCommitMotorPrintMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "UnitFormCommitMotorPrintMenu"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxStartPrint.ResumeLayout(False)
        Me.GroupBoxStartPrint.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents EditHeader As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxStartPrint As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSaveCsv As System.Windows.Forms.Button
    Friend WithEvents ButtonStartPreview As System.Windows.Forms.Button
    Friend WithEvents RadioButtonDischarge As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTorque As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonBlockPattern As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDrivePattern As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSummury As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonStartPrint As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDischarge As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTorque As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxBlockPattern As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDrivePattern As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSummury As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxSelectPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSelectPaperSize As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSelectPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSelectPrinter As System.Windows.Forms.Label
    Friend WithEvents LabelComment As System.Windows.Forms.Label
    Friend WithEvents MemoComment As System.Windows.Forms.TextBox
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents SaveDialogCsv As System.Windows.Forms.SaveFileDialog
End Class
