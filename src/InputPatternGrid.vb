' Implements an abstract grid control that edits a table of numeric rows plus on/off
' external-force columns and paints every cell itself. Grid row 0 shows headers, row 1 measure
' captions chosen through a shared combo box, row 2 a fixed zero line, and later rows the data, so
' data rows sit at grid row minus 2 and external-force cells at grid row minus 3. CellPainting
' keeps its arguments in Ev and routes through DrawCell to one Draw method per region. Mouse
' handlers keep FSelectedRows in grid rows, which GetGridDataRange converts before row edits reach
' both data models.
Option Compare Text
Imports System.Xml
Imports Elvira.InputPatternGridData
Imports Elvira.Measure
Imports Elvira.UnitChartDraw
Imports Elvira.Utility
Imports Elvira.XML_CONST

Public Class InputPatternGrid

    ''' <summary>
    ''' Shared by every grid instance; DrawInputData folds each painted data row into it through
    ''' Min, so it holds the smallest non-zero row number painted so far.
    ''' </summary>
    Private Shared FTempRow As Integer
    ''' <summary>
    ''' Width of column 0, the row-number button column; ResizeCell subtracts it before sharing the
    ''' remaining client width among the other columns.
    ''' </summary>
    Private Const DEFAULT_COL_WIDTH0 As Integer = 22   ' デフォルト幅

    ''' <summary>
    ''' This class never assigns FGridData or FEditableCol; the painting, editing and row methods
    ''' read them directly, so both need to be set before the grid is used.
    ''' </summary>
    Public MustInherit Class TInputPatternGrid
        Inherits Windows.Forms.DataGridView

        Public Enum TGridDrawState
            gdSelected
            gdFocused
            gdFixed
        End Enum
        ''' <summary>
        ''' Passed by value, so the 2-pixel shrink done inside DrawInputData and DrawExternalForce
        ''' changes only that method's own copy.
        ''' </summary>
        Structure TRect
            Dim Top As Integer
            Dim Left As Integer
            Dim Bottom As Integer
            Dim Right As Integer
        End Structure

        ''' <summary>
        ''' Holds grid row numbers (data rows start at grid row 3), not data indices; painting reads
        ''' it to highlight rows and GetGridDataRange converts it for row edits.
        ''' </summary>
        Private FSelectedRows As TSelectRowSet
        ''' <summary>
        ''' Grid row where a drag selection began; 0 means no drag, which MouseMove checks before
        ''' extending the selection.
        ''' </summary>
        Private FDragStartRow As Integer
        Private FCallBackGridOnClick As TCallBackGridOnClick
        ''' <summary>
        ''' When True, ComboBoxOnChange skips its repaint.
        ''' </summary>
        Protected FUpdatingData As Boolean

        ''' <summary>
        ''' Grid column numbers whose data cells are painted as editable; any other data column gets
        ''' the gray Control background.
        ''' </summary>
        Protected FEditableCol() As Integer
        Protected FGridData As InputPatternGridData.TInputPatternGridData
        Protected FExternalForceGridData As InputPatternGridData.TExternalForceGridData
        ''' <summary>
        ''' Header text for each column after column 0, data columns first and external-force
        ''' columns after; row 0 painting and the clipboard header both read it in that order.
        ''' </summary>
        Protected FHeaderList As List(Of String)
        Protected FQuery As TADOQuery

        Protected FComboBox As ComboBox         ' チェック用コンボボックス
        Protected FComboBoxCol As Integer       ' チェック用コンボ表示位置
        Protected FComboBoxRow As Integer       ' チェック用コンボ表示位置
        ''' <summary>
        ''' Called after a measure change from the combo box.
        ''' </summary>
        Protected FOnUpdateCellValue As TCallbackFunction

        '入力されていたアスカの初期値
        Public Property preInputValue As String
        ''' <summary>
        ''' Right-clicking a row button looks up this menu's ActionGridPasteRow item and enables it
        ''' only when copied rows exist.
        ''' </summary>
        Public Property PopupMenu As ContextMenuStrip

        ''' <summary>
        ''' Number of data columns, which sit at grid columns 1 to this count; every column right of
        ''' them is an external-force column.
        ''' </summary>
        Public MustOverride Function GetDataColCount() As Integer

        'コンストラクタ-----------------------------------------------------------------------------
        Public Sub New()
            ' Only one column exists at first; UpdateColCount later sets the real count and
            ' widths.
            Me.AutoSize = False

            Me.AllowDrop = True 'ドラッグドロップ可能   
            Me.RowHeadersVisible = False
            Me.ColumnHeadersVisible = False
            Me.AllowUserToResizeColumns = True
            Me.AllowUserToResizeRows = False
            Me.AllowUserToAddRows = False

            Me.ScrollBars = Windows.Forms.ScrollBars.Vertical
            ' The second assignment wins, so both scroll bars are enabled.
            Me.ScrollBars = Windows.Forms.ScrollBars.Both
            Me.MultiSelect = True
            Me.ColumnCount = 1
            Me.FHeaderList = New List(Of String)
            Me.RowHeadersWidth = 82
            Columns(0).Width = DEFAULT_COL_WIDTH0
            FExternalForceGridData = New InputPatternGridData.TExternalForceGridData
            ' 102 rows: two header rows, the fixed first line at row 2, and 99 data rows at grid
            ' rows 3 to 101.
            RowCount = 102
            FSelectedRows = New TSelectRowSet
            DragStartRow = 0
        End Sub
        Public ReadOnly Property GridData As InputPatternGridData.TInputPatternGridData
            Get
                Return (Me.FGridData)
            End Get
        End Property
        Public ReadOnly Property ExternalForceGridData As InputPatternGridData.TExternalForceGridData
            Get
                Return (Me.FExternalForceGridData)
            End Get
        End Property
        Public ReadOnly Property HeaderList As List(Of String)
            Get
                Return (Me.FHeaderList)
            End Get
        End Property
        Public Property DragStartRow As Integer
            Get
                Return (Me.FDragStartRow)
            End Get
            Set(ByVal Value As Integer)
                Me.FDragStartRow = Value
            End Set
        End Property
        'データベース関連---------------------------------------------------------------------------
        Public Overridable Sub SetQuery(ByVal Query As TADOQuery)
            ' The query is passed to TMeasureManager.GetInstance when loading measures in
            ' SetStatus and when filling the measure combo box.
            Me.FQuery = Query
        End Sub

        Public Sub SetUpdateCellValueFunction(ByVal UpdateCellValue As TCallbackFunction)
            Me.FOnUpdateCellValue = UpdateCellValue
        End Sub

        Public Sub SetCallBackGridOnClick(ByVal Func As TCallBackGridOnClick)
            Me.FCallBackGridOnClick = Func
        End Sub

        '初期化-------------------------------------------------------------------------------------
        Public Sub InitializeData()
            Me.FGridData.Initialize()
        End Sub

        Public Function GetChartPointList() As TChartPointList
            Return Me.FGridData.GetChartPointList()
        End Function
        ''' <summary>
        ''' 行コピー
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CopyRow()
            ' Both models get the same range of data indices, which keeps their rows aligned; the
            ' range comes from the selected grid rows shifted by 3.
            Me.FGridData.CopyRows(Me.GetGridDataRange)
            Me.FExternalForceGridData.CopyRows(Me.GetGridDataRange)
        End Sub
        ''' <summary>
        ''' 行切り取り
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CutRow()
            Me.FGridData.CutRows(Me.GetGridDataRange)
            Me.FExternalForceGridData.CutRows(Me.GetGridDataRange)
        End Sub

        ''' <summary>
        ''' 行の貼り付け
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub PasteRow()
            ' The paste target is the current grid row minus 2, e.g. current row 5 pastes at index
            ' 3.
            Me.FGridData.PasteRows(CurrentCell.RowIndex - 2)
            Me.FExternalForceGridData.PasteRows(CurrentCell.RowIndex - 2)

        End Sub
        ''' <summary>
        '''  行貼り付け可能行の有無
        ''' </summary>
        ''' <remarks></remarks>
        Public Function HasCopyRowData() As Boolean
            Dim ret As Boolean
            ' Only the main data model is asked, so paste availability follows its copied rows
            ' alone.
            ret = Me.FGridData.HasCopyRowData()
            Return ret
        End Function
        ''' <summary>
        ''' 行追加
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub InsertRow()
            Me.FGridData.InsertRows(Me.GetGridDataRange)
            Me.FExternalForceGridData.InsertRows(Me.GetGridDataRange)
        End Sub
        ''' <summary>
        ''' 選択された行の削除
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub DeleteSelectedRow()
            Dim obj As TSelectRowSet
            ' The range is built once and reused for both models so they drop the same indices.
            obj = Me.GetGridDataRange
            Me.FGridData.DeleteRows(obj)
            Me.FExternalForceGridData.DeleteRows(obj)
        End Sub

        'グリッドへの描画---------------------------------------------------------------------------

        Private Ev As DataGridViewCellPaintingEventArgs  ' 描画イベント
        Private Sub TInputPatternGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
            ' DrawCell's helpers read Ev for graphics, bounds and style, so they depend on running
            ' inside this handler.
            Ev = e

            Dim CurRect As TInputPatternGrid.TRect   ' セル範囲対応の現行矩形
            Dim PPoint As System.Drawing.Rectangle      ' 描画に使用するPoint型変数
            Dim State As TInputPatternGrid.TGridDrawState = Nothing    ' セル状態

            ' 描画範囲の指定
            PPoint = New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)

            CurRect.Top = e.CellBounds.Top          ' 上
            CurRect.Left = e.CellBounds.Left        ' 左
            CurRect.Bottom = e.CellBounds.Bottom    ' 下
            CurRect.Right = e.CellBounds.Right      ' 右

            ' セルが選択されている場合の処理
            If Not Me.CurrentCell Is Nothing Then
                State = TInputPatternGrid.TGridDrawState.gdSelected
            End If

            ' 選択解除処理がなかったため追加
            If Not Me.CurrentCell Is Nothing Then
                State = TInputPatternGrid.TGridDrawState.gdFocused
            End If

            ' 固定セルの場合
            If Not Me.CurrentCell Is Nothing AndAlso Me.CurrentCell.Frozen Then
                ' The checks overwrite one another: a frozen current cell gives gdFixed, any other
                ' current cell gdFocused, and no current cell leaves the default value 0, which is
                ' gdSelected.
                State = TInputPatternGrid.TGridDrawState.gdFixed
            End If

            ' 独自描画処理を行う
            Me.DrawCell(e.ColumnIndex, e.RowIndex, CurRect, State)
        End Sub
        Protected Sub DrawCell(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As TRect, ByVal AState As TGridDrawState)

            ' Routes by position: rows 0 and 1 are headers, row 2 is the fixed first line for
            ' column 0 and the data columns, and later rows split into the column 0 button, data
            ' cells and external-force checkboxes. Row 2 in external-force columns takes none of
            ' these branches, so the grid paints it by default.
            If ARow < 2 Then
                Me.DrawHeader(ACol, ARow, ARect, AState)
            ElseIf ARow = 2 And ACol <= Me.GetDataColCount Then
                Me.DrawInputDataFirstLine(ACol, ARow, ARect, AState)
            ElseIf ARow <> 2 Then
                Select Case ACol
                    Case 0
                        Me.DrawCellBtn(ACol, ARow, ARect)
                    Case Is <= Me.GetDataColCount
                        Me.DrawInputData(ACol, ARow, ARect, AState)
                    Case Else
                        Me.DrawExternalForce(ACol, ARow, ARect, AState)
                End Select
            End If

        End Sub

        Public Sub DrawHeader(ByVal ACol As Integer, ByVal ARow As Integer, _
            ByVal ARect As TRect, _
            ByVal AState As TGridDrawState)

            ' Row 0 shows FHeaderList text on a vertical gradient, row 1 shows the measure caption
            ' on the Control color for data columns, and the remaining header cells get the
            ' gradient with no text.
            Dim ForeBrush As New SolidBrush(Ev.CellStyle.ForeColor)      ' 文字色用のBrush
            Dim PartsToDraw As DataGridViewPaintParts                    ' 描画内容を定義する
            Dim LabelStr As String                                       ' ヘッダー表示文字列
            Dim LabelFmt As New StringFormat()                           ' ヘッダー文字列のフォーマット（基本色白物部分用）

            Dim GradStColor As Color = Drawing.Color.WhiteSmoke         ' セルの上部の色
            Dim GradEdColor As Color = Drawing.Color.LightGray          ' セルの下部の色--------------------
            ' 上記セルの上部および下部の色で動的に構成するBrushを生成
            Dim UpperToLower As New Drawing2D.LinearGradientBrush(Ev.CellBounds, GradStColor, GradEdColor, Drawing2D.LinearGradientMode.Vertical)

            Dim BackBrushA As New SolidBrush(Ev.CellStyle.BackColor)       '通常背景色

            ' grayから小ボタン色（Control）の色を定義
            Dim GrayColor As Color = Drawing.Color.FromKnownColor(KnownColor.Control)
            Dim GrayBrushA As New SolidBrush(GrayColor)                    '         背景色 （ボタン色）
            ' 描画色のブラシの設定
            Dim DrawBrush As Brush = UpperToLower

            ' Set on every paint so header cells never enter edit mode.
            Me.Item(ACol, ARow).ReadOnly = True

            ' ヘッダー部分（１及び０行目）の固定色描画
            If ARow = 1 And ACol > 0 Then
                Ev.Graphics.FillRectangle(DrawBrush, Ev.CellBounds)
            End If
            ' 文字の垂直方向の中央揃え、　水平方向も中央揃え
            LabelFmt.LineAlignment = StringAlignment.Center

            LabelFmt.Alignment = StringAlignment.Center

            LabelStr = ""
            ' レコードタイトル
            Select Case ARow
                Case 0
                    If ACol > 0 Then
                        ' Grid column 1 reads list entry 0, so the list needs an entry for every
                        ' column right of column 0.
                        LabelStr = Me.FHeaderList(ACol - 1)     ' デフォルトの設定
                        DrawBrush = UpperToLower
                    End If

                Case 1
                    If ACol > 0 And ACol <= Me.GetDataColCount Then
                        ' Same offset of 1: grid column 3 shows the caption of display measure 2.
                        LabelStr = FGridData.GetDisplayMeasure(ACol - 1).Caption
                        DrawBrush = GrayBrushA
                    End If

            End Select

            Ev.Graphics.FillRectangle(DrawBrush, Ev.CellBounds)

            Ev.Graphics.DrawString(LabelStr, Ev.CellStyle.Font, _
                ForeBrush, Ev.CellBounds, _
                LabelFmt)

            ' 描画するセル内容の定義（背景を除く）
            PartsToDraw = Ev.PaintParts And (Not (DataGridViewPaintParts.Background Or DataGridViewPaintParts.SelectionBackground))
            ' Background is excluded so the default paint adds borders and other parts over the
            ' custom fill (SelectionBackground too: Mono paints it apart from Background). Handled
            ' then stops the grid from painting the cell again.
            Ev.Paint(Ev.ClipBounds, PartsToDraw)

            ' 描画済と通知
            Ev.Handled = True

        End Sub

        '渡された複数のオブジェクトの中で、一番小さいオブジェクトを返す
        'もし、複数のオブジェクトで同じものがあれば、はじめのオブジェクトを返す
        '解説：比較するOBjectが、０で同じ場合についても選択（同じ場合は初めのオブジェクト）
        '      最初のオブジェクトが「　０　」即ち不定の場合についても選択
        Private Function Min(ByVal i As Long, ByVal ParamArray N() As Object) As Long
            ' R ends as the smallest non-zero value seen, with 0 treated as unset: Min(0, 5) takes
            ' 5 because R is 0, Min(3, 0) keeps 3 because j is 0, Min(3, 5) keeps 3, and only all
            ' zeros return 0.
            Dim j As Object
            Dim R As Long

            R = i 'NとBから小さい方を格納

            For Each j In N
                R = IIf(R > j, IIf(j = 0, R, j), IIf(R = 0, j, R))
            Next j

            Return R

        End Function
        Private Sub DrawInputData(ByVal ACol As Integer, ByVal ARow As Integer, _
            ByVal ARect As TRect, _
            ByVal AState As TGridDrawState)


            Dim ForeBrushA As New SolidBrush(Ev.CellStyle.ForeColor)      ' 文字色用のBrush
            Dim PartsToDraw As DataGridViewPaintParts                    ' 描画内容を定義する
            Dim LabelStr As String                                       ' ヘッダー表示文字列
            Dim ForeBrushS As Brush = New SolidBrush(Ev.CellStyle.ForeColor) '      文字色           選択
            Dim LabelFmt As StringFormat               ' ヘッダー文字列のフォーマット（基本色白物部分用）

            Dim BackBrushA As New SolidBrush(Ev.CellStyle.BackColor)       '通常背景色
            ' grayから小ボタン色（Control）の色を定義
            Dim GrayColor As Color = Drawing.Color.FromKnownColor(KnownColor.Control)
            Dim GrayBrushA As New SolidBrush(GrayColor)                    '         背景色 （ボタン色）
            ' 選択背景色設定

            Dim HighLightColor As System.Drawing.Color = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight)
            Dim HighLightBrushA As System.Drawing.Brush = New System.Drawing.SolidBrush(HighLightColor)

            Dim DrawBrush As Brush
            Dim DrawRect As RectangleF

            LabelFmt = New StringFormat()

            ' 右寄せに変更
            LabelFmt.LineAlignment = StringAlignment.Center
            LabelFmt.Alignment = StringAlignment.Far         ' 右寄せにした

            ' The column style is set to right alignment as well, so the editing box lines up with
            ' the painted text.
            Me.Columns(ACol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Non-editable columns stay gray whatever the selection; editable ones switch to the
            ' highlight color with white text when the row is selected or the focused grid has
            ' exactly this one cell selected.
            If Me.FEditableCol.Contains(ACol) = False Then
                DrawBrush = GrayBrushA
            Else
                Dim isSelectedRow As Boolean = Me.FSelectedRows.Contains(ARow)
                Dim isFoucusCell As Integer = (If(Me.Focused AndAlso Me.SelectedCells.Count = 1 AndAlso _
                                                  Me.SelectedCells(0).ColumnIndex = ACol AndAlso _
                                                  Me.SelectedCells(0).RowIndex = ARow, 1, 0))
                If isSelectedRow Or isFoucusCell Then
                    DrawBrush = Brushes.Blue            ' 選択の色の出しわけ
                    DrawBrush = HighLightBrushA         ' 　反転中
                    '  フォントブラシを反転
                    ForeBrushS = Brushes.White
                Else
                    DrawBrush = BackBrushA              ' 　背景色
                End If
            End If

            ' ボタンや文字の使われる範囲にデータ部分をする
            ARect.Top = ARect.Top + 2
            ARect.Left = ARect.Left + 2
            ARect.Bottom = ARect.Bottom - 2
            ARect.Right = ARect.Right - 2

            FTempRow = Min(FTempRow, ARow)

            Dim P As TCellData
            ' Data row is grid row minus 2 and data column is grid column minus 1, e.g. grid cell
            ' (column 2, row 5) reads data row 3, column 1; data row 0 belongs to the fixed first
            ' line.
            P = Me.FGridData.GetCellData(ARow - 2, ACol - 1)


            ' A value of 0 on a cell that has not been edited is shown blank, so untouched rows
            ' look empty; an edited zero still shows its formatted value.
            If CStr(P.DisplayValue) = "0" And P.Edit = False Then
                LabelStr = ""
            Else
                LabelStr = TFormater.Output.Format(P.DisplayValue)
            End If

            Ev.Graphics.FillRectangle(DrawBrush, Ev.CellBounds)

            ' The text box is moved 2 pixels left so right-aligned text clears the cell's right
            ' border.
            DrawRect = New RectangleF(Ev.CellBounds.X - 2, Ev.CellBounds.Y, Ev.CellBounds.Width, Ev.CellBounds.Height)
            Ev.Graphics.DrawString(LabelStr, Ev.CellStyle.Font, ForeBrushS, DrawRect, LabelFmt)

            ' 描画するセル内容の定義（背景を除く）
            PartsToDraw = Ev.PaintParts And (Not (DataGridViewPaintParts.Background Or DataGridViewPaintParts.SelectionBackground))
            Ev.Paint(Ev.ClipBounds, PartsToDraw)

            ' 描画済と通知
            Ev.Handled = True

        End Sub
        Public Sub DrawInputDataFirstLine(ByVal ACol As Integer, ByVal ARow As Integer, _
            ByVal ARect As TRect, _
            ByVal AState As TGridDrawState)

            Dim ForeBrush As New SolidBrush(Ev.CellStyle.ForeColor)      ' 文字色用のBrush
            Dim PartsToDraw As DataGridViewPaintParts                    ' 描画内容を定義する
            Dim LabelStr As String                                       ' ヘッダー表示文字列
            Dim LabelFmt As New StringFormat()                           ' ヘッダー文字列のフォーマット（基本色白物部分用）

            Dim GradStColor As Color = Drawing.Color.WhiteSmoke         ' セルの上部の色
            Dim GradEdColor As Color = Drawing.Color.LightGray          ' セルの下部の色--------------------
            ' 上記セルの上部および下部の色で動的に構成するBrushを生成
            Dim UpperToLower As New Drawing2D.LinearGradientBrush(Ev.CellBounds, GradStColor, GradEdColor, Drawing2D.LinearGradientMode.Vertical)

            Dim BackBrushA As New SolidBrush(Ev.CellStyle.BackColor)       '通常背景色

            ' grayから小ボタン色（Control）の色を定義
            Dim GrayColor As Color = Drawing.Color.FromKnownColor(KnownColor.Control)
            Dim GrayBrushA As New SolidBrush(GrayColor)                    '         背景色 （ボタン色）

            Dim DrawBrush As Brush = UpperToLower

            ' The first line is display-only: column 0 shows row number 1 and every data column a
            ' formatted zero, whatever the data holds.
            Me.Item(ACol, ARow).ReadOnly = True

            If ACol > 0 Then DrawBrush = GrayBrushA

            ' 一行目は0固定
            If ACol = 0 Then
                LabelStr = "1"
                LabelFmt.LineAlignment = StringAlignment.Center
                LabelFmt.Alignment = StringAlignment.Center
            Else
                LabelStr = TFormater.Output.Format(0)
                LabelFmt.LineAlignment = StringAlignment.Center
                LabelFmt.Alignment = StringAlignment.Far
            End If

            Ev.Graphics.FillRectangle(DrawBrush, Ev.CellBounds)

            Ev.Graphics.DrawString(LabelStr, Ev.CellStyle.Font, _
                ForeBrush, Ev.CellBounds, _
                LabelFmt)

            ' 描画するセル内容の定義（背景を除く）
            PartsToDraw = Ev.PaintParts And (Not (DataGridViewPaintParts.Background Or DataGridViewPaintParts.SelectionBackground))
            Ev.Paint(Ev.ClipBounds, PartsToDraw)

            ' 描画済と通知
            Ev.Handled = True


        End Sub
        '列幅の再計算
        Public Sub ResizeCell()
            ' デフォルト幅を取得し、調整幅を計算
            Dim RemainWidth As Integer = Me.ClientSize.Width - DEFAULT_COL_WIDTH0
            ' Column 0 keeps its default width; columns 1 to ColumnCount-2 share the rest equally
            ' and the last takes the remainder less ColumnCount+12 pixels. Example: client width
            ' 622 and 7 columns give 600 remaining, 100 each for columns 1 to 5, and 100-7-12 = 81
            ' for the last.
            Dim SetWidth As Integer = Math.Floor(RemainWidth / (ColumnCount - 1))
            Dim I As Integer                                               ' ワーク用インデックス

            ' 調整幅を総描画部分に指定する（その他は標準幅）
            For I = 1 To ColumnCount - 2
                Columns(I).Width = SetWidth
                RemainWidth -= SetWidth
            Next
            Columns(ColumnCount - 1).Width = RemainWidth - ColumnCount - 12
        End Sub
        '列数の設定反映（①列追加・削除時、②グリッドクリア時に使用）
        Public Sub UpdateColCount()
            ' One button column plus the data and external-force columns, e.g. 4 data and 2
            ' external-force columns give 7.
            Me.ColumnCount = Me.GetDataColCount + Me.GetExternalForceColCount() + 1
            Me.ResizeCell()
        End Sub

        Public Sub DrawExternalForceFirstLine(ByVal ACol As Integer, ByVal ARow As Integer, _
            ByVal ARect As TRect, _
            ByVal AState As TGridDrawState)
        End Sub

        '制約外力の列数
        Public Function GetExternalForceColCount() As Integer
            Return Me.FExternalForceGridData.GetColCount()
        End Function
        '選択状態
        Private Sub DrawExternalForce(ByVal ACol As Integer, ByVal ARow As Integer, _
                                      ByVal ARect As TRect, _
                                      ByVal AState As TGridDrawState)
            Dim BackBrushA As New SolidBrush(Ev.CellStyle.BackColor)       '通常背景色
            ' 選択色設定
            Dim HighLightColor As Color = Drawing.Color.FromKnownColor(KnownColor.Highlight)
            Dim HighLightBrushA As New SolidBrush(HighLightColor)
            Dim DrawBrush As Brush
            Dim OnOff As Boolean
            Dim CellData As TExternalForceColData
            Dim ColPos As Integer
            Me.Item(ACol, ARow).ReadOnly = True
            ' The external-force index is grid column minus data columns minus 1: with 4 data
            ' columns, grid column 5 is index 0.
            ColPos = ACol - Me.GetDataColCount - 1
            CellData = Me.FExternalForceGridData.GetCol(ColPos)
            ' Rows are offset by 3, so grid row 3 reads external-force cell 0, the same grid row
            ' that shows data row 1.
            OnOff = CellData.GetCell(ARow - 3)
            ' Only row selection highlights these cells; a focused single cell does not.
            If Me.FSelectedRows.Contains(ARow) Then     ' 選択の色の出しわけ
                DrawBrush = HighLightBrushA         ' 　反転中
            Else
                DrawBrush = BackBrushA              ' 　背景色
            End If

            Ev.Graphics.FillRectangle(DrawBrush, Ev.CellBounds)

            ' ボタンや文字の使われる範囲にデータ部分をする
            ARect.Top = ARect.Top + 2
            ARect.Left = ARect.Left + 2
            ARect.Bottom = ARect.Bottom - 2
            ARect.Right = ARect.Right - 2

            If ARow >= 2 Then
                If OnOff Then
                    ' The checkbox fills the whole cell bounds, checked when this column's cell
                    ' for the row is on.
                    System.Windows.Forms.ControlPaint.DrawCheckBox(Ev.Graphics, Ev.CellBounds, Windows.Forms.ButtonState.Checked)
                Else
                    System.Windows.Forms.ControlPaint.DrawCheckBox(Ev.Graphics, Ev.CellBounds, Windows.Forms.ButtonState.Normal)
                End If
            Else
                Ev.Graphics.FillRectangle(Brushes.LightGray, Ev.CellBounds)
            End If

            '描画済と通知
            Ev.Handled = True

        End Sub
        '（押下状態）
        Public Sub DrawCellBtn(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As TRect)
            Dim ButtonDown As Boolean
            ' The button is drawn pressed while its row is in FSelectedRows.
            If Me.FSelectedRows.Contains(ARow) Then
                ButtonDown = True
            Else
                ButtonDown = False
            End If

            If OSFeature.Feature.IsPresent(OSFeature.Themes) = True Then
                Me.DrawCellBtnThemes(ACol, ARow, ARect, ButtonDown)
            Else
                Me.DrawCellBtnThemes(ACol, ARow, ARect, ButtonDown)
            End If
        End Sub

        Public Sub DrawCellBtnClassic(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As TRect, ByVal ButtonDown As Boolean)
            Dim button As New DataGridViewButtonColumn

            ' Each call appends another button column to the grid, raising ColumnCount by one.
            Columns.Add(button)
        End Sub

        Public Sub DrawCellBtnThemes(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As TRect, ByVal ButtonDown As Boolean)

            ' 描画に必要な変数の定義
            Dim CText As String = CStr(ARow - 1)      ' ボタンに表示する文字列
            ' The button label is grid row minus 1, so row 3 shows 2, following the fixed first
            ' line's 1.
            Dim LabelFmt As New StringFormat()                           ' ヘッダー文字列のフォーマット
            Dim ForeBrush As New SolidBrush(Ev.CellStyle.ForeColor)      ' 文字色用のBrush

            Dim buttonImage As Bitmap
            Dim drawButtonDown As Graphics

            LabelFmt.LineAlignment = StringAlignment.Center
            LabelFmt.Alignment = StringAlignment.Center

            ' 読み取り専用セルとする
            Me.Item(ACol, ARow).ReadOnly = True

            ' 描画用イメージを生成
            buttonImage = New Bitmap(Me.Width, Me.Height)
            drawButtonDown = Drawing.Graphics.FromImage(buttonImage)

            ' 引数 ButtonDown に場合分けして描画を行う
            If ButtonDown Then
                ControlPaint.DrawButton(Ev.Graphics, Ev.CellBounds, ButtonState.Pushed)
            Else
                ControlPaint.DrawButton(Ev.Graphics, Ev.CellBounds, ButtonState.Normal)
            End If

            Ev.Graphics.DrawString(CText, Ev.CellStyle.Font, _
                    ForeBrush, Ev.CellBounds, _
                    LabelFmt)

            ' These objects are created on every paint of every button cell, so they are disposed
            ' before returning.
            drawButtonDown.Dispose()
            buttonImage.Dispose()
            ForeBrush.Dispose()
            LabelFmt.Dispose()

            ' 描画済と通知
            Ev.Handled = True
        End Sub
        Public Overloads Sub SaveStatus(ByVal Node As XmlNode, ByVal Behavior As String, _
                                        ByVal InputType As String,
                                        Optional ByVal Doc As XmlDocument = Nothing)
            Dim E As XmlElement
            Dim I As Integer
            Dim Text As XmlText
            Dim Measure As TMeasure
            Dim Am As XmlElement
            Dim NewNode As XmlNode

            ' Writes into Node, in order, the behavior text, the input type text, a MeasureList
            ' element and then one entry per data row from index 1; every node is created from
            ' Doc.
            E = Doc.CreateElement(XML_PATTERN_BEHAVIOR)
            NewNode = Node.AppendChild(E)

            ' 挙動を記録
            Text = Doc.CreateTextNode(Behavior)
            E.AppendChild(Text)


            E = Doc.CreateElement(XML_PATTERN_TYPE)
            NewNode = Node.AppendChild(E)

            ' 入力タイプを記録
            Text = Doc.CreateTextNode(InputType)
            E.AppendChild(Text)

            'AMのリストを記録
            Am = Doc.CreateElement("MeasureList")
            NewNode = Node.AppendChild(Am)

            ' Only columns whose measure was changed and is not Nothing are saved, as Value
            ' elements holding the measure ID with a Col attribute of the column index; SetStatus
            ' reads the same shape back.
            For I = 0 To Me.FGridData.DisplayMeasureList.Count - 1
                Measure = Me.FGridData.DisplayMeasureList(I)
                If Me.FGridData.ChangeMeasureFlagList(I) = True Then
                    If Not (Measure Is Nothing) Then
                        Dim Temp As XmlElement = Doc.CreateElement("Value")
                        Dim Temp2 As XmlNode = NewNode.AppendChild(Temp)
                        Dim Temp3 As XmlText = Doc.CreateTextNode(Measure.ID)
                        Temp2.AppendChild(Temp3)
                        Dim Attr As XmlAttribute = Doc.CreateAttribute("Col")
                        Attr.Value = I
                        Temp2.Attributes.Append(Attr)
                    End If
                End If
            Next I

            ' Row 0 is skipped, matching the fixed first line that the grid draws as zeros and
            ' SetStatus never fills.
            For I = 1 To Me.FGridData.GetRowCount - 1
                Dim Row As TRowData
                Row = Me.FGridData.GetRowData(I)
                Row.SaveStatus(Node, Doc)
            Next I


        End Sub

        Public Overloads Sub SetStatus(ByVal Node As XmlNode, Optional ByVal Doc As XmlDocument = Nothing)
            Dim RowNode As XmlNode = Nothing
            Dim ChildList As XmlNodeList = Node.ChildNodes
            Dim I, MeasureID As Integer
            Dim MeasureManager As TMeasureManager
            Dim Row As Integer = 1
            Dim OldPos, CurPos As Double
            OldPos = 0

            ' Each grid-row child fills the next data row from 1 on, in document order; children
            ' with other names are skipped without using up a row. Under Option Compare Text the
            ' name test ignores letter case.
            For I = 0 To ChildList.Count - 1
                RowNode = ChildList.Item(I)
                If RowNode.Name = XML_PATTERN_GRID_ROW Then

                    Dim RowData As InputPatternGridData.TRowData = Me.FGridData.GetRowData(Row)
                    RowData.SetStatus(RowNode)

                    ' A row counts as edited when its column 1 holds a non-zero value.
                    Dim Value As Double = RowData.Get_(1).RealValue
                    If Value = 0 Then
                        RowData.SetEdit(False)
                    Else
                        RowData.SetEdit(True)
                    End If

                    ' Column 4 is compared with the last differing position, starting from 0:
                    ' positions 0, 10, 10, 5 give stopping, moving, stopping, moving.
                    CurPos = RowData.Get_(4).RealValue
                    If OldPos = CurPos Then
                        RowData.State = InputPatternGridData.TPositionRowDataState.prSTOPING
                    Else
                        RowData.State = InputPatternGridData.TPositionRowDataState.prMOVING
                        OldPos = CurPos
                    End If
                    Row += 1
                End If
            Next I

            ' Measures are applied after the rows are loaded; a document without MeasureList
            ' leaves the display measures unchanged.
            RowNode = Node.SelectSingleNode("MeasureList")
            If RowNode Is Nothing Then Exit Sub
            Dim Children As XmlNodeList = RowNode.ChildNodes
            MeasureManager = TMeasureManager.GetInstance(Me.FQuery)
            For I = 0 To Children.Count - 1
                Dim Elements As XmlElement = CType(Children.Item(I), XmlElement)
                ' An ID of 0 is skipped, keeping that column's current measure; non-numeric text
                ' makes CInt throw.
                MeasureID = CInt(Elements.InnerText)
                If MeasureID <> 0 Then
                    Me.FGridData.SetDisplayMeasure(CInt(Elements.GetAttribute("Col")), MeasureManager.GetMeasure(MeasureID))
                End If
            Next I
        End Sub
        Private Sub TInputPatternGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            Me.GridClick()
        End Sub
        Public Overridable Sub GridClick()
            Dim Row As Integer
            Dim PreData, CurData As Double
            ' Reports the column 0 values of the previous and current data rows to the click
            ' callback, only for grid rows past 2: current row 5 passes data rows 2 and 3.
            Row = Me.CurrentCell.RowIndex
            ' ヘッダー行チェック
            ' 一行目は0固定
            If Row > 2 Then
                PreData = Me.FGridData.GetRowData(Row - 3).Get_(0).DisplayValue
                CurData = Me.FGridData.GetRowData(Row - 2).Get_(0).DisplayValue
                Me.FCallBackGridOnClick(PreData, CurData)
            End If
        End Sub
        ' *****************************************************************************
        '  機能：ﾏｳｽﾀﾞｳﾝイベント（メッシュがセルの時）
        '  備考：クリックされたセルの列,行位置を取得
        ' *****************************************************************************
        Private Sub TInputPatternGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

            Dim Info As DataGridView.HitTestInfo
            Dim Col, Row As Integer
            ' HitTest gives -1 for either index when the point is outside the cells.
            Info = CType(sender, DataGridView).HitTest(e.X, e.Y)
            Col = Info.ColumnIndex
            Row = Info.RowIndex

            ' ヘッダー行チェック
            ' 一行目は0固定
            If Col = 0 And Row > 1 Then
                ' Pressing a row button in row 2 or later selects that whole grid row.
                Me.Columns(1).Selected = True
                Me.Rows(Row).Selected = True

                If e.Button = MouseButtons.Left Then
                    ' A left press starts a fresh selection holding only this row.
                    Me.FSelectedRows.Clear()
                    Me.FSelectedRows.SetRow = Row
                End If

                If e.Button = MouseButtons.Right Then
                    '２行目の場合、挿入可能行がないためポップメニュー表示を行わない。
                    If Row <> 2 Then

                        'すでに選択された行をコピーする。クリック部分の行を追加
                        If (Me.FSelectedRows.Contains(Row) = False) Then
                            ' A right press adds the row to the selection without clearing it, so
                            ' the menu acts on every selected row.
                            Me.FSelectedRows.SetRow = Row
                        End If
                        Me.FDragStartRow = 0

                        If HasCopyRowData() = True Then
                            Me.PopupMenu.Items("ActionGridPasteRow").Enabled = True
                        Else
                            Me.PopupMenu.Items("ActionGridPasteRow").Enabled = False
                        End If
                        ' The menu is attached to the pressed cell, and the grid's own menu is
                        ' then taken from that cell below.
                        Me.Item(Col, Row).ContextMenuStrip = Me.PopupMenu

                    End If
                Else
                    ' Any press other than a right one records the drag start, so a following
                    ' MouseMove can extend the selection from this row.
                    Me.FDragStartRow = Row  '2009.06.29
                End If
            ElseIf Col > Me.GetDataColCount And Row > 2 Then
                ' A press in an external-force cell below the first line toggles it at once and
                ' clears the row selection.
                Me.FSelectedRows.Clear()
                Me.ClickExternalForce(Col, Row)
            Else
                Me.FSelectedRows.Clear()
            End If
            ' Mono's grid never shows a cell's own menu; the grid's menu follows the pressed cell's.
            Me.ContextMenuStrip = If(Col >= 0 AndAlso Row >= 0, Me.Item(Col, Row).ContextMenuStrip, Nothing)
            ' Repaints so the new selection and checkbox states show.
            Me.Refresh()
        End Sub
        '===============================================================================
        '機能： マウスアップ　（ドラッグ中止とする）
        '===============================================================================
        Private Sub TInputPatternGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
            ' Resetting here means moves after release no longer change the selection.
            Me.FDragStartRow = 0
        End Sub

        ' ---------------------------------------------------------------------------- -
        '  機能：マウス移動イベント（ドラッグ中）

        '  備考：移動先のセルの列,行位置を取得

        ' ---------------------------------------------------------------------------- -
        Private Sub TInputPatternGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
            Dim InfoE As System.Windows.Forms.DataGridView.HitTestInfo
            Dim Row, Col As Integer

            Dim I, A, B As Integer

            InfoE = Me.HitTest(e.X, e.Y)
            Row = InfoE.RowIndex
            Col = InfoE.ColumnIndex

            ' ヘッダー行チェック（行の入れ換え）
            ' As on a press, rows above the fixed first line (and -1, outside the rows) are left out.
            If Me.FDragStartRow > 0 And Row > 1 Then

                ' Orders the span low to high whichever way the pointer moves; a drag started at 5
                ' with the pointer at 3 gives A = 3, B = 5.
                If Me.FDragStartRow < Row Then
                    A = Me.FDragStartRow
                    B = Row
                Else
                    A = Row
                    B = Me.FDragStartRow
                End If

                ' Each row from A to B goes to SetRow, and the rows just outside the span, A-1 and
                ' B+1, go to RemoveFirst and RemoveLast on every pass.
                For I = A To B
                    Me.FSelectedRows.SetRow = I
                    Me.FSelectedRows.RemoveFirst = A - 1
                    Me.FSelectedRows.RemoveLast = B + 1
                Next I

                Me.Refresh()
            End If

        End Sub
        Public Sub UpdateCarryValue()
            ' ポジションテーブルデータの桁上げ処理を実行
            '※呼び出しアプリケーション側での実行タイミング
            '  　入力直後及び　AM変更の都度
            Me.FGridData.UpdateCarryValue()
        End Sub

        Public Function GetPath() As List(Of Object)
            GetPath = Me.FGridData.GetPath()
        End Function
        Public Sub SetPath(ByVal PathList As List(Of Object))
            Me.FGridData.SetPath(PathList)
        End Sub
        Public Sub Recalc()
            Me.FGridData.Recalc()
        End Sub

        '2009.05.01
        Public Sub ClearSelectedRows()
            ' Selection is held in grid rows, so after clearing, the row commands act on an empty
            ' range until rows are picked again.
            Me.FSelectedRows.Clear()
        End Sub
        '2009.05.01

        Private Sub TInputPatternGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            ' Any key clears the row selection; Enter on the measure row opens the measure combo
            ' box.
            Me.FSelectedRows.Clear()
            If Me.CurrentCell.RowIndex = 1 And e.KeyCode = Windows.Forms.Keys.Enter Then
                ShowSelectMeasureComboBox()
            End If
        End Sub

        Private Function GetGridDataRange() As TSelectRowSet
            Dim Ret As TSelectRowSet
            Dim Row, GridDataMax, GridDataMin, RRow As Integer

            ' Scans every grid row and returns the selected ones as data indices in ascending
            ' order, each grid row minus 3: selected rows 3, 4 and 7 give 0, 1 and 4.
            Ret = New TSelectRowSet

            GridDataMin = Me.RowCount
            GridDataMax = -1

            For Row = 0 To Me.RowCount
                If (Me.FSelectedRows.Contains(Row)) Then      ' 選択されている行の調整
                    RRow = Row - 3
                    If GridDataMin > RRow Then
                        GridDataMin = RRow
                    End If
                    If GridDataMax < RRow Then
                        GridDataMax = RRow
                    End If
                    Ret.Add(RRow)
                End If
            Next Row
            Return (Ret)
        End Function

        ' コンボボックス関連---------------------------------------------------------------------
        Public Sub SetComboBox(ByVal ComboBox As ComboBox)
            Me.FComboBox = ComboBox
            ' DropDownList lets the user only pick a listed measure, never type one.
            Me.FComboBox.DropDownStyle = ComboBoxStyle.DropDownList

            ' Removing first keeps a repeated call on the same grid from attaching the handler
            ' twice.
            RemoveHandler Me.FComboBox.SelectionChangeCommitted, AddressOf ComboBoxOnChange
            AddHandler Me.FComboBox.SelectionChangeCommitted, AddressOf ComboBoxOnChange

            AddHandler Me.FComboBox.LostFocus, AddressOf ComboBoxOnExit

        End Sub
        Sub ComboBoxOnChange(ByVal Sender As Object, ByVal e As System.EventArgs)
            Dim Measure As TMeasure

            Me.Cursor = Cursors.WaitCursor


            ' Only the unit row uses the combo box, and only the grid that showed it acts: the four
            ' grids share one box, and the handlers of grids shown earlier stay attached.
            If Me.FComboBoxRow = 1 AndAlso Me.FComboBox.Parent Is Me Then

                'リストNOにセットしたので修正2014/3/20
                Measure = CType(CType(Me.FComboBox.SelectedItem, DictionaryEntry).Key, TMeasure)
                ' Grid column 2 sets display measure 1, the same offset used when painting
                ' captions.
                Me.FGridData.SetDisplayMeasure(Me.FComboBoxCol - 1, Measure)
                If Me.FUpdatingData = False Then
                    Me.Refresh()
                End If

                ' The value callback runs first, then the click callback with times 0 and 0, both
                ' after the measure is stored.
                Me.FOnUpdateCellValue()
                Me.FCallBackGridOnClick(0, 0)
            End If


            Me.Cursor = Cursors.Default
        End Sub

        ' コンボボックスの移動
        Protected Sub SetComboBoxPosition(ByVal ACol As Integer, ByVal ARow As Integer)

            Dim BRect As Rectangle
            ' 表示と同じエリアを取得
            BRect = GetCellDisplayRectangle(ACol, ARow, False)
            ' Placed 4 pixels inside the cell's displayed rectangle and as wide as the cell.
            Me.FComboBox.Top = BRect.Top + 4
            Me.FComboBox.Left = BRect.Left + 4
            Me.FComboBox.Width = BRect.Right - BRect.Left
        End Sub

        Protected Sub ComboBoxOnExit(ByVal Sender As Object, ByVal e As System.EventArgs)
            ' Losing focus hides the box without applying anything; only a committed selection
            ' changes the measure.
            Me.FComboBox.Visible = False
        End Sub
        Protected Sub ShowSelectMeasureComboBox()
            Dim I, m As Integer
            Dim Measure As TMeasure
            Dim MeasureData As List(Of TMeasure)
            Dim MeasureClass As TMeasureClass
            Dim MeasureID As Integer

            ' Adding the shared box to this grid's controls makes this grid its parent, which
            ' ComboBoxOnChange checks before acting.
            Me.Controls.Add(Me.FComboBox)

            '１行目（PMの選択）
            If Me.CurrentCell.RowIndex = 1 And Me.CurrentCell.ColumnIndex <= Me.GetDataColCount And Me.CurrentCell.ColumnIndex > 0 Then
                Me.FComboBox.Items.Clear()
                ' The list holds the measures of the current measure's class, each as a
                ' DictionaryEntry whose Key is the measure and whose Value, shown through
                ' DisplayMember, is its caption.
                Measure = Me.FGridData.GetDisplayMeasure(Me.CurrentCell.ColumnIndex - 1)
                MeasureID = Measure.ID
                m = 0
                MeasureClass = TMeasureManager.GetInstance(Me.FQuery).GetMeasureClass(Measure.MeasureClass.ID)
                MeasureData = MeasureClass.MeasureList
                Me.FComboBox.DisplayMember = "Value"
                Me.FComboBox.ValueMember = "Key"
                For I = 0 To MeasureData.Count - 1
                    Measure = MeasureData.Item(I)
                    Me.FComboBox.Items.Add(New DictionaryEntry(Measure, Measure.Caption))
                    If Measure.ID = MeasureID Then
                        m = I
                    End If
                Next I
                ' Preselects the current measure; when its ID is not in the list, the first entry
                ' is selected.
                Me.FComboBox.SelectedIndex = m
                Me.SetComboBoxPosition(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex)
                Me.FComboBox.Visible = True
                Me.FComboBox.Focus()
                ' The column and row are kept for ComboBoxOnChange, which writes to column minus 1
                ' and acts only for row 1.
                Me.FComboBoxCol = Me.CurrentCell.ColumnIndex
                Me.FComboBoxRow = Me.CurrentCell.RowIndex
            End If
        End Sub

        '制約外力
        Protected Sub ClickExternalForce(ByVal ACol As Integer, ByVal ARow As Integer)
            Dim IsExternalForceOn As Boolean
            Dim CellData As TExternalForceColData
            ' Same offsets as painting: column past the data columns minus 1, row minus 3.
            ACol = ACol - Me.GetDataColCount - 1
            ARow = ARow - 3

            CellData = Me.FExternalForceGridData(ACol)
            IsExternalForceOn = CellData(ARow)
            ' Flips the stored state; the repaint that follows shows the new checkbox.
            CellData(ARow) = Not IsExternalForceOn

            Me.Refresh()
            FormMain.ChangeAdjudicationData()
        End Sub

        '-----------------------------------------------------------------------------
        'GetDrivePatternText
        '     クリップボード貼り付け用のドライブパターンを取得
        '	 引数     なし
        '	 戻り値   クリップボード貼り付け用のドライブパターン文字列
        '-----------------------------------------------------------------------------
        Public Function GetDrivePatternText() As String
            Dim vList As List(Of String)
            Dim sRet As String

            ' Builds the header line and the body and joins them with CR LF.
            sRet = ""
            vList = New List(Of String)
            Try
                vList.Add(Me.GetDrivePatternHeaderText())
                vList.Add(Me.GetDrivePatternBodyText())

                sRet = String.Join(vbCrLf, vList)
            Finally
                vList.Clear()
            End Try
            Return sRet
        End Function


        '-----------------------------------------------------------------------------
        '	プライベート
        '	GetDrivePatternHeaderText
        '	関連処理     GetDrivePatternText
        '	引数     なし
        '	 戻り値   ドライブパターンヘッダー文字列
        '-----------------------------------------------------------------------------
        Private Function GetDrivePatternHeaderText() As String
            Dim I, iWide As Integer
            Dim sHead As String
            Dim sRet As String

            ' The label column starts with "No ", then each data header is padded to 11
            ' characters; external-force headers are padded to their own length, which adds
            ' nothing, so they follow one another directly.
            sRet = "No "
            For I = 0 To Me.FGridData.GetColCount - 1
                sHead = Me.FHeaderList(I)
                iWide = 11
                sRet += sHead.PadRight(iWide)
            Next I

            For I = 0 To Me.GetExternalForceColCount() - 1
                sHead = Me.FHeaderList(Me.FGridData.GetColCount + I)
                iWide = sHead.Length
                sRet += sHead.PadRight(iWide)
            Next I
            Return sRet
        End Function

        '-----------------------------------------------------------------------------
        '	プライベート
        '	GetDrivePatternBodyText
        '	関連処理     GetDrivePatternText
        '	引数     なし
        '	 戻り値   ドライブパターン本体文字列
        '-----------------------------------------------------------------------------
        Private Function GetDrivePatternBodyText() As String

            Dim vList As List(Of String)
            Dim sRet As String

            sRet = ""
            vList = New List(Of String)
            Try
                ' The body is the zero first line, one line per data row from 1, then two empty
                ' entries so the text ends with two line breaks.
                vList.Add(Me.GetDrivePatternBodyFirstLineText())
                For I As Integer = 1 To Me.FGridData.GetRowCount() - 1
                    vList.Add(Me.GetDrivePatternBodyLineText(I))
                Next

                vList.Add("")
                vList.Add("")

                sRet = String.Join(vbCrLf, vList)
            Finally
                vList.Clear()
            End Try

            Return sRet
        End Function

        '-----------------------------------------------------------------------------
        '	プライベート
        '	GetDrivePatternBodyLineText
        '	関連処理     GetDrivePatternText
        '	引数     ROW数
        '	 戻り値   ドライブパターン行文字列
        '-----------------------------------------------------------------------------
        Private Function GetDrivePatternBodyLineText(ByVal Row As Integer) As String
            Dim I, iWide As Integer
            Dim OnOff As Boolean
            Dim sRet As String
            Dim strOnOff As String
            Dim CellData As InputPatternGridData.TExternalForceColData
            Dim ExternalForceVal As Boolean = True

            sRet = ""
            strOnOff = ""
            ' Decrementing and adding 1 back leave the label equal to the argument; data is read
            ' at the argument's row and external-force cells at the argument minus 1, the same
            ' pairing the grid paints on one row.
            Row = Row - 1
            sRet = CStr(Row + 1)
            sRet = sRet.PadRight(11)
            For I = 0 To Me.FGridData.GetColCount - 1
                Dim Datas As InputPatternGridData.TCellData
                Datas = Me.FGridData.GetCellData(Row + 1, I)
                ' Each value gets four decimals padded to 11 characters, e.g. 12.5 becomes
                ' "12.5000" plus four spaces.
                sRet += String.Format("{0:0.0000}", Datas.DisplayValue).ToString.PadRight(11)
            Next I

            If Row >= 0 Then
                For I = 0 To Me.FExternalForceGridData.GetColCount - 1
                    CellData = Me.FExternalForceGridData(I)

                    OnOff = CellData(Row)
                    If OnOff = False Then
                        strOnOff = ""
                    ElseIf OnOff = ExternalForceVal Then
                        strOnOff = "○"
                    End If
                    ' A mark is padded to its column header's width so it starts under that
                    ' header; an off cell becomes spaces of that width.
                    iWide = Me.FHeaderList(Me.FGridData.GetColCount + I).Length
                    sRet += strOnOff.PadRight(iWide)
                Next I '制約外力
            End If

            Return sRet
        End Function

        '-----------------------------------------------------------------------------
        '	プライベート
        '	GetDrivePatternBodyFirstLineText
        '	関連処理     GetDrivePatternText
        '	引数     なし
        '	 戻り値   ドライブパターン１行目
        '-----------------------------------------------------------------------------
        Private Function GetDrivePatternBodyFirstLineText() As String
            Dim I As Integer
            Dim sRet As String
            Dim sKey As String
            sRet = ""
            sKey = "%2d"   '                          '2009/06/30   2008/11/11　13:21
            ' The first line is always row label 0 followed by 0.0000 for each data column,
            ' whatever the data holds.
            sRet = "0".PadRight(11)
            For I = 0 To Me.FGridData.GetColCount - 1
                'ドライブパターンの開始行に0を入れるように変更
                sRet += String.Format("{0:0.0000}", 0).PadRight(11)
            Next I
            Return sRet
        End Function

        ' 入力チェック（※キーボードバッファ列をセットするため、下記のタイプに入力制限する）
        Private Sub TInputPatternGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing
            Dim Control As Windows.Forms.DataGridViewTextBoxEditingControl

            ' The same editing control can be shown again, so the handler is removed before it is
            ' added, which keeps the filter from running twice per key.
            If TypeOf e.Control Is Windows.Forms.DataGridViewTextBoxEditingControl Then
                Control = CType(e.Control, Windows.Forms.DataGridViewTextBoxEditingControl)
                RemoveHandler Control.KeyPress, AddressOf TInputPatternGrid_KeyPress
                AddHandler Control.KeyPress, AddressOf TInputPatternGrid_KeyPress
            End If
        End Sub

        Private Sub TInputPatternGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

            ' Lets through digits, minus, period, comma and backspace; any other key, such as a
            ' letter, is swallowed by setting Handled. The grid's own KeyPress also runs this
            ' filter.
            If e.KeyChar < "0"c Or "9"c < e.KeyChar Then
                If e.KeyChar <> "-" Then
                    If e.KeyChar <> "." Then
                        If e.KeyChar <> "," Then
                            If e.KeyChar <> vbBack Then
                                e.Handled = True
                            End If
                        End If
                    End If
                End If
            End If

        End Sub
        '=================================================
        'クリックされたセルの値を取り出し文字列に変換して置き換える。
        '=================================================
        Private Sub TInputPatternGrid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Me.CellBeginEdit
            Dim Data As InputPatternGridData.TCellData

            ' Loads the raw display value so editing starts from the stored number rather than the
            ' formatted text; the offsets match painting.
            Data = Me.FGridData.GetCellData(e.RowIndex - 2, e.ColumnIndex - 1)

            Me.Item(e.ColumnIndex, e.RowIndex).Value = Data.DisplayValue

        End Sub

        Private Sub TInputPatternGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectionChanged
            ' Keyboard moves also change the selection, so they reach the click callback just as a
            ' mouse click does.
            Me.GridClick()
        End Sub

    End Class
    ''' <summary>
    ''' Receives the column 0 values of the previous and current data rows from GridClick, or 0 and
    ''' 0 after a measure change.
    ''' </summary>
    Public Delegate Sub TCallBackGridOnClick(ByVal PreTime As Double, ByVal CurTime As Double)
    ''' <summary>
    ''' Takes no arguments; the grid calls it after storing a new display measure.
    ''' </summary>
    Public Delegate Sub TCallbackFunction()
    Public Delegate Sub SetUpdateCellValueFunction(ByVal UpdateCellValue As TCallbackFunction)

End Class
