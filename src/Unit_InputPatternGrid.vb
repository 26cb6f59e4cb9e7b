' Grid controls for entering motion patterns as position tables or speed tables, each in a
' straight and a rolling variant, with data objects that compute the derived columns. A concrete
' grid's SetQuery loads its column headers from s_message and creates the matching data object.
' Clicking a cell makes it writable only if its column and row allow editing. Ending an edit runs
' SetEditText, which checks the number, stores it in FGridData, flags cells, invokes
' FOnUpdateCellValue, repaints and notifies FormMain. Grid coordinates map to data coordinates
' with row minus 2 and column minus 1, and the data classes compute values by running named
' VBScript calculations.
Option Compare Text

Imports Elvira.Utility
Imports System.Data.OleDb

'NextPrj(InputPatternPositionGrid)からコピー

'=========================================================
Public Class InputPatternPositionGrid
    Inherits DataGrid


    ''速度表のデータ列数
    Const DATA_COL_COUNT As Integer = 8
    'データ列の順
    Const IDX_ELAPSED_TIME As Integer = 0                ''経過時間
    ''' <summary>
    ''' IDX_ constants are zero-based columns of a row in FGridData. Grid columns are offset by one,
    ''' because grid column 0 holds no data and every edit maps a column with ACol - 1.
    ''' </summary>
    Const IDX_TIME_INTERVAL As Integer = 1               ''時間間隔
    Const IDX_FREQUENCY As Integer = 2                   ''周波数
    Const IDX_SPEED As Integer = 3                       ''速度
    Const IDX_POSITION As Integer = 4                    ''位置
    Const IDX_ACCELERATION As Integer = 5                ''加速度
    Const IDX_DECELERATION As Integer = 6                ''減速度
    Const IDX_ACCELERATED_VELOCITY As Integer = 7        ''加減速度
    'グリッドの列
    Const COL_ELAPSED_TIME As Integer = 1         ''経過時間
    ''' <summary>
    ''' COL_ constants are grid column indexes, each one more than the matching IDX_ value. For
    ''' example, COL_ACCELERATION 6 becomes data column 5, IDX_ACCELERATION, through ACol - 1.
    ''' </summary>
    Const COL_TIME_INTERVAL As Integer = 2        ''時間間隔
    Const COL_ACCELERATION As Integer = 6         ''加速走行時間
    Const COL_DECELERATION As Integer = 7         ''減速走行時間
    Const COL_ACCELERATED_VELOCITY As Integer = 8 ''加減速中の走行速度
    '好きな値
    Const MAGIC_VALUE As String = "d0308|ybh<_lfds$t083q()"


    ''' <summary>
    ''' Shared editing behaviour for position tables. The straight and rolling subclasses supply the
    ''' column count and the SetQuery that builds their data object.
    ''' </summary>
    Public Class TInputPatternPositionGrid
        Inherits InputPatternGrid.TInputPatternGrid
        ''' <summary>
        ''' Set to MAGIC_VALUE in the constructor; no other member of this class assigns it.
        ''' </summary>
        Private FPreviousEditorValue As String

        Sub New()
            ' Position grids use external-force DataType 1 and freeze grid row 1, while the speed
            ' grid uses DataType 0 and freezes row 0.
            Me.FExternalForceGridData.DataType = 1
            Me.Columns(0).Frozen = True
            Me.Rows(1).Frozen = True
            ' GetDataColCount is overridable and is called during construction, so the
            ' most-derived override supplies it. In both position subclasses that is
            ' DATA_COL_COUNT 8, giving 8 + external-force columns + 1 label column.
            Me.ColumnCount = Me.GetDataColCount + Me.GetExternalForceColCount + 1

            ' Editable grid columns are 1, 2, 5, 6 and 7: elapsed time, interval, position,
            ' acceleration time and deceleration time. Frequency (3), speed (4) and accelerated
            ' velocity (8) are never unlocked.
            FEditableCol = {COL_ELAPSED_TIME, COL_TIME_INTERVAL, IDX_POSITION + 1, COL_ACCELERATION _
            , COL_DECELERATION}

            ' Column 0 is set to 90 and then back to the saved width, so its final width is what
            ' it was before.
            Dim i As Integer = Me.Columns(0).Width
            Me.Columns(0).Width = 90
            Me.Columns(0).Width = i
            Me.FPreviousEditorValue = MAGIC_VALUE

        End Sub


        Private Sub TInputPatternPositionGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            Me.GridClick()
        End Sub

        ''' <summary>
        ''' Every clicked cell is locked first and then unlocked only if it passes the checks below,
        ''' so a cell never stays writable from an earlier click.
        ''' </summary>
        Public Overrides Sub GridClick()
            If Me.CurrentCell Is Nothing Then Exit Sub
            Dim ACol As Integer = Me.CurrentCell.ColumnIndex
            Dim ARow As Integer = Me.CurrentCell.RowIndex

            MyBase.GridClick()
            Me(ACol, ARow).[ReadOnly] = True
            ' Grid rows 0 to 2 stay locked, including row 2, which maps to data row 0. For
            ' example, clicking grid cell (6, 5) reads data row 3 and can unlock acceleration time
            ' there.
            If ARow > COL_TIME_INTERVAL And ACol <= Me.GetDataColCount AndAlso FEditableCol.Contains(ACol) Then
                Dim rowData As InputPatternGridData.TRowData = Me.FGridData.GetRowData(ARow - COL_TIME_INTERVAL)
                '走行状態が停止のときはcol×6,×7は編集不可
                If rowData.State = InputPatternGridData.TPositionRowDataState.prSTOPING AndAlso (ACol = COL_ACCELERATION Or ACol = COL_DECELERATION) Then Exit Sub
                ' Reached only for an editable column, a row below grid row 2 and, for columns 6
                ' and 7, a row whose state is not stopped.
                Me(ACol, ARow).[ReadOnly] = False
            End If
        End Sub

        'テスト用　DBから取得
        Public Overrides Function GetDataColCount() As Integer
            Return MsgBox("仮TInputPatternPositionGrid.GetDataColCount")
        End Function

        ''' <summary>
        ''' The edited cell's typed text is cleared after SetEditText. The value shown afterwards is
        ''' the one Refresh takes from FGridData.
        ''' </summary>
        Private Sub TInputPatternPositionGrid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEndEdit
            Me.SetEditText(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex, CStr(Me.CurrentCell.Value), e)
            Me(e.ColumnIndex, e.RowIndex).Value = ""
        End Sub

        ''' <summary>
        ''' Validates the typed text, stores it in FGridData at (ARow - 2, ACol - 1), and rejects a
        ''' time edit that makes acceleration plus deceleration exceed the interval. It then flags
        ''' the changed cells and repaints the grid.
        ''' </summary>
        Protected Sub SetEditText(ByVal ACol As Integer, ByVal ARow As Integer, ByVal Value As String, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            Dim Val As Double
            Dim preVal As Double
            Dim a As Double
            Dim d As Double
            Dim rowData As InputPatternGridData.TRowData
            Dim ADisplayed As Boolean = False
            Dim interval As Double
            Try
                ' A blank or all-space entry counts as 0 here. Any other text that CDbl cannot
                ' convert throws and lands in the Catch.
                If Trim(Value) = "" Then
                    Val = 0
                Else
                    Val = CDbl(Value) '数値の変換ができないときにErrorへジャンプ
                End If
                ' Negative values are refused only for elapsed time, interval, acceleration and
                ' deceleration, so a position such as -3 in column 5 is accepted.
                If Val < 0 And (ACol = COL_TIME_INTERVAL _
                Or ACol = COL_ELAPSED_TIME _
                Or ACol = COL_ACCELERATION _
                Or ACol = COL_DECELERATION) Then
                    Throw New System.Exception
                End If
            Catch ex As System.Exception
                Dim ErrorMessage As String
                Dim list As New List(Of String)
                ' On bad input the cell is cleared and the error message has its %s replaced by
                ' the raw text. FGridData is left untouched.
                Me(CurrentCell.ColumnIndex, CurrentCell.RowIndex).Value = "" 'セルの内容を消す(間違った値を入っている可能性があるため)
                list.Add(Value)
                ErrorMessage = UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ILLEGAL_NUMBER)
                ErrorMessage = ErrorMessage.Replace("%s", Value)
                MessageBox.Show(ErrorMessage, Me.ProductName + Me.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            If ACol = COL_TIME_INTERVAL Or ACol = COL_ELAPSED_TIME _
            Or ACol = COL_ACCELERATION Or ACol = COL_DECELERATION Then
                ' The old display value is kept so the edit can be undone if the interval check
                ' below fails.
                preVal = Me.FGridData.GetCellData(ARow - 2, ACol - 1).DisplayValue

                Me.FGridData.SetDisplayValue(ARow - 2, ACol - 1, Val)
                ADisplayed = True

                ' The check reads the row's RealValues after the new display value has been
                ' stored, so it sees the edited number together with the other two.
                interval = Me.FGridData.GetCellData(ARow - 2, IDX_TIME_INTERVAL).RealValue  '時間間隔
                a = Me.FGridData.GetCellData(ARow - 2, IDX_ACCELERATION).RealValue 'acceleration
                d = Me.FGridData.GetCellData(ARow - 2, IDX_DECELERATION).RealValue 'deceleration
                ' With interval 10, acceleration 4 and deceleration 7, the sum 11 exceeds 10 and
                ' the edit is undone. With deceleration 6 the sum equals 10 and the edit is kept.
                If interval < a + d Then
                    Me.FGridData.SetDisplayValue(ARow - 2, ACol - 1, preVal)
                    ' Runs SetEditText again with the old value, so the restored value goes
                    ' through the normal store, flag and repaint path before the cell is selected
                    ' and the error is shown.
                    Me.SetEditText(ACol, ARow, CStr(preVal), e)
                    Me.Rows(ARow).Selected = True
                    Me.Columns(ACol).Selected = True

                    Dim ErrorMessage As String
                    ErrorMessage = UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ILLEGAL_TIME_INTERVAL)
                    MessageBox.Show(ErrorMessage, Me.ProductName + Me.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' Clears the cell before the repaint so the value shown comes from FGridData.
            Me(e.ColumnIndex, e.RowIndex).Value = ""

            ' Skipped for time columns, which already stored the value above for the interval
            ' check.
            If Not ADisplayed Then Me.FGridData.SetDisplayValue(ARow - 2, ACol - 1, Val)
            rowData = Me.FGridData.GetRowData(ARow - 2)
            ' An edit to elapsed time or interval flags both data columns 0 and 1. Any other
            ' edited column flags only itself.
            Select Case ACol - 1
                Case COL_TIME_INTERVAL - 1, COL_ELAPSED_TIME - 1 ''経過時間　or　時間間隔
                    rowData.Get_(0).Edit = True
                    rowData.Get_(1).Edit = True
                Case Else
                    rowData.Get_(ACol - 1).Edit = True
            End Select
            ' Frequency, speed and accelerated velocity are flagged on every accepted edit,
            ' whichever column changed.
            rowData.Get_(IDX_FREQUENCY).Edit = True
            rowData.Get_(IDX_SPEED).Edit = True
            rowData.Get_(IDX_ACCELERATED_VELOCITY).Edit = True


            ' FOnUpdateCellValue runs after the flags are set. FUpdatingData is True only while
            ' Refresh runs, and FormMain is notified last.
            Me.FOnUpdateCellValue.Invoke()
            Me.FUpdatingData = True
            Me.Refresh() 'Gridの再表示　各セルの値をGridDataから取得する
            Me.FUpdatingData = False

            FormMain.ChangeAdjudicationData()


        End Sub

    End Class

    'Elviraへの引継
    '位置表と入力パターングリッドとで共通の処理を括り出し
    Public Class TInputPatternStraightPositionGridData
        Inherits InputPatternGridData.TInputPatternPositionGridData

        'コンストラクタ
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As DataGridView)
            ' The base constructor runs first with the same query and grid. LoadMeasure then loads
            ' using the key StraightPositionGridMeasure.
            MyBase.New(Query, Grid)
            'LoadMaterialsは呼び出し元で呼ぶようにする
            LoadMeasure(Query, "StraightPositionGridMeasure")
        End Sub

        '加減速の場合 (RowData)→(A)
        Public Overrides Sub ChangeAccelerationVelocity(ByVal Row As Integer)
            ' Reads acceleration, deceleration and speed of the given row and runs the
            ' StraightPositionGridAcceleration script. It stores the AcceleratedVelocity result in
            ' that row's accelerated-velocity cell, the only cell it writes.
            Dim A As Double     '加減速中の走行速度
            Dim a0 As Double    'acceleration
            Dim d0 As Double    'deceleration
            Dim V0 As Double    'speed 
            Dim vbs As Utility.IVBScript

            a0 = Me.GetCellData(Row, IDX_ACCELERATION).RealValue
            d0 = Me.GetCellData(Row, IDX_DECELERATION).RealValue
            V0 = Me.GetCellData(Row, IDX_SPEED).RealValue

            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("Acceleration=" + CStr(a0))
            vbs.ExecuteStatement("Deceleration=" + CStr(d0))
            vbs.ExecuteStatement("Speed=" + CStr(V0))
            vbs.ExecuteStatement(Me.CalcScript("StraightPositionGridAcceleration"))
            ' CDbl throws if the script leaves AcceleratedVelocity non-numeric, and then the cell
            ' is not written.
            A = CDbl(vbs.Eval("AcceleratedVelocity"))
            Me.GetCellData(Row, IDX_ACCELERATED_VELOCITY).RealValue = A
        End Sub

        Public Overrides Sub UpdateSpeed(ByVal Row As Integer)
            ' Recomputes frequency and speed for one row from its position change. The first row
            ' uses a previous position of 0, so a row-0 position of 50 reaches the script as
            ' PrePosition 0 and Position 50.
            Dim PrePosition As Double   'Position
            Dim Position As Double      'Position
            Dim rowData As InputPatternGridData.TRowData
            Dim TimeInterval As Double  'time interval
            Dim Acceleration As Double  'acceleration
            Dim Deceleration As Double  'deceralation
            Dim Frequency As Double     '
            Dim Speed As Double

            If Row = 0 Then
                PrePosition = 0
            Else
                PrePosition = Me.GetRowData(Row - 1).Get_(IDX_POSITION).RealValue
            End If

            rowData = Me.GetRowData(Row)
            Position = rowData.Get_(IDX_POSITION).RealValue
            TimeInterval = rowData.Get_(IDX_TIME_INTERVAL).RealValue
            Acceleration = rowData.Get_(IDX_ACCELERATION).RealValue
            Deceleration = rowData.Get_(IDX_DECELERATION).RealValue

            Dim vbs As Utility.IVBScript
            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("TimeInterval=" + CStr(TimeInterval))
            vbs.ExecuteStatement("Acceleration=" + CStr(Acceleration))
            vbs.ExecuteStatement("Deceleration=" + CStr(Deceleration))
            vbs.ExecuteStatement("Position=" + CStr(Position))
            vbs.ExecuteStatement("PrePosition=" + CStr(PrePosition))
            ' V comes from FCarryValue, which all rows share, unlike the per-row values above.
            vbs.ExecuteStatement("V=" + CStr(Me.FCarryValue.V))
            ' The StraightUpdateSpeed script must define both Frequency and Speed, because both
            ' are read back with Eval.
            vbs.ExecuteStatement(Me.CalcScript("StraightUpdateSpeed"))
            Frequency = CDbl(vbs.Eval("Frequency"))
            Speed = CDbl(vbs.Eval("Speed"))

            rowData.Get_(IDX_SPEED).RealValue = Speed
            rowData.Get_(IDX_FREQUENCY).RealValue = Frequency
        End Sub

    End Class

    ''' <summary>
    ''' Straight position table: 8 data columns, with headers and calculations keyed by
    ''' StraightPositionGrid names.
    ''' </summary>
    Public Class TInputPatternStraightPositionGrid
        Inherits TInputPatternPositionGrid

        'テスト用　DBから取得
        Public Overrides Function GetDataColCount() As Integer
            Return DATA_COL_COUNT
        End Function

        Public Overrides Sub SetQuery(ByVal Query As TADOQuery)
            ' Headers are loaded before the data object is created, and the query is cleared
            ' between the two uses.
            Dim i As Integer
            Query.DatasetClear()
            Query.SQLClear()
            ' OleDb binds ? placeholders by the order the parameters are added, so msg_class must
            ' be added before msg_control.
            Query.SQL = "select msg_value from s_message" + " where msg_class=?" +
                " and msg_control=?" + " order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "frame_input_pattern"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "StraightPositionGrid"
            Query.Open()
            ' Rows arrive in msg_cd order, so FHeaderList holds headers in that order, appended
            ' after any already present.
            For i = 0 To Query.DataTable.Rows.Count - 1
                Me.FHeaderList.Add(CStr(Query.DataTable.Rows(i)("msg_value")))
            Next
            Query.DatasetClear()

            ' The data object receives the same Query, which its constructor uses for LoadMeasure.
            ' Initialize is called only after construction finishes.
            FGridData = New TInputPatternStraightPositionGridData(Query, Me)
            FGridData.Initialize()
        End Sub

    End Class

    '
    'Elviraへの引継
    Public Class TInputPatternRollingPositionGridData
        Inherits InputPatternGridData.TInputPatternPositionGridData

        'コンストラクタ
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As DataGridView)
            ' Same construction sequence as the straight data class, but LoadMeasure uses the key
            ' RollingPositionGridMeasure.
            MyBase.New(Query, Grid)
            'LoadMaterialsは呼び出し元で呼ぶようにする
            LoadMeasure(Query, "RollingPositionGridMeasure")
        End Sub

        '周波数、速度再計算
        Public Overrides Sub UpdateSpeed(ByVal Row As Integer)
            ' Same inputs and outputs as the straight UpdateSpeed, with the row-0 previous
            ' position also 0, but it runs the RollingUpdateSpeed script.
            Dim PrePosition As Double   'Position
            Dim Position As Double      'Position
            Dim rowData As InputPatternGridData.TRowData
            Dim TimeInterval As Double  'time interval
            Dim Acceleration As Double  'acceleration
            Dim Deceleration As Double  'deceralation
            Dim Frequency As Double
            Dim Speed As Double

            If Row = 0 Then PrePosition = 0 Else PrePosition = Me.GetRowData(Row - 1).Get_(IDX_POSITION).RealValue

            rowData = Me.GetRowData(Row)
            Position = rowData.Get_(IDX_POSITION).RealValue
            TimeInterval = rowData.Get_(IDX_TIME_INTERVAL).RealValue
            Acceleration = rowData.Get_(IDX_ACCELERATION).RealValue
            Deceleration = rowData.Get_(IDX_DECELERATION).RealValue

            Dim vbs As Utility.IVBScript
            vbs = TVBScript.GetScript
            ' Numbers are turned into statement text with TFormater.Input.FloatToStr rather than
            ' CStr.
            vbs.ExecuteStatement("TimeInterval=" + TFormater.Input.FloatToStr(TimeInterval))
            vbs.ExecuteStatement("Acceleration=" + TFormater.Input.FloatToStr(Acceleration))
            vbs.ExecuteStatement("Deceleration=" + TFormater.Input.FloatToStr(Deceleration))
            vbs.ExecuteStatement("Position=" + TFormater.Input.FloatToStr(Position))
            vbs.ExecuteStatement("PrePosition=" + TFormater.Input.FloatToStr(PrePosition))
            vbs.ExecuteStatement("V=" + TFormater.Input.FloatToStr(Me.FCarryValue.V))
            vbs.ExecuteStatement(Me.CalcScript("RollingUpdateSpeed"))
            Frequency = CDbl(vbs.Eval("Frequency"))
            Speed = CDbl(vbs.Eval("Speed"))

            rowData.Get_(IDX_SPEED).RealValue = Speed
            rowData.Get_(IDX_FREQUENCY).RealValue = Frequency
        End Sub

        '加減速の場合 (RowData)→(A)
        Public Overrides Sub ChangeAccelerationVelocity(ByVal Row As Integer)
            ' Computes the row's accelerated velocity from its acceleration, deceleration and
            ' speed using the RollingPositionGridAcceleration script. Only that row's
            ' accelerated-velocity cell is written.
            Dim A As Double     '加減速中の走行速度
            Dim a0 As Double    'acceleration
            Dim d0 As Double    'deceleration
            Dim V0 As Double    'speed 
            Dim vbs As Utility.IVBScript

            a0 = Me.GetCellData(Row, IDX_ACCELERATION).RealValue
            d0 = Me.GetCellData(Row, IDX_DECELERATION).RealValue
            V0 = Me.GetCellData(Row, IDX_SPEED).RealValue

            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("Acceleration=" + TFormater.Input.FloatToStr(a0))
            vbs.ExecuteStatement("Deceleration=" + TFormater.Input.FloatToStr(d0))
            vbs.ExecuteStatement("Speed=" + TFormater.Input.FloatToStr(V0))
            vbs.ExecuteStatement(Me.CalcScript("RollingPositionGridAcceleration"))
            A = CDbl(vbs.Eval("AcceleratedVelocity"))
            Me.GetCellData(Row, IDX_ACCELERATED_VELOCITY).RealValue = A
        End Sub

    End Class

    ''' <summary>
    ''' Rolling position table: 8 data columns, with headers from the RollingPositionGrid entries of
    ''' s_message.
    ''' </summary>
    Public Class TInputPatternRollingPositionGrid
        Inherits TInputPatternPositionGrid

        Public Overrides Function GetDataColCount() As Integer
            Return DATA_COL_COUNT
        End Function

        ''' <summary>
        ''' Same load order as the straight position grid. Only the msg_control value and the data
        ''' class differ.
        ''' </summary>
        Public Overrides Sub SetQuery(ByVal Query As TADOQuery)
            Dim i As Integer
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value from s_message" + " where msg_class=?" +
                " and msg_control=?" + " order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "frame_input_pattern"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "RollingPositionGrid"
            Query.Open()
            For i = 0 To Query.DataTable.Rows.Count - 1
                Me.FHeaderList.Add(CStr(Query.DataTable.Rows(i)("msg_value")))
            Next
            Query.DatasetClear()

            ' Initialize runs after the constructor's LoadMeasure with RollingPositionGridMeasure.
            FGridData = New TInputPatternRollingPositionGridData(Query, Me)
            FGridData.Initialize()

        End Sub

    End Class

