<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrameInputPattern
    Inherits System.Windows.Forms.UserControl

    'UserControl は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows Form デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
		Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
		Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 800.0R)
		Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(12.0R, 400.0R)
		Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
		Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
		Me.LabelDrivePattern = New System.Windows.Forms.Label()
		Me.ComboBoxPattern = New System.Windows.Forms.ComboBox()
		Me.LabelSigmoidalCurve = New System.Windows.Forms.Label()
		Me.ComboBoxSigmoidalCurve = New System.Windows.Forms.ComboBox()
		Me.LabelModulus = New System.Windows.Forms.Label()
		Me.EditModulus = New System.Windows.Forms.TextBox()
		Me.BtnAllClear = New System.Windows.Forms.Button()
		Me.PanelClient = New System.Windows.Forms.Panel()
		Me.ChartSpeed = New System.Windows.Forms.DataVisualization.Charting.Chart()
		Me.PanelGrid = New System.Windows.Forms.Panel()
		Me.PopupMenuGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.Cut1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.Copy1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ActionGridPasteRow = New System.Windows.Forms.ToolStripMenuItem()
		Me.N1ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
		Me.Insert1ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.Delete1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.PanelClient.SuspendLayout()
		CType(Me.ChartSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PopupMenuGrid.SuspendLayout()
		Me.SuspendLayout()
		'
		'LabelDrivePattern
		'
		Me.LabelDrivePattern.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelDrivePattern.Location = New System.Drawing.Point(4, 19)
		Me.LabelDrivePattern.Name = "LabelDrivePattern"
		Me.LabelDrivePattern.Size = New System.Drawing.Size(105, 15)
		Me.LabelDrivePattern.TabIndex = 0
		Me.LabelDrivePattern.Text = "Lavel DrivePattren string"
		Me.LabelDrivePattern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ComboBoxPattern
		'
		Me.ComboBoxPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBoxPattern.FormattingEnabled = True
		Me.ComboBoxPattern.Location = New System.Drawing.Point(110, 16)
		Me.ComboBoxPattern.Name = "ComboBoxPattern"
		Me.ComboBoxPattern.Size = New System.Drawing.Size(185, 20)
		Me.ComboBoxPattern.TabIndex = 1
		'
		'LabelSigmoidalCurve
		'
		Me.LabelSigmoidalCurve.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelSigmoidalCurve.Location = New System.Drawing.Point(298, 19)
		Me.LabelSigmoidalCurve.Name = "LabelSigmoidalCurve"
		Me.LabelSigmoidalCurve.Size = New System.Drawing.Size(120, 15)
		Me.LabelSigmoidalCurve.TabIndex = 2
		Me.LabelSigmoidalCurve.Text = "LabelSigmoidalCurve"
		Me.LabelSigmoidalCurve.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ComboBoxSigmoidalCurve
		'
		Me.ComboBoxSigmoidalCurve.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBoxSigmoidalCurve.FormattingEnabled = True
		Me.ComboBoxSigmoidalCurve.Location = New System.Drawing.Point(421, 16)
		Me.ComboBoxSigmoidalCurve.Name = "ComboBoxSigmoidalCurve"
		Me.ComboBoxSigmoidalCurve.Size = New System.Drawing.Size(160, 20)
		Me.ComboBoxSigmoidalCurve.TabIndex = 3
		'
		'LabelModulus
		'
		Me.LabelModulus.Location = New System.Drawing.Point(581, 19)
		Me.LabelModulus.Name = "LabelModulus"
		Me.LabelModulus.Size = New System.Drawing.Size(80, 15)
		Me.LabelModulus.TabIndex = 4
		Me.LabelModulus.Text = "LabelModulus"
		Me.LabelModulus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'EditModulus
		'
		Me.EditModulus.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.EditModulus.Location = New System.Drawing.Point(665, 16)
		Me.EditModulus.MaxLength = 5
		Me.EditModulus.Name = "EditModulus"
		Me.EditModulus.Size = New System.Drawing.Size(50, 19)
		Me.EditModulus.TabIndex = 5
		Me.EditModulus.Text = "EditModulus"
		'
		'BtnAllClear
		'
		Me.BtnAllClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnAllClear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnAllClear.Location = New System.Drawing.Point(716, 13)
		Me.BtnAllClear.Name = "BtnAllClear"
		Me.BtnAllClear.Size = New System.Drawing.Size(119, 25)
		Me.BtnAllClear.TabIndex = 6
		Me.BtnAllClear.Text = "ActionGridClearData"
		Me.BtnAllClear.UseVisualStyleBackColor = True
		'
		'PanelClient
		'
		Me.PanelClient.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PanelClient.BackColor = System.Drawing.SystemColors.Control
		Me.PanelClient.Controls.Add(Me.ChartSpeed)
		Me.PanelClient.Controls.Add(Me.PanelGrid)
		Me.PanelClient.ForeColor = System.Drawing.Color.Black
		Me.PanelClient.Location = New System.Drawing.Point(0, 42)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Size = New System.Drawing.Size(835, 423)
		Me.PanelClient.TabIndex = 7
		'
		'ChartSpeed
		'
		Me.ChartSpeed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ChartSpeed.BackColor = System.Drawing.SystemColors.Control
		Me.ChartSpeed.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.Center
		Me.ChartSpeed.BackImageTransparentColor = System.Drawing.SystemColors.Control
		Me.ChartSpeed.BackSecondaryColor = System.Drawing.SystemColors.Control
		Me.ChartSpeed.BorderSkin.BorderColor = System.Drawing.Color.Red
		Me.ChartSpeed.BorderSkin.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
		Me.ChartSpeed.BorderSkin.PageColor = System.Drawing.SystemColors.Control
		ChartArea1.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
		ChartArea1.AxisX.LabelAutoFitMaxFontSize = 8
		ChartArea1.AxisX.LabelStyle.Format = "#,##0.###"
		ChartArea1.AxisX.LineWidth = 2
		ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.SystemColors.ControlDark
		ChartArea1.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
		ChartArea1.AxisX.Minimum = 0.0R
		ChartArea1.AxisX.MinorTickMark.Enabled = True
		ChartArea1.AxisX.MinorTickMark.LineColor = System.Drawing.SystemColors.ControlDark
		ChartArea1.AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
		ChartArea1.AxisY.LabelAutoFitMaxFontSize = 8
		ChartArea1.AxisY.LabelStyle.Format = "#,##0.###"
		ChartArea1.AxisY.LineWidth = 2
		ChartArea1.AxisY.MajorGrid.Interval = 0.0R
		ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.SystemColors.ControlDark
		ChartArea1.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
		ChartArea1.BackColor = System.Drawing.SystemColors.Control
		ChartArea1.Name = "Chart"
		Me.ChartSpeed.ChartAreas.Add(ChartArea1)
		Me.ChartSpeed.Location = New System.Drawing.Point(0, 194)
		Me.ChartSpeed.Name = "ChartSpeed"
		Series1.ChartArea = "Chart"
		Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
		Series1.Color = System.Drawing.Color.LightGray
		Series1.MarkerBorderColor = System.Drawing.SystemColors.Control
		Series1.Name = "Series0"
		DataPoint1.MarkerBorderColor = System.Drawing.SystemColors.ButtonShadow
		DataPoint2.MarkerBorderColor = System.Drawing.SystemColors.ButtonShadow
		Series1.Points.Add(DataPoint1)
		Series1.Points.Add(DataPoint2)
		Series2.BackImageTransparentColor = System.Drawing.SystemColors.Control
		Series2.BackSecondaryColor = System.Drawing.SystemColors.Control
		Series2.ChartArea = "Chart"
		Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
		Series2.Color = System.Drawing.Color.Red
		Series2.LabelBackColor = System.Drawing.Color.Gray
		Series2.Name = "Series1"
		Series2.ShadowColor = System.Drawing.Color.Transparent
		Me.ChartSpeed.Series.Add(Series1)
		Me.ChartSpeed.Series.Add(Series2)
		Me.ChartSpeed.Size = New System.Drawing.Size(840, 240)
		Me.ChartSpeed.TabIndex = 1
		Title1.ForeColor = System.Drawing.Color.Blue
		Title1.Name = "Title1"
		Title1.Text = "DrivePattern"
		Me.ChartSpeed.Titles.Add(Title1)
		'
		'PanelGrid
		'
		Me.PanelGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PanelGrid.BackColor = System.Drawing.SystemColors.Control
		Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
		Me.PanelGrid.Name = "PanelGrid"
		Me.PanelGrid.Size = New System.Drawing.Size(840, 194)
		Me.PanelGrid.TabIndex = 0
		'
		'PopupMenuGrid
		'
		Me.PopupMenuGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cut1ToolStripMenuItem, Me.Copy1ToolStripMenuItem, Me.ActionGridPasteRow, Me.N1ToolStripSeparator, Me.Insert1ToolStripMenuItem1, Me.Delete1ToolStripMenuItem})
		Me.PopupMenuGrid.Name = "ContextMenuGrid"
		Me.PopupMenuGrid.Size = New System.Drawing.Size(104, 120)
		'
		'Cut1ToolStripMenuItem
		'
		Me.Cut1ToolStripMenuItem.Name = "Cut1ToolStripMenuItem"
		Me.Cut1ToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
		Me.Cut1ToolStripMenuItem.Text = "Cut"
		'
		'Copy1ToolStripMenuItem
		'
		Me.Copy1ToolStripMenuItem.Name = "Copy1ToolStripMenuItem"
		Me.Copy1ToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
		Me.Copy1ToolStripMenuItem.Text = "Copy"
		'
		'ActionGridPasteRow
		'
		Me.ActionGridPasteRow.Name = "ActionGridPasteRow"
		Me.ActionGridPasteRow.Size = New System.Drawing.Size(103, 22)
		Me.ActionGridPasteRow.Text = "Paste"
		'
		'N1ToolStripSeparator
		'
		Me.N1ToolStripSeparator.Name = "N1ToolStripSeparator"
		Me.N1ToolStripSeparator.Size = New System.Drawing.Size(100, 6)
		'
		'Insert1ToolStripMenuItem1
		'
		Me.Insert1ToolStripMenuItem1.Name = "Insert1ToolStripMenuItem1"
		Me.Insert1ToolStripMenuItem1.Size = New System.Drawing.Size(103, 22)
		Me.Insert1ToolStripMenuItem1.Text = "Insert"
		'
		'Delete1ToolStripMenuItem
		'
		Me.Delete1ToolStripMenuItem.Name = "Delete1ToolStripMenuItem"
		Me.Delete1ToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
		Me.Delete1ToolStripMenuItem.Text = "Delete"
		'
		'FrameInputPattern
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.BtnAllClear)
		Me.Controls.Add(Me.EditModulus)
		Me.Controls.Add(Me.LabelModulus)
		Me.Controls.Add(Me.ComboBoxSigmoidalCurve)
		Me.Controls.Add(Me.LabelSigmoidalCurve)
		Me.Controls.Add(Me.ComboBoxPattern)
		Me.Controls.Add(Me.LabelDrivePattern)
		Me.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Name = "FrameInputPattern"
		Me.Size = New System.Drawing.Size(838, 468)
		Me.PanelClient.ResumeLayout(False)
		CType(Me.ChartSpeed, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PopupMenuGrid.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents LabelDrivePattern As System.Windows.Forms.Label
	Friend WithEvents ComboBoxPattern As System.Windows.Forms.ComboBox
	Friend WithEvents LabelSigmoidalCurve As System.Windows.Forms.Label
	Friend WithEvents ComboBoxSigmoidalCurve As System.Windows.Forms.ComboBox
	Friend WithEvents LabelModulus As System.Windows.Forms.Label
	Friend WithEvents EditModulus As System.Windows.Forms.TextBox
	Friend WithEvents BtnAllClear As System.Windows.Forms.Button
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	Friend WithEvents PanelGrid As System.Windows.Forms.Panel
	Friend WithEvents PopupMenuGrid As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents Cut1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Copy1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActionGridPasteRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents N1ToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Insert1ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartSpeed As System.Windows.Forms.DataVisualization.Charting.Chart

End Class
