' Shows the detailed selection result for one motor in a form with three read-only grids and two
' charts: the base specification, calculated values against limits with pass/fail strings, and an
' overall verdict with external resistor and stopping accuracy. Initialize loads the captions from
' the s_message table into a dictionary keyed by control name, fills the grids from the motor
' object and draws the torque pattern; the constructor runs FormCreate first, so the grids already
' exist by then. SetFrame links the calling main form, and the commit button hands the motor back
' to it through CommitMotor. Custom CellPainting handlers give header rows and first columns a
' gradient, and the verdict grid merges the four value cells of its second row into one span.
' Option Compare Text makes the = and <> string tests here ignore case, while Contains and IndexOf
' keep their own case-sensitive matching.
Option Compare Text

''' <summary>
''' Holds the MotorDetail reference that the verdict grid reads while painting, and nests the detail
''' form, the verdict grid and the RECT structure.
''' </summary>
Public Class FormMotorDetail
    ''' <summary>
    ''' Backing field of MotorDetail; the public FormMotorDetail field below is a separate field
    ''' that MotorDetail does not touch.
    ''' </summary>
    Private _FormMotorDetail As TFormMotorDetail
    Public FormMotorDetail As TFormMotorDetail

    ''' <summary>
    ''' Closes without setting CommitMotor, so the main form's committed motor stays as it was.
    ''' </summary>
    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The detail form's constructor points this at itself, so TGridMotorOpt can walk up from its
    ''' parent controls and get back the form that owns the verdict cell array.
    ''' </summary>
    Public Property MotorDetail As TFormMotorDetail
        Get
            Return _FormMotorDetail
        End Get
        Set(value As TFormMotorDetail)
            _FormMotorDetail = value
        End Set
    End Property

    Public Class TDrawGridHelper

    End Class

    ''' <summary>
    ''' Detail form for one selected motor. Call order: New builds the grids, Initialize fills them
    ''' and stores the query and motor used later by printing, and SetFrame attaches the main form
    ''' that the commit button writes to.
    ''' </summary>
    Public Class TFormMotorDetail
        Inherits Elvira.FormMotorDetail
        ''' <summary>
        ''' Motor shown by the form; set by Initialize after the captions load, passed to the print
        ''' dialog and handed to the main form on commit.
        ''' </summary>
        Private FMotor As TMotor
        Private FTopFrame As FormMain      '呼び出し元のフォーム
        ''' <summary>
        ''' Query kept from Initialize for the torque graph's measurement manager and for the print
        ''' dialog.
        ''' </summary>
        Private FQuery As TADOQuery
        ''' <summary>
        ''' Stored stopping accuracy, passed on to the print dialog.
        ''' </summary>
        Private FStoppingAccuracy As Double
        ''' <summary>
        ''' Only loaded for brushless motors; otherwise it remains Nothing, so a verdict cell
        ''' written from it shows nothing.
        ''' </summary>
        Private FDontUseOption As String    '「使用不可」文字列
        Private FDontUseOptionNG As String  'BRUSHLESS回生抵抗NG時の「使用不可」文字列
        Private FPositionRange As String    '位置決め範囲
        Private FGridMotorBaseCells As String()()
        Private FGridMotorCalcCells As String()()
        ''' <summary>
        ''' Six by three array allocated in the constructor and handed out through
        ''' getGridMotorOptCells; TGridMotorOpt fetches it on every paint.
        ''' </summary>
        Private FGridMotorOptCells As String(,)
        Private GridMotorBase As DataGridView
        Private GridMotorCalc As DataGridView
        ''' <summary>
        ''' Derived grid that paints the verdict itself, including the merged second row.
        ''' </summary>
        Private GridMotorOpt As TGridMotorOpt

        ''' <summary>
        ''' Value of MotorShaftID that selects the brushless-shaft captions and values in
        ''' Initialize.
        ''' </summary>
        Private Const BRUSHLESS = 2

        ''' <summary>
        ''' Range text passed to Initialize; it fills the second placeholder of the
        ''' stopping-accuracy line.
        ''' </summary>
        Public ReadOnly Property PositionRange As String
            Get
                Return FPositionRange
            End Get
        End Property

        Public Function getGridMotorOptCells() As String(,)
            Return FGridMotorOptCells
        End Function

        ''' <summary>
        ''' Sets a 12-pixel font and the chart axis fonts, registers itself as MotorDetail and
        ''' allocates the verdict cell array before FormCreate builds the grids, so the grids exist
        ''' before Initialize or any painting.
        ''' </summary>
        Public Sub New()
            '選定パソコンへのVisualStyle取り込みにより適用フォントサイズが異なるため、ここで設定
            Me.Font = New System.Drawing.Font(FormMain.Font.Name, 12, System.Drawing.GraphicsUnit.Pixel)

            '3189不具合対策 2011.04.29
            '軸タイトルのフォント設定
            Utility.TUserLanguage.SetChartFont(ChartSpeed)
            Utility.TUserLanguage.SetChartFont(ChartTorque)

            ' Must be set before the verdict grid paints, because TGridMotorOpt reads this
            ' reference to reach the cell array.
            MotorDetail = Me

            ' Upper bounds 5 and 2 give 6 rows by 3 columns.
            FGridMotorOptCells = New String(5, 2) {}

            FormCreate(Me)
        End Sub

        Private Sub TFormMotorDetail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
            ' Opens the form at the main form's top-left corner.
            Me.Location = New Point(FormMain.Location.X, FormMain.Location.Y)
        End Sub

        ''' <summary>
        ''' Builds the three grids in code and attaches them to their panels. The row and column
        ''' counts set here are the ones Initialize loops over when it looks up caption keys, so
        ''' changing a count changes which message keys must exist.
        ''' </summary>
        Public Sub FormCreate(Sender As Object)
            GridMotorBase = New DataGridView()
            GridMotorBase.Name = "GridMotorBase"
            GridMotorBase.Parent = PanelMotorBase
            GridMotorBase.ColumnCount = 2
            ' Row 0 holds the heading and rows 1 to 15 the captions; Initialize writes values into
            ' rows 1 to 14 only.
            GridMotorBase.RowCount = 16

            If FormMain.intProductType = 2 Then '3189
                GridMotorBase.RowCount = 16
            End If

            ' Custom painter puts a gradient on row 0 and column 0 and then lets the grid draw
            ' borders and text on top.
            AddHandler GridMotorBase.CellPainting, AddressOf GridMotorBaseDrawCell
            GridMotorBase.Parent = PanelMotorBase
            GridMotorBase.Dock = DockStyle.Fill
            GridMotorBase.AutoSize = False
            GridMotorBase.RowHeadersVisible = False
            GridMotorBase.ColumnHeadersVisible = False
            GridMotorBase.AllowUserToResizeColumns = False
            GridMotorBase.AllowUserToResizeRows = False
            GridMotorBase.AllowUserToAddRows = False
            GridMotorBase.BackgroundColor = Color.White
            GridMotorBase.ScrollBars = ScrollBars.None
            GridMotorBase.ReadOnly = True
            GridMotorBase.RowTemplate.Height = 21
            GridMotorBase.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Transparent selection colour with black text means a selected cell paints no
            ' highlight over the custom background.
            GridMotorBase.DefaultCellStyle.SelectionBackColor = Color.Transparent
            GridMotorBase.DefaultCellStyle.SelectionForeColor = Color.Black

            GridMotorBase.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            GridMotorCalc = New DataGridView()
            GridMotorCalc.Name = "GridMotorCalc"
            GridMotorCalc.Parent = PanelMotorCalc
            ' Columns alternate caption and value as Initialize fills them: 1 motor limit, 3
            ' warning limit, 5 calculated value, 7 ratio, 9 verdict.
            GridMotorCalc.ColumnCount = 10
            ' No new-row: Mono shows no values in it, so its last row (regeneration) stayed blank.
            GridMotorCalc.AllowUserToAddRows = False
            ' Row 0 is the heading and rows 1 to 7 hold one check each.
            GridMotorCalc.RowCount = 8
            ' Shares the base grid's painter, so its row 0 and column 0 also get the gradient.
            AddHandler GridMotorCalc.CellPainting, AddressOf GridMotorBaseDrawCell
            GridMotorCalc.Width = PanelMotorCalc.Width
            GridMotorCalc.Height = PanelMotorCalc.Height
            GridMotorCalc.RowHeadersVisible = False
            GridMotorCalc.ColumnHeadersVisible = False
            GridMotorCalc.AllowUserToResizeColumns = True
            GridMotorCalc.AllowUserToResizeRows = False
            GridMotorCalc.BackgroundColor = Color.White
            GridMotorCalc.ScrollBars = ScrollBars.None
            GridMotorCalc.ReadOnly = True
            GridMotorCalc.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            GridMotorCalc.DefaultCellStyle.SelectionBackColor = Color.Transparent
            GridMotorCalc.DefaultCellStyle.SelectionForeColor = Color.Black
            GridMotorCalc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            GridMotorCalc.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            GridMotorCalc.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            GridMotorCalc.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            ' For brushless motors row 2 can hold two lines (minimum and maximum joined by a line
            ' break), so it wraps, and AllCells row sizing grows it to fit.
            GridMotorCalc.Rows(2).DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' The derived grid paints through its own CellPainting handler, so no handler is added
            ' here.
            GridMotorOpt = New TGridMotorOpt()
            GridMotorOpt.Name = "GridMotorOpt"
            GridMotorOpt.Parent = PanelMotorOpt
            GridMotorOpt.ColumnCount = 5
            GridMotorOpt.AllowUserToAddRows = False
            ' Row 0 carries the verdict and resistor values, row 1 the stopping accuracy line
            ' drawn across columns 1 to 4.
            GridMotorOpt.RowCount = 2
            GridMotorOpt.Width = PanelMotorCalc.Width
            GridMotorOpt.RowHeadersVisible = False
            GridMotorOpt.ColumnHeadersVisible = False
            GridMotorOpt.AllowUserToResizeColumns = False
            GridMotorOpt.AllowUserToResizeRows = False
            GridMotorOpt.BackgroundColor = Color.White
            GridMotorOpt.ScrollBars = ScrollBars.None
            GridMotorOpt.ReadOnly = True
            GridMotorOpt.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            GridMotorOpt.DefaultCellStyle.SelectionBackColor = Color.Transparent
            GridMotorOpt.DefaultCellStyle.SelectionForeColor = Color.Black

            'フォント設定
            Dim fName As String = Utility.TUserLanguage.FontName  'フォント名
            ' The language font replaces the 12-pixel font set in the constructor; FontCharset is
            ' passed as the GDI charset byte.
            Me.Font = New Font(fName, CType(Utility.TUserLanguage.FontSize, Single), FontStyle.Regular, GraphicsUnit.Point, CType(Utility.TUserLanguage.FontCharset, Byte))
            GridMotorCalc.Font = New Font(fName, CType(Utility.TUserLanguage.FontSize, Single), FontStyle.Regular, GraphicsUnit.Point, CType(Utility.TUserLanguage.FontCharset, Byte))
            GridMotorOpt.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            MemoComment.Font = New Font(fName, CType(Utility.TUserLanguage.FontSize, Single), FontStyle.Regular, GraphicsUnit.Point, CType(Utility.TUserLanguage.FontCharset, Byte))

        End Sub

        ''' <summary>
        ''' Fills the form for one motor in a fixed order: captions from s_message first, then
        ''' FMotor is stored, the torque graph drawn and the grids filled with values that overwrite
        ''' or prefix the captions. The dictionary indexer throws KeyNotFoundException for any
        ''' required key that is missing from s_message or stored with a null value; the Finally
        ''' only clears the dictionary, so that exception leaves Initialize with the form partly
        ''' filled.
        ''' </summary>
        Public Sub Initialize(Query As TADOQuery, _
                              Motor As TMotor, _
                              StoppingAccuracy As Double, _
                              Shaft As String, _
                              GearType As String, _
                              PositionRange As String)
            Dim Col As Integer
            Dim Row As Integer
            Dim KeyName As String
            Dim LoadList As List(Of Object)
            Dim ConvertValue As String
            Dim LCtrlValue As New Dictionary(Of String, String)
            Dim iRet As Integer

            Dim fmt As Utility.TFormater.TSettingFormater

            ' Must be set before SetTorqueGraph runs below, which builds its measurement manager
            ' from FQuery.
            FQuery = Query
            FPositionRange = PositionRange

            Try
                Query.DatasetClear()
                Query.SQLClear()
                ' OLE DB placeholders are positional, so the name given to the parameter below is
                ' only a label.
                Query.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
                Query.SetAdapter()
                Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_motor_detail"
                Query.Open()

                ' Rows arrive in msg_cd order, so when two rows share a msg_control the later one
                ' wins; rows with a null msg_value are skipped and their keys stay absent.
                For iRet = 0 To Query.DataTable.Rows.Count - 1
                    If IsDBNull(Query.DataTable.Rows(iRet).Item("msg_value")) = False Then
                        LCtrlValue(Query.DataTable.Rows(iRet).Item("msg_control")) = Query.DataTable.Rows(iRet).Item("msg_value")
                    End If
                Next
                Query.DatasetClear()

                'フォームキャプション設定
                Text = LCtrlValue("FormTitle")

                'ボタン名
                BtnPrint.Text = LCtrlValue("BtnPrint")
                BtnCommit.Text = LCtrlValue("BtnCommit")
                BtnClose.Text = LCtrlValue("BtnClose")

                'チャートのタイトル名
                ChartSpeed.Titles(0).Text = LCtrlValue("ChartSpeed.Title")
                ChartTorque.Titles(0).Text = LCtrlValue("ChartTorque.Title")

                'Y軸のタイトル名
                ChartTorque.ChartAreas(0).AxisY.Title = LCtrlValue("ChartTorque.LeftAxis")

                'シグモイドカーブの値を取得
                fmt = Utility.TFormater.Output
                ' The sigmoid curve text comes from TorqueValue settings rather than from the
                ' Motor argument.
                ConvertValue = fmt.Format(TorqueValue.GetUseSigmoidalCurve.Modulus)
                StaticTextSigmoidalCurve.Text = LCtrlValue("LabelSigmoidalCurve") & TorqueValue.GetUseSigmoidalCurve.MotorCaption & LCtrlValue("LabelSigmoidalCurveValue") & ConvertValue

                'GroupBox用の表示文字の設定
                LabelMotorSpecific.Text = LCtrlValue("LabelMotorSpecific")
                LabelMotorCalc.Text = LCtrlValue("LabelMotorCalc")
                LabelAttention.Text = LCtrlValue("LabelAttention")
                LabelDrivePattern.Text = LCtrlValue("LabelDrivePattern")

                MemoComment.Text = LCtrlValue("MemoComment")
                'MemoCommentBrushless
                If Motor.IsBrushless Then
                    MemoComment.Text = LCtrlValue("MemoCommentBrushless")

                    FDontUseOption = LCtrlValue("GridMotorOpt[1,4](5)")
                    FDontUseOptionNG = LCtrlValue("GridMotorOpt[1,4](5)_Brushless")

                End If

                '基本データ(GridMotorBase[col,row]に対応）
                For Row = 1 To GridMotorBase.RowCount - 1 '最初の行(0行)はColNameが入っているため除外
                    ' Example: Row 3 gives the key "GridMotorBase[0,3]"; the integer converts to
                    ' text inside Replace.
                    KeyName = "GridMotorBase[0,%d]".Replace("%d", Row)
                    GridMotorBase(0, Row).Value = LCtrlValue(KeyName)
                Next
                ' For JN2 or JL10 series the caption of row 13 is swapped for a series-specific
                ' one; Contains stays case-sensitive despite Option Compare Text.
                If Motor.SeriesValue.Contains("JN2") Or Motor.SeriesValue.Contains("JL10") Then
                    GridMotorBase(0, 13).Value = LCtrlValue("GridMotorBase[0,13]JN2_JL10")
                End If
                '値
                For Row = 0 To 0 '1列ColNameでないため除外
                    KeyName = "GridMotorBase[1,%d]".Replace("%d", Row)
                    GridMotorBase(1, Row).Value = LCtrlValue(KeyName)
                Next
                'セルの幅を設定
                For Col = 0 To GridMotorBase.ColumnCount - 1
                    KeyName = "GridMotorBaseColWidth[%d]".Replace("%d", Col)
                    ' The caption text converts implicitly to the Integer width, so a non-numeric
                    ' entry throws InvalidCastException.
                    GridMotorBase.Columns(Col).Width = LCtrlValue(KeyName)
                Next

                '計算データ(GridMotorCalc[col,row]に対応）
                'Colname.
                For Row = 0 To GridMotorCalc.RowCount - 1
                    ' Each cell starts empty, so String.Format just yields the chosen caption. For
                    ' GV, KV or GP function codes a key with the suffix _brushless wins; with GV
                    ' or KV and MotorShaftID equal to BRUSHLESS a _brushless2 key then replaces
                    ' it; otherwise the plain key is used, or nothing. Example: FunctionValue
                    ' containing KV, MotorShaftID 2 and both suffixed keys present gives the
                    ' _brushless2 text.
                    For Col = 0 To GridMotorCalc.ColumnCount - 1
                        KeyName = String.Format("GridMotorCalc[{0},{1}]", Col, Row)
                        If ((Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Or (Motor.FunctionValue.IndexOf("GP") <> -1)) AndAlso LCtrlValue.ContainsKey(KeyName & "_brushless") Then
                            GridMotorCalc(Col, Row).Value = String.Format("{0}{1}", GridMotorCalc(Col, Row).Value, LCtrlValue(KeyName & "_brushless"))
                            If (Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Then
                                If LCtrlValue.ContainsKey(KeyName & "_brushless2") Then
                                    If Motor.MotorShaftID = BRUSHLESS Then
                                        GridMotorCalc(Col, Row).Value = LCtrlValue(KeyName & "_brushless2")
                                    End If
                                End If
                            End If
                        ElseIf LCtrlValue.ContainsKey(KeyName) Then
                            GridMotorCalc(Col, Row).Value = String.Format("{0}{1}", GridMotorCalc(Col, Row).Value, LCtrlValue(KeyName))
                        Else
                            ' Missing keys are tolerated in this grid, unlike the caption loops of
                            ' the other grids.
                            GridMotorCalc(Col, Row).Value = String.Format("{0}{1}", GridMotorCalc(Col, Row).Value, "")
                        End If
                    Next
                Next

                ''セルの幅を設定
                For Col = 0 To GridMotorCalc.ColumnCount - 1
                    KeyName = "GridMotorCalcColWidth[%d]".Replace("%d", Col)
                    GridMotorCalc.Columns(Col).Width = LCtrlValue(KeyName)
                Next

                '総合判定(GridMotorOpt[col,row]に対応）
                'Colname.
                For Row = 0 To GridMotorOpt.RowCount - 1
                    KeyName = "GridMotorOpt[0,%d]".Replace("%d", Row)
                    GridMotorOpt(0, Row).Value = LCtrlValue(KeyName)
                Next
                'Value.
                For Col = 1 To GridMotorOpt.ColumnCount - 1
                    KeyName = "GridMotorOpt[%d,0]".Replace("%d", Col)
                    If LCtrlValue.ContainsKey(KeyName) Then
                        GridMotorOpt(Col, 0).Value = LCtrlValue(KeyName)
                    Else
                        GridMotorOpt(Col, 0).Value = ""
                    End If
                Next

                ''セルの幅を設定
                For Col = 0 To GridMotorOpt.ColumnCount - 1
                    KeyName = "GridMotorOptColWidth[%d]".Replace("%d", Col)
                    GridMotorOpt.Columns(Col).Width = LCtrlValue(KeyName)
                Next

            Finally
                ' Runs even when a lookup throws, but does not catch, so the exception still
                ' reaches the caller.
                LCtrlValue.Clear()
            End Try

            ' Stored only after the captions load, so if that part throws, FMotor keeps its
            ' earlier value.
            FMotor = Motor

            'グリッドの描画（スピードパターングラフ）
            UnitChartDraw.DrawSpeedGrid(ChartSpeed)

            'トルクパターン
            LoadList = FMotor.TorqueList.List
            SetTorqueGraph(LoadList)
            LoadList.Clear()

            '詳細仕様データの出力
            GridMotorBase(1, 1).Value = FMotor.Model
            If FormMain.intProductType = 2 Then '3189
                GridMotorBase(1, 2).Value = FMotor.GearHead
                GridMotorBase(1, 3).Value = FMotor.Amplifier1
                ' Motors with a cable show the second amplifier in place of the first.
                If Motor.IsWithCable Then
                    GridMotorBase(1, 3).Value = FMotor.Amplifier2
                End If
                GridMotorBase(1, 4).Value = FMotor.Output
                GridMotorBase(1, 5).Value = FMotor.Phase
                GridMotorBase(1, 6).Value = FMotor.Supply
                GridMotorBase(1, 7).Value = FMotor.Encoder
                GridMotorBase(1, 8).Value = FMotor.Brake
                GridMotorBase(1, 9).Value = FMotor.Gear
                ' Both an empty ratio and "-" display as "-".
                If FMotor.ReducingRatio = "" Or FMotor.ReducingRatio = "-" Then
                    GridMotorBase(1, 10).Value = "-"
                Else
                    GridMotorBase(1, 10).Value = FMotor.ReducingRatio
                End If
                GridMotorBase(1, 11).Value = FMotor.Backlash
                GridMotorBase(1, 12).Value = FMotor.OilSeal
                GridMotorBase(1, 13).Value = Shaft
                If GearType = "" Then
                    GridMotorBase(1, 14).Value = "-"
                Else
                    GridMotorBase(1, 14).Value = GearType
                End If

                '「シグモイドカーブの公称速度」は対象外とする。
                StaticTextSigmoidalCurve.Visible = False

            Else
                GridMotorBase(1, 2).Value = FMotor.GearHead
                GridMotorBase(1, 2).Value = FMotor.Amplifier1
                GridMotorBase(1, 3).Value = FMotor.Output
                GridMotorBase(1, 4).Value = FMotor.Phase
                GridMotorBase(1, 5).Value = FMotor.Supply
                GridMotorBase(1, 6).Value = FMotor.Encoder
                GridMotorBase(1, 7).Value = FMotor.Brake
                GridMotorBase(1, 8).Value = FMotor.Gear
                If FMotor.ReducingRatio = "" Or FMotor.ReducingRatio = "-" Then '2013.06.11
                    GridMotorBase(1, 9).Value = "-"
                Else
                    GridMotorBase(1, 9).Value = FMotor.ReducingRatio
                End If
                GridMotorBase(1, 10).Value = FMotor.Backlash
                GridMotorBase(1, 11).Value = FMotor.OilSeal

                GridMotorBase(1, 12).Value = Shaft
                '2010.09.22　軸仕様の押し込み処理
                Motor.MotorShaft = GridMotorBase(1, 12).Value
                GridMotorBase(1, 13).Value = FMotor.InterfaceValue

                If GearType = "" Then
                    GridMotorBase(1, 14).Value = "-"
                Else
                    GridMotorBase(1, 14).Value = GearType
                End If
                ' The gear type stored in Motor is the displayed value, so an empty gear type is
                ' stored as "-"; the type-2 branch leaves Motor's gear type unchanged.
                Motor.GearType = GridMotorBase(1, 14).Value
            End If

            '表示域の計算データを出力

            '計算データ(GridMotorCalc[col,row]に対応）
            GridMotorCalc(1, 1).Value = fmt.Format(FMotor.RotorInertia)
            If (Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Or (Motor.FunctionValue.IndexOf("GP") <> -1) Then
                GridMotorCalc(1, 1).Value = fmt.Format(FMotor.AllowableMomentMotor)
                If FMotor.AllowableMomentMotor = 0.0 Then
                    GridMotorCalc(1, 1).Value = "-"
                End If
            End If

            GridMotorCalc(1, 2).Value = fmt.Format(FMotor.RatedSpeed)

            If Motor.IsBrushless Then
                ' Brushless motors show minimum and maximum speed on two lines in one cell, which
                ' the wrap mode set on row 2 makes visible.
                GridMotorCalc(1, 2).Value = fmt.Format(FMotor.MinSpeed) & vbCrLf & fmt.Format(FMotor.RatedSpeed)
            End If

            GridMotorCalc(1, 3).Value = fmt.Format(FMotor.RatedTorque)

            ' For brushless motors with GearShaftID 1 or a brushless shaft, rows 3 and 4 show the
            ' permissible shaft torque in place of the rated torque.
            If Motor.IsBrushless = True AndAlso (Motor.GearShaftID = 1 Or Motor.MotorShaftID = BRUSHLESS) Then
                GridMotorCalc(1, 3).Value = fmt.Format(FMotor.PermissibleShaftTorque)
            End If
            GridMotorCalc(1, 4).Value = fmt.Format(FMotor.RatedTorque)
            If Motor.IsBrushless = True AndAlso (Motor.GearShaftID = 1 Or Motor.MotorShaftID = BRUSHLESS) Then
                GridMotorCalc(1, 4).Value = fmt.Format(FMotor.PermissibleShaftTorque)
            End If
            GridMotorCalc(1, 5).Value = fmt.Format(FMotor.MaxTorque)
            ' Row 6 falls back in steps: rated torque, then stall torque if positive, then for
            ' brushless motors the Brushless entry t1 with a brushless shaft, otherwise t13.
            GridMotorCalc(1, 6).Value = fmt.Format(FMotor.RatedTorque)
            If FMotor.StallTorque > 0.0 Then
                GridMotorCalc(1, 6).Value = fmt.Format(FMotor.StallTorque)
            End If
            If Motor.IsBrushless = True Then
                If Motor.MotorShaftID = BRUSHLESS Then
                    GridMotorCalc(1, 6).Value = fmt.Format(Motor.Brushless("t1"))
                Else
                    GridMotorCalc(1, 6).Value = fmt.Format(Motor.Brushless("t13"))
                End If
            End If
            GridMotorCalc(1, 7).Value = fmt.Format(FMotor.AllowableDischarge)

            '警告データ(GridMotorCalc[col,row]に対応）
            If FMotor.WarningInertia <> 0.0 Then
                GridMotorCalc(3, 1).Value = fmt.Format(FMotor.WarningInertia)
            End If
            GridMotorCalc(3, 2).Value = fmt.Format(FMotor.RatedSpeed)

            If Motor.IsBrushless Then
                GridMotorCalc(3, 2).Value = FMotor.MinSpeed & vbCrLf & FMotor.RatedSpeed
            End If

            ' Warning limits are stored as fractions and shown as percentages: 0.8 displays as 80.
            GridMotorCalc(3, 3).Value = fmt.Format(FMotor.WarningTorqueDef * 100)
            GridMotorCalc(3, 4).Value = fmt.Format(FMotor.WarningTorqueLow * 100)
            GridMotorCalc(3, 5).Value = fmt.Format(FMotor.WarningTorqueHigh * 100)
            GridMotorCalc(3, 6).Value = fmt.Format(FMotor.WarningTorqueLow * 100)
            GridMotorCalc(3, 7).Value = fmt.Format(FMotor.WarningAllowableDischargeDetail * 100)

            ''詳細比率
            GridMotorCalc(5, 1).Value = fmt.Format(FMotor.JL)
            GridMotorCalc(5, 2).Value = fmt.Format(FMotor.MaxSpeedMax)

            If Motor.IsBrushless Then
                GridMotorCalc(5, 2).Value = fmt.Format(FMotor.MinSpeedMin) & vbCrLf & fmt.Format(FMotor.MaxSpeedMax)
            End If

            GridMotorCalc(5, 3).Value = fmt.Format(FMotor.EffectiveTorque)
            GridMotorCalc(5, 4).Value = fmt.Format(FMotor.RunningTorqueMax)
            GridMotorCalc(5, 5).Value = fmt.Format(FMotor.NecessityMaxTorque)
            GridMotorCalc(5, 6).Value = fmt.Format(FMotor.EpigeneTorqueMax)
            GridMotorCalc(5, 7).Value = fmt.Format(FMotor.AllowableDischargeMax)
            GridMotorCalc(7, 1).Value = fmt.Format(FMotor.InertiaRatio)
            ' For GV or KV codes with a brushless shaft, or any KV code, the inertia ratio shows
            ' "-" and the motor's InertiaRatio is reset to zero, so later readers of FMotor, such
            ' as printing, see zero.
            If (Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Then
                If Motor.MotorShaftID = BRUSHLESS Or (Motor.FunctionValue.IndexOf("KV") <> -1) Then
                    GridMotorCalc(7, 1).Value = "-"
                    FMotor.InertiaRatio = 0.0 'Modify by 2015.8.4
                End If
            End If
            ' Percent of rated speed used: a maximum of 2700 against a rated 3000 shows 90.
            GridMotorCalc(7, 2).Value = fmt.Format(FMotor.MaxSpeedMax / FMotor.RatedSpeed * 100)

            If Motor.IsBrushless Then
                ' The brushless first line relates the lowest speed reached to the minimum speed
                ' in the same way.
                GridMotorCalc(7, 2).Value = fmt.Format(FMotor.MinSpeedMin / FMotor.MinSpeed * 100) & vbCrLf & fmt.Format(FMotor.MaxSpeedMax / FMotor.RatedSpeed * 100)
            End If

            GridMotorCalc(7, 3).Value = fmt.Format(FMotor.EffectiveTorquePercent)
            GridMotorCalc(7, 4).Value = fmt.Format(FMotor.RunningTorqueMaxPercent)
            GridMotorCalc(7, 5).Value = fmt.Format(FMotor.MaxTorquePercent)
            GridMotorCalc(7, 6).Value = fmt.Format(FMotor.EpigeneTorqueMaxPercent)
            ' The load rate is a string; "-" leaves the cell with its caption from the loop, any
            ' other text is parsed and reformatted.
            If (FMotor.RegenerationResistanceLoadRate <> "-") Then
                GridMotorCalc(7, 7).Value = fmt.Format(fmt.StrToFloat(FMotor.RegenerationResistanceLoadRate)) 'Modify by 2015.8.7
            End If

            'Branch Modify 2014.10.17
            ''判定
            GridMotorCalc(9, 1).Value = FMotor.InertiaAdjudicationStr '慣性モーメント比
            GridMotorCalc(9, 2).Value = FMotor.MaxSpeedAdjudicationStr '最高回転速度
            If Motor.IsBrushless Then
                GridMotorCalc(9, 2).Value = FMotor.MinSpeedAdjudicationStr & vbCrLf & FMotor.MaxSpeedAdjudicationStr
            End If
            GridMotorCalc(9, 3).Value = FMotor.EffectiveTorqueAdjudicationStr '実効トルク
            GridMotorCalc(9, 4).Value = FMotor.RunningTorqueAdjudicationStr '常用最大トルク
            GridMotorCalc(9, 5).Value = FMotor.MaxTorqueAdjudicationStr '最大トルク
            GridMotorCalc(9, 6).Value = FMotor.EpigeneTorqueAdjudicationStr '瞬時最大トルク
            ' The regeneration verdict is shown only for brushless motors whose
            ' AllowableDischargeMax is at least 8.0; otherwise the cell keeps its caption.
            If Motor.IsBrushless AndAlso FMotor.AllowableDischargeMax >= 8.0 Then
                GridMotorCalc(9, 7).Value = FMotor.RegenerativeResistorNGResultStr
            End If
            ' End Modify 2014.10.17

            '総合判定
            GridMotorOpt(1, 0).Value = FMotor.AdjudicationResultStr

            '表示コード毎に文字列を設定
            Select Case FMotor.AdjudicationResult
                Case 3
                    GridMotorOpt(2, 0).Value = ""
                    GridMotorOpt(3, 0).Value = ""
                    GridMotorOpt(4, 0).Value = ""
                Case 4
                    GridMotorOpt(2, 0).Value = "-"
                    GridMotorOpt(3, 0).Value = "-"
                    GridMotorOpt(4, 0).Value = "-"
                Case 5
                    ' Math.Round without digits rounds to a whole number with halves going to
                    ' even, so 47.6 shows as 48 followed by the caption.
                    GridMotorOpt(2, 0).Value = Math.Round(FMotor.ExternalResistor) & GridMotorOpt(2, 0).Value
                    If Motor.IsBrushless AndAlso FMotor.AllowableDischargeMax >= 8.0 Then
                        GridMotorOpt(3, 0).Value = "10" & GridMotorOpt(3, 0).Value
                        GridMotorOpt(4, 0).Value = FDontUseOptionNG
                    Else
                        ' Example: AllowableDischargeMax 1.234 times 3 is 3.702, shown as 3.7
                        ' ahead of the caption.
                        GridMotorOpt(3, 0).Value = Math.Round(FMotor.AllowableDischargeMax * 3, 1) & GridMotorOpt(3, 0).Value '2014.04.22
                        GridMotorOpt(4, 0).Value = FDontUseOption
                    End If
                    ' For brushless motors this overrides everything set just above in case 5, so
                    ' only the dashes and FDontUseOptionNG appear.
                    If Motor.IsBrushless Then
                        GridMotorOpt(1, 0).Value = "-"
                        GridMotorOpt(2, 0).Value = "-"
                        GridMotorOpt(3, 0).Value = "-"
                        GridMotorOpt(4, 0).Value = FDontUseOptionNG
                    End If
                Case 6
                    GridMotorOpt(2, 0).Value = Math.Round(FMotor.ExternalResistor) & GridMotorOpt(2, 0).Value
                    If Motor.IsBrushless AndAlso FMotor.AllowableDischargeMax >= 8.0 Then
                        GridMotorOpt(3, 0).Value = "10" & GridMotorOpt(3, 0).Value
                    Else
                        GridMotorOpt(3, 0).Value = Math.Round(FMotor.ExternalResistorCapacity) & GridMotorOpt(3, 0).Value
                    End If
                    GridMotorOpt(4, 0).Value = FMotor.PureExternalResistor
            End Select



            '停止精度
            FStoppingAccuracy = StoppingAccuracy
            Dim strStoppingAccuracy As String
            Dim strStoppingAccuracyFormat As String
            strStoppingAccuracy = fmt.Format(StoppingAccuracy)
            ' The stored format uses %s placeholders, converted below for String.Format.
            strStoppingAccuracyFormat = CalcDischarge.TCalcCarryValue.Get_.GetStoppingAccuracyFormat(Query)
            ' Each Replace swaps only the first remaining %s (start 1, count 1), so "%s / %s"
            ' becomes "{0} / {1}"; any literal brace in the stored text would make String.Format
            ' throw FormatException.
            strStoppingAccuracyFormat = Replace(strStoppingAccuracyFormat, "%s", "{0}", 1, 1)
            strStoppingAccuracyFormat = Replace(strStoppingAccuracyFormat, "%s", "{1}", 1, 1)
            GridMotorOpt(1, 1).Value = String.Format(strStoppingAccuracyFormat, strStoppingAccuracy, FPositionRange)
            ' GV and KV function codes show "-" instead of a stopping accuracy.
            If (Motor.FunctionValue.IndexOf("GV") <> -1) Or (Motor.FunctionValue.IndexOf("KV") <> -1) Then
                GridMotorOpt(1, 1).Value = "-"
            End If

            If Motor.ID > 900000 Then
                BtnCommit.Enabled = False 'ファイルインポートで審査依頼された選定データ選択時は「登録」ボタンを無効化 2014.12.26
            End If

        End Sub

        '============================================
        '２次元配列グリッドのセルに背景色を適用する（グラデーション風）
        '============================================
        Private Sub DrawGradition(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
            Dim st As String = ""
            Dim foreBrush As Brush = New SolidBrush(e.CellStyle.ForeColor)
            Dim sf As StringFormat = New StringFormat()
            Dim bEnabledBorder As Boolean = False
            Dim bIsMarge As Boolean = False

            Dim startColor As Color = Color.WhiteSmoke
            Dim endColor As Color = Color.LightGray
            Dim brushG As Drawing2D.LinearGradientBrush
            brushG = New Drawing2D.LinearGradientBrush(e.CellBounds, startColor, endColor _
                   , Drawing2D.LinearGradientMode.Vertical)
            Dim brushC As SolidBrush = New SolidBrush(e.CellStyle.BackColor)
            Dim cellBackBrush As Brush = brushC

            '先頭列(0行目)はグラデーションカラー
            If (e.ColumnIndex = 0) Then
                cellBackBrush = brushG
                '先頭行(0列目)もグラデーションカラー ただし制約画面は除外
            ElseIf (e.RowIndex = 0) AndAlso (sender.Name <> "GridMotorOpt") Then
                cellBackBrush = brushG
            End If
            '背景色描画
            e.Graphics.FillRectangle(cellBackBrush, e.CellBounds)

            '文字描画
            e.Graphics.DrawString(st, e.CellStyle.Font, _
           foreBrush, e.CellBounds, sf)

            'Paintイベント中のそれ以外の部分を描画
            Dim PaintParts As DataGridViewPaintParts
            ' Background and Focus are removed from the parts, so the default painting keeps the
            ' filled gradient and draws no focus rectangle.
            PaintParts = e.PaintParts And Not DataGridViewPaintParts.Background And _
                         Not DataGridViewPaintParts.Focus

            '通常の描画処理（罫線・境界等）を済ます
            e.Paint(e.ClipBounds, PaintParts)

            ' Marks the cell as painted so the grid skips its default painting.
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Must run before the commit button is used, because BtnCommit_Click writes to FTopFrame;
        ''' TopFrame must be a FormMain, or the implicit conversion into FTopFrame throws
        ''' InvalidCastException.
        ''' </summary>
        Public Sub SetFrame(TopFrame As Form)
            '上位のフレームをセット
            FTopFrame = TopFrame

            ' Once a motor has been committed, detail forms linked afterwards cannot commit
            ' another.
            If FTopFrame.CommitMotor IsNot Nothing Then
                'チェックが一度はずされてまたチェックがいれられた場合、最初からチェックされていた分を外す
                '不用な処理ではあるが将来チェックされていたものが外された場合に、
                'ボタンをdisableにするために取り入れた
                BtnCommit.Enabled = False
            End If

        End Sub

        ''' <summary>
        ''' Draws the torque pattern as a step chart: x accumulates each entry's converted time and
        ''' y is the entry's torque. Example: converted times 1 and 2 with torques 5 and -3 give the
        ''' points (0,0), (0,5), (1,5), (1,-3), (3,-3).
        ''' </summary>
        Private Sub SetTorqueGraph(TorqueList As List(Of Object))
            Dim Counter As Integer
            Dim curAxisX As Double
            Dim curTorqueX As Double
            Dim SpeedTimeS As Double
            Dim YMaxCalc As Double

            curAxisX = 0.0
            YMaxCalc = 0.0
            curTorqueX = 0.0

            ' Built from FQuery, so Initialize has to store the query before calling this.
            Dim measMgr = Measure.TMeasureManager.GetInstance(FQuery)

            ChartTorque.ChartAreas(0).AxisX.Title = UnitChartDraw.GetXTitle
            ChartTorque.Series(0).Points.Clear()
            ' Starting at the origin makes the first step rise from zero.
            ChartTorque.Series(0).Points.AddXY(0, 0)

            For Counter = 0 To TorqueList.Count - 1
                With CType(TorqueList(Counter), TorqueValue.TTorqueValue)
                    '軸
                    curAxisX += UnitChartDraw.ConvertXValue(.Time, measMgr)
                    '軸
                    SpeedTimeS = .IntervalTorqueS

                    'AxisY 最大値取得
                    If YMaxCalc < Math.Abs(SpeedTimeS) Then
                        YMaxCalc = Math.Abs(SpeedTimeS)
                    End If

                    ' The two points at one torque draw a flat step from the previous end to the
                    ' new cumulative time; consecutive entries share an x value, so the line jumps
                    ' vertically between levels.
                    ChartTorque.Series(0).Points.AddXY(curTorqueX, SpeedTimeS)
                    ChartTorque.Series(0).Points.AddXY(curAxisX, SpeedTimeS)
                    curTorqueX = curAxisX

                End With
            Next

            '軸
            ChartTorque.ChartAreas(0).AxisX.Maximum = curAxisX
            ' An all-zero pattern would give a zero-height axis, so ±1 is used; otherwise the axis
            ' spans the peak plus 10% on both sides of zero, so a peak of 5 gives ±5.5.
            If YMaxCalc = 0.0 Then
                ChartTorque.ChartAreas(0).AxisY.Maximum = 1.0
                ChartTorque.ChartAreas(0).AxisY.Minimum = -1.0
            Else
                ChartTorque.ChartAreas(0).AxisY.Maximum = YMaxCalc * 1.1
                ChartTorque.ChartAreas(0).AxisY.Minimum = YMaxCalc * -1.1
            End If

        End Sub

        Public Function AddMarginRect(Rect As RECT) As RECT

            Dim NewRect As New RECT
            Dim TmpRect As RECT
            TmpRect = Rect
            ' 将来拡張用
            Return NewRect

        End Function

        ''' <summary>
        ''' Shared painter for the base and calculated grids: row 0 and column 0 get a vertical
        ''' WhiteSmoke-to-LightGray gradient, other cells their style back colour, and the grid then
        ''' draws every part except the background over it.
        ''' </summary>
        Public Sub GridMotorBaseDrawCell(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim startColor As Color = Color.WhiteSmoke
            Dim endColor As Color = Color.LightGray
            Dim brushG As Drawing2D.LinearGradientBrush
            Dim PaintParts As DataGridViewPaintParts
            brushG = New Drawing2D.LinearGradientBrush(e.CellBounds, startColor, endColor, Drawing2D.LinearGradientMode.Vertical) 'グラデーション
            Dim sf As StringFormat = New StringFormat()
            Dim brushC As SolidBrush = New SolidBrush(e.CellStyle.BackColor)
            Dim cellBackBrush As Brush = brushC
            If (e.RowIndex = 0) Then
                cellBackBrush = brushG
            End If

            Select Case e.ColumnIndex
                Case 0
                    cellBackBrush = brushG
                Case Else
                    sf.Alignment = StringAlignment.Center
            End Select
            '背景色描画
            e.Graphics.FillRectangle(cellBackBrush, e.CellBounds)

            'Paintイベント中のそれ以外の部分を描画
            PaintParts = e.PaintParts And Not DataGridViewPaintParts.Background
            '通常の描画処理（罫線・境界等）を済ます
            e.Paint(e.ClipBounds, PaintParts)

            ' A new brush pair is created for each painted cell, so both are disposed before
            ' returning.
            brushG.Dispose()
            brushC.Dispose()
            sf.Dispose()
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Hands FMotor to the main form and closes; a SystemException from either step, including
        ''' a null FTopFrame when SetFrame was never called, shows a message box and the form stays
        ''' open.
        ''' </summary>
        Private Sub BtnCommit_Click(sender As System.Object, e As System.EventArgs) Handles BtnCommit.Click
            Cursor = Cursors.WaitCursor
            Try
                FTopFrame.CommitMotor = FMotor
                Close()

            Catch E1 As SystemException
                MessageBox.Show(E1.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Cursor = Cursors.Default
            End Try

        End Sub

        ''' <summary>
        ''' Opens the print menu modally with the stored query, motor, stopping accuracy and both
        ''' charts. Header and memo text live on FormMain, so edits made in the dialog are written
        ''' back and reappear the next time it opens.
        ''' </summary>
        Private Sub BtnPrint_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrint.Click
            Dim PrintWnd As New TFormCommitMotorPrintMenu(Me)

            Try
                PrintWnd.Init(FQuery, FMotor, FStoppingAccuracy, ChartSpeed, ChartTorque, FormMain.MotorPrintEditHeader, Utility.TUtility.ChangeReturn(FormMain.MotorPrintMemoComment))

                PrintWnd.StartPosition = FormStartPosition.CenterParent

                PrintWnd.ShowDialog()
                FormMain.MotorPrintEditHeader = PrintWnd.EditHeader.Text
                FormMain.MotorPrintMemoComment = PrintWnd.MemoComment.Text
            Finally
                ' Disposed in Finally, so the dialog is released even when Init throws.
                PrintWnd.Dispose()
                PrintWnd = Nothing
            End Try
        End Sub

    End Class

    '************************
    '総合判定を描画するクラス
    '************************
    Public Class TGridMotorOpt
        Inherits DataGridView
        ''' <summary>
        ''' Set again on every paint from Parent.Parent, the form that holds the grid's panel; the
        ''' grid must sit inside a panel on a TFormMotorDetail, or the implicit conversion fails.
        ''' </summary>
        Private FormMotorDetail As TFormMotorDetail
        ''' <summary>
        ''' Left edge of cell (1,1), remembered while painting row 1 and used when cell (4,1) draws
        ''' the merged span; it keeps its last value between paints.
        ''' </summary>
        Private keepLeft As Integer

        ''' <summary>
        ''' Paints each verdict cell: column 0 gets the gradient, the others a plain fill. In row 1,
        ''' columns 1 to 4 act as one merged cell whose text, the stopping accuracy from cell (1,1),
        ''' is drawn once when column 4 paints, spanning from keepLeft to the grid's right edge.
        ''' </summary>
        Private Sub TGridMotorOpt_CellPainting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles MyBase.CellPainting
            FormMotorDetail = Me.Parent.Parent
            Dim motorData As TFormMotorDetail = FormMotorDetail.MotorDetail
            ' Fetched on each paint from the owning form through MotorDetail, which the
            ' constructor must already have set.
            Dim GridMotorOptCells As String(,) = motorData.getGridMotorOptCells()


            Dim Col As Integer
            Dim Row As Integer
            Dim startColor As Color = Color.WhiteSmoke
            Dim endColor As Color = Color.LightGray
            Dim brushG As Drawing2D.LinearGradientBrush
            Dim brushC As SolidBrush
            Dim cellBackBrush As Brush
            Col = e.ColumnIndex
            Row = e.RowIndex

            brushG = New Drawing2D.LinearGradientBrush(e.CellBounds, startColor, endColor, Drawing2D.LinearGradientMode.Vertical) 'グラデーション
            brushC = New SolidBrush(e.CellStyle.BackColor)

            Dim FMotorDetailRect As New RECT
            Dim ClipRect As Rectangle
            Dim PaintParts As DataGridViewPaintParts
            Dim s As String

            Dim sf As StringFormat = New StringFormat()
            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = StringAlignment.Center
            '-------------------------------------------------
            '1. データを準備
            '-------------------------------------------------
            s = ""

            '-------------------------------------------------
            '3. セルの城を決定
            '-------------------------------------------------
            FMotorDetailRect = GetCombineRect(Col, Row)

            '-------------------------------------------------
            '6. ペイント
            '-------------------------------------------------
            With FMotorDetailRect

                Select Case Col
                    Case 0
                        cellBackBrush = brushG
                    Case Else
                        cellBackBrush = brushC
                        Me.Columns(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End Select

                ClipRect = e.CellBounds
                ' Relies on the grid painting row 1 from left to right, so column 1 sets keepLeft
                ' before column 4 uses it.
                If (Row = 1) And (Col > 0) Then
                    If Col = 1 Then
                        keepLeft = ClipRect.Left
                    ElseIf Col = 4 Then
                        ' The merged text comes from cell (1,1), where Initialize wrote the
                        ' stopping accuracy; columns 1 to 3 draw an empty string.
                        s = Me.Item(1, 1).Value

                        Dim AdjustLeft As Integer
                        AdjustLeft = keepLeft
                        Dim AdjustTop As Integer
                        AdjustTop = ClipRect.Top
                        Dim AdjustWidth As Integer
                        ' Example: keepLeft 120 on a grid 500 pixels wide gives a span 380 pixels
                        ' wide covering columns 1 to 4.
                        AdjustWidth = Me.Width - keepLeft
                        Dim AdjustHeight As Integer
                        ' One pixel shorter than the cell, so the fill stops above the row's
                        ' bottom edge.
                        AdjustHeight = ClipRect.Height - 1
                        ClipRect = New Rectangle(AdjustLeft, _
                                                 AdjustTop, _
                                                 AdjustWidth, _
                                                 AdjustHeight)
                    End If

                End If

                '背景色描画
                e.Graphics.FillRectangle(cellBackBrush, ClipRect)

                'Paintイベント中のそれ以外の部分を描画
                PaintParts = e.PaintParts And Not DataGridViewPaintParts.Background _
                             And Not DataGridViewPaintParts.Focus
                '通常の描画処理（罫線・境界等）を済ます
                e.Paint(ClipRect, PaintParts)

                ' Keeps the grid out of the Tab order.
                Me.TabStop = False
                ' sf centres the text both ways within the whole ClipRect.
                e.Graphics.DrawString(s, e.CellStyle.Font, _
                                      Brushes.Black, ClipRect, sf)

            End With

            brushG.Dispose()
            brushC.Dispose()
            sf.Dispose()
            e.Handled = True
        End Sub

        ''' <summary>
        ''' For row 1 beyond column 0 it spans from the content bounds of cell (1,1) to those of
        ''' cell (4,1), matching the merged area; other cells use their own content bounds.
        ''' </summary>
        Private Function GetCombineRect(ACol As Integer, _
                                        ARow As Integer) As RECT
            Dim TmpRect As New RECT

            If (ARow = 1) And (ACol > 0) Then
                ' 結合行で、一つ目のセルでない場合の処理
                TmpRect.Top = Me.Item(1, 1).ContentBounds.Top
                TmpRect.Left = Me.Item(1, 1).ContentBounds.Left
                TmpRect.Right = Me.Item(4, 1).ContentBounds.Right
                TmpRect.Bottom = Me.Item(4, 1).ContentBounds.Bottom
            Else
                ' 結合行でない場合の計算
                TmpRect.Top = Me.Item(ACol, ARow).ContentBounds.Top
                TmpRect.Left = Me.Item(ACol, ARow).ContentBounds.Left
                TmpRect.Right = Me.Item(ACol, ARow).ContentBounds.Right
                TmpRect.Bottom = Me.Item(ACol, ARow).ContentBounds.Bottom

            End If
        End Function

        ''' <summary>
        ''' A row 1 cell repainted alone fills only its own bounds and can wipe part of the merged
        ''' text, so keyboard and mouse input also repaints the span by invalidating cell (4,1).
        ''' </summary>
        Private Sub TGridMotorOpt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            Me.InvalidateCell(4, 1)
        End Sub

        ''' <summary>
        ''' A click changes the selection, which repaints the clicked cell.
        ''' </summary>
        Private Sub TGridMotorOpt_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
            Me.InvalidateCell(4, 1)
        End Sub

        Private Sub TGridMotorOpt_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
            Me.InvalidateCell(4, 1)
        End Sub

    End Class


    ''' <summary>
    ''' Rectangle given by its four edges in Long fields, as GetCombineRect builds it.
    ''' </summary>
    Public Structure RECT

        Public Left As Long

        Public Top As Long

        Public Right As Long

        Public Bottom As Long

    End Structure

End Class
