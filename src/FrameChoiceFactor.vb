' Shows one tab per block from the block manager, each holding a block grid, beside a
' chosen-factor grid and a property grid. Factors are added by double-clicking or dragging from a
' block grid, removed by dragging back onto a block grid or through the context menu, and
' reordered by dragging within the chosen grid. Handlers share drag state through the FIsDragging
' fields and mouseDownPoint, and InitializeDragFactors resets it after each gesture. Initialize
' reads through the object given to the Query property and wires every handler. ChangeEnabled
' later rewires them, and each change is reported to FormMain.
Option Compare Text

Imports System.Runtime.InteropServices

Imports Block
Imports CalcDischarge
Imports Elvira.ChoiceFactorGrid
Imports Measure
Imports UnitErrorMessage
Imports Elvira.UnitFormDebug

Public Class FrameChoiceFactor
    ''' <summary>
    ''' Set only by the Query property. Initialize passes it to the block, material and measure
    ''' managers, the chosen grid and the property grid, and uses it for the caption lookup.
    ''' </summary>
    Private _Query As TADOQuery

    ''' <summary>
    ''' Filled by Initialize. Its block list decides the tabs, and the chosen grid is given it too.
    ''' </summary>
    Private FBlockManager As TBlockManager

    ''' <summary>
    ''' Holds one panel per block, added in the same order as the tab pages, so GetBlockPanel can
    ''' index it with the tab control's SelectedIndex.
    ''' </summary>
    Private FBlockPanelList As List(Of TBlockPanel)
    ''' <summary>
    ''' Created hidden, parented to the property grid and handed to it with SetComboBox.
    ''' ChangeEnabled enables and disables it along with the property grid.
    ''' </summary>
    Private FComboBoxProperty As TComboBoxProperty

    Private FTabCaptionList As List(Of String)

    '
    'ドラック＆ドロップ機能に使用するメンバー
    '
    Private FIsDraggingRowIndex As Integer = -1
    ''' <summary>
    ''' A value of -1 means no source cell. ChoicedGridOnMouseMove starts a drag only when the
    ''' column is at least 1 and the row is at least 0.
    ''' </summary>
    Private FIsDraggingColumnIndex As Integer = -1
    ''' <summary>
    ''' Empty means no left press is waiting to become a drag. Both MouseMove handlers act only
    ''' while it is set, and they clear it once the pointer leaves the drag rectangle.
    ''' </summary>
    Private mouseDownPoint As Point = System.Drawing.Point.Empty
    Private FIsDraggingChoicedFactorGrid As TChoicedFactorGrid
    Private FIsDraggingBlockGrid As TBlockGrid
    ''' <summary>
    ''' The factor picked up when the drag began. Removal by drop and reorder by drop both read it
    ''' instead of the grid's current selection.
    ''' </summary>
    Private FIsDraggingFactor As TFactor = Nothing

    '左ボタン
    Private FLeftMouseDown As Boolean
    ' The disabled chain grid's MouseDown handler, kept so that RemoveHandler finds it: the function
    ' needs a relaxed conversion, and an AddressOf of its own makes a new delegate each time.
    Private FDisableGridMouseDown As MouseEventHandler = AddressOf Me.ChoicedDisableGridOnMouseDown

    ''' <summary>
    ''' Action code for the Win32 SystemParametersInfo call in Initialize. The next two are its
    ''' standard fWinIni flag bits.
    ''' </summary>
    Const SPI_SETKEYBOARDCUES = 4107
    Const SPIF_UPDATEINIFILE = 1
    Const SPIF_SENDWININICHANGE = 2

    '
    'TabPage初期化
    '
    Private TabPage() As TabPage
    Private ListBox() As ListBox

    '
    'DoubleClickのためのメンバー
    '
    Private doubleClickRectangle As New Rectangle
    ''' <summary>
    ''' Milliseconds added up by doubleClickTimer_Tick, compared against doubleClickInterval, which
    ''' is the system double-click time.
    ''' </summary>
    Private doubleClickTime As Int32 = 0
    Private WithEvents doubleClickTimer As New Timer
    Private doubleClickInterval As Int32 = SystemInformation.DoubleClickTime

    ''' <summary>
    ''' Created in Initialize, so it is Nothing until that runs. Every handler and public method
    ''' here that touches the chosen grid goes through it.
    ''' </summary>
    Public FChoicedFactorPanel As TChoicedFactorPanel
    ''' <summary>
    ''' Shows whatever factor was last passed to SetFactor. It is cleared to Nothing when a factor
    ''' is removed or the status is reloaded.
    ''' </summary>
    Public FPropertyGrid As TPopertyGrid

    ''' <summary>
    ''' Owner-draws each tab. In English the tab image is painted, since Initialize leaves the
    ''' caption empty there. In Japanese the page colour is filled first. The caption is then drawn
    ''' turned a quarter, bold in the page font when selected, otherwise in the user-language font
    ''' at 12 pixels.
    ''' </summary>
    Private Sub TabControlBlock_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControlBlock.DrawItem
        Dim tc As TabControl
        Dim tp As TabPage
        Dim cap As String
        Dim brush As Drawing.Brush
        Dim font As Font
        Dim fontname As String
        Dim sf As Drawing.StringFormat

        tc = CType(sender, TabControl)
        tp = tc.TabPages(e.Index)

        cap = tp.Text

        sf = New Drawing.StringFormat()
        sf.LineAlignment = Drawing.StringAlignment.Center
        sf.Alignment = Drawing.StringAlignment.Center
        ' NoWrap keeps the caption on one line, cut at the tab's end when too long (LineLimit drew
        ' nothing where a CJK font's line is taller than the tab is wide). Text runs vertically
        ' because the tabs sit on the left.
        sf.FormatFlags = sf.FormatFlags Or (Drawing.StringFormatFlags.NoWrap)

        If Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
            ' The image is taken by tab index. Initialize adds one image per block, in the same
            ' order as it adds the tab pages.
            Dim image As Image = Me.ImageListPage.Images.Item(e.Index)

            e.Graphics.DrawImage(image, e.Bounds)

            image.Dispose()

        ElseIf Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultJapanese Then
            Dim bBrush As New Drawing.SolidBrush(tp.BackColor)
            e.Graphics.FillRectangle(bBrush, e.Bounds)
            bBrush.Dispose()
        End If

        brush = New Drawing.SolidBrush(tp.ForeColor)

        fontname = Utility.TUserLanguage.FontName

        'currentTabPage is selected?
        If Me.TabControlBlock.SelectedIndex = e.Index Then
            font = New Drawing.Font(tp.Font.FontFamily, tp.Font.Size, Drawing.FontStyle.Bold)
        Else
            font = New Drawing.Font(fontname, 12, Drawing.GraphicsUnit.Pixel)
        End If

        ''
        ''string set.
        ''
        ' Turned a quarter clockwise, as the DirectionVertical flag lays it out (Mono draws nothing
        ' with that flag).
        e.Graphics.TranslateTransform(e.Bounds.Right, e.Bounds.Top)
        ' Once the origin is at the tab's top-right corner, a 90-degree turn makes the x axis run
        ' down the tab and the y axis run to the left.
        e.Graphics.RotateTransform(90)
        ' Width and height swap in the rotated space. A tab 24 pixels wide and 100 tall gives a
        ' 100 by 24 layout box, so the line runs down the tab's length.
        e.Graphics.DrawString(cap, font, brush, New Drawing.RectangleF(0, 0, e.Bounds.Height, e.Bounds.Width), sf)
        e.Graphics.ResetTransform()
        brush.Dispose()

    End Sub

    ''' <summary>
    ''' Each tick adds the timer's interval. With a 100 ms tick and a 500 ms double-click time, the
    ''' total reaches 600 on the sixth tick, which stops the timer and resets the count.
    ''' </summary>
    Private Sub doubleClickTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles doubleClickTimer.Tick
        doubleClickTime += doubleClickTimer.Interval

        If (doubleClickTime > Me.doubleClickInterval) Then
            Me.doubleClickTimer.Stop()
            Me.doubleClickTime = 0
        End If
    End Sub

    ''' <summary>
    ''' Puts every drag field back to its "no drag" value. It runs after mouse-ups, drops and
    ''' cancels, so a later drop cannot act on a stale source grid, cell or factor.
    ''' </summary>
    Private Sub InitializeDragFactors()
        Me.mouseDownPoint = System.Drawing.Point.Empty
        Me.FIsDraggingFactor = Nothing
        Me.FIsDraggingColumnIndex = -1
        Me.FIsDraggingRowIndex = -1
        Me.FIsDraggingBlockGrid = Nothing
        Me.FIsDraggingChoicedFactorGrid = Nothing
    End Sub

    ''' <summary>
    ''' Removes the factor in the current cell's column of the chosen grid. RemoeFactor then clears
    ''' the property grid, updates the verticality count, disposes the factor and reports the
    ''' change.
    ''' </summary>
    Private Sub PopupMenuChoicedGridOnDeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles PopupMenuChoicedGridOnDelete.Click
        Dim Factor As TFactor
        ' A refused removal throws with NOT_REMOVE_FACTOR's text, shown here as BtnRemoveFactorClick
        ' does (left unhandled, Mono's application framework closes the program).
        Try
            Factor = Me.FChoicedFactorPanel.Grid.RemoveFactor(Me.FChoicedFactorPanel.Grid.CurrentCell.ColumnIndex)
            Me.RemoeFactor(Factor)
        Catch ex As Exception
            TrMessageDlg.MessageDlgEx(ex.Message, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxButtons.OK, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Copies before removing, so the factor is still offered to Paste. When IsRemovableFactor
    ''' returns anything other than ERROR_NONE, the cut does nothing more than a copy.
    ''' </summary>
    Private Sub PopupMenuChoicedGridOnCutClick(ByVal sender As Object, ByVal e As EventArgs) Handles PopupMenuChoicedGridOnCut.Click
        With Me.FChoicedFactorPanel.Grid

            .CopyFactor()

            If .IsRemovableFactor(.CurrentCell.ColumnIndex) = TErrorEnum.ERROR_NONE Then
                Dim Factor As TFactor
                Factor = .RemoveFactor(.CurrentCell.ColumnIndex)

                Me.RemoeFactor(Factor)
            End If
        End With
    End Sub

    Private Sub PopupMenuChoicedGridOnCopyClick(ByVal sender As Object, ByVal e As EventArgs) Handles PopupMenuChoicedGridOnCopy.Click
        Me.FChoicedFactorPanel.Grid.CopyFactor()
    End Sub

    ''' <summary>
    ''' Pastes a clone, so the same copied factor can be pasted again. Nothing happens when nothing
    ''' was copied or the grid will not attach it.
    ''' </summary>
    Private Sub PopupMenuChoicedGridOnPasteClick(ByVal sender As Object, ByVal e As EventArgs) Handles PopupMenuChoicedGridOnPaste.Click
        Dim Factor As TFactor
        With Me.FChoicedFactorPanel.Grid
            Factor = .CopiedFactor

            If Not IsNothing(Factor) AndAlso .IsAttachable(Factor) Then
                Factor = Factor.Clone
                ' FormMain is notified only when the grid accepts the insertion.
                If .InsertFactor(Factor) Then
                    Me.FPropertyGrid.SetFactor(Factor)
                    FormMain.ChangeAdjudicationData()
                    If Factor.Verticality Then FormMain.AddVerticalityFactor()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' True wires drag, drop, mouse and double-click handling on both kinds of grid and restores
    ''' the context menu. False removes those handlers and the menu and leaves only
    ''' FDisableGridMouseDown. That handler selects the clicked cell and shows its factor, so
    ''' factors can be inspected but not moved.
    ''' </summary>
    Private Sub ChangeEnabled(ByVal Enabled As Boolean)
        Me.FPropertyGrid.Enabled = Enabled
        Me.FComboBoxProperty.Enabled = Enabled

        Dim BlockPanel As TBlockPanel

        If Enabled Then
            ' DragDrop is taken off before it is added, so enabling twice leaves a single drop
            ' handler.
            RemoveHandler Me.FChoicedFactorPanel.Grid.DragDrop, AddressOf Me.ChoicedGridOnDragDrop

            AddHandler Me.FChoicedFactorPanel.Grid.DragOver, AddressOf ChoicedGridOnDragOver
            AddHandler Me.FChoicedFactorPanel.Grid.DragDrop, AddressOf Me.ChoicedGridOnDragDrop
            ' Both possible MouseDown handlers are removed first, so exactly one from this class
            ' stays attached whichever mode came before.
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseDown, AddressOf Me.ChoicedGridOnMouseDown
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseDown, FDisableGridMouseDown
            AddHandler Me.FChoicedFactorPanel.Grid.MouseDown, AddressOf Me.ChoicedGridOnMouseDown
            AddHandler Me.FChoicedFactorPanel.Grid.QueryContinueDrag, AddressOf Me.ChoicedGridQueryContinueDrag
            AddHandler Me.FChoicedFactorPanel.Grid.MouseUp, AddressOf Me.ChoicedGridMouseUp
            AddHandler Me.FChoicedFactorPanel.Grid.MouseMove, AddressOf Me.ChoicedGridOnMouseMove
            Me.FChoicedFactorPanel.Grid.ContextMenuStrip = Me.PopupMenuChoicedGrid

            '
            'BlockGrid
            '
            For i As Integer = 0 To Me.FBlockPanelList.Count - 1
                BlockPanel = Me.FBlockPanelList.Item(i)
                ' Removing before adding keeps double-click and drop attached once per block grid.
                RemoveHandler BlockPanel.Grid.MouseDoubleClick, AddressOf Me.BlockGridMouseDoubleClick
                RemoveHandler BlockPanel.Grid.DragDrop, AddressOf Me.BlockGridOnDragDrop

                AddHandler BlockPanel.Grid.MouseDown, AddressOf Me.BlockGridOnMouseDown
                AddHandler BlockPanel.Grid.DragOver, AddressOf Me.BlockGridOnDragOver
                AddHandler BlockPanel.Grid.DragDrop, AddressOf Me.BlockGridOnDragDrop
                AddHandler BlockPanel.Grid.MouseUp, AddressOf Me.BlockGridMouseUp
                AddHandler BlockPanel.Grid.MouseDoubleClick, AddressOf Me.BlockGridMouseDoubleClick
                AddHandler BlockPanel.Grid.MouseMove, AddressOf Me.BlockGridOnMouseMove
            Next
        Else
            RemoveHandler Me.FChoicedFactorPanel.Grid.DragOver, AddressOf ChoicedGridOnDragOver
            RemoveHandler Me.FChoicedFactorPanel.Grid.DragDrop, AddressOf Me.ChoicedGridOnDragDrop
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseDown, AddressOf Me.ChoicedGridOnMouseDown
            ' Removing before adding means repeated disabling still leaves a single selection-only
            ' handler.
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseDown, FDisableGridMouseDown
            AddHandler Me.FChoicedFactorPanel.Grid.MouseDown, FDisableGridMouseDown
            RemoveHandler Me.FChoicedFactorPanel.Grid.QueryContinueDrag, AddressOf Me.ChoicedGridQueryContinueDrag
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseUp, AddressOf Me.ChoicedGridMouseUp
            RemoveHandler Me.FChoicedFactorPanel.Grid.MouseMove, AddressOf Me.ChoicedGridOnMouseMove
            Me.FChoicedFactorPanel.Grid.ContextMenuStrip = Nothing

            '
            'BlockGrid
            '
            For i As Integer = 0 To Me.FBlockPanelList.Count - 1
                BlockPanel = Me.FBlockPanelList.Item(i)
                RemoveHandler BlockPanel.Grid.MouseDown, AddressOf Me.BlockGridOnMouseDown
                RemoveHandler BlockPanel.Grid.DragOver, AddressOf Me.BlockGridOnDragOver
                RemoveHandler BlockPanel.Grid.DragDrop, AddressOf Me.BlockGridOnDragDrop
                RemoveHandler BlockPanel.Grid.MouseUp, AddressOf Me.BlockGridMouseUp
                RemoveHandler BlockPanel.Grid.MouseDoubleClick, AddressOf Me.BlockGridMouseDoubleClick
                RemoveHandler BlockPanel.Grid.MouseMove, AddressOf Me.BlockGridOnMouseMove
            Next

        End If

    End Sub


    ''' <summary>
    ''' The tab images come from ImageListPage; TabControlBlock_DrawItem paints them.
    ''' </summary>
    Private Sub InitEnglish()
        Me.TabControlBlock.ImageList = Me.ImageListPage
    End Sub

    Private Sub InitJapanese()
        ' With Normal sizing, each tab is as wide as its caption.
        Me.TabControlBlock.SizeMode = TabSizeMode.Normal
    End Sub

    Private Sub InitChinese()
        Me.TabControlBlock.SizeMode = TabSizeMode.Normal
    End Sub

    ''' <summary>
    ''' Reads Control.MouseButtons, the buttons held now, rather than e.Button. FLeftMouseDown
    ''' therefore stays True only if the left button is still down after this release.
    ''' </summary>
    Private Sub BlockGridMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (Control.MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            Me.FLeftMouseDown = True
        Else
            Me.FLeftMouseDown = False
        End If

        Me.InitializeDragFactors()
    End Sub

    ''' <summary>
    ''' A press with any other button clears FLeftMouseDown and leaves mouseDownPoint alone, so no
    ''' drag can start from it.
    ''' </summary>
    Private Sub BlockGridOnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Me.FLeftMouseDown = (e.Button = Windows.Forms.MouseButtons.Left)
        If Me.FLeftMouseDown Then Me.mouseDownPoint = e.Location
    End Sub

    ''' <summary>
    ''' The selection step runs first because of OrElse. A right-click on a cell still makes it
    ''' current and shows its factor before the context menu opens. Only a left press on a cell
    ''' records the drag source.
    ''' </summary>
    Private Sub ChoicedGridOnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not ChoicedDisableGridOnMouseDown(sender, e) OrElse e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim Grid As TChoicedFactorGrid = CType(sender, TChoicedFactorGrid)
        Me.FIsDraggingColumnIndex = Grid.CurrentCell.ColumnIndex
        Me.FIsDraggingRowIndex = Grid.CurrentCell.RowIndex
        Me.mouseDownPoint = e.Location
    End Sub

    ''' <summary>
    ''' HitTest gives -1 over headers and empty space; such clicks return False and change nothing.
    ''' A click on a cell makes that cell current and sends its factor to the property grid.
    ''' </summary>
    Private Function ChoicedDisableGridOnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) As Boolean
        Dim Grid As TChoicedFactorGrid = CType(sender, TChoicedFactorGrid)
        Dim info As DataGridView.HitTestInfo = Grid.HitTest(e.X, e.Y)
        If info.ColumnIndex < 0 OrElse info.RowIndex < 0 Then Return False
        Grid.CurrentCell = Grid(info.ColumnIndex, info.RowIndex)
        Me.FPropertyGrid.SetFactor(Grid.SelectedFactor)
        Return True
    End Function

    ''' <summary>
    ''' Adds a clone of the factor selected in the current tab's block grid, so the block keeps its
    ''' own copy. A full chosen grid throws NOT_INSERT_FACTOR, and that text is shown in the dialog.
    ''' </summary>
    Private Sub BtnAddFactorClick(ByVal sender As Object)
        Dim BlockFactor As TFactor = Me.GetBlockPanel.Grid.SelectedFactor

        If IsNothing(BlockFactor) Then Exit Sub

        Try
            ' Uses >=. With a limit of 10 and 10 factors already chosen, the insertion is refused.
            If Me.FChoicedFactorPanel.Grid.FactorCount >= FormMain.MaxFactorCount Then
                Throw New TErrorMessageException(NOT_INSERT_FACTOR)
            End If

            Dim Factor As TFactor = BlockFactor.Clone
            ' When InsertFactor returns False, nothing is reported to FormMain or the property
            ' grid.
            If Me.FChoicedFactorPanel.Grid.InsertFactor(Factor) Then
                Me.FPropertyGrid.SetFactor(Factor)
                FormMain.ChangeAdjudicationData()
                If Factor.Verticality Then
                    FormMain.AddVerticalityFactor()
                End If
            End If

        Catch ex As Exception
            TrMessageDlg.MessageDlgEx(ex.Message, _
                        Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxButtons.OK, 0)

        Finally
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '        定型！定数から削除する処理
    '------------------------------------------------------------------------------
    Private Sub BtnRemoveFactorClick(ByVal sender As Object)
        ' Acts only when a drag captured a factor. The index from
        ' TCalcCarryValue.Get_.IndexOfFactor is passed straight to RemoveFactor, so both must
        ' number the factors the same way.
        If IsNothing(Me.FIsDraggingFactor) Then Exit Sub

        Try
            Dim index As Integer = TCalcCarryValue.Get_.IndexOfFactor(Me.FIsDraggingFactor)

            Dim Factor As TFactor = Me.FChoicedFactorPanel.Grid.RemoveFactor(index)
            Me.RemoeFactor(Factor)
        Catch ex As Exception
            TrMessageDlg.MessageDlgEx(ex.Message, _
                        Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxButtons.OK, 0)
        End Try
    End Sub

    Private Sub BlockGridOnDragOver(ByVal sender As Object, ByVal e As DragEventArgs)

        ' Only data from the chosen grid is accepted, and only when its dragged column is
        ' removable. A block grid dragged onto a block grid shows no drop. AndAlso makes sure
        ' FIsDraggingChoicedFactorGrid is read only after such a drag set it.
        If e.Data.GetDataPresent(GetType(TChoicedFactorGrid)) AndAlso (Me.FIsDraggingChoicedFactorGrid.IsRemovableFactor(Me.FIsDraggingColumnIndex) = TErrorEnum.ERROR_NONE) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub BlockGridOnDragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        ' A drop is only possible after BlockGridOnDragOver accepted a drag from the chosen grid,
        ' so this always takes a factor back out of the chosen grid.
        BtnRemoveFactorClick(sender)
        Me.InitializeDragFactors()
    End Sub

    '------------------------------------------------------------------------------
    '        定型は、ちゃんとダブルクリックに対応してる
    '------------------------------------------------------------------------------
    Private Sub BlockGridMouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        BtnAddFactorClick(sender)
    End Sub

    ''' <summary>
    ''' A drag starts once a held left press leaves a DragSize rectangle centred on the press point.
    ''' With a 4 by 4 size and a press at (50,20), the rectangle covers x 48 to 51 and y 18 to 21,
    ''' so a move to (52,20) starts the drag.
    ''' </summary>
    Private Sub BlockGridOnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (Not Me.FLeftMouseDown) Then
            Exit Sub
        End If

        If (Not Me.mouseDownPoint.IsEmpty) Then
            Dim dragRect As Rectangle = New Rectangle( _
                  CInt(Me.mouseDownPoint.X - (SystemInformation.DragSize.Width / 2)), _
                  CInt(Me.mouseDownPoint.Y - (SystemInformation.DragSize.Height / 2)), _
                  SystemInformation.DragSize.Width, _
                  SystemInformation.DragSize.Height)
            If (Not dragRect.Contains(e.X, e.Y)) Then
                Dim sourceBlockGrid As TBlockGrid = TryCast(sender, TBlockGrid)
                If (Not IsNothing(sourceBlockGrid)) Then
                    Me.FIsDraggingBlockGrid = sourceBlockGrid
                    Me.FIsDraggingFactor = Me.FIsDraggingBlockGrid.SelectedFactor
                    Me.FIsDraggingRowIndex = sourceBlockGrid.CurrentCell.RowIndex
                    ' Cleared before the blocking DoDragDrop, so moves during this press cannot
                    ' start a second drag.
                    Me.FLeftMouseDown = False
                    ' The grid itself is the drag data. Drop targets test for the TBlockGrid type
                    ' and take the factor from FIsDraggingFactor.
                    Dim dropEffect As DragDropEffects = sourceBlockGrid.DoDragDrop( _
                                Me.FIsDraggingBlockGrid, _
                                DragDropEffects.All)
                End If
                Me.mouseDownPoint = System.Drawing.Point.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' There is no button check here. mouseDownPoint is set only by left presses on a cell in
    ''' ChoicedGridOnMouseDown.
    ''' </summary>
    Private Sub ChoicedGridOnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (Not Me.mouseDownPoint.IsEmpty) Then
            Dim dragRect As Rectangle = New Rectangle( _
                  CInt(Me.mouseDownPoint.X - (SystemInformation.DragSize.Width / 2)), _
                  CInt(Me.mouseDownPoint.Y - (SystemInformation.DragSize.Height / 2)), _
                  SystemInformation.DragSize.Width, _
                  SystemInformation.DragSize.Height)
            If (Not dragRect.Contains(e.X, e.Y)) Then
                Dim dropEffect As DragDropEffects
                Dim sourceChoicedFactorGrid As TChoicedFactorGrid
                sourceChoicedFactorGrid = TryCast(sender, TChoicedFactorGrid)
                ' Cleared before DoDragDrop: Mono's drag loop passes a MouseMove on, which would
                ' start a second drag from the same press.
                Me.mouseDownPoint = System.Drawing.Point.Empty
                ' Column 0 is never a drag source, and -1 means no recorded cell. The factor must
                ' also be removable before DoStartDrag and DoDragDrop run. In any case DoEndDrag
                ' runs once DoDragDrop returns, whether the drop happened or not.
                If Me.FIsDraggingColumnIndex >= 1 AndAlso Me.FIsDraggingRowIndex >= 0 AndAlso sourceChoicedFactorGrid.IsRemovableFactor(Me.FIsDraggingColumnIndex) = TErrorEnum.ERROR_NONE Then
                    Me.FIsDraggingChoicedFactorGrid = sourceChoicedFactorGrid
                    Me.FIsDraggingFactor = Me.FIsDraggingChoicedFactorGrid.SelectedFactor
                    Me.FIsDraggingChoicedFactorGrid.DoStartDrag(Me.FIsDraggingColumnIndex)
                    dropEffect = sourceChoicedFactorGrid.DoDragDrop( _
                        Me.FIsDraggingChoicedFactorGrid, _
                        DragDropEffects.All)
                Else
                    sourceChoicedFactorGrid.DoEndDrag()
                End If
                sourceChoicedFactorGrid.DoEndDrag()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs repeatedly while the drag lasts, calling DoStartDrag again each time. KeyState bit 2 is
    ''' the right mouse button, so pressing it cancels the drag, resets the drag fields and ends the
    ''' grid's drag display.
    ''' </summary>
    Private Sub ChoicedGridQueryContinueDrag( _
                  ByVal sender As Object, _
                  ByVal e As QueryContinueDragEventArgs)
        Dim sourceChoicedFactorGrid As TChoicedFactorGrid = TryCast(sender, TChoicedFactorGrid)
        If (Not IsNothing(sourceChoicedFactorGrid)) Then sourceChoicedFactorGrid.DoStartDrag(Me.FIsDraggingColumnIndex)
        If (e.KeyState And 2) = 2 Then
            e.Action = DragAction.Cancel
            Me.InitializeDragFactors()
            If (Not IsNothing(sourceChoicedFactorGrid)) Then
                sourceChoicedFactorGrid.DoEndDrag()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the drag fields on every release, so a click that never became a drag leaves no
    ''' source cell behind.
    ''' </summary>
    Private Sub ChoicedGridMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Me.InitializeDragFactors()

        If (TypeOf sender Is TChoicedFactorGrid) Then
            Dim sourceChoicedFactorGrid As TChoicedFactorGrid = CType(sender, TChoicedFactorGrid)
            sourceChoicedFactorGrid.DoEndDrag()
        End If
    End Sub

    ''' <summary>
    ''' The effect is set to None first, so every early exit or miss refuses the drop. DragEventArgs
    ''' carries screen coordinates, so the cursor is converted to the grid's client space before
    ''' HitTest. The hovered cell becomes current, and the drop position depends on it.
    ''' </summary>
    Private Sub ChoicedGridOnDragOver(ByVal sender As Object, ByVal e As DragEventArgs)

        If e.Data.GetDataPresent(GetType(TBlockGrid)) Then
            Dim sourceChoicedFactorGrid As TChoicedFactorGrid = Me.FChoicedFactorPanel.Grid
            Dim Factor As TFactor = Me.FIsDraggingFactor


            e.Effect = DragDropEffects.None

            If IsNothing(sourceChoicedFactorGrid) Then Exit Sub

            Dim clientPoint As Point = sourceChoicedFactorGrid.PointToClient(Cursor.Position)
            Dim info As DataGridView.HitTestInfo = sourceChoicedFactorGrid.HitTest(clientPoint.X, clientPoint.Y)
            ' HitTest gives -1 outside cells, so a drop is accepted only over a real cell. The
            ' hovered cell is made current (Selected alone does this only on Windows): the drop lands after it.
            If info.RowIndex >= 0 AndAlso info.RowIndex < Me.FChoicedFactorPanel.Grid.RowCount AndAlso info.ColumnIndex >= 0 AndAlso info.ColumnIndex < Me.FChoicedFactorPanel.Grid.ColumnCount Then
                Me.FChoicedFactorPanel.Grid.CurrentCell = Me.FChoicedFactorPanel.Grid(info.ColumnIndex, info.RowIndex)

                If Me.FChoicedFactorPanel.Grid.IsAttachable(Factor) Then
                    e.Effect = DragDropEffects.All
                End If
            End If

        ElseIf e.Data.GetDataPresent(GetType(TChoicedFactorGrid)) Then
            Dim sourceChoicedFactorGrid As TChoicedFactorGrid = Me.FChoicedFactorPanel.Grid
            Dim Factor As TFactor = Me.FIsDraggingFactor


            e.Effect = DragDropEffects.None

            If IsNothing(sourceChoicedFactorGrid) Then Exit Sub

            Dim clientPoint As Point = sourceChoicedFactorGrid.PointToClient(Cursor.Position)
            Dim info As DataGridView.HitTestInfo = sourceChoicedFactorGrid.HitTest(clientPoint.X, clientPoint.Y)
            If info.RowIndex >= 0 AndAlso info.RowIndex < Me.FChoicedFactorPanel.Grid.RowCount AndAlso info.ColumnIndex >= 0 AndAlso info.ColumnIndex < Me.FChoicedFactorPanel.Grid.ColumnCount Then
                Me.FChoicedFactorPanel.Grid.CurrentCell = Me.FChoicedFactorPanel.Grid(info.ColumnIndex, info.RowIndex)

                ' Hovering DragCol - 1 or DragCol is refused, since landing after either of them
                ' would put the factor back where it was.
                If (info.ColumnIndex <> (Me.FChoicedFactorPanel.Grid.DragCol - 1)) AndAlso (info.ColumnIndex <> Me.FChoicedFactorPanel.Grid.DragCol) AndAlso Me.FChoicedFactorPanel.Grid.IsAttachable(Factor) Then
                    e.Effect = DragDropEffects.All
                End If
            End If
        Else
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The grid and tabs are disabled while the change runs. Finally re-enables them and clears the
    ''' drag state even when an exception was caught.
    ''' </summary>
    Private Sub ChoicedGridOnDragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Me.FChoicedFactorPanel.Grid.Enabled = False
        Me.TabControlBlock.Enabled = False

        Try
            If e.Data.GetDataPresent(GetType(TBlockGrid)) Then
                ' BtnAddFactorClick adds the selected factor of the current tab's block grid. That
                ' is the factor a drag from the visible block grid picked up.
                BtnAddFactorClick(Nothing)
            ElseIf e.Data.GetDataPresent(GetType(TChoicedFactorGrid)) Then
                With Me.FChoicedFactorPanel.Grid
                    Dim Factor As TFactor, OldCurrentFactor As TFactor
                    ' This branch reorders factors within the chosen grid. The dragged factor is
                    ' taken out and put back, not cloned or disposed. It is the factor kept at the
                    ' drag's start: under Mono the drop may come after DoDragDrop's DoEndDrag.
                    Factor = Me.FIsDraggingFactor
                    OldCurrentFactor = .SelectedFactor

                    ' With factors A B C D, dragging A onto C gives OldCurrentFactor C. Removing A
                    ' leaves B C D, and C is now at index 1. Making C current and inserting places
                    ' A after it: B C A D. If OldCurrentFactor is no longer found, index becomes
                    ' -1, and the current cell falls back to column 0.
                    If .RemoveFactor(Factor) Then
                        Dim index As Integer = .IndexOf(OldCurrentFactor)
                        If index = -1 Then index = 0
                        .CurrentCell = .Item(index, 0)
                        .InsertFactor(Factor)
                        FormMain.ChangeAdjudicationData()
                    End If

                End With
            End If
        Catch ex As Exception
            ' A failure is only shown to the user. Any removal already done is not undone.
            MessageBox.Show(ex.Message, "UnitFrameChoiceFactor.vb: FrameChoiceFactor.ChoicedGridOnDragDrop")
        Finally
            Me.FChoicedFactorPanel.Grid.Enabled = True
            Me.TabControlBlock.Enabled = True
            Me.InitializeDragFactors()
        End Try
    End Sub

    ''' <summary>
    ''' A language other than these three keeps the designer's tab settings.
    ''' </summary>
    Private Sub FrameChoiceFactor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
            Me.InitEnglish()
        ElseIf Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultJapanese Then
            Me.InitJapanese()
        ElseIf Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultChinese Then
            Me.InitChinese()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for Nothing. Otherwise the property grid lets go of the factor before it is
    ''' disposed, and FormMain's verticality count drops for vertical factors before the
    ''' adjudication data is refreshed.
    ''' </summary>
    Private Sub RemoeFactor(ByVal Factor As TFactor)
        If Not IsNothing(Factor) Then
            Me.FPropertyGrid.SetFactor(Nothing)
            If Factor.Verticality Then
                FormMain.RemoveVerticalityFactor()
            End If
            Factor.Dispose()
            FormMain.ChangeAdjudicationData()
        End If
    End Sub

    ''' <summary>
    ''' Moves keyboard focus to the newly shown tab's block grid.
    ''' </summary>
    Private Sub TabControlBlock_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControlBlock.SelectedIndexChanged

        If Not IsNothing(GetBlockPanel) Then
            Dim Grid As TBlockGrid = GetBlockPanel.Grid

            If Not IsNothing(Grid) Then
                Grid.Select()
            End If
        End If

    End Sub

    '
    '選択中の定数ブロックへのアクセス
    '
    Public Function GetBlockPanel() As TBlockPanel
        ' SelectedIndex is -1 when no tab is selected. Any other value indexes FBlockPanelList
        ' directly, because Initialize fills it in tab order.
        If Me.TabControlBlock.SelectedIndex = -1 Then
            Return Nothing
        End If

        Return Me.FBlockPanelList.Item(Me.TabControlBlock.SelectedIndex)
    End Function

    Public Sub Initialize()
        Dim Block As TBlock
        Dim BlockPanel As TBlockPanel
        Dim i As Integer

        ' The setting passed is True. The last argument, 3, is SPIF_UPDATEINIFILE Or
        ' SPIF_SENDWININICHANGE (1 Or 2), so the change is saved to the user profile and sent to
        ' other windows.
        SystemParametersInfo(SPI_SETKEYBOARDCUES, 0, True, 3)

        FBlockManager = TBlockManager.GetInstance(_Query)


        Me.FBlockPanelList = New List(Of TBlockPanel)

        Dim ImageDir As String
        ImageDir = Utility.TUserLanguage.ImageDir

        ' Tab order runs: tab control, each block grid, chosen grid, combo box, property grid.
        ' With three blocks, the tab control is 0, the grids are 1 to 3, the chosen grid is 4, the
        ' combo box 5 and the property grid 6.
        Dim TabIndex As Integer = 0
        Me.TabControlBlock.TabIndex = TabIndex
        TabIndex += 1

        Dim BlockList As List(Of TBlock)

        BlockList = FBlockManager.GetBlockList

        ' The page already in the control is removed before the block pages are added, so tab i
        ' matches FBlockPanelList(i).
        Me.TabControlBlock.TabPages.RemoveAt(0)

        Dim TabPage As TabPage
        For i = 0 To BlockList.Count - 1
            Block = BlockList.Item(i)

            '
            ' TabPage Create
            '
            TabPage = New TabPage("TabPage" + i.ToString)

            ' In English the caption shows only as a tooltip, and the tab image is loaded from
            ' ImageDir joined directly to Block.Image. This loop is outside any Try, so a missing
            ' image file throws out of Initialize.
            If Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
                TabPage.Text = ""
                TabPage.ToolTipText = Block.Caption

                Dim image As Image = Image.FromFile(ImageDir + Block.Image)
                Me.ImageListPage.Images.Add(image)
            Else
                TabPage.Text = Block.Caption
            End If

            '
            ' BlockPanel Create
            '
            BlockPanel = New TBlockPanel(Me)

            BlockPanel.Parent = TabPage
            BlockPanel.AutoSize = False
            BlockPanel.Dock = System.Windows.Forms.DockStyle.Fill
            BlockPanel.SetBlock(Block)

            '
            ' TabIndex
            '
            BlockPanel.Grid.TabIndex = TabIndex


            '
            ' ドラッグアンドドロップ系イベント
            '
            AddHandler BlockPanel.Grid.MouseDown, AddressOf Me.BlockGridOnMouseDown
            AddHandler BlockPanel.Grid.DragOver, AddressOf Me.BlockGridOnDragOver
            AddHandler BlockPanel.Grid.DragDrop, AddressOf Me.BlockGridOnDragDrop
            AddHandler BlockPanel.Grid.MouseUp, AddressOf Me.BlockGridMouseUp
            AddHandler BlockPanel.Grid.MouseDoubleClick, AddressOf Me.BlockGridMouseDoubleClick


            AddHandler BlockPanel.Grid.MouseMove, AddressOf Me.BlockGridOnMouseMove

            TabIndex += 1
            Me.FBlockPanelList.Add(BlockPanel)
            Me.TabControlBlock.TabPages.Add(TabPage)
        Next

        ' The chosen grid is given the same block manager and query as the blocks, and the same
        ' drag handlers that ChangeEnabled later removes and re-adds.
        Me.FChoicedFactorPanel = New TChoicedFactorPanel(Me.PanelChoicedFactor)

        Me.FChoicedFactorPanel.Parent = Me.PanelChoicedFactor
        Me.FChoicedFactorPanel.AutoSize = False
        Me.FChoicedFactorPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FChoicedFactorPanel.Grid.TabIndex = TabIndex
        Me.FChoicedFactorPanel.Grid.SetBlockManager(FBlockManager)
        '
        ' ドラッグアンドドロップ系イベント
        '
        AddHandler Me.FChoicedFactorPanel.Grid.DragOver, AddressOf Me.ChoicedGridOnDragOver
        AddHandler Me.FChoicedFactorPanel.Grid.DragDrop, AddressOf Me.ChoicedGridOnDragDrop
        AddHandler Me.FChoicedFactorPanel.Grid.MouseDown, AddressOf Me.ChoicedGridOnMouseDown
        AddHandler Me.FChoicedFactorPanel.Grid.QueryContinueDrag, AddressOf Me.ChoicedGridQueryContinueDrag
        AddHandler Me.FChoicedFactorPanel.Grid.MouseUp, AddressOf Me.ChoicedGridMouseUp
        AddHandler Me.FChoicedFactorPanel.Grid.MouseMove, AddressOf Me.ChoicedGridOnMouseMove

        Me.FChoicedFactorPanel.Grid.ContextMenuStrip = Me.PopupMenuChoicedGrid
        Me.FChoicedFactorPanel.Grid.SetQuery(_Query)
        TabIndex += 1

        ' The property grid gets its managers from the same query and is linked to the chosen
        ' grid. The combo box is created hidden inside it and handed over with SetComboBox.
        Me.FPropertyGrid = New TPopertyGrid(Me.PanelFactorProperty)

        Me.FPropertyGrid.Parent = Me.PanelFactorProperty
        Me.FPropertyGrid.AutoSize = False
        Me.FPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FPropertyGrid.ResizeCell()
        Me.FPropertyGrid.SetMaterialManager(TMaterialManager.GetInstance(_Query))
        Me.FPropertyGrid.SetMeasureManager(TMeasureManager.GetInstance(_Query))
        Me.FPropertyGrid.Initialize(_Query)
        Me.FPropertyGrid.SetChoicedFactorGrid(Me.FChoicedFactorPanel.Grid)
        Me.FComboBoxProperty = New TComboBoxProperty

        Me.FComboBoxProperty.Parent = Me.FPropertyGrid
        Me.FComboBoxProperty.Visible = False

        Me.FComboBoxProperty.TabIndex = TabIndex
        Me.FComboBoxProperty.SetParentControl(Me.FPropertyGrid)
        Me.FComboBoxProperty.ImeMode = Windows.Forms.ImeMode.Close

        TabIndex += 1


        Me.FPropertyGrid.SetComboBox(Me.FComboBoxProperty)
        Me.FPropertyGrid.TabIndex = TabIndex

        ' Captions come from s_message rows of class frame_choice_factor, keyed by control name.
        ' Rows naming FComboBoxMotor or PopertyGrid are skipped. A duplicate key makes
        ' SortedList.Add throw, which stops the loop and skips every caption below.
        Dim msgList As New SortedList(Of String, String)
        Try
            _Query.DatasetClear()
            _Query.SQLClear()

            _Query.SQL = "select msg_value, msg_control from s_message where msg_class=? order by msg_cd"
            _Query.SetAdapter()
            _Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "frame_choice_factor"
            _Query.Open()

            Dim DataRow As DataRow
            For Each DataRow In _Query.DataTable.Rows
                With DataRow
                    'Do not use Trim
                    .BeginEdit()
                    If (.Item("msg_control").ToString.IndexOf("FComboBoxMotor") = -1) And (.Item("msg_control").ToString.IndexOf("PopertyGrid") = -1) Then
                        msgList.Add(CStr(.Item("msg_control")), CStr(.Item("msg_value")))
                    End If
                    .EndEdit()
                End With
            Next

            ' A missing key leaves the caption empty. TryGetValue writes Nothing, and VB copies
            ' the ByRef argument back into the property.
            msgList.TryGetValue("LabelChiceBlock", Me.LabelChiceBlock.Text)
            msgList.TryGetValue("LabelChiceFactor", Me.LabelChiceFactor.Text)

            msgList.TryGetValue("PopupMenuChoicedGridOnDelete", Me.PopupMenuChoicedGridOnDelete.Text)
            msgList.TryGetValue("PopupMenuChoicedGridOnCut", Me.PopupMenuChoicedGridOnCut.Text)
            msgList.TryGetValue("PopupMenuChoicedGridOnCopy", Me.PopupMenuChoicedGridOnCopy.Text)
            msgList.TryGetValue("PopupMenuChoicedGridOnPaste", Me.PopupMenuChoicedGridOnPaste.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FrameChoiceFactor.Initialize")
        Finally
            msgList.Clear()
            msgList = Nothing
        End Try

        Me.PanelChoicedFactor.BorderStyle = BorderStyle.None
        Me.PanelFactorProperty.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Gives the chosen grid's own check of its factors' input values.
    ''' </summary>
    Public Function CheckInputData() As Boolean
        Return Me.FChoicedFactorPanel.Grid.CheckFactorInputValue()
    End Function

    ''' <summary>
    ''' Committing first makes a value still open in a property cell part of the saved factors.
    ''' </summary>
    Public Sub SaveStatus(ByVal Node As Xml.XmlElement, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        '=============================================================
        '編集中であればコミットする
        '=============================================================
        Me.FPropertyGrid.CommitEditingValue()
        '=============================================================
        '定数情報の保存
        '=============================================================
        Me.FChoicedFactorPanel.Grid.SaveStatus(Node, Doc)

    End Sub

    ''' <summary>
    ''' The property grid is cleared first, so it does not keep showing a factor from before the
    ''' load.
    ''' </summary>
    Public Sub SetStatus(ByVal Node As Xml.XmlElement, Optional ByVal Doc As Xml.XmlDocument = Nothing)
        '=============================================================
        '定数情報の設定
        '=============================================================
        Me.FPropertyGrid.SetFactor(Nothing)
        Me.FChoicedFactorPanel.Grid.SetStatus(Node, Doc)
    End Sub

    ''' <summary>
    ''' Runs only when the input check passes. It logs four GetCarryValue runs covering every pair
    ''' of the two flags, each under a heading where ○ means True and × means False, in argument
    ''' order. An error is shown, but the window still receives whatever was logged. Clearing the
    ''' log afterwards makes the next call start fresh.
    ''' </summary>
    Public Sub ShowDebugCarryValue()
        If Me.FChoicedFactorPanel.Grid.CheckFactorInputValue = False Then
            Exit Sub
        End If

        Try
            TCalcDischarge.Get_.CarryValueLog.Add("=======================")
            TCalcDischarge.Get_.CarryValueLog.Add("受け渡し 出力(外力=○○)")
            TCalcCarryValue.Get_.GetCarryValue(True, True)

            TCalcDischarge.Get_.CarryValueLog.Add("=======================")
            TCalcDischarge.Get_.CarryValueLog.Add("受け渡し 出力(外力=○×)")
            TCalcCarryValue.Get_.GetCarryValue(True, False)

            TCalcDischarge.Get_.CarryValueLog.Add("=======================")
            TCalcDischarge.Get_.CarryValueLog.Add("受け渡し 出力(外力=×○)")
            TCalcCarryValue.Get_.GetCarryValue(False, True)

            TCalcDischarge.Get_.CarryValueLog.Add("=======================")
            TCalcDischarge.Get_.CarryValueLog.Add("受け渡し 出力(外力=××)")
            TCalcCarryValue.Get_.GetCarryValue(False, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
            "error", MessageBoxButtons.OK, _
                      MessageBoxIcon.Error)
        End Try
        ' A closed debug window is recreated before the log is handed to it.
        If FormMain.TFormDebug.IsDisposed Then
            FormMain.TFormDebug = New TFormDebug
            FormMain.TFormDebug.CreateWindow()
        End If
        FormMain.TFormDebug.AddMessage(TCalcDischarge.Get_.CarryValueLog)
        TCalcDischarge.Get_.CarryValueLog.Clear()
        FormMain.TFormDebug.ShowWindow()
    End Sub

    ''' <summary>
    ''' Expects a selected tab, since GetBlockPanel gives Nothing otherwise, and a factor at
    ''' position 0. That factor's SelectedPicture is written into cell (0,0) of the chosen grid.
    ''' </summary>
    Public Sub SetDefultFocus()
        Me.GetBlockPanel.Grid.[Select]()

        Dim Factor As TFactor = TCalcCarryValue.Get_.GetFactor(0)

        Me.FChoicedFactorPanel.Grid.Item(0, 0).Value = Factor.SelectedPicture
    End Sub

    Public Sub SetMotorEnabled()
        Me.ChangeEnabled(True)
    End Sub

    Public Sub SetMotorDisabled()
        Me.ChangeEnabled(False)
    End Sub

    Public Sub SetWindowTheme()
        ' Passing empty strings to the Win32 SetWindowTheme turns visual styles off for the tab
        ' control.
        UxTheme.SetWindowTheme(TabControlBlock.Handle, "", "")
    End Sub

    Public Sub SetDefaultTabFocus()
        Me.TabControlBlock.SelectedIndex = 0
        ' Called directly so the block grid gets focus even when tab 0 was already selected and no
        ' change event is raised.
        TabControlBlock_SelectedIndexChanged(Nothing, New EventArgs)
    End Sub

    Public WriteOnly Property Query() As TADOQuery
        Set(ByVal value As TADOQuery)
            Me._Query = value
        End Set
    End Property
End Class
