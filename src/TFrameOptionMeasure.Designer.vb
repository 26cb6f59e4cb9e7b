<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFrameOptionMeasure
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
        Me.LabelName = New System.Windows.Forms.Label()
        Me.ComboBoxValue = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(8, 12)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(113, 12)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = "LabelName"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxValue
        '
        Me.ComboBoxValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxValue.FormattingEnabled = True
        Me.ComboBoxValue.Location = New System.Drawing.Point(128, 8)
        Me.ComboBoxValue.Name = "ComboBoxValue"
        Me.ComboBoxValue.Size = New System.Drawing.Size(185, 20)
        Me.ComboBoxValue.TabIndex = 1
        '
        'TFrameOptionMeasure
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ComboBoxValue)
        Me.Controls.Add(Me.LabelName)
        Me.Name = "TFrameOptionMeasure"
        Me.Size = New System.Drawing.Size(320, 35)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents ComboBoxValue As System.Windows.Forms.ComboBox

End Class
