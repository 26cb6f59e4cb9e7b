Partial Class TFormOptionMeasure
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
        Me.ScrollBoxMeasure = New System.Windows.Forms.Panel()
        Me.EditPrec = New System.Windows.Forms.TextBox()
        Me.LabelPrec = New System.Windows.Forms.Label()
        Me.BtnDefault = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.ScrollBoxMeasure.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScrollBoxMeasure
        '
        Me.ScrollBoxMeasure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrollBoxMeasure.AutoScroll = True
        Me.ScrollBoxMeasure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ScrollBoxMeasure.Controls.Add(Me.EditPrec)
        Me.ScrollBoxMeasure.Controls.Add(Me.LabelPrec)
        Me.ScrollBoxMeasure.Location = New System.Drawing.Point(0, 0)
        Me.ScrollBoxMeasure.Name = "ScrollBoxMeasure"
        Me.ScrollBoxMeasure.Size = New System.Drawing.Size(425, 609)
        Me.ScrollBoxMeasure.TabIndex = 0
        '
        'EditPrec
        '
        Me.EditPrec.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.EditPrec.Location = New System.Drawing.Point(136, 16)
        Me.EditPrec.Name = "EditPrec"
        Me.EditPrec.Size = New System.Drawing.Size(121, 19)
        Me.EditPrec.TabIndex = 1
        Me.EditPrec.Text = "TextBoxPrec"
        '
        'LabelPrec
        '
        Me.LabelPrec.Location = New System.Drawing.Point(16, 17)
        Me.LabelPrec.Name = "LabelPrec"
        Me.LabelPrec.Size = New System.Drawing.Size(113, 20)
        Me.LabelPrec.TabIndex = 0
        Me.LabelPrec.Text = "LabelPrec"
        Me.LabelPrec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnDefault
        '
        Me.BtnDefault.Location = New System.Drawing.Point(156, 623)
        Me.BtnDefault.Name = "BtnDefault"
        Me.BtnDefault.Size = New System.Drawing.Size(85, 23)
        Me.BtnDefault.TabIndex = 1
        Me.BtnDefault.Text = "Default"
        Me.BtnDefault.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(242, 623)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(85, 23)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(329, 623)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(85, 23)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'TFormOptionMeasure
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(425, 658)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnDefault)
        Me.Controls.Add(Me.ScrollBoxMeasure)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFormOptionMeasure"
        Me.Text = "FormOptionMeasure"
        Me.ScrollBoxMeasure.ResumeLayout(False)
        Me.ScrollBoxMeasure.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ScrollBoxMeasure As System.Windows.Forms.Panel
    Friend WithEvents BtnDefault As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents EditPrec As System.Windows.Forms.TextBox
    Friend WithEvents LabelPrec As System.Windows.Forms.Label

End Class
