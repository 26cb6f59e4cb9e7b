<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFormPrinterSelectOption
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
        Me.LabelSelectPrinter = New System.Windows.Forms.Label()
        Me.ComboBoxSelectPrinter = New System.Windows.Forms.ComboBox()
        Me.LabelInputTitle = New System.Windows.Forms.Label()
        Me.EditInputTitle = New System.Windows.Forms.TextBox()
        Me.LabelSelectPaperSize = New System.Windows.Forms.Label()
        Me.ComboBoxSelectPaperSize = New System.Windows.Forms.ComboBox()
        Me.ButtonStartPreview = New System.Windows.Forms.Button()
        Me.ButtonStartPrint = New System.Windows.Forms.Button()
        Me.ButtonSaveCsv = New System.Windows.Forms.Button()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.SaveDialogCsv = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'LabelSelectPrinter
        '
        Me.LabelSelectPrinter.AutoSize = True
        Me.LabelSelectPrinter.Location = New System.Drawing.Point(10, 20)
        Me.LabelSelectPrinter.Name = "LabelSelectPrinter"
        Me.LabelSelectPrinter.Size = New System.Drawing.Size(71, 12)
        Me.LabelSelectPrinter.TabIndex = 0
        Me.LabelSelectPrinter.Text = "SelectPrinter"
        '
        'ComboBoxSelectPrinter
        '
        Me.ComboBoxSelectPrinter.FormattingEnabled = True
        Me.ComboBoxSelectPrinter.Location = New System.Drawing.Point(12, 35)
        Me.ComboBoxSelectPrinter.Name = "ComboBoxSelectPrinter"
        Me.ComboBoxSelectPrinter.Size = New System.Drawing.Size(209, 20)
        Me.ComboBoxSelectPrinter.TabIndex = 1
        '
        'LabelInputTitle
        '
        Me.LabelInputTitle.AutoSize = True
        Me.LabelInputTitle.Location = New System.Drawing.Point(10, 58)
        Me.LabelInputTitle.Name = "LabelInputTitle"
        Me.LabelInputTitle.Size = New System.Drawing.Size(53, 12)
        Me.LabelInputTitle.TabIndex = 2
        Me.LabelInputTitle.Text = "InputTitle"
        '
        'EditInputTitle
        '
        Me.EditInputTitle.AcceptsReturn = True
        Me.EditInputTitle.Location = New System.Drawing.Point(12, 73)
        Me.EditInputTitle.MaxLength = 50
        Me.EditInputTitle.Name = "EditInputTitle"
        Me.EditInputTitle.Size = New System.Drawing.Size(209, 19)
        Me.EditInputTitle.TabIndex = 3
        '
        'LabelSelectPaperSize
        '
        Me.LabelSelectPaperSize.AutoSize = True
        Me.LabelSelectPaperSize.Location = New System.Drawing.Point(10, 95)
        Me.LabelSelectPaperSize.Name = "LabelSelectPaperSize"
        Me.LabelSelectPaperSize.Size = New System.Drawing.Size(87, 12)
        Me.LabelSelectPaperSize.TabIndex = 4
        Me.LabelSelectPaperSize.Text = "SelectPaperSize"
        '
        'ComboBoxSelectPaperSize
        '
        Me.ComboBoxSelectPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSelectPaperSize.FormattingEnabled = True
        Me.ComboBoxSelectPaperSize.Location = New System.Drawing.Point(12, 110)
        Me.ComboBoxSelectPaperSize.Name = "ComboBoxSelectPaperSize"
        Me.ComboBoxSelectPaperSize.Size = New System.Drawing.Size(209, 20)
        Me.ComboBoxSelectPaperSize.TabIndex = 5
        Me.ComboBoxSelectPaperSize.Visible = False
        '
        'ButtonStartPreview
        '
        Me.ButtonStartPreview.Location = New System.Drawing.Point(12, 163)
        Me.ButtonStartPreview.Name = "ButtonStartPreview"
        Me.ButtonStartPreview.Size = New System.Drawing.Size(209, 23)
        Me.ButtonStartPreview.TabIndex = 6
        Me.ButtonStartPreview.Text = "StartPreview"
        Me.ButtonStartPreview.UseVisualStyleBackColor = True
        '
        'ButtonStartPrint
        '
        Me.ButtonStartPrint.Location = New System.Drawing.Point(12, 199)
        Me.ButtonStartPrint.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.ButtonStartPrint.Name = "ButtonStartPrint"
        Me.ButtonStartPrint.Size = New System.Drawing.Size(209, 23)
        Me.ButtonStartPrint.TabIndex = 7
        Me.ButtonStartPrint.Text = "StartPrint"
        Me.ButtonStartPrint.UseVisualStyleBackColor = True
        '
        'ButtonSaveCsv
        '
        Me.ButtonSaveCsv.Location = New System.Drawing.Point(12, 237)
        Me.ButtonSaveCsv.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.ButtonSaveCsv.Name = "ButtonSaveCsv"
        Me.ButtonSaveCsv.Size = New System.Drawing.Size(209, 23)
        Me.ButtonSaveCsv.TabIndex = 8
        Me.ButtonSaveCsv.Text = "SaveCsv"
        Me.ButtonSaveCsv.UseVisualStyleBackColor = True
        '
        'ButtonReturn
        '
        Me.ButtonReturn.Location = New System.Drawing.Point(12, 275)
        Me.ButtonReturn.Margin = New System.Windows.Forms.Padding(3, 10, 3, 5)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(209, 23)
        Me.ButtonReturn.TabIndex = 9
        Me.ButtonReturn.Text = "Return"
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'TFormPrinterSelectOption
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(242, 312)
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.ButtonSaveCsv)
        Me.Controls.Add(Me.ButtonStartPrint)
        Me.Controls.Add(Me.ButtonStartPreview)
        Me.Controls.Add(Me.ComboBoxSelectPaperSize)
        Me.Controls.Add(Me.LabelSelectPaperSize)
        Me.Controls.Add(Me.EditInputTitle)
        Me.Controls.Add(Me.LabelInputTitle)
        Me.Controls.Add(Me.ComboBoxSelectPrinter)
        Me.Controls.Add(Me.LabelSelectPrinter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFormPrinterSelectOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PrinterSelectOption"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelSelectPrinter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSelectPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents LabelInputTitle As System.Windows.Forms.Label
    Friend WithEvents EditInputTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelSelectPaperSize As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSelectPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonStartPreview As System.Windows.Forms.Button
    Friend WithEvents ButtonStartPrint As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveCsv As System.Windows.Forms.Button
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents SaveDialogCsv As System.Windows.Forms.SaveFileDialog
End Class
