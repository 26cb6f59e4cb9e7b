' Shows a read-only, owner-drawn grid of candidate motors. Row 0 holds column headings and row 1
' holds units, both read from the s_message table. Each later row shows one motor, at list index
' row minus 2. Initialize must run before painting so that the heading, unit and width data exist,
' and SetMotorList then fills the rows. Selecting or clicking a value cell runs the
' stopping-accuracy and judgement callbacks, while MouseDown, MouseMove and MouseUp share the
' button state that DrawCell reads to draw column 0 as a push button. When the product type is
' brushless a sixteenth column is added and most motor values move one column right.
Option Compare Text
Option Explicit On

Friend Class TMotorGrid
       Inherits DataGridView


       ''' <summary>
       ''' Holds the event data of the cell being painted right now. The CellPainting handler sets
       ''' it before calling DrawCell, and DrawCell and DrawCellBtnThemes take the graphics, bounds
       ''' and style from it because they have no event parameter, so it means nothing outside a
       ''' paint.
       ''' </summary>
       Private eGridPaint As DataGridViewCellPaintingEventArgs	' 描画中のRowCol情報


	''' <summary>
	''' Motors shown from grid row 2 down; the motor at index i is drawn in row i + 2. SetMotorList
	''' replaces the contents and ClearMotor empties it.
	''' </summary>
	Private FMotorList As TMotorList					' モータリスト
	''' <summary>
	''' One entry per column, filled by Initialize and drawn in row 0; DrawCell checks the count, so
	''' an empty list just leaves row 0 blank.
	''' </summary>
	Private FHeaders As List(Of String)			' ヘッダーテキスト(product_typeによる制御)
	''' <summary>
	''' One entry per column, filled by Initialize and drawn in row 1.
	''' </summary>
	Private FMeasureList As List(Of String)		' 測定値(product_typeによる制御)
	Private FQuery As TADOQuery					' ADOクエリー(for V3150)
	Private FMotorClickFunction As TCallbackFunction	' モータクリック時のコールバック関数(for V3150)
	''' <summary>
	''' -1 means no row is highlighted; otherwise it is a grid row (motor index + 2) set by
	''' SelectMotor. While it is set, SelectCell and CellClick return early, MouseDown arms only
	''' that row's button, and DrawCell paints that row with the selection back colour and white
	''' text.
	''' </summary>
	Private FHighlightRow As Integer				' 行をハイライトする場合の行番号
	''' <summary>
	''' Minimum pixel width per column, starting at 15 entries and grown to 16 for brushless in the
	''' constructor. Initialize fills it, and ResizeCell starts every column at this width.
	''' </summary>
	Private FMinColWidth(14) As Integer				' 各列の最小幅(product_typeによる制御)
	''' <summary>
	''' Weight of each column when ResizeCell shares out spare width; a weight of 0 gives the column
	''' only its minimum width.
	''' </summary>
	Private FColWidthRate(14) As Integer				' 各列の幅(比率)(product_typeによる制御)
	''' <summary>
	''' Text shown in the regeneration resistance load rate column when the motor reports "-" there.
	''' </summary>
	Private FRegenerationResistanceLoadRate As String		' 回生抵抗負荷率表示用(product_typeによる制御)

	''' <summary>
	''' Called for the clicked or selected motor by SelectCell and CellClick before any judgement,
	''' so it must be set before any value cell of a motor row can be selected or clicked.
	''' </summary>
	Private FCalcStoppingAccuracyFunction As TCalcStoppingAccuracyFunction     ' 停止精度計算用コールバック関数
	''' <summary>
	''' Judges a motor; a True return lets SelectCell and CellClick show debug output, and CellClick
	''' also repaints.
	''' </summary>
	Private FAdjudicateMotor As TAdjudicateMotorFunction						' 判定関数
	''' <summary>
	''' While True, SelectCell and CellClick skip the stopping-accuracy and judgement calls;
	''' SelectMotor raises it only around its own update.
	''' </summary>
	Private FLoadingStatus As Boolean											' タイプによりTrue:復元処理中
	''' <summary>
	''' Kept False while SetMotorList and MouseUp select cells from code, so judgement runs only
	''' when it is True.
	''' </summary>
	Private FAdjudicateSelectCell As Boolean									' SelectCellの処理をするかどうかのフラグ
	Public Property LoadingStatus() As Boolean
		Get
			LoadingStatus = FLoadingStatus
		End Get
		Set(ByVal Value As Boolean)
			FLoadingStatus = Value
		End Set
	End Property

	''' <summary>
	''' Builds a read-only grid with no row or column headers and two fixed rows. It has 15 columns,
	''' or 16 when the product type is brushless.
	''' </summary>
	Public Sub New(ByVal AOwner As Object)
		MyBase.New()

		Me.AutoSize = False
		Me.AllowDrop = True
		Me.RowHeadersVisible = False
		Me.ColumnHeadersVisible = False
		Me.AllowUserToResizeColumns = True
		Me.AllowUserToResizeRows = False
		Me.AllowUserToAddRows = False
		Me.BackgroundColor = Color.White
		Me.ReadOnly = True
		Me.RowTemplate.Height = 30

		' Clears the column 0 button state shared by the mouse handlers and DrawCell.
		FBtnRow = 0
		FBtnClick = False
		FBtnDown = False

		Dim FontName1 As String
		FontName1 = Utility.TUserLanguage.FontName
		Me.Font = New Font(FontName1, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, Utility.TUserLanguage.FontCharset)

           ' DrawCell and DrawCellBtnThemes draw text with DefaultCellStyle.Font, so brushless
           ' grids use a font one point smaller to fit the extra column.
           If FormMain.intProductType = BRUSHLESS Then
               Me.DefaultCellStyle.Font = New Font(FontName1, Utility.TUserLanguage.FontSize - 1, FontStyle.Regular, GraphicsUnit.Point, Utility.TUserLanguage.FontCharset)
           End If

           Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

		' Setting ColumnCount creates plain unnamed columns; their widths come later from
		' Initialize and ResizeCell.
		Me.ColumnCount = 15
           If FormMain.intProductType = BRUSHLESS Then
               ' ブラシレスだったら16列にする
               Me.ColumnCount = 16
               ' ReDim without Preserve makes both arrays 16 entries long and sets them to zero
               ' until Initialize fills them, matching the 16 columns.
               ReDim FMinColWidth(15)
               ReDim FColWidthRate(15)
           End If

		' Starts with only the heading and unit rows, which is also the layout when no motor is
		' selected.
		Me.RowCount = 2

		' Columns 0, 1 and 14 keep their text on one line in both cells and headers.
		Me.Columns.Item(0).DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
		Me.Columns.Item(1).DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
		Me.Columns.Item(14).DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

		Me.Columns.Item(0).HeaderCell.Style.WrapMode = DataGridViewTriState.False
		Me.Columns.Item(1).HeaderCell.Style.WrapMode = DataGridViewTriState.False
		Me.Columns.Item(14).HeaderCell.Style.WrapMode = DataGridViewTriState.False

		' Freezes row 0 so the headings stay in view when motor rows scroll.
		Me.Rows.Item(0).Frozen = True
		' DEFAULT_COL_WIDTH0 is an instance field with an initialiser, which has already run at
		' this point, so the value 80 is used here.
		Me.RowHeadersWidth = DEFAULT_COL_WIDTH0	' 行見出しの幅

		Me.Columns.Item(0).Width = DEFAULT_COL_WIDTH0
		' 行をハイライトするかどうか
		FHighlightRow = -1
           ' モータリスト
           FMotorList = New TMotorList
           ' ヘッダーテキストリスト
           FHeaders = New List(Of String)()
           ' 測定値リスト
           FMeasureList = New List(Of String)()

	End Sub


	''' <summary>
	''' Reads every s_message row of class frame_choice_motor into two dictionaries keyed by
	''' msg_control, one for msg_value and one for msg_symbol, with a database null stored as an
	''' empty string. From them it builds the heading and unit lists, the brushless column 4 texts,
	''' the column widths and weights, and the text shown for a "-" regeneration rate. Any missing
	''' key throws, and the Finally only drops the local dictionaries, so the error reaches the
	''' caller.
	''' </summary>
	Public Sub Initialize(ByVal Query As TADOQuery)

           ' いったん消去
           FHeaders.Clear()
           FMeasureList.Clear()

           Dim tmpDic As Dictionary(Of String, String)
           tmpDic = New Dictionary(Of String, String)
           Dim tmpDic2 As Dictionary(Of String, String)
           tmpDic2 = New Dictionary(Of String, String)

           Try

               FQuery = Query

               ' Clears the dataset and SQL of the shared query first, so rows or text left over
               ' from an earlier use do not mix in.
               Query.DatasetClear()
               Query.SQLClear()
               Query.SQL = "select msg_value,msg_symbol,msg_control from s_message where msg_class=? order by msg_cd"

               Query.SetAdapter()

               ' OleDb matches parameters by position, so this one parameter fills the single ? in
               ' the SQL, whatever its name.
               Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "frame_choice_motor"
               Query.Open()

               ' s_messageにある値を保存する
               For i = 0 To Query.DataTable.Rows.Count - 1
                   Dim msg_value As String
                   Dim msg_control As String
                   Dim msg_symbol As String
                   msg_control = Query.DataTable.Rows(i).Item("msg_control")
                   If IsDBNull(Query.DataTable.Rows(i).Item("msg_value")) = True Then
                       tmpDic.Item(msg_control) = ""
                   Else
                       msg_value = Query.DataTable.Rows(i).Item("msg_value")
                       tmpDic.Item(msg_control) = msg_value
                   End If
                   If IsDBNull(Query.DataTable.Rows(i).Item("msg_symbol")) = True Then
                       tmpDic2.Item(msg_control) = ""
                   Else
                       msg_symbol = Query.DataTable.Rows(i).Item("msg_symbol")
                       tmpDic2.Item(msg_control) = msg_symbol
                   End If
               Next

               Query.DatasetClear()

               ' s_messageから列ヘッダー名に該当する要素を探してカラムヘッダーの値として設定
               For i = 0 To Me.ColumnCount - 1
                   Dim cnt As String
                   ' Builds the key for column i, e.g. i = 3 gives "MotorGrid[3]".
                   cnt = Replace("MotorGrid[%d]", "%d", i)

                   ' ブラシレス用の追加データ
                   If tmpDic.ContainsKey(cnt & "_2") Then

                       FHeaders_brushless = tmpDic(cnt & "_2")
                       FMeasure_brushless = tmpDic2(cnt & "_2")

                   End If


                   ' Every column needs its key; a missing one raises KeyNotFoundException and
                   ' leaves the lists only partly filled.
                   FHeaders.Add(tmpDic(cnt))
                   FMeasureList.Add(tmpDic2(cnt))
               Next

               ' s_messageからカラムの列サイズに該当する要素を設定
               For i = 0 To UBound(FMinColWidth)
                   Dim cnt As String
                   cnt = Replace("MotorGridWidth[%d]", "%d", i)
                   ' The stored strings are turned into Integer here; e.g. msg_value "80" and
                   ' msg_symbol "2" give a minimum width of 80 and a weight of 2. Text that is not
                   ' a number throws.
                   FMinColWidth(i) = tmpDic(cnt)
                   FColWidthRate(i) = tmpDic2(cnt)
                   ' Sets the starting widths; ResizeCell later adds the spare width.
                   Me.Columns.Item(i).Width = FMinColWidth(i)
               Next

               ' s_messageから回生抵抗負荷率に該当する要素を設定
               FRegenerationResistanceLoadRate = tmpDic("RegenerationResistanceLoadRate")


           Finally
               ' 解放
               If tmpDic IsNot Nothing Then
                   tmpDic = Nothing
               End If
               If tmpDic2 IsNot Nothing Then
                   tmpDic2 = Nothing
               End If
           End Try

       End Sub


	''' <summary>
	''' Index is a position in the motor list, not a grid row; the motor drawn in grid row r is
	''' GetMotor(r - 2).
	''' </summary>
	Public Function GetMotor(ByVal Index As Integer) As TMotor
		Return FMotorList.Item(Index)
	End Function


	Public Function GetMotorCount() As Integer
		Return FMotorList.Count
	End Function


	''' <summary>
	''' Returns the motor of the last selected motor row. It returns Nothing when the list is empty
	''' or no motor row is selected (the index then stays 0).
	''' </summary>
	Public Function GetSelectedMotor() As TMotor
		Dim Row As DataGridViewRow
		Dim CurrentRowIndex As Integer

		' Heading rows are skipped: Mono lists the selected rows in the order they were selected,
		' so the heading row that SetDefultFocus selects last would otherwise hide the motor row.
		For Each Row In Me.SelectedRows
			Console.WriteLine(Row.Index)
			If Row.Index > 1 Then CurrentRowIndex = Row.Index
		Next

		If FMotorList.Count = 0 Then Return Nothing

		If CurrentRowIndex < 2 Then Return Nothing

		' Only the last selected motor row counts; e.g. selected rows 0 and 4 leave
		' CurrentRowIndex 4, which returns list item 2.
		Return FMotorList.Item(CurrentRowIndex - 2)
	End Function

	' 選択モータをクリアする必要が有る場合(Mode切り替え)
	Public Sub ClearMotor()
		' Goes back to the two fixed rows and removes the highlight; the judgement flags and
		' button state are left as they are.
		FMotorList.Clear()
		Me.RowCount = 2
		FHighlightRow = -1
	End Sub


	''' <summary>
	''' Gives each column its minimum width, then shares whatever client width is left among the
	''' columns with a non-zero weight. Example: a client width of 1000 with 15 columns leaves 985
	''' after one pixel per column; minimum widths totalling 700 leave 285 spare, so a column of
	''' weight 3 when all weights add up to 10 gets Floor(285 * 3 / 10) = 85 extra. Rounding down
	''' can leave a few pixels unused.
	''' </summary>
	Public Sub ResizeCell()
		' Both arrays must have at least ColumnCount entries because the final loop indexes them
		' by column.
		Dim ZeroFlag(15) As Boolean
		Dim zw As Integer
		Dim RestWidth As Integer
		Dim RateSum As Integer

		Dim ColWidth(15) As Integer

           If FormMain.intProductType = BRUSHLESS Then
               ReDim ZeroFlag(16)
               ReDim ColWidth(16)
           End If

		' Does nothing until the grid has a current cell.
		If Me.CurrentCell Is Nothing Then Exit Sub

		' Takes one pixel per column away for the grid lines before the minimum widths are
		' subtracted.
		zw = Me.ClientSize.Width - Me.ColumnCount * 1
		RateSum = 0
		For i = 0 To UBound(FColWidthRate)
			' A zero weight is flagged so the column is left out of the sum, which also avoids
			' dividing when every weight is zero.
			If FColWidthRate(i) = 0 Then
				ZeroFlag(i) = True
			Else
				ZeroFlag(i) = False
				RateSum += FColWidthRate(i)
			End If
			zw -= FMinColWidth(i)
			ColWidth(i) = FMinColWidth(i)
		Next


		' When the minimum widths already fill or exceed the client width, every column keeps just
		' its minimum width.
		If zw > 0 Then
			For i = 0 To UBound(FColWidthRate)
				If ZeroFlag(i) = False Then
					RestWidth = Math.Floor(zw * FColWidthRate(i) / RateSum)
					ColWidth(i) += RestWidth
				End If
			Next
		End If

		For i = 0 To Me.ColumnCount - 1
			Me.Columns(i).Width = ColWidth(i)
		Next

	End Sub


	''' <summary>
	''' Returns False only while a row is highlighted; otherwise it returns True. For a value cell
	''' of a motor row (column &gt; 0, row &gt; 1), and only when not loading, it runs the
	''' stopping-accuracy callback and then, if judgement is on and the motor is not judged yet, the
	''' judgement callback.
	''' </summary>
	Protected Function SelectCell(ByVal ACol As Integer, ByVal ARow As Integer) As Boolean
		Dim Result As Boolean
		Dim m As TMotor

		Result = False
		If FHighlightRow <> -1 Then Return Result

		Result = True
		If LoadingStatus Then Return Result

		If ACol > 0 And ARow > 1 Then
			' Grid rows 0 and 1 are the fixed rows, so row 2 maps to list index 0.
			m = FMotorList.Item(ARow - 2)
			FCalcStoppingAccuracyFunction(m)

			' Skipping motors whose Adjudication is already True means each motor is judged once,
			' and later selections only rerun the stopping-accuracy callback.
			If FAdjudicateSelectCell And Not m.Adjudication Then
				If FAdjudicateMotor(m) Then
					' Debug output is written only for motors with an ID above 900000, and only
					' while the main form's debug flag is on.
					If FormMain.DebugVisible And m.ID > 900000 Then
                           TFormDebug.AddMessage(m.GetPrintString())
                           TFormDebug.ShowWindow()
					End If
				End If

			End If
		End If

		Return Result
	End Function


	' AxisWin32のFocalしている軸のモータを検索し、ハイライト行に指定する
	Public Sub SelectMotor(ByVal TargetMotor As TMotor)
		Dim Result As Integer
		Dim cnt As Integer
		Dim m As TMotor
		Result = 0
		cnt = 0
		If TargetMotor Is Nothing Then
			FHighlightRow = -1
		Else
			For i As Integer = 0 To FMotorList.Count - 1
				m = CType(FMotorList.Item(i), TMotor)
				If TargetMotor.ID = m.ID And TargetMotor.MxcID = m.MxcID Then
					' LoadingStatus is raised while the highlight changes and is lowered in
					' Finally, so an exception cannot leave it stuck True.
					FLoadingStatus = True
					Try
						Result = i + 2
						cnt = 1
						FHighlightRow = Result
					Finally
						FLoadingStatus = False
					End Try
					Exit For
				End If
			Next
		End If
	End Sub

	' モータ判定関数指定
	Public Sub SetAdjudicateMotor(ByVal AdjudicateMotor As TAdjudicateMotorFunction)
		FAdjudicateMotor = AdjudicateMotor
	End Sub

	' 停止精度計算用コールバック関数登録
	Public Sub SetCalcStoppingAccuracyFunction(ByVal CalcStoppingAccuracyFunction As TCalcStoppingAccuracyFunction)
		FCalcStoppingAccuracyFunction = CalcStoppingAccuracyFunction
	End Sub

	' MotorClickコールバック関数の設定
	Public Sub SetMotorClickFunction(ByVal MotorClickFunction As TCallbackFunction)
		FMotorClickFunction = MotorClickFunction
	End Sub


	''' <summary>
	''' Replaces the shown motors with the given list and removes any highlight. An empty list
	''' leaves only the two fixed rows. Otherwise it selects the first motor's column 1 cell and
	''' runs SelectCell with judgement turned off, so only the stopping-accuracy callback runs for
	''' it. Column widths are then recalculated.
	''' </summary>
	Public Sub SetMotorList(ByVal MotorList As TMotorList)

		Dim id As Integer
		Dim mxcid As Integer

		FMotorList.Clear()

		FMotorList.InsertRange(0, MotorList)
		' The highlight is cleared before SelectCell, which would otherwise return at once.
		FHighlightRow = -1

		If FMotorList.Count = 0 Then
			' シリーズ選択時は2行とする。このときMe.RowCount=2となる
			Me.RowCount = 2
		Else
			' モータが選定された場合	Me.RowCount = FMotorList.Count()+2 となる
			Me.RowCount = FMotorList.Count + 2

			FAdjudicateSelectCell = False

			' 初期カーソルはモータリスト最上位に持ってくる
			id = 1 : mxcid = 2
			Me.Columns(id).Selected = True
			Me.Rows(mxcid).Selected = True
			SelectCell(id, mxcid)


			FAdjudicateSelectCell = True

		End If

		' ResizeCell exits when there is no current cell, so widths are only recalculated once a
		' cell is current.
		ResizeCell()

	End Sub


       ''' <summary>
       ''' Hands every cell to DrawCell, passing the cell bounds as a TRect shrunk by one pixel at
       ''' the top and left and three at the bottom and right. Example: bounds at (10, 20) sized 100
       ''' x 30 give Left 11, Top 21, Right 107 and Bottom 47. The state passed is always gdFixed.
       ''' </summary>
       Private Sub TMotorGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) _
