<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUserFactor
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxMenu = New System.Windows.Forms.GroupBox()
        Me.ListBoxMenuFactor = New System.Windows.Forms.ListBox()
        Me.ComboBoxMenuBlock = New System.Windows.Forms.ComboBox()
        Me.LabelMenuBlock = New System.Windows.Forms.Label()
        Me.GroupBoxFactor = New System.Windows.Forms.GroupBox()
        Me.GroupBoxInputData = New System.Windows.Forms.GroupBox()
        Me.PanelInputData = New System.Windows.Forms.Panel()
        Me.ButtonDragImage = New System.Windows.Forms.Button()
        Me.EditDragImage = New System.Windows.Forms.TextBox()
        Me.LabelDragImage = New System.Windows.Forms.Label()
        Me.ButtonSelectImage = New System.Windows.Forms.Button()
        Me.EditSelectImage = New System.Windows.Forms.TextBox()
        Me.LabelSelectImage = New System.Windows.Forms.Label()
        Me.ButtonDefaultImage = New System.Windows.Forms.Button()
        Me.EditDefaultImage = New System.Windows.Forms.TextBox()
        Me.LabelDefaultImage = New System.Windows.Forms.Label()
        Me.EditFactorName = New System.Windows.Forms.TextBox()
        Me.LabelFactorName = New System.Windows.Forms.Label()
        Me.LabelFactorBlock = New System.Windows.Forms.Label()
        Me.PanelBlock = New System.Windows.Forms.Label()
        Me.PanelOwner = New System.Windows.Forms.Label()
        Me.LabelFactorOwner = New System.Windows.Forms.Label()
        Me.ButtonInsert = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.OpenDialogImageFile = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxMenu.SuspendLayout()
        Me.GroupBoxFactor.SuspendLayout()
        Me.GroupBoxInputData.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxMenu
        '
        Me.GroupBoxMenu.Controls.Add(Me.ListBoxMenuFactor)
        Me.GroupBoxMenu.Controls.Add(Me.ComboBoxMenuBlock)
        Me.GroupBoxMenu.Controls.Add(Me.LabelMenuBlock)
        Me.GroupBoxMenu.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxMenu.Name = "GroupBoxMenu"
        Me.GroupBoxMenu.Size = New System.Drawing.Size(161, 650)
        Me.GroupBoxMenu.TabIndex = 0
        Me.GroupBoxMenu.TabStop = False
        Me.GroupBoxMenu.Text = "GroupBoxMenu"
        '
        'ListBoxMenuFactor
        '
        Me.ListBoxMenuFactor.FormattingEnabled = True
        Me.ListBoxMenuFactor.ItemHeight = 12
        Me.ListBoxMenuFactor.Location = New System.Drawing.Point(6, 75)
        Me.ListBoxMenuFactor.Name = "ListBoxMenuFactor"
        Me.ListBoxMenuFactor.Size = New System.Drawing.Size(149, 568)
        Me.ListBoxMenuFactor.TabIndex = 2
        '
        'ComboBoxMenuBlock
        '
        Me.ComboBoxMenuBlock.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBoxMenuBlock.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxMenuBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMenuBlock.FormattingEnabled = True
        Me.ComboBoxMenuBlock.Location = New System.Drawing.Point(6, 50)
        Me.ComboBoxMenuBlock.Name = "ComboBoxMenuBlock"
        Me.ComboBoxMenuBlock.Size = New System.Drawing.Size(149, 20)
        Me.ComboBoxMenuBlock.TabIndex = 1
        '
        'LabelMenuBlock
        '
        Me.LabelMenuBlock.AutoSize = True
        Me.LabelMenuBlock.Location = New System.Drawing.Point(7, 32)
        Me.LabelMenuBlock.Name = "LabelMenuBlock"
        Me.LabelMenuBlock.Size = New System.Drawing.Size(34, 12)
        Me.LabelMenuBlock.TabIndex = 0
        Me.LabelMenuBlock.Text = "Block"
        '
        'GroupBoxFactor
        '
        Me.GroupBoxFactor.Controls.Add(Me.GroupBoxInputData)
        Me.GroupBoxFactor.Controls.Add(Me.ButtonDragImage)
        Me.GroupBoxFactor.Controls.Add(Me.EditDragImage)
        Me.GroupBoxFactor.Controls.Add(Me.LabelDragImage)
        Me.GroupBoxFactor.Controls.Add(Me.ButtonSelectImage)
        Me.GroupBoxFactor.Controls.Add(Me.EditSelectImage)
        Me.GroupBoxFactor.Controls.Add(Me.LabelSelectImage)
        Me.GroupBoxFactor.Controls.Add(Me.ButtonDefaultImage)
        Me.GroupBoxFactor.Controls.Add(Me.EditDefaultImage)
        Me.GroupBoxFactor.Controls.Add(Me.LabelDefaultImage)
        Me.GroupBoxFactor.Controls.Add(Me.EditFactorName)
        Me.GroupBoxFactor.Controls.Add(Me.LabelFactorName)
        Me.GroupBoxFactor.Controls.Add(Me.LabelFactorBlock)
        Me.GroupBoxFactor.Controls.Add(Me.PanelBlock)
        Me.GroupBoxFactor.Controls.Add(Me.PanelOwner)
        Me.GroupBoxFactor.Controls.Add(Me.LabelFactorOwner)
        Me.GroupBoxFactor.Location = New System.Drawing.Point(179, 12)
        Me.GroupBoxFactor.Name = "GroupBoxFactor"
        Me.GroupBoxFactor.Size = New System.Drawing.Size(712, 650)
        Me.GroupBoxFactor.TabIndex = 1
        Me.GroupBoxFactor.TabStop = False
        Me.GroupBoxFactor.Text = "Factor"
        '
        'GroupBoxInputData
        '
        Me.GroupBoxInputData.Controls.Add(Me.PanelInputData)
        Me.GroupBoxInputData.Location = New System.Drawing.Point(7, 253)
        Me.GroupBoxInputData.Name = "GroupBoxInputData"
        Me.GroupBoxInputData.Size = New System.Drawing.Size(684, 392)
        Me.GroupBoxInputData.TabIndex = 15
        Me.GroupBoxInputData.TabStop = False
        Me.GroupBoxInputData.Text = "InputData"
        '
        'PanelInputData
        '
        Me.PanelInputData.Location = New System.Drawing.Point(6, 28)
        Me.PanelInputData.Name = "PanelInputData"
        Me.PanelInputData.Size = New System.Drawing.Size(672, 358)
        Me.PanelInputData.TabIndex = 0
        '
        'ButtonDragImage
        '
        Me.ButtonDragImage.Location = New System.Drawing.Point(605, 225)
        Me.ButtonDragImage.Name = "ButtonDragImage"
        Me.ButtonDragImage.Size = New System.Drawing.Size(86, 23)
        Me.ButtonDragImage.TabIndex = 14
        Me.ButtonDragImage.Text = "DragImage"
        Me.ButtonDragImage.UseVisualStyleBackColor = True
        '
        'EditDragImage
        '
        Me.EditDragImage.Location = New System.Drawing.Point(6, 227)
        Me.EditDragImage.Name = "EditDragImage"
        Me.EditDragImage.Size = New System.Drawing.Size(593, 19)
        Me.EditDragImage.TabIndex = 13
        '
        'LabelDragImage
        '
        Me.LabelDragImage.AutoSize = True
        Me.LabelDragImage.Location = New System.Drawing.Point(4, 212)
        Me.LabelDragImage.Name = "LabelDragImage"
        Me.LabelDragImage.Size = New System.Drawing.Size(59, 12)
        Me.LabelDragImage.TabIndex = 12
        Me.LabelDragImage.Text = "DragImage"
        '
        'ButtonSelectImage
        '
        Me.ButtonSelectImage.Location = New System.Drawing.Point(605, 188)
        Me.ButtonSelectImage.Name = "ButtonSelectImage"
        Me.ButtonSelectImage.Size = New System.Drawing.Size(86, 23)
        Me.ButtonSelectImage.TabIndex = 11
        Me.ButtonSelectImage.Text = "SelectImage"
        Me.ButtonSelectImage.UseVisualStyleBackColor = True
        '
        'EditSelectImage
        '
        Me.EditSelectImage.Location = New System.Drawing.Point(6, 190)
        Me.EditSelectImage.Name = "EditSelectImage"
        Me.EditSelectImage.Size = New System.Drawing.Size(593, 19)
        Me.EditSelectImage.TabIndex = 10
        '
        'LabelSelectImage
        '
        Me.LabelSelectImage.AutoSize = True
        Me.LabelSelectImage.Location = New System.Drawing.Point(4, 175)
        Me.LabelSelectImage.Name = "LabelSelectImage"
        Me.LabelSelectImage.Size = New System.Drawing.Size(67, 12)
        Me.LabelSelectImage.TabIndex = 9
        Me.LabelSelectImage.Text = "SelectImage"
        '
        'ButtonDefaultImage
        '
        Me.ButtonDefaultImage.Location = New System.Drawing.Point(605, 151)
        Me.ButtonDefaultImage.Name = "ButtonDefaultImage"
        Me.ButtonDefaultImage.Size = New System.Drawing.Size(86, 23)
        Me.ButtonDefaultImage.TabIndex = 8
        Me.ButtonDefaultImage.Text = "DefaultImage"
        Me.ButtonDefaultImage.UseVisualStyleBackColor = True
        '
        'EditDefaultImage
        '
        Me.EditDefaultImage.Location = New System.Drawing.Point(6, 153)
        Me.EditDefaultImage.Name = "EditDefaultImage"
        Me.EditDefaultImage.Size = New System.Drawing.Size(593, 19)
        Me.EditDefaultImage.TabIndex = 7
        '
        'LabelDefaultImage
        '
        Me.LabelDefaultImage.AutoSize = True
        Me.LabelDefaultImage.Location = New System.Drawing.Point(4, 138)
        Me.LabelDefaultImage.Name = "LabelDefaultImage"
        Me.LabelDefaultImage.Size = New System.Drawing.Size(72, 12)
        Me.LabelDefaultImage.TabIndex = 6
        Me.LabelDefaultImage.Text = "DefaultImage"
        '
        'EditFactorName
        '
        Me.EditFactorName.Location = New System.Drawing.Point(6, 116)
        Me.EditFactorName.Name = "EditFactorName"
        Me.EditFactorName.Size = New System.Drawing.Size(593, 19)
        Me.EditFactorName.TabIndex = 5
        '
        'LabelFactorName
        '
        Me.LabelFactorName.AutoSize = True
        Me.LabelFactorName.Location = New System.Drawing.Point(4, 100)
        Me.LabelFactorName.Name = "LabelFactorName"
        Me.LabelFactorName.Size = New System.Drawing.Size(67, 12)
        Me.LabelFactorName.TabIndex = 4
        Me.LabelFactorName.Text = "FactorName"
        '
        'LabelFactorBlock
        '
        Me.LabelFactorBlock.AutoSize = True
        Me.LabelFactorBlock.Location = New System.Drawing.Point(4, 61)
        Me.LabelFactorBlock.Name = "LabelFactorBlock"
        Me.LabelFactorBlock.Size = New System.Drawing.Size(67, 12)
        Me.LabelFactorBlock.TabIndex = 3
        Me.LabelFactorBlock.Text = "FactorBlock"
        '
        'PanelBlock
        '
        Me.PanelBlock.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBlock.Location = New System.Drawing.Point(6, 77)
        Me.PanelBlock.Name = "PanelBlock"
        Me.PanelBlock.Size = New System.Drawing.Size(593, 19)
        Me.PanelBlock.TabIndex = 2
        '
        'PanelOwner
        '
        Me.PanelOwner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelOwner.Location = New System.Drawing.Point(6, 39)
        Me.PanelOwner.Name = "PanelOwner"
        Me.PanelOwner.Size = New System.Drawing.Size(593, 19)
        Me.PanelOwner.TabIndex = 1
        '
        'LabelFactorOwner
        '
        Me.LabelFactorOwner.AutoSize = True
        Me.LabelFactorOwner.Location = New System.Drawing.Point(4, 24)
        Me.LabelFactorOwner.Name = "LabelFactorOwner"
        Me.LabelFactorOwner.Size = New System.Drawing.Size(70, 12)
        Me.LabelFactorOwner.TabIndex = 0
        Me.LabelFactorOwner.Text = "FactorOwner"
        '
        'ButtonInsert
        '
        Me.ButtonInsert.Location = New System.Drawing.Point(654, 673)
        Me.ButtonInsert.Name = "ButtonInsert"
        Me.ButtonInsert.Size = New System.Drawing.Size(75, 23)
        Me.ButtonInsert.TabIndex = 2
        Me.ButtonInsert.Text = "Insert"
        Me.ButtonInsert.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(735, 673)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.TabIndex = 3
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(816, 673)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 4
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'FormUserFactor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(903, 708)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonInsert)
        Me.Controls.Add(Me.GroupBoxFactor)
        Me.Controls.Add(Me.GroupBoxMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUserFactor"
        Me.Text = "FormUserFactor"
        Me.GroupBoxMenu.ResumeLayout(False)
        Me.GroupBoxMenu.PerformLayout()
        Me.GroupBoxFactor.ResumeLayout(False)
        Me.GroupBoxFactor.PerformLayout()
        Me.GroupBoxInputData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxMenu As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxMenuFactor As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxMenuBlock As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMenuBlock As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFactor As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonInsert As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents EditFactorName As System.Windows.Forms.TextBox
    Friend WithEvents LabelFactorName As System.Windows.Forms.Label
    Friend WithEvents LabelFactorBlock As System.Windows.Forms.Label
    Friend WithEvents PanelBlock As System.Windows.Forms.Label
    Friend WithEvents PanelOwner As System.Windows.Forms.Label
    Friend WithEvents LabelFactorOwner As System.Windows.Forms.Label
    Friend WithEvents GroupBoxInputData As System.Windows.Forms.GroupBox
    Friend WithEvents PanelInputData As System.Windows.Forms.Panel
    Friend WithEvents ButtonDragImage As System.Windows.Forms.Button
    Friend WithEvents EditDragImage As System.Windows.Forms.TextBox
    Friend WithEvents LabelDragImage As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectImage As System.Windows.Forms.Button
    Friend WithEvents EditSelectImage As System.Windows.Forms.TextBox
    Friend WithEvents LabelSelectImage As System.Windows.Forms.Label
    Friend WithEvents ButtonDefaultImage As System.Windows.Forms.Button
    Friend WithEvents EditDefaultImage As System.Windows.Forms.TextBox
    Friend WithEvents LabelDefaultImage As System.Windows.Forms.Label
    Friend WithEvents OpenDialogImageFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