End Class
'=========================================================


Public Class InputPatternSpeedGrid
    Inherits DataGrid

    ''速度表のデータ列数
    Const DATA_COL_COUNT As Integer = 6
    'データ列の順
    Const IDX_ELAPSED_TIME As Integer = 0   ''経過時間
    ''' <summary>
    ''' The speed table has 6 data columns, with a single acceleration column at index 5 instead of
    ''' separate acceleration, deceleration and accelerated-velocity columns.
    ''' </summary>
    Const IDX_TIME_INTERVAL As Integer = 1   ''時間間隔
    Const IDX_FREQUENCY As Integer = 2  ''周波数
    Const IDX_SPEED As Integer = 3  ''速度
    Const IDX_POSITION As Integer = 4   ''位置
    Const IDX_ACCELERATION As Integer = 5   ''加減速度
    'グリッドの列
    Const COL_ELAPSED_TIME As Integer = 1           ''経過時間
    Const COL_TIME_INTERVAL As Integer = 2          ''時間間隔
    '好きな値
    Const MAGIC_VALUE As String = "d0308|ybh<_lfds$t083q()"

    'NextPrj(InputPatternSpeedGrid)からコピー
    Public MustInherit Class TInputPatternSpeedGrid
        Inherits InputPatternGrid.TInputPatternGrid

        ''' <summary>
        ''' Base grid for speed tables, made concrete by the straight and rolling subclasses. This
        ''' field is set to MAGIC_VALUE at construction and again at the start of every SetEditText.
        ''' </summary>
        Private FPreviousEditorValue As String

        Sub New()
            ' Uses external-force DataType 0 and freezes grid row 0, unlike the position grid. The
            ' column count is the data columns + external-force columns + 1.
            Me.FExternalForceGridData.DataType = 0
            Me.Rows(0).Frozen = True
            Me.Columns(0).Frozen = True
            Me.ColumnCount = Me.GetDataColCount + Me.GetExternalForceColCount + 1
            ' Editable grid columns are 1 to 4: elapsed time, interval, frequency and speed.
            ' Position (5) and acceleration (6) are derived only.
            FEditableCol = {COL_ELAPSED_TIME, COL_TIME_INTERVAL, IDX_FREQUENCY + 1 _
            , IDX_SPEED + 1}

            Me.FPreviousEditorValue = MAGIC_VALUE
        End Sub


        Private Sub TInputPatternSpeedGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            Me.GridClick()
        End Sub

        ''' <summary>
        ''' Unlike the position grid, the cell indexes are read after MyBase.GridClick, and no row
        ''' state is checked. Any listed column below grid row 2 becomes writable.
        ''' </summary>
        Public Overrides Sub GridClick()
            If Me.CurrentCell Is Nothing Then Exit Sub
            MyBase.GridClick()
            Dim ACol As Integer = Me.CurrentCell.ColumnIndex
            Dim ARow As Integer = Me.CurrentCell.RowIndex
            Me(ACol, ARow).[ReadOnly] = True
            ' Array.IndexOf returning -1 means the column is not in FEditableCol.
            If ARow > COL_TIME_INTERVAL And ACol <= Me.GetDataColCount AndAlso Array.IndexOf(FEditableCol, ACol) <> -1 Then
                Me(ACol, ARow).[ReadOnly] = False
            End If

        End Sub


        Private Sub TInputPatternSpeedGrid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEndEdit
            Me.SetEditText(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex, CStr(Me.CurrentCell.Value), e)
            Me(e.ColumnIndex, e.RowIndex).Value = ""
        End Sub

        ''' <summary>
        ''' Returns the stored display value for a grid cell, using the same offsets as SetEditText.
        ''' For example, grid (4, 3) reads data row 1, data column 3 (speed).
        ''' </summary>
        Public Function GetEditText(ByVal ACol As Integer, ByVal ARow As Integer) As String
            Dim CellData As InputPatternGridData.TCellData
            Dim Result As String
            CellData = Me.FGridData.GetCellData(ARow - 2, ACol - 1)
            Result = CStr(CellData.DisplayValue)
            Return Result
        End Function

        ''' <summary>
        ''' Stores a typed number for a speed-table cell, flags the related cells, then repaints and
        ''' notifies FormMain. There is no interval check, unlike the position grid.
        ''' </summary>
        Public Sub SetEditText(ByVal ACol As Integer, ByVal ARow As Integer, ByVal Value As String, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            Me.FPreviousEditorValue = MAGIC_VALUE
            Dim waitCursor As System.Windows.Forms.Cursor
            Dim Val As Double
            Dim rowData As InputPatternGridData.TRowData
            Try
                ' There is no blank-to-zero rule here, so CDbl throws on an empty entry and it is
                ' reported as an illegal number.
                Val = CDbl(Value) '数値の変換ができないときにErrorへジャンプ
                '負の入力はできない。負のときもError
                If Val < 0 And (ACol = COL_TIME_INTERVAL Or ACol = COL_ELAPSED_TIME) Then '時間間隔、経過時間
                    Throw New System.Exception("")
                End If
            Catch ex As System.Exception
                Dim ErrorMessage As String
                ' On bad input the cell is cleared and the row and column are selected. GridClick
                ' then recomputes the cell's read-only state before the message is shown.
                Me(CurrentCell.ColumnIndex, CurrentCell.RowIndex).Value = "" 'セルの内容を消す(間違った値を入っている可能性があるため)
                Me.Rows(ARow).Selected = True
                Me.Columns(ACol).Selected = True
                Me.GridClick()

                ErrorMessage = UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ILLEGAL_NUMBER)
                ErrorMessage = ErrorMessage.Replace("%s", Value)
                MessageBox.Show(ErrorMessage, Me.ProductName + Me.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            Me(e.ColumnIndex, e.RowIndex).Value = ""

            waitCursor = Cursors.WaitCursor
            ' Stores the value at data row ARow - 2, column ACol - 1.
            Me.FGridData.SetDisplayValue(ARow - 2, ACol - 1, Val)
            rowData = Me.FGridData.GetRowData(ARow - 2)

            ' Data columns 0 and 1 flag each other, as do 2 and 3, so editing speed also flags
            ' frequency. Other columns match no case, but only columns 1 to 4 can be unlocked.
            Select Case ACol - 1
                Case COL_TIME_INTERVAL - 1, COL_ELAPSED_TIME - 1
                    rowData.Get_(IDX_ELAPSED_TIME).Edit = True
                    rowData.Get_(IDX_TIME_INTERVAL).Edit = True
                Case IDX_FREQUENCY, IDX_SPEED
                    rowData.Get_(IDX_FREQUENCY).Edit = True
                    rowData.Get_(IDX_SPEED).Edit = True
            End Select
            ' Position and acceleration are flagged on every accepted edit, since both derive from
            ' the edited values.
            rowData.Get_(IDX_POSITION).Edit = True
            rowData.Get_(IDX_ACCELERATION).Edit = True
            ' Same ordering as the position grid: the callback runs first, FUpdatingData is set
            ' only during Refresh, and FormMain is notified last.
            Me.FOnUpdateCellValue.Invoke()
            Me.FUpdatingData = True
            Me.Refresh() 'Gridの再表示　各セルの値をGridDataから取得する
            Me.FUpdatingData = False
            FormMain.ChangeAdjudicationData()
        End Sub

    End Class

    Public Class TInputPatternStraightSpeedGridData
        Inherits InputPatternGridData.TInputPatternSpeedGridData
        'コンストラクタ
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As DataGridView)
            ' Base constructor first, then LoadMeasure with StraightSpeedGridMeasure. Materials
            ' are loaded elsewhere, as noted.
            MyBase.New(Query, Grid)
            'LoadMaterialsは呼び出し元で呼ぶようにする
            LoadMeasure(Query, "StraightSpeedGridMeasure")
        End Sub

        ''' <summary>
        ''' Runs the StraightChangePosition script on the six inputs and returns its Position. It
        ''' writes no cells, so ChangePosition decides where the result goes.
        ''' </summary>
        Protected Overrides Function CalcPosition(ByVal PreFrequency As Double, ByVal Frequency As Double, ByVal PrePosition As Double, ByVal ElapsedTime As Double, ByVal TimeInterval As Double, ByVal V As Double) As Double
            Dim Position As Double
            Dim vbs As Utility.IVBScript
            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("PrePosition=" + TFormater.Input.FloatToStr(PrePosition))
            vbs.ExecuteStatement("Frequency=" + TFormater.Input.FloatToStr(Frequency))
            vbs.ExecuteStatement("PreFrequency=" + TFormater.Input.FloatToStr(PreFrequency))
            vbs.ExecuteStatement("ElapsedTime=" + TFormater.Input.FloatToStr(ElapsedTime))
            vbs.ExecuteStatement("TimeInterval=" + TFormater.Input.FloatToStr(TimeInterval))
            vbs.ExecuteStatement("V=" + TFormater.Input.FloatToStr(V))
            vbs.ExecuteStatement(Me.CalcScript("StraightChangePosition"))
            Position = CDbl(vbs.Eval("Position"))
            Return Position
        End Function

        ''' <summary>
        ''' Computes the row's acceleration from its speed, the previous row's speed and its
        ''' interval. Row 0 uses a previous speed of 0, so a first-row speed of 5 reaches the script
        ''' as PreSpeed 0.
        ''' </summary>
        Protected Overrides Sub ChangeAcceleration(ByVal Row As Integer)
            Dim Acceleration, Speed, PreSpeed, TimeInterval As Double
            Dim vbs As Utility.IVBScript
            If Row = 0 Then PreSpeed = 0 Else PreSpeed = Me.GetCellData(Row - 1, IDX_SPEED).RealValue
            Speed = Me.GetCellData(Row, IDX_SPEED).RealValue
            TimeInterval = Me.GetCellData(Row, IDX_TIME_INTERVAL).RealValue

            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("Speed=" + TFormater.Input.FloatToStr(Speed))
            vbs.ExecuteStatement("PreSpeed=" + TFormater.Input.FloatToStr(PreSpeed))
            vbs.ExecuteStatement("TimeInterval=" + TFormater.Input.FloatToStr(TimeInterval))
            vbs.ExecuteStatement(Me.CalcScript("StraightSpeedGridAcceleration"))
            Acceleration = CDbl(vbs.Eval("Acceleration"))
            Me.GetCellData(Row, IDX_ACCELERATION).RealValue = Acceleration
        End Sub

        '位置を計算する
        Protected Overrides Sub ChangePosition(ByVal Row As Integer)
            ' Computes this row's position and then keeps going down the table. Row 0 starts from
            ' a previous frequency and position of 0.
            Dim Position As Double
            Dim PrePosition As Double
            Dim PreFrequency As Double
            Dim Frequency As Double
            Dim ElapsedTime As Double
            Dim TimeInterval As Double
            If Row = 0 Then
                PreFrequency = 0
                PrePosition = 0
            Else
                PreFrequency = Me.GetCellData(Row - 1, IDX_FREQUENCY).RealValue
                PrePosition = Me.GetCellData(Row - 1, IDX_POSITION).RealValue
            End If
            Frequency = Me.GetCellData(Row, IDX_FREQUENCY).RealValue
            ElapsedTime = Me.GetCellData(Row, IDX_ELAPSED_TIME).RealValue
            TimeInterval = Me.GetCellData(Row, IDX_TIME_INTERVAL).RealValue

            ' CalcPosition is overridable, so this call uses the straight script from this class.
            Position = Me.CalcPosition(PreFrequency, Frequency, PrePosition, ElapsedTime, TimeInterval, Me.FCarryValue.V)
            Me.GetCellData(Row, IDX_POSITION).RealValue = Position
            ' The chain continues only while the next row exists and has a positive interval. With
            ' 5 rows and row 3's interval at 0, starting at row 1 updates rows 1 and 2 only.
            ' Recursion depth grows with the number of rows updated.
            If Row < Me.GetRowCount - 1 AndAlso Me.GetCellData(Row + 1, IDX_TIME_INTERVAL).RealValue > 0 Then
                Me.ChangePosition(Row + 1)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Straight speed table: 6 data columns, with headers and calculations keyed by
    ''' StraightSpeedGrid names.
    ''' </summary>
    Public Class TInputPatternStraightSpeedGrid
        Inherits InputPatternSpeedGrid.TInputPatternSpeedGrid

        'テスト用　DBから取得
        Public Overrides Function GetDataColCount() As Integer
            Return DATA_COL_COUNT
        End Function

        ''' <summary>
        ''' Loads headers in msg_cd order, clears the dataset, then builds and initializes the
        ''' straight speed data object on the same query.
        ''' </summary>
        Public Overrides Sub SetQuery(ByVal Query As TADOQuery)
            Dim i As Integer
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value from s_message" + " where msg_class=?" +
                " and msg_control=?" + " order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "frame_input_pattern"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "StraightSpeedGrid"
            Query.Open()
            For i = 0 To Query.DataTable.Rows.Count - 1
                Me.FHeaderList.Add(CStr(Query.DataTable.Rows(i)("msg_value")))
            Next
            Query.DatasetClear()

            FGridData = New TInputPatternStraightSpeedGridData(Query, Me)
            FGridData.Initialize()
        End Sub
    End Class

    ''' <summary>
    ''' Rolling speed-table data. It mirrors the straight class but runs the rolling scripts and
    ''' uses angular-speed variable names.
    ''' </summary>
    Public Class TInputPatternRollingSpeedGridData
        Inherits InputPatternGridData.TInputPatternSpeedGridData
        'コンストラクタ
        Public Sub New(ByVal Query As TADOQuery, ByVal Grid As DataGridView)
            ' Base constructor first, then LoadMeasure with RollingSpeedGridMeasure.
            MyBase.New(Query, Grid)
            'LoadMaterialsは呼び出し元で呼ぶようにする
            LoadMeasure(Query, "RollingSpeedGridMeasure")
        End Sub

        ''' <summary>
        ''' Returns the Position produced by the RollingChangePosition script and writes no cells.
        ''' </summary>
        Protected Overrides Function CalcPosition(ByVal PreFrequency As Double, ByVal Frequency As Double, ByVal PrePosition As Double, ByVal ElapsedTime As Double, ByVal TimeInterval As Double, ByVal V As Double) As Double
            Dim Position As Double
            Dim vbs As Utility.IVBScript
            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("PrePosition=" + TFormater.Input.FloatToStr(PrePosition))
            vbs.ExecuteStatement("Frequency=" + TFormater.Input.FloatToStr(Frequency))
            vbs.ExecuteStatement("PreFrequency=" + TFormater.Input.FloatToStr(PreFrequency))
            vbs.ExecuteStatement("ElapsedTime=" + TFormater.Input.FloatToStr(ElapsedTime))
            vbs.ExecuteStatement("TimeInterval=" + TFormater.Input.FloatToStr(TimeInterval))
            vbs.ExecuteStatement("V=" + TFormater.Input.FloatToStr(V))
            vbs.ExecuteStatement(Me.CalcScript("RollingChangePosition"))
            Position = CDbl(vbs.Eval("Position"))
            Return Position
        End Function

        ''' <summary>
        ''' The speed column's values are passed to the script as AngularSpeed and PreAngularSpeed.
        ''' Row 0 uses 0 as the previous angular speed.
        ''' </summary>
        Protected Overrides Sub ChangeAcceleration(ByVal Row As Integer)
            Dim Acceleration, AngularSpeed, PreAngularSpeed, TimeInterval As Double
            Dim vbs As Utility.IVBScript
            If Row = 0 Then PreAngularSpeed = 0 Else PreAngularSpeed = Me.GetCellData(Row - 1, IDX_SPEED).RealValue
            AngularSpeed = Me.GetCellData(Row, IDX_SPEED).RealValue
            TimeInterval = Me.GetCellData(Row, IDX_TIME_INTERVAL).RealValue

            vbs = TVBScript.GetScript
            vbs.ExecuteStatement("AngularSpeed=" + TFormater.Input.FloatToStr(AngularSpeed))
            vbs.ExecuteStatement("PreAngularSpeed=" + TFormater.Input.FloatToStr(PreAngularSpeed))
            vbs.ExecuteStatement("TimeInterval=" + TFormater.Input.FloatToStr(TimeInterval))
            vbs.ExecuteStatement(Me.CalcScript("RollingSpeedGridAcceleration"))
            Acceleration = CDbl(vbs.Eval("Acceleration"))
            Me.GetCellData(Row, IDX_ACCELERATION).RealValue = Acceleration
        End Sub

        ''' <summary>
        ''' Same downward chain as the straight version, but each row's position comes from the
        ''' rolling CalcPosition.
        ''' </summary>
        Protected Overrides Sub ChangePosition(ByVal Row As Integer)
            Dim Position As Double
            Dim PrePosition As Double
            Dim PreFrequency As Double
            Dim Frequency As Double
            Dim ElapsedTime As Double
            Dim TimeInterval As Double
            If Row = 0 Then
                PreFrequency = 0
                PrePosition = 0
            Else
                PreFrequency = Me.GetCellData(Row - 1, IDX_FREQUENCY).RealValue
                PrePosition = Me.GetCellData(Row - 1, IDX_POSITION).RealValue
            End If
            Frequency = Me.GetCellData(Row, IDX_FREQUENCY).RealValue
            ElapsedTime = Me.GetCellData(Row, IDX_ELAPSED_TIME).RealValue
            TimeInterval = Me.GetCellData(Row, IDX_TIME_INTERVAL).RealValue

            Position = Me.CalcPosition(PreFrequency, Frequency, PrePosition, ElapsedTime, TimeInterval, Me.FCarryValue.V)
            Me.GetCellData(Row, IDX_POSITION).RealValue = Position
            ' Stops at the last row or at the first following row whose interval is 0 or negative.
            If Row < Me.GetRowCount - 1 AndAlso Me.GetCellData(Row + 1, IDX_TIME_INTERVAL).RealValue > 0 Then
                Me.ChangePosition(Row + 1)
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Rolling speed table: 6 data columns, with headers from the RollingSpeedGrid entries of
    ''' s_message.
    ''' </summary>
    Public Class TInputPatternRollingSpeedGrid
        Inherits InputPatternSpeedGrid.TInputPatternSpeedGrid

        'テスト用　DBから取得
        Public Overrides Function GetDataColCount() As Integer
            Return DATA_COL_COUNT
        End Function

        ''' <summary>
        ''' Same load order as the other grids. Only the msg_control value and the data class
        ''' differ.
        ''' </summary>
        Public Overrides Sub SetQuery(ByVal Query As TADOQuery)
            Dim i As Integer
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value from s_message" + " where msg_class=?" +
                " and msg_control=?" + " order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "frame_input_pattern"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "RollingSpeedGrid"
            Query.Open()
            For i = 0 To Query.DataTable.Rows.Count - 1
                Me.FHeaderList.Add(CStr(Query.DataTable.Rows(i)("msg_value")))
            Next
            Query.DatasetClear()

            ' The data object's constructor loads measures from the same query before Initialize
            ' runs.
            FGridData = New TInputPatternRollingSpeedGridData(Query, Me)
            FGridData.Initialize()
        End Sub
    End Class

End Class

''' <summary>
''' Immutable record of a material: ID, name, numeric value and measure ID, all fixed by the
''' constructor and exposed through read-only properties.
''' </summary>
Public Class TMaterial
    ''' <summary>
    ''' Backing fields, written only in the constructor.
    ''' </summary>
    Private FID As Integer
    Private FName As String
    Private FValue As Double
    Private FMeasureID As Integer

    Public ReadOnly Property ID() As Integer
        Get
            Return FID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return FName
        End Get
    End Property

    Public ReadOnly Property Value() As Double
        Get
            Return FValue
        End Get
    End Property

    Public ReadOnly Property MeasureID() As Integer
        Get
            Return FMeasureID
        End Get
    End Property

    ''' <summary>
    ''' Stores the four arguments as given, without checking their ranges or null values.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Value As Double, ByVal MeasureID As Integer)
        FID = ID
        FName = Name
        FValue = Value
        FMeasureID = MeasureID
    End Sub
End Class
