<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrameChoiceFactor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControlBlock = New System.Windows.Forms.TabControl
        Me.TabPageMaster = New System.Windows.Forms.TabPage
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ImageListPage = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelChiceBlock = New System.Windows.Forms.Label
        Me.PanelChoicedFactor = New System.Windows.Forms.Panel
        Me.PopupMenuChoicedGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PopupMenuChoicedGridOnDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupMenuChoicedGridOnCut = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupMenuChoicedGridOnCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupMenuChoicedGridOnPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelFactorProperty = New System.Windows.Forms.Panel
        Me.LabelChiceFactor = New System.Windows.Forms.Label
        Me.TabControlBlock.SuspendLayout()
        Me.TabPageMaster.SuspendLayout()
        Me.PopupMenuChoicedGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlBlock
        '
        Me.TabControlBlock.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControlBlock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControlBlock.Controls.Add(Me.TabPageMaster)
        Me.TabControlBlock.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControlBlock.ItemSize = New System.Drawing.Size(60, 18)
        Me.TabControlBlock.Location = New System.Drawing.Point(3, 25)
        Me.TabControlBlock.Multiline = True
        Me.TabControlBlock.Name = "TabControlBlock"
        Me.TabControlBlock.SelectedIndex = 0
        Me.TabControlBlock.Size = New System.Drawing.Size(149, 423)
        Me.TabControlBlock.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControlBlock.TabIndex = 0
        '
        'TabPageMaster
        '
        Me.TabPageMaster.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabPageMaster.Controls.Add(Me.ListBox1)
        Me.TabPageMaster.Location = New System.Drawing.Point(22, 4)
        Me.TabPageMaster.Name = "TabPageMaster"
        Me.TabPageMaster.Size = New System.Drawing.Size(123, 415)
        Me.TabPageMaster.TabIndex = 0
        Me.TabPageMaster.Text = "あいうえお"
        Me.TabPageMaster.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(0, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(123, 415)
        Me.ListBox1.TabIndex = 2
        '
        'ImageListPage
        '
        Me.ImageListPage.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageListPage.ImageSize = New System.Drawing.Size(16, 60)
        Me.ImageListPage.TransparentColor = System.Drawing.Color.Transparent
        '
        'LabelChiceBlock
        '
        Me.LabelChiceBlock.AutoSize = True
        Me.LabelChiceBlock.Location = New System.Drawing.Point(21, 10)
        Me.LabelChiceBlock.Name = "LabelChiceBlock"
        Me.LabelChiceBlock.Size = New System.Drawing.Size(67, 12)
        Me.LabelChiceBlock.TabIndex = 1
        Me.LabelChiceBlock.Text = "ChiceFactor"
        '
        'PanelChoicedFactor
        '
        Me.PanelChoicedFactor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelChoicedFactor.BackColor = System.Drawing.Color.Transparent
        Me.PanelChoicedFactor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelChoicedFactor.Location = New System.Drawing.Point(158, 25)
        Me.PanelChoicedFactor.Name = "PanelChoicedFactor"
        Me.PanelChoicedFactor.Size = New System.Drawing.Size(486, 131)
        Me.PanelChoicedFactor.TabIndex = 2
        '
        'PopupMenuChoicedGrid
        '
        Me.PopupMenuChoicedGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuChoicedGridOnDelete, Me.PopupMenuChoicedGridOnCut, Me.PopupMenuChoicedGridOnCopy, Me.PopupMenuChoicedGridOnPaste})
        Me.PopupMenuChoicedGrid.Name = "ContextMenuStrip"
        Me.PopupMenuChoicedGrid.Size = New System.Drawing.Size(104, 92)
        '
        'PopupMenuChoicedGridOnDelete
        '
        Me.PopupMenuChoicedGridOnDelete.Name = "PopupMenuChoicedGridOnDelete"
        Me.PopupMenuChoicedGridOnDelete.Size = New System.Drawing.Size(103, 22)
        Me.PopupMenuChoicedGridOnDelete.Text = "Delete"
        '
        'PopupMenuChoicedGridOnCut
        '
        Me.PopupMenuChoicedGridOnCut.Name = "PopupMenuChoicedGridOnCut"
        Me.PopupMenuChoicedGridOnCut.Size = New System.Drawing.Size(103, 22)
        Me.PopupMenuChoicedGridOnCut.Text = "Cut"
        '
        'PopupMenuChoicedGridOnCopy
        '
        Me.PopupMenuChoicedGridOnCopy.Name = "PopupMenuChoicedGridOnCopy"
        Me.PopupMenuChoicedGridOnCopy.Size = New System.Drawing.Size(103, 22)
        Me.PopupMenuChoicedGridOnCopy.Text = "Copy"
        '
        'PopupMenuChoicedGridOnPaste
        '
        Me.PopupMenuChoicedGridOnPaste.Name = "PopupMenuChoicedGridOnPaste"
        Me.PopupMenuChoicedGridOnPaste.Size = New System.Drawing.Size(103, 22)
        Me.PopupMenuChoicedGridOnPaste.Text = "Paste"
        '
        'PanelFactorProperty
        '
        Me.PanelFactorProperty.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelFactorProperty.BackColor = System.Drawing.Color.Transparent
        Me.PanelFactorProperty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelFactorProperty.Location = New System.Drawing.Point(158, 162)
        Me.PanelFactorProperty.Name = "PanelFactorProperty"
        Me.PanelFactorProperty.Size = New System.Drawing.Size(486, 286)
        Me.PanelFactorProperty.TabIndex = 3
        '
        'LabelChiceFactor
        '
        Me.LabelChiceFactor.AutoSize = True
        Me.LabelChiceFactor.Location = New System.Drawing.Point(166, 10)
        Me.LabelChiceFactor.Name = "LabelChiceFactor"
        Me.LabelChiceFactor.Size = New System.Drawing.Size(94, 12)
        Me.LabelChiceFactor.TabIndex = 4
        Me.LabelChiceFactor.Text = "LabelChiceFactor"
        '
        'FrameChoiceFactor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.LabelChiceFactor)
        Me.Controls.Add(Me.PanelFactorProperty)
        Me.Controls.Add(Me.PanelChoicedFactor)
        Me.Controls.Add(Me.LabelChiceBlock)
        Me.Controls.Add(Me.TabControlBlock)
        Me.Name = "FrameChoiceFactor"
        Me.Size = New System.Drawing.Size(647, 451)
        Me.TabControlBlock.ResumeLayout(False)
        Me.TabPageMaster.ResumeLayout(False)
        Me.PopupMenuChoicedGrid.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControlBlock As System.Windows.Forms.TabControl
    Friend WithEvents LabelChiceBlock As System.Windows.Forms.Label
    Friend WithEvents PanelChoicedFactor As System.Windows.Forms.Panel
    Friend WithEvents PanelFactorProperty As System.Windows.Forms.Panel
    Friend WithEvents LabelChiceFactor As System.Windows.Forms.Label
    Friend WithEvents PopupMenuChoicedGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PopupMenuChoicedGridOnDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuChoicedGridOnCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuChoicedGridOnCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuChoicedGridOnPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageListPage As System.Windows.Forms.ImageList
    Friend WithEvents TabPageMaster As System.Windows.Forms.TabPage
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

End Class
