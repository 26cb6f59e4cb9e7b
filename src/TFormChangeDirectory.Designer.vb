<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFormChangeDirectory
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBoxDirSaveFile = New System.Windows.Forms.TextBox()
        Me.LabelDirSaveFile = New System.Windows.Forms.Label()
        Me.ButtonDirSaveFile = New System.Windows.Forms.Button()
        Me.ButtonDirUserFactorFile = New System.Windows.Forms.Button()
        Me.LabelDirUserFactorFile = New System.Windows.Forms.Label()
        Me.TextBoxDirUserFactorFile = New System.Windows.Forms.TextBox()
        Me.ButtonDirUserFactorImage = New System.Windows.Forms.Button()
        Me.LabelDirUserFactorImage = New System.Windows.Forms.Label()
        Me.TextBoxDirUserFactorImage = New System.Windows.Forms.TextBox()
        Me.ButtonDirPARTdataManager = New System.Windows.Forms.Button()
        Me.LabelDirPARTdataManager = New System.Windows.Forms.Label()
        Me.TextBoxDirPARTdataManager = New System.Windows.Forms.TextBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.FolderBrowserDialogPARTdataManager = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'TextBoxDirSaveFile
        '
        Me.TextBoxDirSaveFile.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDirSaveFile.Location = New System.Drawing.Point(12, 28)
        Me.TextBoxDirSaveFile.Name = "TextBoxDirSaveFile"
        Me.TextBoxDirSaveFile.Size = New System.Drawing.Size(593, 21)
        Me.TextBoxDirSaveFile.TabIndex = 0
        '
        'LabelDirSaveFile
        '
        Me.LabelDirSaveFile.AutoSize = True
        Me.LabelDirSaveFile.Location = New System.Drawing.Point(10, 12)
        Me.LabelDirSaveFile.Name = "LabelDirSaveFile"
        Me.LabelDirSaveFile.Size = New System.Drawing.Size(64, 12)
        Me.LabelDirSaveFile.TabIndex = 1
        Me.LabelDirSaveFile.Text = "DirSaveFile"
        '
        'ButtonDirSaveFile
        '
        Me.ButtonDirSaveFile.Location = New System.Drawing.Point(611, 27)
        Me.ButtonDirSaveFile.Name = "ButtonDirSaveFile"
        Me.ButtonDirSaveFile.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDirSaveFile.TabIndex = 2
        Me.ButtonDirSaveFile.Text = "DirSaveFile"
        Me.ButtonDirSaveFile.UseVisualStyleBackColor = True
        '
        'ButtonDirUserFactorFile
        '
        Me.ButtonDirUserFactorFile.Location = New System.Drawing.Point(611, 78)
        Me.ButtonDirUserFactorFile.Name = "ButtonDirUserFactorFile"
        Me.ButtonDirUserFactorFile.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDirUserFactorFile.TabIndex = 5
        Me.ButtonDirUserFactorFile.Text = "DirUserFactorFile"
        Me.ButtonDirUserFactorFile.UseVisualStyleBackColor = True
        '
        'LabelDirUserFactorFile
        '
        Me.LabelDirUserFactorFile.AutoSize = True
        Me.LabelDirUserFactorFile.Location = New System.Drawing.Point(10, 63)
        Me.LabelDirUserFactorFile.Name = "LabelDirUserFactorFile"
        Me.LabelDirUserFactorFile.Size = New System.Drawing.Size(96, 12)
        Me.LabelDirUserFactorFile.TabIndex = 4
        Me.LabelDirUserFactorFile.Text = "DirUserFactorFile"
        '
        'TextBoxDirUserFactorFile
        '
        Me.TextBoxDirUserFactorFile.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDirUserFactorFile.Location = New System.Drawing.Point(12, 79)
        Me.TextBoxDirUserFactorFile.Name = "TextBoxDirUserFactorFile"
        Me.TextBoxDirUserFactorFile.Size = New System.Drawing.Size(593, 21)
        Me.TextBoxDirUserFactorFile.TabIndex = 3
        '
        'ButtonDirUserFactorImage
        '
        Me.ButtonDirUserFactorImage.Location = New System.Drawing.Point(611, 129)
        Me.ButtonDirUserFactorImage.Name = "ButtonDirUserFactorImage"
        Me.ButtonDirUserFactorImage.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDirUserFactorImage.TabIndex = 8
        Me.ButtonDirUserFactorImage.Text = "DirUserFactorImage"
        Me.ButtonDirUserFactorImage.UseVisualStyleBackColor = True
        '
        'LabelDirUserFactorImage
        '
        Me.LabelDirUserFactorImage.AutoSize = True
        Me.LabelDirUserFactorImage.Location = New System.Drawing.Point(10, 115)
        Me.LabelDirUserFactorImage.Name = "LabelDirUserFactorImage"
        Me.LabelDirUserFactorImage.Size = New System.Drawing.Size(107, 12)
        Me.LabelDirUserFactorImage.TabIndex = 7
        Me.LabelDirUserFactorImage.Text = "DirUserFactorImage"
        '
        'TextBoxDirUserFactorImage
        '
        Me.TextBoxDirUserFactorImage.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDirUserFactorImage.Location = New System.Drawing.Point(12, 130)
        Me.TextBoxDirUserFactorImage.Name = "TextBoxDirUserFactorImage"
        Me.TextBoxDirUserFactorImage.Size = New System.Drawing.Size(593, 21)
        Me.TextBoxDirUserFactorImage.TabIndex = 6
        '
        'ButtonDirPARTdataManager
        '
        Me.ButtonDirPARTdataManager.Location = New System.Drawing.Point(611, 179)
        Me.ButtonDirPARTdataManager.Name = "ButtonDirPARTdataManager"
        Me.ButtonDirPARTdataManager.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDirPARTdataManager.TabIndex = 11
        Me.ButtonDirPARTdataManager.Text = "DirUserFactorImage"
        Me.ButtonDirPARTdataManager.UseVisualStyleBackColor = True
        Me.ButtonDirPARTdataManager.Visible = False
        '
        'LabelDirPARTdataManager
        '
        Me.LabelDirPARTdataManager.AutoSize = True
        Me.LabelDirPARTdataManager.Location = New System.Drawing.Point(10, 165)
        Me.LabelDirPARTdataManager.Name = "LabelDirPARTdataManager"
        Me.LabelDirPARTdataManager.Size = New System.Drawing.Size(115, 12)
        Me.LabelDirPARTdataManager.TabIndex = 10
        Me.LabelDirPARTdataManager.Text = "DirPARTdataManager"
        Me.LabelDirPARTdataManager.Visible = False
        '
        'TextBoxDirPARTdataManager
        '
        Me.TextBoxDirPARTdataManager.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDirPARTdataManager.Location = New System.Drawing.Point(12, 180)
        Me.TextBoxDirPARTdataManager.Name = "TextBoxDirPARTdataManager"
        Me.TextBoxDirPARTdataManager.Size = New System.Drawing.Size(593, 21)
        Me.TextBoxDirPARTdataManager.TabIndex = 9
        Me.TextBoxDirPARTdataManager.Visible = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(512, 238)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 12
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(611, 238)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 13
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'OpenFolderDialog
        '
        Me.OpenFolderDialog.ShowNewFolderButton = False
        '
        'TFormChangeDirectory
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(705, 289)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonDirPARTdataManager)
        Me.Controls.Add(Me.LabelDirPARTdataManager)
        Me.Controls.Add(Me.TextBoxDirPARTdataManager)
        Me.Controls.Add(Me.ButtonDirUserFactorImage)
        Me.Controls.Add(Me.LabelDirUserFactorImage)
        Me.Controls.Add(Me.TextBoxDirUserFactorImage)
        Me.Controls.Add(Me.ButtonDirUserFactorFile)
        Me.Controls.Add(Me.LabelDirUserFactorFile)
        Me.Controls.Add(Me.TextBoxDirUserFactorFile)
        Me.Controls.Add(Me.ButtonDirSaveFile)
        Me.Controls.Add(Me.LabelDirSaveFile)
        Me.Controls.Add(Me.TextBoxDirSaveFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFormChangeDirectory"
        Me.Text = "FormChangeDirectory"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxDirSaveFile As System.Windows.Forms.TextBox
    Friend WithEvents LabelDirSaveFile As System.Windows.Forms.Label
    Friend WithEvents ButtonDirSaveFile As System.Windows.Forms.Button
    Friend WithEvents ButtonDirUserFactorFile As System.Windows.Forms.Button
    Friend WithEvents LabelDirUserFactorFile As System.Windows.Forms.Label
    Friend WithEvents TextBoxDirUserFactorFile As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDirUserFactorImage As System.Windows.Forms.Button
    Friend WithEvents LabelDirUserFactorImage As System.Windows.Forms.Label
    Friend WithEvents TextBoxDirUserFactorImage As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDirPARTdataManager As System.Windows.Forms.Button
    Friend WithEvents LabelDirPARTdataManager As System.Windows.Forms.Label
    Friend WithEvents TextBoxDirPARTdataManager As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialogPARTdataManager As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFolderDialog As System.Windows.Forms.FolderBrowserDialog
End Class