Handles Me.CellPainting

           ' Must be stored before DrawCell runs, because DrawCell and DrawCellBtnThemes read the
           ' graphics and bounds only from this field.
           eGridPaint = e ' CellPainting処理中のGridのColRow情報

           ' DataGridViewCell Region から TRect 型への変換
           Dim rect As New TRect()
           Dim Source As Rectangle = e.CellBounds
           Dim dest As New Rectangle(Source.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)

           rect.Top = dest.Top
           rect.Left = dest.Left
           rect.Bottom = dest.Bottom
           rect.Right = dest.Right


           ' 描画
           Dim state As TGridDrawState = TMotorGrid.TGridDrawState.gdFixed
           DrawCell(e.ColumnIndex, e.RowIndex, rect, state)

       End Sub


	' CellPainThandlerからよばれる
	' TMyspreadの場合はFDrawCallBack(Cell, ARow, ACol, ARect, AState);が
	' 呼ばれる
	Protected Overridable Sub DrawCell(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As TRect, ByVal AState As TGridDrawState)
		Dim Buf As String
		Dim ItemBrush As Drawing2D.LinearGradientBrush
		Dim FillBrush As SolidBrush
		Dim Color1 As Color
		Dim Color2 As Color
		Dim FG As System.Drawing.Brush
		Dim Form As TFrameChoiceMotor
		Dim bsb As Brush
		Dim Factor As System.Windows.Forms.ListBox
		Dim Factor_Dic As System.Collections.DictionaryEntry
		Dim AMotor As TMotor
		Dim PaintParts As DataGridViewPaintParts

		Buf = ""
		' FG starts as a new brush in the cell's fore colour and is replaced by the shared
		' Brushes.White in a highlighted row.
		FG = New SolidBrush(eGridPaint.CellStyle.ForeColor)
		Dim SF As New StringFormat

		Color1 = Color.WhiteSmoke
		Color2 = Color.LightGray
		ItemBrush = New Drawing2D.LinearGradientBrush(eGridPaint.CellBounds, Color1, Color2, Drawing2D.LinearGradientMode.Vertical)
		FillBrush = New SolidBrush(eGridPaint.CellStyle.BackColor)
		bsb = FillBrush

		' The new brush is made before the old one is disposed. Brushes.White is a shared system
		' brush, so every later dispose step checks FG against it.
		If FHighlightRow <> -1 And FHighlightRow = ARow Then
			bsb.Dispose()
			FillBrush = New SolidBrush(eGridPaint.CellStyle.SelectionBackColor)
			bsb = FillBrush
			FG.Dispose()
			FG = Brushes.White
		End If


		' The motor rows of column 0 are drawn as buttons instead, so the brushes made above are
		' released here before the early return.
		If ACol = 0 And ARow > 1 Then
               DrawCellBtn(ACol, ARow, (FBtnDown And (FBtnRow = ARow)), eGridPaint.CellBounds)
               SF.Dispose()
               ItemBrush.Dispose()
               FillBrush.Dispose()
               If FG IsNot Brushes.White Then FG.Dispose()
               Return
           Else
               ' 架台選択の製品情報
               Form = CType(Me.Parent.Parent, TFrameChoiceMotor)
           End If


           Factor = CType(Form.ListBoxMotorFunction, System.Windows.Forms.ListBox)
           ' The selected motor-function entry decides whether column 4 of rows 0 and 1 uses the
           ' brushless texts.
           Factor_Dic = Factor.SelectedItem


           Select Case ARow
               Case 0
                   ' Checking the count leaves row 0 blank when Initialize has not filled the
                   ' headings.
                   If FHeaders.Count > ACol Then
                       Buf = FHeaders.Item(ACol)
                       '  ブラシレスで追加された列
                       If ACol = 4 AndAlso (Factor_Dic.Value.ToString.Contains("GV") Or Factor_Dic.Value.ToString.Contains("KV") Or Factor_Dic.Value.ToString.Contains("GP")) Then
                           Buf = FHeaders_brushless
                       End If
                   End If
                   bsb = ItemBrush
               Case 1
                   If FMeasureList.Count > ACol Then
                       Buf = FMeasureList.Item(ACol)
                       '  ブラシレスで追加された列
                       If ACol = 4 AndAlso (Factor_Dic.Value.ToString.Contains("GV") Or Factor_Dic.Value.ToString.Contains("KV") Or Factor_Dic.Value.ToString.Contains("GP")) Then
                           Buf = FMeasure_brushless
                       End If
                       bsb = FillBrush
                   End If
               Case Else
                   bsb = FillBrush
                   ' With no motors there are no rows past 1, so this only guards the index below.
                   If FMotorList.Count = 0 Then
                       Buf = ""
                   Else
                       AMotor = FMotorList.Item(ARow - 2)
                       Select Case ACol
                           Case 0
                               Buf = AMotor.Model
                           Case 1
                               Form = CType(Me.Parent.Parent, TFrameChoiceMotor)
                               ' A brushless motor with a cable shows its second amplifier unless
                               ' that value is "-"; any other motor shows the first amplifier.
                               If AMotor.IsBrushless AndAlso AMotor.IsWithCable AndAlso AMotor.Amplifier2 <> "-" Then
                                   Buf = AMotor.Amplifier2
                               Else
                                   Buf = AMotor.Amplifier1
                               End If
                               ' For brushless the amplifier moves to column 2, so column 1 shows
                               ' the gear head.
                               If FormMain.intProductType = BRUSHLESS Then
                                   Buf = AMotor.GearHead
                               End If

                           Case 2
                               Buf = AMotor.Output
                               If FormMain.intProductType = BRUSHLESS Then
                                   Form = CType(Me.Parent.Parent, TFrameChoiceMotor)
                                   If AMotor.IsBrushless AndAlso AMotor.IsWithCable AndAlso AMotor.Amplifier2 <> "-" Then
                                       Buf = AMotor.Amplifier2
                                   Else
                                       Buf = AMotor.Amplifier1
                                   End If
                               End If
                           Case 3
                               ' Computed values such as the inertia ratio are shown only after
                               ' the motor has been judged; until then the cell stays blank.
                               If AMotor.Adjudication Then
                                   Dim form2 As Utility.TFormater.TSettingFormater
                                   form2 = Utility.TFormater.Output
                                   Buf = form2.FormatNarrow(AMotor.InertiaRatio)
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   Buf = AMotor.Output
                               End If

                           Case 4
                               ' 必要イナーシャ比判定
                               Buf = AMotor.InertiaAdjudicationStr()
                               ' For a judged brushless motor, column 4 shows "-" or the formatted
                               ' inertia ratio, depending on the Brushless list, MotorShaftID and
                               ' whether FunctionValue contains "KV".
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       If AMotor.Brushless.Count <> 0 AndAlso AMotor.Brushless IsNot Nothing AndAlso AMotor.MotorShaftID = 2 Then
                                           Buf = "-"
                                       ElseIf Not (AMotor.Brushless.Count = 0 OrElse AMotor.Brushless Is Nothing) Or AMotor.FunctionValue.IndexOf("KV") <> -1 Then
                                           Buf = "-"
                                       ElseIf AMotor.Brushless.Count <> 0 AndAlso AMotor.Brushless IsNot Nothing Then
                                           Dim form2 As Utility.TFormater.TSettingFormater
                                           form2 = Utility.TFormater.Output
                                           Buf = form2.FormatNarrow(AMotor.InertiaRatio)
                                       Else
                                           Dim form2 As Utility.TFormater.TSettingFormater
                                           form2 = Utility.TFormater.Output
                                           Buf = form2.FormatNarrow(AMotor.InertiaRatio)
                                       End If
                                   End If

                               End If


                           Case 5
                               ' 最高速度を弾くのではなくてイナーシャ定格で弾く
                               If AMotor.Adjudication Then
                                   Dim form2 As Utility.TFormater.TSettingFormater
                                   form2 = Utility.TFormater.Output
                                   Buf = form2.FormatNarrow(AMotor.MaxSpeedMax)
                               End If

                               ' For brushless, the inertia judgement moves from column 4 to
                               ' column 5.
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Buf = AMotor.InertiaAdjudicationStr()
                                   End If
                               End If

                           Case 6
                               Buf = AMotor.MaxSpeedAdjudicationStr()
                               ' For a judged brushless motor the cell holds two lines, the
                               ' minimum speed and then the maximum speed, joined by CRLF and
                               ' centred together.
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Dim w As Utility.TFormater.TSettingFormater
                                       w = Utility.TFormater.Output
                                       Buf = w.FormatNarrow(AMotor.MinSpeedMin)
                                       Buf += vbCrLf
                                       w = Utility.TFormater.Output
                                       Buf += w.FormatNarrow(AMotor.MaxSpeedMax)
                                   End If
                               End If

                           Case 7
                               ' 実効トルク弾く
                               If AMotor.Adjudication Then
                                   Dim form2 As Utility.TFormater.TSettingFormater
                                   form2 = Utility.TFormater.Output
                                   Buf = form2.FormatNarrow(AMotor.EffectiveTorquePercent)
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       ' For brushless, column 7 shows the minimum and maximum
                                       ' speed judgements on two lines.
                                       Buf = AMotor.MinSpeedAdjudicationStr
                                       Buf = Buf & vbCrLf & AMotor.MaxSpeedAdjudicationStr
                                   End If
                               End If

                           Case 8
                               ' トルク定格弾く
                               If AMotor.Adjudication Then
                                   Buf = AMotor.EffectiveTorqueAdjudicationStr()
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Dim form2 As Utility.TFormater.TSettingFormater
                                       form2 = Utility.TFormater.Output
                                       Buf = form2.FormatNarrow(AMotor.EffectiveTorquePercent)
                                   End If
                               End If

                           Case 9
                               ' 平均負荷率弾く
                               If AMotor.Adjudication Then
                                   Dim form2 As Utility.TFormater.TSettingFormater
                                   form2 = Utility.TFormater.Output
                                   Buf = form2.FormatNarrow(AMotor.RunningTorqueMaxPercent)
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Buf = AMotor.EffectiveTorqueAdjudicationStr()
                                   End If
                               End If

                           Case 10
                               ' 運転トルク
                               Buf = AMotor.RunningTorqueAdjudicationStr()
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Dim form2 As Utility.TFormater.TSettingFormater
                                       form2 = Utility.TFormater.Output
                                       Buf = form2.FormatNarrow(AMotor.RunningTorqueMaxPercent)
                                   End If
                               End If
                           Case 11
                               ' 最大トルク弾く
                               If AMotor.Adjudication Then
                                   Dim form2 As Utility.TFormater.TSettingFormater
                                   form2 = Utility.TFormater.Output
                                   Buf = form2.FormatNarrow(AMotor.MaxTorquePercent)
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   ' For brushless, column 11 shows the running torque judgement
                                   ' whether or not the motor has been judged yet.
                                   Buf = AMotor.RunningTorqueAdjudicationStr()
                               End If

                           Case 12
                               Buf = AMotor.MaxTorqueAdjudicationStr()
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Dim form2 As Utility.TFormater.TSettingFormater
                                       form2 = Utility.TFormater.Output
                                       Buf = form2.FormatNarrow(AMotor.MaxTorquePercent)
                                   End If
                               End If
                           Case 13
                               ' 回生抵抗負荷率
                               If AMotor.Adjudication Then
                                   ' A "-" rate is shown as the text loaded by Initialize; any
                                   ' other value is parsed as a number and reformatted with
                                   ' FormatNarrow.
                                   If AMotor.RegenerationResistanceLoadRate = "-" Then
                                       Buf = FRegenerationResistanceLoadRate
                                   Else
                                       Dim form_1 As Utility.TFormater.TSettingFormater
                                       Dim form_2 As Utility.TFormater.TSettingFormater
                                       form_1 = Utility.TFormater.Output
                                       form_2 = Utility.TFormater.Output
                                       Buf = form_1.FormatNarrow(form_2.StrToFloat(AMotor.RegenerationResistanceLoadRate))
                                   End If
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       Buf = AMotor.MaxTorqueAdjudicationStr()
                                   End If
                               End If

                           Case 14
                               If AMotor.Adjudication Then
                                   Buf = AMotor.AdjudicationResultStr()
                               End If
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       ' For brushless the regeneration rate moves to column 14
                                       ' and uses the same "-" rule as column 13.
                                       If AMotor.RegenerationResistanceLoadRate = "-" Then
                                           Buf = FRegenerationResistanceLoadRate
                                       Else
                                           Dim form_1 As Utility.TFormater.TSettingFormater
                                           Dim form_2 As Utility.TFormater.TSettingFormater
                                           form_1 = Utility.TFormater.Output
                                           form_2 = Utility.TFormater.Output
                                           Buf = form_1.FormatNarrow(form_2.StrToFloat(AMotor.RegenerationResistanceLoadRate))
                                       End If
                                   End If
                               End If

                           Case 15
                               ' ブラシレス時に使用
                               If FormMain.intProductType = BRUSHLESS Then
                                   If AMotor.Adjudication Then
                                       ' Column 15 exists only in the brushless layout and shows
                                       ' the overall judgement result there.
                                       Buf = AMotor.AdjudicationResultStr()
                                   End If
                               End If

                       End Select

                   End If
           End Select

           ' Background and text are drawn first. The default paint is then told to skip the
           ' background and the selection background (Mono paints the latter on its own) so they
           ' do not cover them, and Handled stops the grid from painting the cell again.
           eGridPaint.Graphics.FillRectangle(bsb, eGridPaint.CellBounds)
           SF.LineAlignment = StringAlignment.Center
           SF.Alignment = StringAlignment.Center
           ' Text too wide for the cell is cut off at a character boundary instead of running into
           ' the next cell.
           SF.Trimming = StringTrimming.Character
           eGridPaint.Graphics.DrawString(Buf, Me.DefaultCellStyle.Font, FG, eGridPaint.CellBounds, SF)
           PaintParts = eGridPaint.PaintParts And Not DataGridViewPaintParts.Background And Not DataGridViewPaintParts.SelectionBackground
           eGridPaint.Paint(eGridPaint.ClipBounds, PaintParts)
           eGridPaint.Handled = True
           ' These drawing objects are disposed after every cell because this method runs once for
           ' each cell painted.
           SF.Dispose()
           ItemBrush.Dispose()
           FillBrush.Dispose()
           If FG IsNot Brushes.White Then FG.Dispose()

       End Sub


       ' BRUSHTYPE追加
       Protected Sub DrawCellBtn(ByVal ACol As Long, ByVal ARow As Long, ByVal Down As Boolean, ByVal gridRectangle As Rectangle)

           If OSFeature.Feature.IsPresent(OSFeature.Themes) Then
               ' Windows版
               DrawCellBtnThemes(ACol, ARow, Down, gridRectangle)
           Else
               ' Windows98,NT版
               DrawCellBtnThemes(ACol, ARow, Down, gridRectangle)
           End If

       End Sub


	'***************************************************************************
	' Theme選択==Windows98,NT==の場合の陰影付きのボタンの描画						*
	' ARow     : Long	行インデックス												*
	' Down     : Boolean	ボタンが押された状態にあるかどうか							*
	' ACol     : Long	列インデックス												*
	'***************************************************************************
	Protected Sub DrawCellBtnClassic(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ButtonDown As Boolean, ByVal gridRectangle As Rectangle)
	End Sub

       '***************************************************************************
       ' Theme選択時のボタンの描画														*
       ' ARow     : Long	行インデックス												*
       ' Down     : Boolean	ボタンが押された状態にあるかどうか							*
       ' ACol     : Long	列インデックス												*
       '***************************************************************************
       Protected Sub DrawCellBtnThemes(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ButtonDown As Boolean, ByVal gridRectangle As Rectangle)

           Dim BclientBrush As SolidBrush
           Dim BphotoBrush As Brush
           Dim lpBrush As Brush
           Dim ButtonColor As Color
           Dim ButtonBrush As Brush
           Dim DefaultText As String


           ' ARow - 2 maps the grid row to the motor, whose model name is the button caption.
           DefaultText = FMotorList.Item(ARow - 2).Model

           ' The pushed look is used while MouseDown has armed the button on this row and no move
           ' or release has cancelled it.
           If ButtonDown Then
               ControlPaint.DrawButton(eGridPaint.Graphics, eGridPaint.CellBounds, ButtonState.Pushed)
           Else
               ControlPaint.DrawButton(eGridPaint.Graphics, eGridPaint.CellBounds, ButtonState.Normal)
           End If

           ButtonBrush = New SolidBrush(eGridPaint.CellStyle.ForeColor)

           Dim SF As New StringFormat
           BclientBrush = New SolidBrush(eGridPaint.CellStyle.BackColor)

           ButtonColor = Color.FromKnownColor(KnownColor.Control)
           BphotoBrush = New SolidBrush(ButtonColor)
           lpBrush = BphotoBrush

           SF.LineAlignment = StringAlignment.Center
           SF.Alignment = StringAlignment.Center
           SF.Trimming = StringTrimming.Character

           eGridPaint.Graphics.DrawString(DefaultText, Me.DefaultCellStyle.Font, ButtonBrush, eGridPaint.CellBounds, SF)
           ' Handled stops the grid's own painting from drawing over the button.
           eGridPaint.Handled = True


       End Sub


	''' <summary>
	''' Uses the grid's current cell rather than the event's cell and applies the same guards as
	''' SelectCell. For a value cell of a motor row it runs the stopping-accuracy callback and, for
	''' a motor not judged yet, the judgement callback. After a successful judgement it repaints so
	''' the new values show.
	''' </summary>
	Private Sub TMotorGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellClick

		Dim id As Integer
		Dim mxcid As Integer
		Dim m As TMotor
		Dim r As Boolean

           id = Me.CurrentCell.ColumnIndex
           mxcid = Me.CurrentCell.RowIndex

		' While a row is highlighted, clicks on value cells are ignored.
		If FHighlightRow <> -1 Then Exit Sub

		r = True
		If LoadingStatus Then Exit Sub

		' Column 0 and the two fixed rows are left out; button clicks go through MouseDown and
		' MouseUp instead.
		If id > 0 And mxcid > 1 Then

			m = FMotorList.Item(mxcid - 2)
			FCalcStoppingAccuracyFunction(m)
			' 新規計算時はここで判定する
			If FAdjudicateSelectCell And Not m.Adjudication Then

				If FAdjudicateMotor(m) Then
                       ' 複数回選定する場合を想定してRefreshをコール
                       Me.Refresh()

					If FormMain.DebugVisible And m.ID > 900000 Then
                           TFormDebug.AddMessage(m.GetPrintString())
                           TFormDebug.ShowWindow()
					End If
				End If

			End If
			r = True

		End If

	End Sub


       ' BRUSHTYPE追加
       Protected FBtnClick As Boolean
       ''' <summary>
       ''' True between an armed MouseDown and the release or cancel; DrawCell passes it to
       ''' DrawCellBtn for the armed row to show the button pushed in.
       ''' </summary>
       Protected FBtnDown As Boolean
       ''' <summary>
       ''' Grid row whose button is armed; only that row is drawn pushed in.
       ''' </summary>
       Protected FBtnRow As Integer
       ''' <summary>
       ''' Arms the column 0 button of the motor row under the pointer. With no highlight any motor
       ''' row may be armed; while a row is highlighted only that row may. HitTest gives -1 indexes
       ''' away from cells, so ARow &gt; 1 leaves those out.
       ''' </summary>
       Private Sub TMotorGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
           Dim info As DataGridView.HitTestInfo
           Dim ACol As Integer
           Dim ARow As Integer
           Dim r As Rectangle

           info = Me.HitTest(e.X, e.Y)
           ACol = info.ColumnIndex
           ARow = info.RowIndex
           ' マウスをクリックした座標付近のセルを取得する
           r = Me.GetCellDisplayRectangle(info.ColumnIndex, info.RowIndex, False)

           ' Tmotor.thaに記載の3行目と
           ' 行ハイライト中かどうか
           If (FHighlightRow = -1 And ACol = 0 And ARow > 1) Or (FHighlightRow <> -1 And ACol = 0 And FHighlightRow = ARow) Then
               FBtnClick = True
               FBtnDown = True
               FBtnRow = ARow
           End If


       End Sub


	' MouseMove時の処理(ハイライト)	
	'	D&Dでのドラッグをやっていないからここで弾く
	Private Sub TMotorGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

		' Cancels an armed button when the pointer leaves the column 0 motor rows or moves to
		' another motor row, so only a press and release on the same button counts.
		Dim Info As DataGridView.HitTestInfo
		Dim r As Rectangle
		Dim ACol As Integer
		Dim ARow As Integer

		Info = Me.HitTest(e.X, e.Y)

		r = Me.GetCellDisplayRectangle(Info.ColumnIndex, Info.RowIndex, False)

		ACol = Info.ColumnIndex
		ARow = Info.RowIndex

		If FBtnClick Then
			' Leaving column 0, or moving into the fixed rows, disarms the button and repaints so
			' it is drawn raised again.
			If ACol <> 0 Or ARow < 2 Then
				FBtnClick = False
				FBtnDown = False
                   Me.Refresh()
			Else
				If ACol = 0 And ARow > 1 Then
					If FBtnClick Then
						' Moving to another motor row's button disarms without a repaint;
						' FBtnClick is then False, so later moves change nothing.
						If FBtnRow <> ARow Then

							FBtnClick = False
							FBtnDown = False
						End If
						FBtnRow = ARow
					End If
				End If
			End If
		End If

	End Sub

       ''' <summary>
       ''' Completes a button click only if the press was armed and not cancelled. It clears the
       ''' button state, and when no row is highlighted, or the released row is the highlighted one,
       ''' selects column 1 of that row and passes its motor to the parent TFrameChoiceMotor. The
       ''' final repaint draws the button raised again.
       ''' </summary>
       Private Sub TMotorGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
           Dim Info As DataGridView.HitTestInfo
           Dim r As Rectangle
           Dim ACol As Integer, ARow As Integer

           Info = Me.HitTest(e.X, e.Y)
           ACol = Info.ColumnIndex
           ARow = Info.RowIndex

           ' マウスクリックした座標にあるセルの領域情報
           r = Me.GetCellDisplayRectangle(Info.ColumnIndex, Info.RowIndex, False)

           If ACol = 0 And ARow > 1 Then

               ' ボタンｸﾘｯｸ時
               If FBtnClick Then
                   ' ここでブルブル震えてるモータ名の行の@ボタンを白にする
                   FBtnClick = False
                   FBtnDown = False
                   FBtnRow = ARow
                   ' And binds tighter than Or, so this reads (highlight set And highlight = ARow)
                   ' Or no highlight.
                   If FHighlightRow <> -1 And FHighlightRow = ARow Or FHighlightRow = -1 Then
                       Dim m As TMotor
					m = FMotorList.Item(ARow - 2)

					' Judgement is kept off while column 1 and the clicked row are selected from
					' code.
					FAdjudicateSelectCell = False


                       ' 列モータ名を選択状態にする
                       Dim id As Integer, mxcid As Integer
					id = 1
					mxcid = ARow
                       Me.Columns(id).Selected = True
                       Me.Rows(mxcid).Selected = True

					FAdjudicateSelectCell = True

                       ' データシートボタン下げる
                       Dim Form As TFrameChoiceMotor
                       Form = CType(Me.Parent.Parent, TFrameChoiceMotor)
                       ' Hands the clicked motor to the parent frame, which must be a
                       ' TFrameChoiceMotor two levels up.
                       CType(Form, TFrameChoiceMotor).CallMotorGridMotorNameOnClick(m)

                   End If

                   Me.Refresh()
               End If

           End If

       End Sub

	Private Sub TMotorGrid_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
	End Sub

