' Builds the factor-selection screen out of nested WinForms controls: a vertical grid that lists
' one block's factors as pictures, a one-row horizontal strip that shows the chosen factors held
' in the shared list behind TCalcCarryValue.Get_ (the motor factor sits at index 0), and a
' three-column property grid that shows and edits the selected factor's input data. Each picture
' grid sits in a panel that hides the grid's own scroll bars and drives it from a separate scroll
' bar and the mouse wheel. The strip adds a column for each list entry in list order, so list
' index and column index are used interchangeably. Four Shared fields carry the last-left cell and
' its selected picture from one grid to the next, so the highlight survives focus changes.
' Property editing goes through one floating combo box laid over the cell, and its events write
' back into the factor's input data and recalculate.
Option Compare Text

Imports System.Collections.Generic
Imports System.Text
Imports System.Windows.Forms
Imports Elvira.Block
Imports Elvira.InputData
Imports Elvira.Utility
Imports Elvira.UnitErrorMessage
Imports Elvira.Unit_Const
Imports Elvira.Measure

Imports System.Drawing

Imports System.Data.OleDb

Imports System.Xml
Imports Elvira.CalcDischarge

''' <summary>
''' Holds the nested grid, panel and combo box classes, and the four Shared fields they use to pass
''' selection highlighting between grids. No member of this class works on the inherited DataGrid
''' itself.
''' </summary>
Public Class ChoiceFactorGrid
    Inherits DataGrid
    Public Enum TErrorEnum
        ERROR_NONE = 0
    End Enum
    ''' <summary>
    ''' Limit checked in TChoicedFactorGrid.InsertFactor. A factor whose IsExternalForceFactor is
    ''' true is refused once GetExternalForceFactorCount has already reached 5.
    ''' </summary>
    Const MAX_EXTERNAL_FORCE As Integer = 5
    ''' <summary>
    ''' Limit checked in TPopertyGrid.ComboBoxOnChange. Choosing option index 1 for an
    ''' external-force item is undone once GetPartExternalForceFactorCount is already 2 or more.
    ''' </summary>
    Const MAX_PART_EXTERNAL_FORCE As Integer = 2
    Const MAX_LENGTH As Integer = 12

    ''' <summary>
    ''' These fields are shared by every grid. On CellLeave a picture grid stores the cell it is
    ''' leaving together with that factor's selected picture. When another grid's cell is entered,
    ''' the stored cell is marked Selected again and gets that picture back, so the item last chosen
    ''' stays highlighted. A grid clears its own pair when it is entered again.
    ''' </summary>
    Public Shared BeforeTChoicedFactorGridCell As DataGridViewCell
    Public Shared BeforeTChoicedFactorGridImage As Image
    Public Shared BeforeTBlockFactorGridCell As DataGridViewCell
    Public Shared BeforeTBlockFactorGridImage As Image

    ''' <summary>
    ''' One-column picture grid with one row per factor of a single block. Row i always maps to
    ''' FFactors(i), which is why the event handlers index FFactors by RowIndex directly.
    ''' </summary>
    Public Class TBlockGrid
        Inherits DataGridView

        Private FBlock As TBlock
        ''' <summary>
        ''' This is the block's own Factors list object and not a new list, because List is a
        ''' reference type. Changes made to the block's list show up in the row lookups.
        ''' </summary>
        Private FFactors As List(Of TFactor)
        Private FPictureList As List(Of Image) = New List(Of Image)
        Private _Spacing As Integer = 1

        ''' <summary>
        ''' Adds one row for the factor at Index. It must be called in index order after the rows
        ''' are cleared, so that the new row's index equals Index. The image cell is left empty
        ''' (NullValue Nothing) when the factor has no picture.
        ''' </summary>
        Private Sub TBlockGridImageLoad(ByVal Index As Integer)
            Rows.Add()
            Dim Factor As TFactor = FFactors(Index)
            If Not IsNothing(Factor.Picture) Then
                Me("Image", Index).Value = Factor.Picture
            End If
        End Sub

        ''' <summary>
        ''' Swaps in the entered row's SelectedPicture. It then restores the strip cell recorded
        ''' when the strip lost focus, so the strip keeps showing its own selection. Clearing the
        ''' block-grid record stops the property grid's CellEnter from reviving this grid's stale
        ''' highlight.
        ''' </summary>
        Private Sub TBlockGrid_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEnter
            Dim Factor As TFactor = FFactors(e.RowIndex)
            Me("Image", e.RowIndex).Value = Factor.SelectedPicture
            If Not IsNothing(ChoiceFactorGrid.BeforeTChoicedFactorGridCell) Then
                ChoiceFactorGrid.BeforeTChoicedFactorGridCell.Selected = True
                ChoiceFactorGrid.BeforeTChoicedFactorGridCell.Value = ChoiceFactorGrid.BeforeTChoicedFactorGridImage
            End If
            ChoiceFactorGrid.BeforeTBlockFactorGridCell = Nothing
            ChoiceFactorGrid.BeforeTBlockFactorGridImage = Nothing
        End Sub

        ''' <summary>
        ''' The bounds check guards against a RowIndex beyond the factor list. CurrentCell is still
        ''' the cell being left at this point, so it is recorded together with its selected picture
        ''' before the unselected picture is put back.
        ''' </summary>
        Private Sub TBlockGrid_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellLeave
            If FFactors.Count - 1 >= e.RowIndex Then
                Dim Factor As TFactor = FFactors(e.RowIndex)
                ChoiceFactorGrid.BeforeTBlockFactorGridCell = CurrentCell
                ChoiceFactorGrid.BeforeTBlockFactorGridImage = Factor.SelectedPicture
                Me("Image", e.RowIndex).Value = Factor.Picture
            End If
        End Sub

        Private Sub TBlockGrid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing

        End Sub

        ''' <summary>
        ''' Removing the Focus part drops the dotted focus rectangle. Selection is shown only by the
        ''' picture swap.
        ''' </summary>
        Private Sub TBlockGrid_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles Me.RowPrePaint
            e.PaintParts = (e.PaintParts And Not DataGridViewPaintParts.Focus)
        End Sub

        ''' <summary>
        ''' The selection background is set to the normal white background, so the grid's own
        ''' selection colouring is invisible and the swapped pictures alone mark the current factor.
        ''' AOwner is not used.
        ''' </summary>
        Public Sub New(ByVal AOwner As TBlockPanel)
            MyBase.New()
            Me.DefaultCellStyle.SelectionBackColor = Color.White '選択された時の背景色
            Me.DefaultCellStyle.ForeColor = Color.White          '選択された時の前景色
            Me.AllowDrop = True
        End Sub

        ''' <summary>
        ''' Returns Nothing when the current row index is not below the factor count. CurrentRow
        ''' must exist, so the grid needs at least one row.
        ''' </summary>
        Public Function SelectedFactor() As TFactor
            If FFactors.Count <= CurrentRow.Index Then Return Nothing
            Return FFactors(CurrentRow.Index)
        End Function

        ''' <summary>
        ''' Rebuilds the rows from the block's factors. The image column and the row height are set
        ''' up only when the first factor has a picture, and every row gets the height of that first
        ''' picture. For example, a 40-pixel first picture gives 40-pixel rows plus 1-pixel padding
        ''' on each side. With an empty factor list the old rows stay as they were.
        ''' </summary>
        Public Sub SetBlock(ByVal Block As TBlock)
            FBlock = Block
            FFactors = Block.Factors
            Dim Factor As TFactor
            Dim Column As New DataGridViewImageColumn()
            Dim i As Integer

            If FFactors.Count > 0 Then
                Factor = FFactors(0)
                If Not IsNothing(Factor.Picture) Then
                    Column.Name = "Image"
                    Column.DefaultCellStyle.NullValue = Nothing
                    RowTemplate.Height = Factor.Picture.Height
                    RowTemplate.MinimumHeight = Factor.Picture.Height
                    RowTemplate.DefaultCellStyle.Padding = New Padding(1, 1, 1, 1)
                    Columns.Add(Column)
                End If
                Rows.Clear()
                For i = 0 To FFactors.Count - 1
                    TBlockGridImageLoad(i)
                Next i
            End If
        End Sub

        ''' <summary>
        ''' A safe lookup for callers holding a row number from a hit test or drag. Negative or
        ''' out-of-range rows give Nothing instead of throwing.
        ''' </summary>
        Public Function GetFactor(ByVal Row As Integer) As TFactor
            Dim Factor As TFactor = Nothing
            If Row >= 0 AndAlso FFactors.Count > Row Then
                Factor = FFactors(Row)
            End If
            Return Factor
        End Function

        Public ReadOnly Property Block As TBlock
            Get
                Return FBlock
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Wraps a TBlockGrid with a vertical scroll bar docked on the right. The grid's own scroll
    ''' bars are turned off, so all scrolling goes through this panel's two handlers.
    ''' </summary>
    Public Class TBlockPanel
        Inherits Panel

        Private FGrid As TBlockGrid
        Private FScrollBar As VScrollBar

        Private Sub OnScrollGrid(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' Gives the highest value the user can reach with the bar: Maximum minus LargeChange
            ' plus one. With the default Maximum 100 and LargeChange 10 this is 91. Dividing by
            ' the row count gives the bar distance per row; 91 over 10 rows is 9.1, and the
            ' Integer assignment rounds it to 9.
            Dim ScrollBarMax As Integer = 1 + FScrollBar.Maximum - FScrollBar.LargeChange
            Dim ScrollBarStep As Integer = ScrollBarMax / FGrid.Rows.Count
            Dim NewScrollBarValue As Integer
            Dim NewFirstDisplayRow As Integer

            ' A negative Delta means the wheel was turned toward the user. Each notch moves the
            ' bar by one row's step, whatever the size of the wheel delta.
            If e.Delta < 0 Then                             'マウスホイールを下方向にスクロール
                NewScrollBarValue = FScrollBar.Value + ScrollBarStep
            Else                                            'マウスホイールを上方向にスクロール
                NewScrollBarValue = FScrollBar.Value - ScrollBarStep
            End If

            ' The new value is clamped to the range 0 to ScrollBarMax. Past the top, the first row
            ' is shown; past the bottom, the last row. Otherwise the row is found from Value /
            ' step: with a step of 9, a value of 27 selects row 3.
            If NewScrollBarValue < 0 Then                   'スクロールバーの位置が最小位置に達した場合
                FScrollBar.Value = 0
                NewFirstDisplayRow = 0
            ElseIf NewScrollBarValue > ScrollBarMax Then    'スクロールバーの位置が最大位置に達した場合
                FScrollBar.Value = ScrollBarMax
                NewFirstDisplayRow = FGrid.RowCount - 1
            Else
                FScrollBar.Value = NewScrollBarValue
                NewFirstDisplayRow = CInt(FScrollBar.Value / ScrollBarStep)
                If NewFirstDisplayRow > FGrid.RowCount - 1 Then NewFirstDisplayRow = FGrid.RowCount - 1
            End If
            ' Moving the current cell to column 0 of the target row makes the grid scroll it into
            ' view. It also fires CellEnter/CellLeave, so wheel scrolling changes the selected
            ' factor as well.
            FGrid.CurrentCell = FGrid(0, NewFirstDisplayRow)
        End Sub

        ''' <summary>
        ''' Handles dragging or clicking the scroll bar. The bar value maps to a first displayed row
        ''' with the same step as the wheel handler, but the selection is left alone. A computed row
        ''' at or past the row count is ignored.
        ''' </summary>
        Private Sub OnChangeScrollBar(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As ScrollEventArgs = Nothing)
            Dim ScrollBarMax As Integer = 1 + FScrollBar.Maximum - FScrollBar.LargeChange
            Dim ScrollBarStep As Integer = ScrollBarMax / FGrid.Rows.Count
            Dim NewFirstDisplayRow As Integer

            NewFirstDisplayRow = CInt(FScrollBar.Value / ScrollBarStep)
            If NewFirstDisplayRow < FGrid.Rows.Count Then FGrid.FirstDisplayedScrollingRowIndex = NewFirstDisplayRow
        End Sub

        Public ReadOnly Property Grid As TBlockGrid
            Get
                Return FGrid
            End Get
        End Property

        ''' <summary>
        ''' Sets up a borderless, read-only grid without headers. It fills the panel and is sized by
        ''' rows only. AOwner is not used.
        ''' </summary>
        Public Sub New(ByVal AOwner As FrameChoiceFactor)
            FGrid = New TBlockGrid(Me)
            FGrid.Parent = Me
            FGrid.AutoSize = False
            FGrid.Dock = DockStyle.Fill
            FGrid.ColumnHeadersVisible = False      'ヘッダ非表示
            FGrid.RowHeadersVisible = False         '行ヘッダー非表示
            FGrid.ScrollBars = ScrollBars.None      'スクロールバー非表示
            FGrid.AllowUserToResizeColumns = False
            FGrid.AllowUserToResizeRows = False
            FGrid.AllowUserToAddRows = False        '新しい行のテンプレート削除
            FGrid.ReadOnly = True                   '読み取り専用
            FGrid.BackgroundColor = Color.White     '背景色
            FGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            FGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            FScrollBar = New VScrollBar()
            FScrollBar.Parent = Me
            FScrollBar.Dock = DockStyle.Right
            FScrollBar.Show()
            ' The wheel handler is attached to the grid because the grid, not the panel, has focus
            ' when the wheel turns.
            AddHandler FGrid.MouseWheel, AddressOf OnScrollGrid
            AddHandler FScrollBar.Scroll, AddressOf OnChangeScrollBar
        End Sub

        Public Sub SetBlock(ByVal Block As TBlock)
            FGrid.SetBlock(Block)
        End Sub
    End Class

    ''' <summary>
    ''' Combo box that TPopertyGrid places over a cell. Its key handlers send focus back to the
    ''' parent grid on Enter and Escape, and they tell the grid about Enter through isEnter.
    ''' </summary>
    Public Class TComboBoxProperty
        Inherits ComboBox

        Protected FParentControl As Control

        ' Constructor.
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Toggles between 1 and 2 on every PreviewKeyDown, so Up and Down move the selection only
        ''' on every second call of that event.
        ''' </summary>
        Private previewCount As Integer = 1

        Private Sub TComboBoxProperty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        End Sub
        Private Sub TComboBoxProperty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            ' The parent is cast implicitly to TPopertyGrid, so this combo box must be hosted
            ' directly in a TPopertyGrid.
            Dim grid As TPopertyGrid = Me.Parent

            If e.KeyCode = Keys.Enter Then

            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete empties the selection. ComboBoxOnExit then finds SelectedIndex -1 and
                ' parses the typed text instead of taking a list item.
                Me.SelectedIndex = -1
                Me.SelectedValue = ""
            ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Left Then

            ElseIf e.KeyCode = Keys.Up And Me.SelectedIndex > 0 Then

            ElseIf e.KeyCode = Keys.Down And Me.SelectedIndex < Me.Items.Count - 1 Then

            ElseIf e.KeyCode = Keys.Escape Then

            End If

        End Sub

        Public Sub SetParentControl(ByVal ParentControl As Control)
            FParentControl = ParentControl
        End Sub
        Private Sub TComboBoxProperty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
            Dim grid As TPopertyGrid = CType(Me.Parent, TPopertyGrid)

            ' Character 13 is Enter and 27 is Escape. Both hand focus back to the grid, which
            ' hides the box through LostFocus and commits the value in ComboBoxOnExit.
            If e.KeyChar = ChrW(13) Then
                Me.Parent.Focus()
            ElseIf e.KeyChar = ChrW(27) Then
                Me.Parent.Focus()
            End If
        End Sub

        Private Sub TComboBoxProperty_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
            Dim Grid As TPopertyGrid = Me.Parent


            ' Enter also sets the grid's isEnter flag, so the grid's next SelectionChanged puts
            ' the current cell back on the cell just edited instead of letting it move on.
            If e.KeyCode = Keys.Return Then
                Me.Parent.Focus()
                Grid.isEnter = True

            ElseIf e.KeyCode = Keys.Up Then '上
                ' Moves the selection by hand. The bounds checks keep SelectedIndex inside 0 to
                ' Items.Count - 1, and the previewCount test limits this to alternate calls.
                If Me.SelectedIndex >= 1 And previewCount = 1 Then
                    Me.SelectedIndex = Me.SelectedIndex - 1
                End If

            ElseIf (e.KeyCode = Keys.Down) Then '下
                If Me.Items.Count - 1 > Me.SelectedIndex And previewCount = 1 Then
                    Me.SelectedIndex = Me.SelectedIndex + 1
                End If
            End If


            ' Flips the counter after every key, whatever the key was, so the alternation holds
            ' across Up, Down and any other key.
            If previewCount = 1 Then
                previewCount += 1
            Else
                previewCount = 1
            End If


        End Sub

    End Class

    ''' <summary>
    ''' Horizontal counterpart of TBlockPanel. It hosts the one-row TChoicedFactorGrid, hides the
    ''' grid's scroll bars and scrolls by columns from a bottom scroll bar and the mouse wheel.
    ''' </summary>
    Public Class TChoicedFactorPanel
        Inherits Panel


        Private FGrid As TChoicedFactorGrid
        Private FScrollBar As HScrollBar

        Public ReadOnly Property Grid As TChoicedFactorGrid
            Get
                Return FGrid
            End Get
        End Property
        Public Property ScrollBar As HScrollBar
            Get
                Return FScrollBar
            End Get
            Set(ByVal value As HScrollBar)
                FScrollBar = value
            End Set
        End Property

        ''' <summary>
        ''' Same grid setup as TBlockPanel, except that column auto-sizing is off, so column widths
        ''' stay as the image columns create them. AOwner is not used.
        ''' </summary>
        Public Sub New(ByVal AOwner As Panel)
            FGrid = New TChoicedFactorGrid(Me)
            FGrid.Parent = Me
            FGrid.AutoSize = False
            FGrid.Dock = DockStyle.Fill
            FGrid.ColumnHeadersVisible = False      'ヘッダ非表示
            FGrid.RowHeadersVisible = False         '行ヘッダー非表示
            FGrid.ScrollBars = ScrollBars.None      'スクロールバー非表示
            FGrid.AllowUserToResizeColumns = False
            FGrid.AllowUserToResizeRows = False
            FGrid.AllowUserToAddRows = False        '新しい行のテンプレート削除
            FGrid.ReadOnly = True                   '読み取り専用
            FGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            FGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            FGrid.BackgroundColor = Color.White     '背景色

            FScrollBar = New HScrollBar()
            FScrollBar.Parent = Me
            FScrollBar.Dock = DockStyle.Bottom
            FScrollBar.Show()
            AddHandler FGrid.MouseWheel, AddressOf OnScrollGrid
            AddHandler FScrollBar.Scroll, AddressOf OnChangeScrollBar
        End Sub
        Private Sub OnScrollGrid(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim ScrollBarMax As Integer = 1 + FScrollBar.Maximum - FScrollBar.LargeChange
            ' Same step rule as TBlockPanel, taken per column. With the default bar range (91
            ' reachable values) and 7 columns the step is 13, so a bar value of 26 selects column
            ' 2.
            Dim ScrollBarStep As Integer = ScrollBarMax / FGrid.ColumnCount
            Dim NewScrollBarValue As Integer
            Dim NewFirstDisplayColumn As Integer

            If e.Delta < 0 Then                             'マウスホイールを下方向にスクロール
                NewScrollBarValue = FScrollBar.Value + ScrollBarStep
            Else                                            'マウスホイールを上方向にスクロール
                NewScrollBarValue = FScrollBar.Value - ScrollBarStep
            End If

            If NewScrollBarValue < 0 Then                   'スクロールバーの位置が最小位置に達した場合
                FScrollBar.Value = 0
                NewFirstDisplayColumn = 0                   '先頭左にスクロールする
            ElseIf NewScrollBarValue > ScrollBarMax Then    'スクロールバーの位置が最大位置に達した場合
                FScrollBar.Value = ScrollBarMax
                ' Past the right end, the last column is selected. This is a factor column
                ' whenever the strip has more than one.
                NewFirstDisplayColumn = FGrid.ColumnCount - 1     '先頭右にスクロールする
            Else
                FScrollBar.Value = NewScrollBarValue
                NewFirstDisplayColumn = CInt(FScrollBar.Value / ScrollBarStep)
                If NewFirstDisplayColumn > FGrid.ColumnCount - 1 Then NewFirstDisplayColumn = FGrid.ColumnCount - 1
            End If
            ' Moving the current cell to row 0 of the target column scrolls it into view and fires
            ' CellEnter, so the wheel also changes which factor is selected.
            FGrid.CurrentCell = FGrid(NewFirstDisplayColumn, 0)
        End Sub
        ''' <summary>
        ''' Scroll-bar handler. It sets only the first displayed column from Value / step, leaving
        ''' the selection unchanged, and ignores a column at or past the column count.
        ''' </summary>
        Private Sub OnChangeScrollBar(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As ScrollEventArgs = Nothing)
            Dim ScrollBarMax As Integer = 1 + FScrollBar.Maximum - FScrollBar.LargeChange
            Dim ScrollBarStep As Integer = ScrollBarMax / FGrid.ColumnCount
            Dim NewFirstDisplayColumn As Integer

            NewFirstDisplayColumn = CInt(FScrollBar.Value / ScrollBarStep)
            If NewFirstDisplayColumn < FGrid.ColumnCount Then FGrid.FirstDisplayedScrollingColumnIndex = NewFirstDisplayColumn
        End Sub
    End Class

    ''' <summary>
    ''' One-row strip whose column i shows entry i of the shared factor list from
    ''' TCalcCarryValue.Get_. Column 0 is the motor and cannot be removed, dragged or reported as
    ''' selected. Every insert and remove here changes the list and the column at the same index.
    ''' </summary>
    Public Class TChoicedFactorGrid
        Inherits DataGridView

        ''' <summary>
        ''' FMotorBlock is never assigned here. FMotorFactor is set by SetQuery and is used by
        ''' IsAttachable as the left neighbour when nothing after the motor is selected.
        ''' </summary>
        Private FMotorBlock As TBlock
        Private FMotorFactor As TMotorFactor
        Private FBlockManager As TBlockManager

        ''' <summary>
        ''' Column of the factor being dragged, or -1 when no drag is in progress. The constructor
        ''' and DoEndDrag both set it to -1.
        ''' </summary>
        Private FDragCol As Integer

        Private FCopiedFactor As TFactor

        Private FQuery As TADOQuery

        ''' <summary>
        ''' Checks every entry in the shared list, starting with the motor at index 0, and stops at
        ''' the first one whose IsRequiredValue is False. It shows that factor's caption in the
        ''' not-input message and returns False. It returns True only when all entries pass, and
        ''' also when the list is empty.
        ''' </summary>
        Public Function CheckFactorInputValue() As Boolean
            Dim Factor As TFactor
            Dim i As Integer
            Dim FactorCount As Integer = TCalcCarryValue.Get_.GetFactorCount
            For i = 0 To FactorCount - 1
                Factor = TCalcCarryValue.Get_.GetFactor(i)
                If Not Factor.IsRequiredValue Then
                    ' 標準モードでは入力されていない項目を判定し、メッセージ表示
                    '   標準・自由設定でのアイテムの区別は、呼び出し元で行うこと
                    ' エラー表示
                    TrMessageDlg.MessageDlgEx(FErrorMessage.Get_(NOT_INPUT_ITEM, Factor.Caption), _
                                                        MessageBoxIcon.Exclamation, _
                                                        MessageBoxButtons.OK, 0)
                    Return False
                End If
            Next i

            Return True
        End Function  'CheckFactorInputValue_
        ''' <summary>
        ''' Shows the dragged factor's DragedPicture in its column. The column index is also taken
        ''' as the list index, so Col must be a valid factor position.
        ''' </summary>
        Public Sub DoStartDrag(ByVal Col As Integer)
            FDragCol = Col
            Me(FDragCol, 0).Value = TCalcCarryValue.Get_.GetFactor(FDragCol).DragedPicture
        End Sub
        Public Sub DoEndDrag()
            Dim Count As Integer = TCalcCarryValue.Get_.GetFactorCount

            ' The index is rechecked because the list may have shrunk during the drag. The picture
            ' shown depends on whether the dragged column is still the current one: the selected
            ' picture if it is, the normal picture if not.
            If Count - 1 >= FDragCol AndAlso FDragCol <> -1 Then

                If Not IsNothing(TCalcCarryValue.Get_.GetFactor(FDragCol)) Then
                    If CurrentCell.ColumnIndex = FDragCol Then
                        Me(FDragCol, 0).Value = TCalcCarryValue.Get_.GetFactor(FDragCol).SelectedPicture
                    Else
                        Me(FDragCol, 0).Value = TCalcCarryValue.Get_.GetFactor(FDragCol).Picture
                    End If

                End If

            End If
            ' Reset whatever happened, so DragFactor and DragCol report no drag afterwards.
            FDragCol = -1
        End Sub
        ' 状態を保存する(ノード追加)
        Public Sub SaveStatus(ByVal Node As XmlElement, Optional ByVal Doc As XmlDocument = Nothing)
            Dim FactorCount As Integer
            Dim Factor As TFactor
            Dim i As Integer

            ' The loop starts at 1, so the motor is never written. SetStatus mirrors this by
            ' keeping the existing motor and adding the read factors after it.
            FactorCount = TCalcCarryValue.Get_.GetFactorCount

            ' ブロックの状態を保存
            For i = 1 To FactorCount - 1
                Factor = TCalcCarryValue.Get_.GetFactor(i)
                Factor.SaveStatus(Node, Doc)
            Next i
        End Sub  'SaveStatus_

        ' 状態を復帰する
        '   下位ノードから状態を取り出す
        Public Sub SetStatus(ByVal Node As XmlElement, Optional ByVal Doc As XmlDocument = Nothing)
            Dim Factor As TFactor       ' 生成するブロック
            Dim FactorCount As Integer
            Dim FactorNode As XmlElement
            Dim FactorID As Integer
            Dim i As Integer
            Dim NodeList As XmlNodeList
            Dim ChildEle As XmlElement

            ' モーター + アイテムとして、格納
            FactorCount = TCalcCarryValue.Get_.GetFactorCount
            ' PopFactor removes nothing once only one entry is left, so this loop stops with just
            ' the motor at index 0. Each popped factor's column is removed and the factor is
            ' disposed.
            While FactorCount > 1   'モーターのみ
                Factor = PopFactor()
                Factor.Dispose()
                FactorCount = TCalcCarryValue.Get_.GetFactorCount
            End While
            ' Only direct children named XML_FACTOR are read; other child elements are skipped.
            ' Factors are pushed in document order, which becomes their order in the strip.
            For i = 0 To Node.ChildNodes.Count - 1
                FactorNode = Node.ChildNodes.Item(i)
                If FactorNode.Name = XML_FACTOR Then
                    ' A factor element needs at least two child nodes and a descendant
                    ' XML_FACTOR_ID element; otherwise loading stops with an ApplicationException.
                    ' Factors pushed before the bad element stay in the list without columns.
                    If FactorNode.ChildNodes.Count < 2 Then Throw New ApplicationException(XML_LOAD_EXCEPTION_MESSAGE)
                    NodeList = FactorNode.GetElementsByTagName(XML_FACTOR_ID)
                    If NodeList.Count = 0 Then Throw New ApplicationException(XML_LOAD_EXCEPTION_MESSAGE)
                    ChildEle = NodeList.Item(0)
                    Factor = Nothing

                    FactorID = 0
                    ' The ID text must be a whole number; Integer.Parse throws on anything else
                    ' and nothing catches it here.
                    If FactorID = 0 Then FactorID = Integer.Parse(ChildEle.InnerText)
                    If IsNothing(Factor) Then
                        ' The block manager supplies the factor for this ID, and an unknown ID
                        ' aborts the load. SetStatus and the push then act on the result of Clone,
                        ' not on the instance the manager returned.
                        Factor = FBlockManager.GetFactor(FactorID)
                        If IsNothing(Factor) Then Throw New ApplicationException(NOT_FOUND_FACTOR) ' NOT FOUND BLOCK
                    End If
                    ' ブロックの状態を取り出す
                    Factor = Factor.Clone
                    Factor.SetStatus(FactorNode, Doc)
                    PushFactor(Factor)
                End If
            Next
            ' Columns are built only after every push, because PushFactor changes the list without
            ' touching the grid. Loading from index 1 upward appends each column: with the motor
            ' column alone, ColumnCount is 1 when index 1 loads, 2 when index 2 loads, and so on.
            FactorCount = TCalcCarryValue.Get_.GetFactorCount
            If FactorCount >= 1 Then
                For i = 1 To FactorCount - 1
                    ChoicedFactorGridImageLoad(i)
                Next i
            End If
            ' Selects the motor column. The grid's CellEnter then shows the motor's selected
            ' picture.
            Me.CurrentCell = Me.Item(0, 0)
        End Sub

        ' 貼り付け
        '------------------------------------------------------------------------
        Public Sub PushFactor(ByVal Factor As TFactor)
            ' Adds the factor at the end of the shared list only. The caller must add the matching
            ' column, as SetStatus does through ChoicedFactorGridImageLoad.
            TCalcCarryValue.Get_.AddFactor(Factor)

        End Sub

        ' 取りだし
        '------------------------------------------------------------------------
        Public Function PopFactor() As TFactor
            Dim Count As Integer
            Dim Index As Integer
            Dim TempFactor As TFactor = Nothing

            Count = TCalcCarryValue.Get_.GetFactorCount
            ' With only the motor left (Count 1), nothing is removed and Nothing is returned. This
            ' is the floor SetStatus relies on.
            If Count > 1 Then
                TempFactor = LastFactor()
                Index = TCalcCarryValue.Get_.IndexOfFactor(TempFactor)
                ' Removes the last list entry and the column at the position IndexOfFactor
                ' reported for it, so list and columns shrink together.
                TCalcCarryValue.Get_.RemoveFactor(TCalcCarryValue.Get_.GetFactorCount - 1)
                Me.Columns.RemoveAt(Index)
            End If

            Return TempFactor

        End Function

        ' 末尾アイテム取りだし
        '------------------------------------------------------------------------
        Public Function LastFactor() As TFactor
            ' Returns the last entry of the shared list.
            Return TCalcCarryValue.Get_.GetLastFactor
        End Function

        'ChoicedFactorGridの開く
        Private Sub ChoicedFactorGridImageLoad(Optional ByVal Index As Integer = -1)
            ' データ削除
            Dim Factor As TFactor
            ' With Index -1 the existing columns are removed and every list entry is loaded again.
            ' With any other Index, a single column is added for that list position.
            Dim FactorCount As Integer = ColumnCount
            Dim i, j As Integer
            If FactorCount > 0 And Index = -1 Then
                For j = 0 To FactorCount - 1
                    Columns.RemoveAt(j)
                Next j
            End If

            Dim Count As Integer

            Count = TCalcCarryValue.Get_.GetFactorCount

            Dim Image As Image
            Try
                If Index = -1 Then
                    ' A Nothing entry ends the reload at once, so later entries get no column. An
                    ' entry without a picture gets no column either, which shifts the columns of
                    ' the entries after it out of line with the list.
                    For j = 0 To Count - 1
                        Factor = TCalcCarryValue.Get_.GetFactor(j)
                        If IsNothing(Factor) Then Exit Sub
                        If Not IsNothing(Factor.Picture) Then
                            ' 画像リストに登録
                            Image = Factor.Picture
                            Dim Column As New DataGridViewImageColumn()
                            Column.Name = Factor.ID
                            ' The column is named after the factor ID. The value is then written
                            ' by that name, so two factors with the same ID would resolve to the
                            ' first column of that name.
                            Me.Columns.Insert(j, Column)

                            ' Only one row is ever added here. It is created by the first image
                            ' load, and every picture goes into row 0.
                            If Me.Rows.Count < 1 Then Me.Rows.Add()
                            Me(Factor.ID, 0).Value = Image
                        End If
                    Next j
                Else
                    Factor = TCalcCarryValue.Get_.GetFactor(Index)
                    If Factor Is Nothing Then Exit Sub
                    If Not IsNothing(Factor.Picture) Then
                        ' 画像リストに登録
                        Image = Factor.Picture
                        Dim Column As New DataGridViewImageColumn()
                        Column.Name = Factor.ID
                        ' Appends when Index is one past the last column and inserts before the
                        ' current occupant when Index is inside. For example, with columns for
                        ' motor, A and B (count 3), Index 3 appends, while Index 1 inserts and
                        ' pushes A and B to columns 2 and 3.
                        If Me.ColumnCount = Index Then
                            Me.Columns.Add(Column)
                        Else
                            If Me.ColumnCount > Index Then
                                Me.Columns.Insert(Index, Column)
                            End If
                        End If

                        If Me.Rows.Count < 1 Then Me.Rows.Add()
                        Me(Index, 0).Value = Image
                    End If
                End If
            Catch Ex As Exception
                ' Any failure while building columns is shown in a message box and swallowed, so
                ' callers continue as if the load succeeded.
                MessageBox.Show(Ex.Message, "ChoiceFactorGrid.TChoiceFactorGrid.ChoicedFactorGridImageLoad")

            End Try

        End Sub

        ''' <summary>
        ''' ロストフォーカス前の選択セルを記憶しておく
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub TChoicedFactorGrid_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEnter
            ' The column index is also the list index, so the entered factor's SelectedPicture
            ' goes into its cell. The block grid's recorded cell gets back its selected look, and
            ' the strip's own record is cleared because the strip is now active.
            Dim Factor As TFactor = TCalcCarryValue.Get_.GetFactor(e.ColumnIndex)
            Me(e.ColumnIndex, 0).Value = Factor.SelectedPicture
            If Not IsNothing(ChoiceFactorGrid.BeforeTBlockFactorGridCell) Then
                ChoiceFactorGrid.BeforeTBlockFactorGridCell.Selected = True
                ChoiceFactorGrid.BeforeTBlockFactorGridCell.Value = ChoiceFactorGrid.BeforeTBlockFactorGridImage
            End If
            ChoiceFactorGrid.BeforeTChoicedFactorGridCell = Nothing
            ChoiceFactorGrid.BeforeTChoicedFactorGridImage = Nothing
        End Sub

        ''' <summary>
        ''' 選択セルの画像を白に(選択時との差をわかりやすく)
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub TChoicedFactorGrid_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellLeave
            ' The index must be a valid list position. CurrentCell is still the cell being left,
            ' so it is recorded with its selected picture before the unselected picture is
            ' restored.
            If e.ColumnIndex > -1 AndAlso e.ColumnIndex < TCalcCarryValue.Get_.FactorCount Then
                Dim Factor As TFactor = TCalcCarryValue.Get_.GetFactor(e.ColumnIndex)
                ChoiceFactorGrid.BeforeTChoicedFactorGridCell = CurrentCell
                ChoiceFactorGrid.BeforeTChoicedFactorGridImage = Factor.SelectedPicture
                Me(e.ColumnIndex, 0).Value = Factor.Picture
            End If
            Dim DeleteFlg As Boolean = FDragCol >= 1 And FDragCol < TCalcCarryValue.Get_.FactorCount
        End Sub

        ''' <summary>
        ''' コンボボックスが形成された時
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub TChoicedFactorGrid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing

        End Sub

        ''' <summary>
        ''' Drops the focus rectangle, since the selected factor is marked only by its picture.
        ''' </summary>
        Private Sub TChoicedFactorGrid_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles Me.RowPrePaint
            e.PaintParts = (e.PaintParts And Not DataGridViewPaintParts.Focus)
        End Sub

        Public Sub New(ByVal AOwner As TChoicedFactorPanel)
            MyBase.New()
            ' No drag at start. DragFactor returns Nothing until DoStartDrag sets a column of 1 or
            ' more.
            FDragCol = -1

            ' The selection colours match the normal white background, so the grid's own highlight
            ' does not show and the picture swap is the only selection cue. MultiSelect is off, so
            ' CurrentCell is the only selected cell.
            Me.DefaultCellStyle.SelectionBackColor = Color.White '選択された時の背景色
            Me.DefaultCellStyle.ForeColor = Color.White          '選択された時の前景色
            Me.AllowDrop = True
            MyBase.MultiSelect = False
        End Sub

        Public Function DragFactor() As TFactor
            ' Column 0 (the motor) and -1 (no drag) both give Nothing, so the motor can never be
            ' handed out as a dragged factor.
            If FDragCol < 1 Then Return Nothing
            Return TCalcCarryValue.Get_.GetFactor(FDragCol)
        End Function
        Public Sub SetBlockManager(ByVal BlockManager As TBlockManager)
            FBlockManager = BlockManager
        End Sub

        Public Sub SetQuery(ByVal Query As TADOQuery)

            Dim Count As Integer
            Dim i As Integer

            Dim FactorList As New List(Of TFactor)

            FQuery = Query
            Try
                ' The motor factor built from the query becomes the only entry of a new list
                ' handed to the shared list, which places the motor at index 0. PopFactor,
                ' SaveStatus and the counting methods depend on this. A failure is only shown in a
                ' message box, and execution carries on with FMotorFactor possibly unset.
                FMotorFactor = New TMotorFactor(FQuery)
                FactorList.Add(FMotorFactor)
                TCalcCarryValue.Get_.SetFactorList(FactorList)
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "ChoicefactorGrid.TChoiceFactorGrid.SetQuery")
            Finally
                FactorList.Clear()
                FactorList = Nothing
            End Try
            ' Image
            RowTemplate.Height = FMotorFactor.Picture.Height
            ' Row height comes from the motor's picture, so every factor picture in the single row
            ' is shown at the motor picture's height plus 1-pixel padding.
            RowTemplate.MinimumHeight = FMotorFactor.Picture.Height
            RowTemplate.DefaultCellStyle.Padding = New Padding(1, 1, 1, 1)

            Count = TCalcCarryValue.Get_.FactorCount
            ' Loads each list entry in index order, so each column is appended at its list
            ' position.
            For i = 0 To Count - 1
                ChoicedFactorGridImageLoad(i)
            Next i

        End Sub
        ''' <summary>
        ''' The count excludes the motor, so 0 means only the motor is present.
        ''' </summary>
        Public Function FactorCount() As Integer
            Return TCalcCarryValue.Get_.GetFactorCount - 1
        End Function
        Public Function GetExternalForceFactorCount() As Integer
            Return TCalcCarryValue.Get_.GetExternalForceCount
        End Function
        ''' <summary>
        ''' Counts entries after the motor for which both IsExternalForceFactor and Part are true.
        ''' ComboBoxOnChange compares this result with MAX_PART_EXTERNAL_FORCE.
        ''' </summary>
        Public Function GetPartExternalForceFactorCount() As Integer
            Dim Factor As TFactor
            Dim FactorCount As Integer
            Dim count As Integer
            Dim i As Integer

            count = 0
            FactorCount = TCalcCarryValue.Get_.GetFactorCount
            For i = 1 To FactorCount - 1
                Factor = TCalcCarryValue.Get_.GetFactor(i)
                If Factor.IsExternalForceFactor AndAlso Factor.Part Then
                    count += 1
                End If
            Next i
            Return count
        End Function
        '------------------------------------------------------------------------------
        '   目的  : 選択セルの位置に、Factorの挿入
        '   引数　: Factor(I)　-挿入アイテム
        '   返値　: 処理結果(True:成功 /False:失敗）
        '   機能説明: 
        '------------------------------------------------------------------------------
        Public Function InsertFactor(ByVal Factor As TFactor) As Boolean
            Dim ColIndex As Integer             ' 選択セルの列位置
            Dim Count As Integer

            ' ColIndex is read before anything changes. The new factor goes to ColIndex + 1,
            ' directly right of the selected cell, which is the position IsAttachable checks
            ' against its two neighbours.
            ColIndex = CurrentCell.ColumnIndex

            Try
                ' 挿入可能か検査
                If Not IsAttachable(Factor) Then Throw New TErrorMessageException(NOT_ATTACHABLE)
                ' 外乱数チェック
                If Factor.IsExternalForceFactor And GetExternalForceFactorCount() >= MAX_EXTERNAL_FORCE Then
                    ' Refused when external-force factors are already at the limit. For example,
                    ' with 5 present, a sixth is rejected before anything is added.
                    Throw New TErrorMessageException(NOT_INSERT_EXTERNAL_FORCE_FACTOR)
                End If
            Catch Ex As Exception
                TrMessageDlg.MessageDlgEx(Ex.Message, _
                                                MessageBoxIcon.Question, _
                                                MessageBoxButtons.OK, 0)
                ' On refusal the factor is disposed here, so a caller must not use a factor for
                ' which this returned False. Nothing is added to the list or to the grid.
                Factor.Dispose()
                Return False
            End Try

            ' アイテム設定/画像追加
            TCalcCarryValue.Get_.InsertFactor(ColIndex + 1, Factor)

            Count = TCalcCarryValue.Get_.GetFactorCount     '外形モータを含めたアイテム数
            If Count <= 1 Then  ' 1項目が未入力
                ChoicedFactorGridImageLoad(1)
            Else
                ChoicedFactorGridImageLoad(ColIndex + 1)    '画像追加
            End If

            ' セルの表示位置　挿入したアイテムのセンターにする
            Me.CurrentCell = Me(ColIndex + 1, 0)

            ' The current cell is moved onto the new column before returning, so CellEnter shows
            ' the inserted factor as selected.
            Return True
        End Function

        '       目的  : 指定された位置は、Factorを取り付け可能か検査
        '       引数　: Factor(I)　-取り付けられるアイテム
        '   返値  : True:取り付け可能
        '           FALSE:取り付け不可
        '------------------------------------------------------------------------------
        Public Function IsAttachable(ByVal Factor As TFactor) As Boolean
            Dim ColIndex As Integer         ' 選択セルの列位置
            Dim BeforeFactor As TFactor     ' ひとつ左隣のアイテム
            Dim AfterFactor As TFactor      ' ひとつ右隣のアイテム
            Dim Count As Integer
            Dim Block As TBlock

            ' Compares the selected column with the list size; the insertion point under test is
            ' the position just right of the selected cell.
            ColIndex = CurrentCell.ColumnIndex
            Count = TCalcCarryValue.Get_.GetFactorCount
            ' 選択セルが、外形モータか?
            If ColIndex < 1 Or Count <= ColIndex Then
                ' When the motor column, or a column past the list end, is selected, the motor is
                ' the left neighbour; otherwise the selected factor is. For example, with motor,
                ' A, B and A selected (column 1), the left is A and, since Count 3 > 2, the right
                ' is B, so both A→new and new→B must be allowed.
                BeforeFactor = FMotorFactor
            Else
                BeforeFactor = TCalcCarryValue.Get_.GetFactor(ColIndex)
            End If

            ' 左隣との関係を確認
            Block = BeforeFactor.Block
            ' Attachability is checked between blocks in left-to-right order: the left block
            ' accepts the new one, and below, the new block accepts its right neighbour.
            If Not Block.IsAttachable(Factor.Block) Then Return False

            ' 右隣との関係を確認
            If Count > ColIndex + 1 Then
                ' Only checked when a factor exists to the right. Inserting after the last factor
                ' needs the left check only.
                AfterFactor = TCalcCarryValue.Get_.GetFactor(ColIndex + 1)
                If Not Factor.Block.IsAttachable(AfterFactor.Block) Then Return False
            End If
            Return True
        End Function
        '       目的  : 選択セルの位置に取り付けられている
        '               　Factorを返す
        '   返値  : (I)　左Factor　-取り付けられているアイテム
        '              Nothing: 取り付けられているアイテムは1つのみ
        '------------------------------------------------------------------------------
        Public Function SelectedFactor() As TFactor
            Dim Count As Integer

            Count = TCalcCarryValue.Get_.GetFactorCount
            ' ２つ以上アイテムがあり、選択セルはモーター以外の時
            If Count >= 2 And CurrentCell.ColumnIndex >= 1 Then
                ' Returns Nothing while only the motor exists or while the motor column is
                ' selected, so CopyFactor and the property display never receive the motor from
                ' here.
                Return TCalcCarryValue.Get_.GetFactor(CurrentCell.ColumnIndex)
            End If
            Return Nothing
        End Function
        '   引数  : Index(I)　-品目の位置
        '   機能説明:
        '       Indexで示した位置の品目の抜き取りが可能かを判断する
        '   返値  : 0:          可能(外形モータを除く)
        '           1:          不可(外形モータを含む)
        '           2:          不可(削除すると隣接品目と製品規格をみたさない）
        '------------------------------------------------------------------------------
        Public Function IsRemovableFactor(ByVal Index As Integer) As Integer
            Dim Count As Integer
            Dim BeforeFactor As TFactor
            Dim AfterFactor As TFactor

            ' Index 0 is the motor and always gets code 1. Indices outside the list also get 1, so
            ' callers read 1 as "nothing removable here".
            If Index = 0 Then Return 1     ' モータの時は、削除不可

            Count = TCalcCarryValue.Get_.GetFactorCount         ' 品目数の取得
            If Count <= Index Or Index < 0 Then Return 1

            ' 最後のアイテムか?（選択位置の右に、アイテムがないとき)
            If Index = Count - 1 Then Return 0

            ' 隣接するアイテムの取り付け関係を調べ、アイテムの削除が可能か検査
            BeforeFactor = TCalcCarryValue.Get_.GetFactor(Index - 1)
            ' Taking out the factor at Index would make its two neighbours adjacent, so they must
            ' attach to each other. For example, with motor, A, B, C, Index 2 checks A against C
            ' and Index 1 checks the motor against B. The last index was already accepted above,
            ' with no right neighbour to check.
            AfterFactor = TCalcCarryValue.Get_.GetFactor(Index + 1)
            If Not BeforeFactor.Block.IsAttachable(AfterFactor.Block) Then Return 2

            ' アイテムの削除が可能
            Return 0
        End Function

        '   引数  : Index(I)　-抜き取るアイテムの位置
        '   機能説明:
        '       Indexで示した位置のアイテムを抜き取る
        '   返値  : 抜き取ったアイテム
        '------------------------------------------------------------------------------
        Public Function RemoveFactor(ByVal Index As Integer) As TFactor
            Dim Result As Integer
            Dim Factor As TFactor

            ' Code 1 returns Nothing and leaves the list unchanged, code 2 throws with the
            ' NOT_REMOVE_FACTOR message, and only code 0 removes both the list entry and the
            ' column at the same index.
            Result = IsRemovableFactor(Index)
            Select Case Result
                Case 0
                    Factor = TCalcCarryValue.Get_.RemoveFactor(Index)
                    Me.Columns.RemoveAt(Index)
                Case 1    ' モータは削除不可
                    Factor = Nothing
                Case 2
                    Throw New ApplicationException(FErrorMessage.Get_(NOT_REMOVE_FACTOR))
                Case Else
                    Throw New ApplicationException("TChoicedFactorGrid.RemoveFactor")
            End Select
            Return Factor
        End Function

        ' アイテム削除（通常画面でのｘボタンクリック時）
        Public Function RemoveFactor(ByVal Factor As TFactor) As Boolean
            ' The index is taken before removal, because the column to drop sits at the factor's
            ' position before the list shifts. The column is removed only when the shared list
            ' reports that the removal succeeded.
            Dim Index As Integer = TCalcCarryValue.Get_.IndexOfFactor(Factor)

            If TCalcCarryValue.Get_.RemoveFactor(Factor) Then
                Me.Columns.RemoveAt(Index)
                Return True
            End If
            Return False
        End Function

        Public ReadOnly Property DragCol As Integer
            Get
                Return FDragCol
            End Get
        End Property

        Public ReadOnly Property CopiedFactor As TFactor
            Get
                Return FCopiedFactor
            End Get
        End Property

        Public Sub CopyFactor()
            Dim F As TFactor

            ' With the motor selected there is no element to clone; the copy is then cleared.
            F = SelectedFactor
            ' With the motor selected, SelectedFactor is Nothing and nothing is cloned.
            If Not IsNothing(F) Then F = F.Clone
            If Not IsNothing(F) Then
                FCopiedFactor = Nothing
            End If
            FCopiedFactor = F

        End Sub
        '   引数  : Factor(I)　-捜すアイテム
        '   返値  : Factorの位置(Indexの値)。見つからない場合はマイナス値
        '------------------------------------------------------------------------------
        Public Function IndexOf(ByVal Factor As TFactor) As Integer
            ' Positions are shared-list indices, which equal column indices in this strip.
            Return TCalcCarryValue.Get_.IndexOfFactor(Factor)
        End Function

    End Class

    ''' <summary>
    ''' Three-column property grid for one factor. Row 0 holds the header texts loaded by
    ''' Initialize, row 1 the factor caption, and each row r from 2 onward holds the factor's input
    ''' data r - 2. The columns show caption, value and measure. All cells are drawn in CellPainting
    ''' from the data; cell values only carry text while editing.
    ''' </summary>
    Public Class TPopertyGrid
        Inherits DataGridView

        ''' <summary>
        ''' Header texts indexed by column number, filled by Initialize. CellPainting reads entries
        ''' 0 to 2 for row 0, so Initialize must run before the grid paints.
        ''' </summary>
        Private FHeaders As List(Of String)
        Private FFactor As TFactor            'プロパティ表示アイテム

        Private FMaterialManager As TMaterialManager

        Private FMeasureManager As TMeasureManager

        ''' <summary>
        ''' Shared floating editor. It is set through SetComboBox, moved over the cell being edited
        ''' and refilled with values, materials, measures or external-force options as needed.
        ''' </summary>
        Private FComboBox As TComboBoxProperty

        ''' <summary>
        ''' Column the combo box was last opened on: 1 for value, 2 for measure. ComboBoxOnExit and
        ''' ComboBoxOnChange use it to decide what the chosen item changes.
        ''' </summary>
        Private FComboBoxCol As Integer

        Private FComboBoxRow As Integer

        ''' <summary>
        ''' Holds the edited cell's text only while CellEndEdit runs; it is reset to an empty string
        ''' at the end.
        ''' </summary>
        Private FPreviousEditorValue As String

        ''' <summary>
        ''' Strip grid used by ComboBoxOnChange to count part external-force factors across the
        ''' whole chosen list.
        ''' </summary>
        Private FChoicedFactorGrid As TChoicedFactorGrid

        Public Delegate Sub SetFactorAsyncDelegate(ByVal Factor As TFactor)

        ''' <summary>
        ''' Fills the combo box with the materials for the current display measure and lets the user
        ''' type a free value as well (DropDown style). The list item picked in advance is the last
        ''' material whose name contains the text of the current value; for example, a value of 25
        ''' matches a name containing "25".
        ''' </summary>
        Private Sub ShowValueComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
            Dim PreviousMeasure As TMeasure
            Dim did As Integer
            Dim InputData As TInputData
            Dim NowInputData As TInputData
            Dim MaterialList As List(Of TMaterial)
            Dim Material As TMaterial

            NowInputData = GetCurrentInputData()
            did = FComboBox.SelectedIndex
            ' Starts at -1 so that, when no material name matches, nothing is preselected and the
            ' raw value is typed in below.
            did = -1

            SetComboBoxPosition(ColumnIndex, RowIndex)
            ' The data source is cleared before the style and the new table are set, so the old
            ' list's items do not stay bound while the new one is built.
            FComboBox.DataSource = Nothing
            FComboBox.DropDownStyle = ComboBoxStyle.DropDown

            If TypeOf (GetCurrentInputData(RowIndex)) Is TInputData Then
                InputData = GetCurrentInputData(RowIndex)
                PreviousMeasure = InputData.DisplayMeasure

                ' Materials are looked up by the display measure's ID. An input row whose
                ' DisplayMeasure is Nothing fails here, which the callers prevent by checking
                ' PreviousMeasure first.
                MaterialList = FMaterialManager.GetMaterialList(PreviousMeasure.ID)
                Dim MaterialTable As New DataTable("Values")
                MaterialTable.Columns.Add("MateiralName", GetType(String))
                MaterialTable.Columns.Add("Material", GetType(TMaterial))
                For i As Integer = 0 To MaterialList.Count - 1
                    Material = MaterialList(i)
                    MaterialTable.Rows.Add(Material.Name, Material)
                    If Material.Name.Contains(NowInputData.DisplayValue) Then
                        did = i
                    End If
                Next
                ' Each row holds the material object itself, so SelectedValue later hands back a
                ' TMaterial for ComboBoxOnExit to read.
                FComboBox.DataSource = MaterialTable

                FComboBox.ValueMember = "Material"
                FComboBox.DisplayMember = "MateiralName"
                FComboBoxCol = ColumnIndex
                FComboBoxRow = RowIndex

                FComboBox.Visible = True
                FComboBox.Text = InputData.DisplayValue.ToString()


                '選択項目設定
                FComboBox.Name = "FComboBox"
                FComboBox.SelectedIndex = did

                ' With no matching material, the current value is shown as editable text.
                ' ComboBoxOnExit then sees SelectedIndex -1 and parses that text.
                If FComboBox.SelectedIndex = -1 Then
                    FComboBox.SelectedText = InputData.DisplayValue.ToString()
                End If

                FComboBox.Select()
            End If

        End Sub
        Private Sub ShowMeasureComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
            SetComboBoxPosition(ColumnIndex, RowIndex)
            ' DropDownList allows only list choices, so a measure can only be switched to one the
            ' measure manager knows.
            FComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            Dim CalcInputData As TCalcInputData
            Dim MeasureTable As DataTable
            Dim InputData As TInputData
            Dim TargetMeasure As TMeasure
            Dim CurrentMeasureID As Integer
            Dim MeasureList As List(Of TMeasure)
            Dim i As Integer
            Dim tagId As Integer

            ' Measures apply to both ordinary and calculated input data. Any other row type leaves
            ' the box where it was placed, hidden and unfilled.
            Dim CurrentInputData As Object = GetCurrentInputData(RowIndex)
            If TypeOf CurrentInputData Is TInputData Then
                InputData = CurrentInputData
                TargetMeasure = InputData.DisplayMeasure
            ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                CalcInputData = CurrentInputData
                TargetMeasure = CalcInputData.DisplayMeasure
            Else
                ' 処理なし
                GoTo END1
            End If

            MeasureTable = New DataTable("Values")
            MeasureTable.Columns.Add("MeasureName", GetType(String))
            MeasureTable.Columns.Add("Measure", GetType(TMeasure))
            CurrentMeasureID = TargetMeasure.ID
            ' The choices are every measure of the same measure class as the current one, so a
            ' length can only become another length unit, for example.
            MeasureList = FMeasureManager.GetMeasureClass(TargetMeasure.MeasureClass.ID).MeasureList
            tagId = 0
            For i = 0 To MeasureList.Count - 1
                TargetMeasure = MeasureList(i)
                MeasureTable.Rows.Add(TargetMeasure.Caption, TargetMeasure)
                ' tagId starts at 0, so the first measure is preselected when the current one is
                ' not in its class list.
                If TargetMeasure.ID = CurrentMeasureID Then tagId = i
            Next i
            FComboBox.DataSource = MeasureTable
            FComboBox.ValueMember = "Measure"
            FComboBox.DisplayMember = "MeasureName"
            FComboBoxCol = ColumnIndex
            FComboBoxRow = RowIndex
            FComboBox.SelectedIndex = tagId
            FComboBox.Visible = True
            FComboBox.Select()
END1:
        End Sub
        ''' <summary>
        ''' Places the combo box exactly over the cell's display rectangle, using the cell's full
        ''' width. The box's height is left as it is.
        ''' </summary>
        Private Sub SetComboBoxPosition(ByVal ACol As Integer, ByVal ARow As Integer)
            ' コンボボックスの位置設定
            Dim rect As Rectangle = GetCellDisplayRectangle(ACol, ARow, False)
            FComboBox.Top = rect.Top
            FComboBox.Left = rect.Left
            FComboBox.Width = rect.Right - rect.Left
        End Sub
        ''' <summary>
        ''' Runs when the combo box loses focus and commits its choice. In the value column an
        ''' ordinary input takes either the parsed text or the chosen material's value. An
        ''' external-force input takes the chosen option index. Measure changes were already applied
        ''' in ComboBoxOnChange, so nothing is written here for column 2 apart from the refresh.
        ''' </summary>
        Private Sub ComboBoxOnExit()
            ' コンボボックスは消す                        
            FComboBox.Visible = False
            Dim FAC As TMaterial = TryCast(FComboBox.SelectedValue, TMaterial)
            '' 材質が変わる場合の抜き取りリング、
            '' 合併フランジ、支持脚の入力チェックは不要（材質の選択項目を変えるため）
            Dim FAC1 As TMaterial

            ' GetCurrentInputData without arguments uses the grid's current row, which must still
            ' be the row the box was opened on.
            Select Case FComboBoxCol
                Case 1  ' 値 の変更
                    Dim InputData As TInputData
                    Dim InputData1 As TExternalForceInputData
                    Dim CurrentInputData As Object = GetCurrentInputData()

                    If TypeOf CurrentInputData Is TInputData Then
                        InputData = CType(GetCurrentInputData(), TInputData)
                        If FComboBox.SelectedIndex = -1 Then
                            ' Free text is parsed into DisplayValue; text that is not a number
                            ' makes Double.TryParse store 0.
                            Double.TryParse(FComboBox.Text, InputData.DisplayValue)
                        Else
                            FAC1 = TryCast(FComboBox.SelectedValue, TMaterial)

                            ' The material value is treated as being in the calculation measure
                            ' and converted to the display measure only when the two IDs differ.
                            ' With equal IDs it is used as it is.
                            InputData.DisplayValue = FAC1.Value
                            If InputData.CalcMeasure.ID <> InputData.DisplayMeasure.ID Then
                                InputData.DisplayValue = _
                                        FMeasureManager.Convert(InputData.CalcMeasure.ID, _
                                                                     InputData.DisplayMeasure.ID, _
                                                                     FAC1.Value)
                            End If
                        End If

                        ' Recalculates the factor's derived values from the new input before the
                        ' refresh shows them.
                        FFactor.CalcInputData()
                    ElseIf TypeOf CurrentInputData Is TExternalForceInputData Then
                        InputData1 = TryCast(GetCurrentInputData(), TExternalForceInputData)

                        ' The option index is stored as chosen, and the shared list is then
                        ' updated so the rest of the screen sees the new external-force setting.
                        InputData1.ItemIndex = FComboBox.SelectedIndex
                        TCalcCarryValue.Get_.UpdateFactor()
                    End If
            End Select

            ' 再表示
            Refresh()

            ' Called after every commit, whichever branch ran, so dependent judgement data is
            ' rebuilt even when nothing changed.
            FormMain.ChangeAdjudicationData()
        End Sub
        ''' <summary>
        ''' Runs on SelectionChangeCommitted, which comes before LostFocus. It enforces the limit on
        ''' part external-force factors and applies a measure change at once, so the value column is
        ''' redrawn in the new unit while the box is still open.
        ''' </summary>
        Private Sub ComboBoxOnChange()
            Dim CalcInputData As TCalcInputData
            Dim InputData As TInputData
            Dim NewDisplayMeasure As TMeasure
            Dim CurrentInputData As TCustomInputData = GetCurrentInputData()

            Select Case FComboBoxCol
                Case 1  ' 値の変更.
                    If TypeOf CurrentInputData Is TExternalForceInputData Then
                        ' Option index 1 is the one counted by GetPartExternalForceFactorCount.
                        ' For example, with two such factors already chosen, a third attempt is
                        ' reset to option 0 and a message is shown.
                        If FComboBox.SelectedIndex = 1 AndAlso _
                           FChoicedFactorGrid.GetPartExternalForceFactorCount >= MAX_PART_EXTERNAL_FORCE Then

                            FComboBox.SelectedIndex = 0
                            ' 一部外乱ファクタ登録数の最大オーバー.
                            TrMessageDlg.MessageDlgEx( _
                                FErrorMessage.Get_(NOT_INSERT_PART_EXTERNAL_FORCE_FACTOR), _
                                MessageBoxIcon.Exclamation, _
                                MessageBoxButtons.OK, 0)
                        End If
                    End If
                Case 2  ' 単位の変更.
                    ' 変換対象のプロパティーは...
                    If TypeOf CurrentInputData Is TInputData Then    ' 入力データ
                        InputData = CurrentInputData
                        NewDisplayMeasure = TryCast(FComboBox.SelectedValue, TMeasure)
                        ' Measures are compared by caption, not by object or ID. Only a real
                        ' change sets the new display measure and ChangeMeasureFlag.
                        If InputData.DisplayMeasure.Caption <> NewDisplayMeasure.Caption Then
                            InputData.DisplayMeasure = NewDisplayMeasure
                            InputData.ChangeMeasureFlag = True
                        End If

                    ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                        CalcInputData = CurrentInputData
                        NewDisplayMeasure = TryCast(FComboBox.SelectedValue, TMeasure)

                        If CalcInputData.DisplayMeasure.Caption <> NewDisplayMeasure.Caption Then
                            CalcInputData.DisplayMeasure = NewDisplayMeasure
                            CalcInputData.ChangeMeasureFlag = True
                        End If
                    End If
                    ' Recalculation and refresh run for measure changes only. A value-column
                    ' change waits for ComboBoxOnExit.
                    FFactor.CalcInputData()
                    ' 再表示
                    Refresh()
            End Select

            ' Called on every committed selection in any column, as in ComboBoxOnExit.
            FormMain.ChangeAdjudicationData()
        End Sub
        Private Sub ComboBoxonKeyDown()
            '' 動作なし
        End Sub
        '          コンボボックス処理.

        '------------------------------------------------------------------------------
        Private Sub ShowExternalForceComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)

            Dim ExternalForceInputData As TExternalForceInputData
            Dim i As Integer

            ' The box is placed and emptied before the type check, so for a row that is not
            ' external-force data it is shown empty.
            SetComboBoxPosition(ColumnIndex, RowIndex)

            FComboBox.DataSource = Nothing
            FComboBox.Items.Clear()

            '外乱力項目選択
            FComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            If TypeOf GetCurrentInputData(RowIndex) Is TExternalForceInputData Then

                ExternalForceInputData = CType(GetCurrentInputData(RowIndex), TExternalForceInputData)

                FComboBox.Items.Clear()
                For i = 0 To ExternalForceInputData.ValueStrings.Count - 1
                    FComboBox.Items.Add(ExternalForceInputData.ValueStrings.Item(i))
                Next i
                ' The stored ItemIndex chooses the option shown in advance, and ComboBoxOnExit
                ' writes the final choice back into ItemIndex.
                FComboBox.SelectedIndex = ExternalForceInputData.ItemIndex
            End If

            FComboBoxCol = ColumnIndex
            FComboBoxRow = RowIndex
            FComboBox.Visible = True
            FComboBox.Select()
        End Sub
        ''' <summary>
        ''' Uses the current row, so it is only meaningful while a data row (2 or more) is current.
        ''' </summary>
        Private Function GetCurrentInputData() As TCustomInputData
            Return GetCurrentInputData(CurrentRow.Index)
        End Function
        Private Function GetCurrentInputData(ByVal RowIndex As Integer) As TCustomInputData
            ' Rows 0 and 1 are the header and caption rows, so grid row r maps to input data r -
            ' 2. For example, row 2 is input 0 and row 5 is input 3. FFactor must be set.
            Return FFactor.GetInputData(RowIndex - 2)
        End Function
        ''' <summary>
        ''' Hides the combo box without committing its value here; hiding it can take focus away and
        ''' so start ComboBoxOnExit.
        ''' </summary>
        Private Sub CommitCombobox()
            If FComboBox.Visible Then
                FComboBox.Visible = False
            End If
        End Sub

        ''' <summary>
        ''' cuCol and cuRow remember the cell last edited or clicked, and isEnter is set by Enter in
        ''' the grid or the combo box. SelectionChanged reads all three to decide where the current
        ''' cell goes.
        ''' </summary>
        Public Property cuCol As Integer = 1
        Public Property cuRow As Integer = 1
        Public Property isEnter As Boolean = False

        Private Sub TPopertyGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectionChanged
            ' コンボボックスの場所設定

            If isEnter Then
                ' Enter in the grid or in the combo box sets isEnter. The selection is then pulled
                ' back to the cell last edited instead of moving down a row. It is cleared first,
                ' since Mono raises SelectionChanged again from this assignment.
                isEnter = False
                Me.CurrentCell = Me(cuCol, cuRow)
            End If

            ' The row is recorded on every selection change, so cuRow follows plain navigation as
            ' well as edits.
            cuRow = Me.CurrentCell.RowIndex

            '編集でない場合
            isEnter = False
            isEdit = False
        End Sub
        Dim isEdit As Boolean = False
        '------------------------------------------------------------------------
        ' セルの値が確定したときに発生するイベント
        ' 編集後、画面更新が動作する
        '------------------------------------------------------------------------
        Private Sub TPropertyGrid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEndEdit
            Dim InputData As TInputData
            Dim MemoInputData As TMemoInputData

            ' The cell's Value holds the typed text only while editing, because CellBeginEdit
            ' seeded it and CellPainting ignores it.
            FPreviousEditorValue = CType(Me(e.ColumnIndex, e.RowIndex).Value, String)

            Dim CurrentInputData As Object = GetCurrentInputData(e.RowIndex)
            If TypeOf CurrentInputData Is TInputData Then        ' 表示データの取得
                InputData = CurrentInputData

                ' Text that does not parse as a number stores 0 in the input data, so a bad entry
                ' clears the value instead of keeping the old one.
                If Double.TryParse(FPreviousEditorValue, InputData.DisplayValue) = False Then
                    InputData.DisplayValue = 0
                End If
                FormMain.ChangeAdjudicationData()
            ElseIf TypeOf CurrentInputData Is TMemoInputData Then
                MemoInputData = CType(CurrentInputData, TMemoInputData)
                MemoInputData.Memo = CType(FPreviousEditorValue, String)
            End If
            ' Runs after both branches, so memo edits also recalculate before the refresh.
            FFactor.CalcInputData()

            '再表示
            Refresh()


            ' The cell value is emptied after the data is stored, so the cell keeps no copy that
            ' could differ from the input data.
            Me(e.ColumnIndex, e.RowIndex).Value = ""

            FPreviousEditorValue = ""
            ' The edited cell is recorded so that the SelectionChanged after Enter can return the
            ' current cell to it.
            cuCol = e.ColumnIndex
            cuRow = e.RowIndex

        End Sub
        ''' <summary>
        ''' Seeds the editor with the current value or memo text, because cells carry no values
        ''' outside editing. For other row types, or with no factor, the editor starts empty.
        ''' </summary>
        Private Sub TPropertyGrid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Me.CellBeginEdit
            Dim InputData As TInputData
            Dim MemoInputData As TMemoInputData
            Dim StringValue As String = ""

            If Not IsNothing(FFactor) Then

                If TypeOf GetCurrentInputData() Is TInputData Then        ' 表示データの取得
                    InputData = CType(GetCurrentInputData(), TInputData)
                    StringValue = InputData.DisplayValue.ToString
                ElseIf TypeOf GetCurrentInputData() Is TMemoInputData Then
                    MemoInputData = CType(GetCurrentInputData(), TMemoInputData)
                    StringValue = MemoInputData.Memo
                End If
            End If
            Me(e.ColumnIndex, e.RowIndex).Value = StringValue
        End Sub
        ''' <summary>
        ''' Every click starts with the grid read-only. Editing is turned back on only for value
        ''' cells of ordinary input without materials and for memo cells; other editable cells open
        ''' the combo box instead.
        ''' </summary>
        Protected Sub TPropertyGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown

            Me.ReadOnly = True

            ' セル位置の取得 
            Dim hti As HitTestInfo = HitTest(e.X, e.Y)
            ' コンボボックスの場所設定
            If hti.ColumnIndex > 0 And hti.RowIndex > 0 Then
                ' Column 0 and row 0 never become current by clicking, so captions and headers are
                ' not selectable with the mouse. Clicks on row 1 do move the cell but stop at the
                ' row check below.
                Me.CurrentCell = Me(hti.ColumnIndex, hti.RowIndex)
                cuRow = hti.RowIndex
            End If

            ' アイテムのプロパティー表示切り替えクリック時？
            If IsNothing(FFactor) Then Exit Sub
            ' Header and caption rows have no input data. GetCurrentInputData(r - 2) would ask for
            ' a negative index.
            If hti.RowIndex <= 1 Then Exit Sub ' シェイプ画像のクリック時の処理含む

            ' 同じセルがクリックされた時？
            Dim InputData As TInputData                 ' 表示データ
            Dim PreviousMeasure As TMeasure
            Dim CalcInputData As TCalcInputData
            Dim MaterialList As List(Of TMaterial)

            Dim CurrentInputData As Object = GetCurrentInputData(hti.RowIndex)
            If TypeOf CurrentInputData Is TInputData Then        ' 表示データの取得
                InputData = CurrentInputData
            End If
            ' Because the current cell was just moved to the hit cell for data cells, this holds
            ' for a click on any data cell in columns 1 and 2.
            If CurrentCell.ColumnIndex = hti.ColumnIndex AndAlso CurrentCell.RowIndex = hti.RowIndex Then
                If hti.ColumnIndex = 1 Then
                    If TypeOf CurrentInputData Is TInputData Then
                        InputData = CurrentInputData

                        PreviousMeasure = InputData.DisplayMeasure
                        If Not IsNothing(PreviousMeasure) Then
                            MaterialList = FMaterialManager.GetMaterialList(PreviousMeasure.ID)
                            ' Inputs that have materials for their display measure are edited only
                            ' through the material combo box, never typed into directly.
                            If MaterialList.Count > 0 Then
                                ShowValueComboBox(hti.ColumnIndex, hti.RowIndex)
                                Exit Sub '暫定修正
                            End If
                        End If
                        ' No material list applies to this input, so the value cell is opened for
                        ' normal typed editing.
                        Me.ReadOnly = False
                    ElseIf TypeOf CurrentInputData Is TExternalForceInputData Then
                        ' External-force inputs are chosen from their option list and are never
                        ' typed.
                        ShowExternalForceComboBox(hti.ColumnIndex, hti.RowIndex)
                        Exit Sub
                    ElseIf TypeOf CurrentInputData Is TMemoInputData Then
                        Me.ReadOnly = False
                        Exit Sub
                    End If

                End If
                ' The measure column opens the unit list only for inputs that have a display
                ' measure. Other rows keep the read-only state set at the top.
                If hti.ColumnIndex = 2 Then

                    ' 対象のアイテムは...
                    If TypeOf CurrentInputData Is TInputData Then    ' 入力データならば...
                        InputData = CurrentInputData
                        PreviousMeasure = InputData.DisplayMeasure
                        If IsNothing(PreviousMeasure) Then Exit Sub
                        ShowMeasureComboBox(hti.ColumnIndex, hti.RowIndex)
                    ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                        CalcInputData = CurrentInputData
                        PreviousMeasure = CalcInputData.DisplayMeasure
                        If IsNothing(PreviousMeasure) Then Exit Sub
                        ShowMeasureComboBox(hti.ColumnIndex, hti.RowIndex)
                    End If
                End If

            End If
        End Sub
        ''' <summary>
        ''' Keyboard counterpart of MouseDown. Arrow keys are kept inside the data area, Tab wraps,
        ''' Enter is flagged for SelectionChanged, and Enter or F2 opens the fitting combo box in
        ''' the value and measure columns.
        ''' </summary>
        Private Sub TPropertyGrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


            If IsNothing(FFactor) Then Exit Sub

            ' Each key press starts read-only, as in MouseDown, so editing is only allowed again
            ' where the checks below decide.
            Me.ReadOnly = True

            ' カーソルキーの処理
            If CurrentCell.RowIndex <= 1 Then Exit Sub
            ' Marking the key Handled stops the grid from moving the cell. Left cannot reach the
            ' caption column 0, Right cannot leave the last column, Up cannot enter rows 0 and 1,
            ' and Down cannot leave the last row. For example, Up on row 2 is blocked because 2 -
            ' 1 <= 1.
            If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then

                If e.KeyCode = Keys.Left And CurrentCell.ColumnIndex - 1 <= 0 Then
                    e.Handled = True    ' グリットの処理をとめる

                ElseIf e.KeyCode = Keys.Right And CurrentCell.ColumnIndex + 1 >= ColumnCount Then
                    e.Handled = True    ' グリットの処理をとめる

                End If
                If e.KeyCode = Keys.Up And CurrentCell.RowIndex - 1 <= 1 Then
                    e.Handled = True

                ElseIf e.KeyCode = Keys.Down And CurrentCell.RowIndex + 1 >= RowCount Then
                    e.Handled = True
                End If

            ElseIf e.KeyCode = Keys.Tab Then
                ' Tab in the last column goes to column 1 of the next row, skipping the caption
                ' column; in the last row it goes round to row 2.
                If CurrentCell.ColumnIndex + 1 >= ColumnCount And CurrentCell.RowIndex + 1 < RowCount Then
                    CurrentCell = Item(1, CurrentCell.RowIndex + 1)
                    e.Handled = True
                End If
                If CurrentCell.RowIndex + 1 >= RowCount And CurrentCell.ColumnIndex + 1 >= ColumnCount Then
                    CurrentCell = Item(CurrentCell.ColumnIndex, 2)
                    e.Handled = True
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' Only records Enter here. The grid then moves the cell down, and SelectionChanged
                ' pulls it back to cuCol and cuRow.
                isEnter = True
            End If


            ' 入力項目選択カラム、かつエンターキーが押された時単位を変更する
            Dim InputData As TInputData                 ' 表示データ
            Dim PreviousMeasure As TMeasure             ' 単位　変換元
            Dim CalcInputData As TCalcInputData
            Dim MaterialList As List(Of TMaterial)

            Dim NowInputData As TCustomInputData = GetCurrentInputData()

            '         材質        表面カラム
            If CurrentCell.ColumnIndex = 1 Then ' 表面

                If TypeOf NowInputData Is TInputData Then        ' 表示データの取得
                    InputData = NowInputData
                    PreviousMeasure = InputData.DisplayMeasure
                    ' Enter or F2 on a value cell that has materials opens the material list. Any
                    ' other key on an ordinary input value cell makes the grid editable, so typing
                    ' starts a normal edit.
                    If Not IsNothing(PreviousMeasure) AndAlso (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F2) Then
                        MaterialList = FMaterialManager.GetMaterialList(PreviousMeasure.ID)
                        If MaterialList.Count > 0 Then
                            ' Ｆ２キーの場合
                            '' 材質選択項目(コンボボックス)
                            ShowValueComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                            Exit Sub
                        End If
                    End If
                    ' The cell becomes editable even after Enter or F2 when no material list
                    ' exists for the input.
                    Me.ReadOnly = False
                ElseIf TypeOf NowInputData Is TMemoInputData Then
                    Me.ReadOnly = False
                End If
            End If
            '       単位カラム.
            If CurrentCell.ColumnIndex = 2 _
                AndAlso (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F2) Then

                ' 対象のアイテムは...
                If TypeOf NowInputData Is TInputData Then    ' 入力データならば...
                    InputData = NowInputData
                    PreviousMeasure = InputData.DisplayMeasure
                    If IsNothing(PreviousMeasure) Then
                        Exit Sub
                    End If
                    ShowMeasureComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                ElseIf TypeOf NowInputData Is TCalcInputData Then
                    CalcInputData = NowInputData
                    PreviousMeasure = CalcInputData.DisplayMeasure
                    If IsNothing(PreviousMeasure) Then
                        Exit Sub
                    End If
                    ShowMeasureComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Entering the property grid restores the selected pictures in both the strip and the
        ''' block grid. The records are not cleared, so the highlights can still be restored after
        ''' the property grid.
        ''' </summary>
        Private Sub TPropertyGrid_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEnter

            If Not IsNothing(ChoiceFactorGrid.BeforeTChoicedFactorGridCell) Then
                ChoiceFactorGrid.BeforeTChoicedFactorGridCell.Selected = True
                ChoiceFactorGrid.BeforeTChoicedFactorGridCell.Value = ChoiceFactorGrid.BeforeTChoicedFactorGridImage
            End If
            If Not IsNothing(ChoiceFactorGrid.BeforeTBlockFactorGridCell) Then
                ChoiceFactorGrid.BeforeTBlockFactorGridCell.Selected = True
                ChoiceFactorGrid.BeforeTBlockFactorGridCell.Value = ChoiceFactorGrid.BeforeTBlockFactorGridImage
            End If

        End Sub

        ''' <summary>
        ''' Draws every cell itself and sets Handled, so cell values are never shown as they are.
        ''' Header-style cells (rows 0 and 1, and column 0) get a vertical gradient. Other cells are
        ''' filled with their back colour and show text taken from the factor's input data.
        ''' </summary>
        Protected Sub TPropertyGrid_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
            Dim CellStr As String = ""
            Dim br As Brush = New SolidBrush(e.CellStyle.ForeColor)
            Dim sf As StringFormat = New StringFormat()
            Dim hdrStyle As Boolean = False

            Dim backcolor1 As Color = Color.WhiteSmoke
            Dim backcolor2 As Color = Color.LightGray
            ' The gradient is built from this cell's bounds, so each header cell runs from
            ' WhiteSmoke at its top to LightGray at its bottom.
            Dim grad As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(e.CellBounds, backcolor1, backcolor2, Drawing2D.LinearGradientMode.Vertical)
            Dim fore As SolidBrush = New SolidBrush(e.CellStyle.BackColor)
            Dim CBackStr As Brush

            Dim InputData As TInputData
            Dim CalcInputData As TCalcInputData
            Dim ExternalInputData As TExternalForceInputData
            Dim MemoInputData As TMemoInputData
            Dim InputDataOBJ As Object

            Try
                ' Row 0 shows the header texts, row 1 only the factor caption in column 1, and
                ' each later row the caption, value and measure of input r - 2, chosen by the
                ' data's type.
                Select Case e.RowIndex

                    Case 0 '見出し
                        CBackStr = grad
                        ' Needs FHeaders to hold an entry for each column; a missing entry throws
                        ' into the Catch below, which shows a message box.
                        CellStr = FHeaders(e.ColumnIndex)
                        sf.LineAlignment = StringAlignment.Center
                        sf.Alignment = StringAlignment.Center
                        hdrStyle = True

                    Case 1 'アイテム名
                        CBackStr = grad
                        '（時後のデータが空の場合、アイテム名が入って来ないため、条件追加）
                        If e.ColumnIndex = 1 AndAlso Not IsNothing(FFactor) Then
                            ' Only column 1 gets the caption. Columns 0 and 2 of this row stay
                            ' empty gradient cells.
                            CellStr = FFactor.Caption
                            sf.LineAlignment = StringAlignment.Center
                            sf.Alignment = StringAlignment.Near
                        End If
                        hdrStyle = True

                    Case Else  '2行目の目次部分を除く
                        '↓　シェイプ画像の下にある、項目管理の一番上の項目.

                        CBackStr = fore
                        sf.LineAlignment = StringAlignment.Center
                        sf.Alignment = StringAlignment.Center
                        If e.ColumnIndex = 0 Then
                            CBackStr = grad
                            hdrStyle = True
                        End If

                        If IsNothing(FFactor) Then
                            CellStr = ""
                        Else
                            ' Painting reads straight from the factor for each data row, so a
                            ' refresh is enough to show recalculated values.
                            InputDataOBJ = GetCurrentInputData(e.RowIndex)

                            If TypeOf InputDataOBJ Is TInputData Then
                                InputData = InputDataOBJ
                                Select Case e.ColumnIndex
                                    Case 0
                                        CBackStr = grad
                                        CellStr = InputData.Caption
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near

                                    Case 1
                                        ' Ordinary values are shown with plain ToString and
                                        ' right-aligned, while calculated values go through
                                        ' TFormater below.
                                        CellStr = InputData.DisplayValue.ToString
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Far

                                    Case 2
                                        Dim tm As TMeasure = InputData.DisplayMeasure
                                        If IsNothing(tm) Then
                                            CellStr = ""
                                            ' Inputs without a measure jump straight to the
                                            ' drawing with empty text, skipping the alignment
                                            ' settings that do not matter for an empty string.
                                            GoTo PaintFunc  '単位が設定されていない項目もあるので抜ける
                                        Else
                                            CellStr = InputData.DisplayMeasure.Caption
                                        End If

                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near
                                End Select

                            ElseIf TypeOf InputDataOBJ Is TExternalForceInputData Then
                                ExternalInputData = InputDataOBJ
                                Select Case e.ColumnIndex
                                    Case 0
                                        CBackStr = grad
                                        CellStr = ExternalInputData.Caption
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near

                                    Case 1
                                        ' The external-force value column shows the option text at
                                        ' ItemIndex, the same list ShowExternalForceComboBox
                                        ' offers.
                                        CellStr = ExternalInputData.ValueStrings.Item(ExternalInputData.ItemIndex)
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Far

                                    Case 2
                                        CellStr = ""
                                End Select

                            ElseIf TypeOf InputDataOBJ Is TMemoInputData Then
                                MemoInputData = InputDataOBJ
                                Select Case e.ColumnIndex
                                    Case 0
                                        CBackStr = grad
                                        CellStr = MemoInputData.Caption
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near

                                    Case 1
                                        CellStr = MemoInputData.Memo
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Far

                                    Case 2
                                        CellStr = ""

                                End Select

                            ElseIf TypeOf InputDataOBJ Is TCalcInputData Then
                                CalcInputData = InputDataOBJ
                                '計算結果
                                Select Case e.ColumnIndex
                                    Case 0
                                        CBackStr = grad
                                        CellStr = CalcInputData.Caption
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near
                                    Case 1
                                        ' Calculated results are formatted by TFormater.Output
                                        ' instead of plain ToString, so their decimal format is
                                        ' decided in one place.
                                        CellStr = TFormater.Output.Format(CalcInputData.DisplayValue)

                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Far

                                    Case 2
                                        Dim tm As TMeasure = CalcInputData.DisplayMeasure
                                        If IsNothing(tm) Then
                                            CellStr = ""
                                            GoTo PaintFunc ' 単位が設定されていない項目もあるので
                                        Else
                                            CellStr = CalcInputData.DisplayMeasure.Caption
                                        End If
                                        sf.LineAlignment = StringAlignment.Center
                                        sf.Alignment = StringAlignment.Near
                                End Select

                            End If
                        End If ' IsNothing(FFactor)=TRUEの時
                End Select
PaintFunc: ' 
                ' Background and text are drawn before e.Paint, so the partial default paint below
                ' adds borders (and any other parts kept) on top of them.
                e.Graphics.FillRectangle(CBackStr, e.CellBounds)
                e.Graphics.DrawString(CellStr, e.CellStyle.Font, br, e.CellBounds, sf)

                If hdrStyle Then
                    ' The cell's own painting runs after the fill and text, with Background
                    ' removed, so the custom fill is not painted over (SelectionBackground too: Mono
                    ' paints it apart from Background). Header cells also drop the focus rectangle.
                    e.Paint(e.ClipBounds, _
                                 e.PaintParts And _
                                 Not DataGridViewPaintParts.Background And Not DataGridViewPaintParts.SelectionBackground And _
                                 Not DataGridViewPaintParts.Focus)

                Else
                    e.Paint(e.ClipBounds, _
                                 e.PaintParts And _
                                 Not DataGridViewPaintParts.Background And Not DataGridViewPaintParts.SelectionBackground)
                End If

                ' Handled stops the grid from painting the cell again and covering the custom
                ' drawing.
                e.Handled = True
                '-------------------------------------------------------------------------
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "ChoiceFactorGrid.TPropertyGrid.CallPainting")
            Finally
                ' The Finally block disposes the brushes on every path, including the GoTo and the
                ' exception path.
                grad.Dispose()
                br.Dispose()
                fore.Dispose()
            End Try

        End Sub

        Public ReadOnly Property Factor As TFactor
            Get
                Return FFactor
            End Get
        End Property
        ''' <summary>
        ''' The grid starts with 3 columns and 3 rows, the smallest layout SetFactor keeps: header,
        ''' caption and one data row. AOwner is not used.
        ''' </summary>
        Public Sub New(ByVal AOwner As Panel)
            MyBase.New()

            AutoSize = False
            Me.AllowDrop = True

            RowHeadersVisible = False    '行ヘッダー非表示
            ColumnHeadersVisible = False '列ヘッダー非表示

            AllowUserToResizeColumns = False
            AllowUserToResizeRows = False   '行サイズ固定
            AllowUserToAddRows = False      '新しい行のテンプレート削除

            BackgroundColor = Color.White   '背景色
            ScrollBars = ScrollBars.None   'スクロールバー非表示 

            ColumnCount = 3
            RowCount = 3

            FHeaders = New List(Of String)
        End Sub

        ''' <summary>
        ''' Splits the client width 40/30/rest, keeping 4 pixels spare. For example, a width of 300
        ''' gives columns of 120, 90 and 86.
        ''' </summary>
        Public Sub ResizeCell()
            Me.Columns(0).Width = ClientSize.Width * 0.4
            Me.Columns(1).Width = ClientSize.Width * 0.3
            Me.Columns(2).Width = ClientSize.Width - Me.Columns(0).Width - Me.Columns(1).Width - 4
        End Sub

        ''' <summary>
        ''' Switches the grid to another factor, or to none with Nothing. Any open combo box is
        ''' hidden first so it is not committed against the new factor. The row count becomes the
        ''' input count plus 2, but never less than 3.
        ''' </summary>
        Public Sub SetFactor(ByVal Factor As TFactor)
            Try
                CommitEditingValue()
                CommitCombobox()
                FFactor = Factor
                If IsNothing(FFactor) Then
                    RowCount = 3
                    Exit Sub
                End If

                ' With fewer than two inputs the grid keeps three rows. For example, 1 input gives
                ' 3 rows with data in row 2, and 5 inputs give 7 rows.
                If Factor.GetInputDataCount < 2 Then
                    RowCount = 3
                Else
                    RowCount = Factor.GetInputDataCount + 2
                End If

                ' Recalculates before the refresh so derived rows are current. Any exception in
                ' this method is swallowed, and the refresh in Finally always runs.
                Factor.CalcInputData()
            Catch ex As Exception

            Finally
                Me.Refresh()
            End Try
        End Sub
        Public Sub SetMaterialManager(ByVal MaterialManager As TMaterialManager)
            FMaterialManager = MaterialManager
        End Sub
        Public Sub SetMeasureManager(ByVal MeasureManager As TMeasureManager)
            FMeasureManager = MeasureManager
        End Sub
        ''' <summary>
        ''' The combo box must be set before any editing or SetFactor, since they use FComboBox
        ''' without checks. VB's relaxed delegate conversion lets these parameterless methods serve
        ''' as the event handlers.
        ''' </summary>
        Public Sub SetComboBox(ByVal ComboBox As ComboBox)
            FComboBox = ComboBox
            ' LostFocus commits the choice and SelectionChangeCommitted applies limits and measure
            ' changes. This is how a selection reaches the factor data.
            AddHandler FComboBox.LostFocus, AddressOf ComboBoxOnExit
            AddHandler FComboBox.SelectionChangeCommitted, AddressOf ComboBoxOnChange
            AddHandler FComboBox.KeyDown, AddressOf ComboBoxonKeyDown
        End Sub
        ''' <summary>
        ''' Loads the header texts for row 0 from the message table, ordered by msg_cd, so the first
        ''' row read becomes column 0's header. The query is cleared before and after, so it can be
        ''' shared with other loaders.
        ''' </summary>
        Public Sub Initialize(ByVal Query As TADOQuery)

            FHeaders.Clear()
            Query.DatasetClear()
            Query.SQLClear()

            Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=? order by msg_cd"
            Query.SetAdapter()
            ' OLE DB binds the "?" placeholders by position, not by name, so these two parameters
            ' must be added in the order class, then control.
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "frame_choice_factor"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "PopertyGrid"          'コントロール名
            Query.Open()


            For i As Integer = 0 To Query.DataTable.Rows.Count - 1
                FHeaders.Add(Query.DataTable.Rows(i).Item(0).ToString)
            Next
            Query.DatasetClear()
            Query.SQLClear()
        End Sub
        ''' <summary>
        ''' Same effect as CommitCombobox. It is public so callers outside the grid can hide an open
        ''' combo box.
        ''' </summary>
        Public Sub CommitEditingValue()
            If FComboBox.Visible Then
                FComboBox.Visible = False
            End If
        End Sub
        ''' <summary>
        ''' Must be set before a value-column combo change on an external-force input, since
        ''' ComboBoxOnChange counts through it.
        ''' </summary>
        Public Sub SetChoicedFactorGrid(ByVal Grid As TChoicedFactorGrid)
            FChoicedFactorGrid = Grid
        End Sub

        Private Sub TPopertyGrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        End Sub

        Private Sub TPopertyGrid_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing

        End Sub
    End Class


End Class