#Region " Debug Form "
       ''' <summary>
       ''' Each grid has its own debug form, which receives GetPrintString output when a judged
       ''' motor's ID is above 900000 and the main form's debug flag is on.
       ''' </summary>
       Private TFormDebug As New UnitFormDebug.TFormDebug
#End Region

	''' <summary>
	''' CellPainting always passes gdFixed, and the shown DrawCell does not use the state.
	''' </summary>
	Public Enum TGridDrawState
		gdSelected = 0
		gdFocused = 1
		gdFixed = 2
	End Enum

       ' BRUSHTYPE追加
       Private Const BRUSHLESS = 2
       ' グリッド描画用の矩形
       Public Structure TRect
           ''' <summary>
           ''' Pixel edges copied from a Rectangle, so Right and Bottom lie one past the last pixel.
           ''' </summary>
           Public Top As Integer
           Public Left As Integer
           Public Bottom As Integer
           Public Right As Integer
       End Structure
       ''' <summary>
       ''' Width of column 0 and of the row headers before Initialize sets the loaded widths.
       ''' </summary>
       Private DEFAULT_COL_WIDTH0 As Integer = 80

       ' brushless用追加
       Private FHeaders_brushless As String
       ''' <summary>
       ''' Column 4 heading and unit texts used instead of the normal ones when the selected motor
       ''' function contains "GV", "KV" or "GP"; Initialize sets them from "_2" keys.
       ''' </summary>
       Private FMeasure_brushless As String
   End Class
