Option Compare Text

Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports Utility

Partial Public Class TFormCommitMotorPrintMenu

    ''' <summary>
    ''' Builds the designer controls and then applies the user language. English shows the
    ''' paper-size picker with A4 and Letter and sets the English record prefix. Japanese and
    ''' Chinese hide the picker and share one prefix. Any other language type leaves the picker as
    ''' the designer set it and the prefix Nothing, which &amp; joins as an empty string. The owner
    ''' form and the printer list are stored last. Init has to run after this before any report can
    ''' be built.
    ''' </summary>
    Public Sub New(ByVal Owner As FormMotorDetail.TFormMotorDetail)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        'プリントダイアログのぺーパーサイズの表示を言語により変更する。
        If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultEnglish Then
            ' The picker and its label are shown only for English, so only there can the user
            ' choose a paper size. GetPageSize reads the picker in every language.
            ComboBoxSelectPaperSize.Visible = True
            LabelSelectPaperSize.Visible = True
            ' In GetPageSize's order: index 0 is A4, 1 is Letter.
            ComboBoxSelectPaperSize.Items.AddRange({"A4", "Letter"})
            ' Index 0 makes A4 the starting choice, matching the first entry added above.
            ComboBoxSelectPaperSize.SelectedIndex = 0
            ' Summary rows are numbered with this prefix and the "0,0" format, so in English the
            ' first rows read "Element01", "Element02" and so on.
            _FElementName = "Element"
        ElseIf TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultJapanese Then
            ' The picker is hidden here and gets no items in this branch.
            ComboBoxSelectPaperSize.Visible = False
            LabelSelectPaperSize.Visible = False
            _FElementName = "要素"
        ElseIf TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultChinese Then
            ComboBoxSelectPaperSize.Visible = False
            LabelSelectPaperSize.Visible = False
            _FElementName = "要素"
        End If
        ' Kept for its PositionRange, which the summary data reads when Init builds it.
        _FormMotorDetail = Owner
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        TPrinterUtility.SetPrinterList(ComboBoxSelectPrinter)
    End Sub


#Region " フィールド"

    'Form変数定義
    ''' <summary>SQL発生</summary>
    Private FQuery As TADOQuery

    ''' <summary>
    ''' Built once in Init. Every preview, print and CSV save reads these.
    ''' </summary>
    Private FPrintDataSummury As PrintData.TPrintData           'サマリ帳票用データ
    ''' <summary>
    ''' Built once in Init from the query and shared by the straight and rolling layouts.
    ''' Header0..Header9 and HeaderMeasure0..HeaderMeasure7 supply column titles, and each Body row
    ''' supplies ValueNo and Value0 onward.
    ''' </summary>
    Private FPrintDataDrivePattern As PrintData.TPrintData      'ドライブパターン帳票用データ
    ''' <summary>
    ''' Its Body count sets how many factor rows PrepareBlockPattern adds. Its Header feeds both
    ''' MakeBlockLastData and the fourteen motor carry rows.
    ''' </summary>
    Private FPrintDataBlockPattern As PrintData.TPrintData      'ブロックパターン帳票用データ
    ''' <summary>
    ''' PrepareTorque reads labels, measures and comment values from its Header, and Row, Time,
    ''' Frequency and related keys from each Body row.
    ''' </summary>
    Private FPrintDataTorque As PrintData.TPrintData            'トルク帳票用データ
    ''' <summary>
    ''' Its Header gives the caption and symbol for each discharge title and the P, maxP and
    ''' DischargeLoadFactor comment values.
    ''' </summary>
    Private FPrintDataDischarge As PrintData.TPrintData         '回生帳票用データ
    ''' <summary>
    ''' Message shown after a CSV file is written. It comes from the CsvOutMessage entries of this
    ''' form's message table.
    ''' </summary>
    Private FCsvOutMessage As String               'Csv出力を表示

    'FromLoad用
    Private FMotor As TMotor
    ''' <summary>
    ''' Passed on to GetSummuryData when the summary data is built. Nothing else in this class reads
    ''' it.
    ''' </summary>
    Private FStoppingAccuracy As Double
    ''' <summary>
    ''' The speed chart from the calling screen, held by reference. It is drawn to a PNG each time a
    ''' drive pattern report is prepared, so the image shows the chart as it is at that moment.
    ''' </summary>
    Private FChartSpeed As System.Windows.Forms.DataVisualization.Charting.Chart
    ''' <summary>
    ''' The torque chart, handled the same way as the speed chart.
    ''' </summary>
    Private FChartTorque As System.Windows.Forms.DataVisualization.Charting.Chart
    'Const 定数定義
    ''' <summary>プレロールパータン(回転の場合) 40行固定</summary>
    Private Const ROW_COUNT_DRIVE_PATTERN_ROLLING As Integer = 40
    ''' <summary>ドライブスストレートパータン(往復運動の場合) 40行固定</summary>
    Private Const ROW_COUNT_DRIVE_PATTERN_STRAIGHT As Integer = 40
    ''' <summary>ブロックパターン 2行固定</summary>
    Private Const ROW_COUNT_BLOCK_PATTERN As Integer = 2
    ''' <summary>Torque 40行固定</summary>
    Private Const ROW_COUNT_TORQUE As Integer = 40
    ''' <summary>回生 40行固定</summary>
    Private Const ROW_COUNT_DISCHARGE As Integer = 40
    ''' <summary>
    ''' ドライブパターン形式が往復運動の場合のＳQLのレコード数
    ''' </summary>
    Private FDrivePatternStraightRecCount As Integer
    ''' <summary>
    ''' ドライブパターン形式が回転運動の場合のＳQLのレコード数
    ''' </summary>
    Private FDrivePatternRollingtRecCount As Integer
    ''' <summary>
    ''' トルク出力帳票のＳＱＬレコード数
    ''' </summary>
    Private FTorqueRecCount As Integer
    ''' <summary>
    ''' 回生出力帳票のＳＱＬレコード数
    ''' </summary>
    Private FDischargeRecCount As Integer

    ''' <summary>
    ''' Rebuilt in PrepareBlockPattern on each call.
    ''' </summary>
    Private FPrintDataBlockPatternFactor As PrintData.IPrintDataBlockPatternFactor

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' Set in the constructor, which always runs before Init. CreatePrintDataSummury reads its
    ''' PositionRange.
    ''' </summary>
    Private _FormMotorDetail As FormMotorDetail.TFormMotorDetail

    ''' <summary>
    ''' The report kinds the preview button can choose. rtNone means no option is selected and makes
    ''' the preview do nothing. rtDrivePattern is split again into straight or rolling at click
    ''' time.
    ''' </summary>
    Public Enum TReportType
        rtSummury
        rtDrivePattern
        rtBlockPattern
        rtDischarge
        rtTorque
        rtNone
    End Enum

#Region "使用しているフォームプロパティ"

    ''' <summary>
    ''' Each is created anew by its Prepare method and disposed after its preview or print.
    ''' </summary>
    Private _FormPreviewSummuryReport As _ReportCommitMotor_SummuryForm      '出力確認用サマリフォーム
    ''' <summary>
    ''' Only one of the two drive pattern forms is built per request, chosen by
    ''' FormMain.GetDrivePatternType when the button is clicked.
    ''' </summary>
    Private _FormPreviewDrivePatternStraightReport As _ReportCommitMotor_DrivePatternStraightForm    '出力確認用ドラーバパターンレポートフォーム
    ''' <summary>
    ''' The rolling layout form, filled with ten value columns and ten titles, against eight in the
    ''' straight form.
    ''' </summary>
    Private _FormPreviewDrivePatternRollingReport As _ReportCommitMotor_DrivePatternRollingForm    '出力確認用ドラーバパターンレポートフォーム
    ''' <summary>
    ''' Block pattern form with two tables: one row per block factor in DataTable1 and a single
    ''' motor row in DataTable2.
    ''' </summary>
    Private _FormPreviewBlockPatternReport As _ReportCommitMotor_BlockPatternForm    '出力確認用ブロックパターンフォーム
    ''' <summary>
    ''' Torque form, padded with blank rows to whole 40-row pages.
    ''' </summary>
    Private _FormPreviewTorque As _ReportCommitMotor_TorqueForm    '出力確認用トルクフォーム
    ''' <summary>
    ''' Discharge form, also padded to whole 40-row pages.
    ''' </summary>
    Private _FormPreviewDischarge As _ReportCommitMotor_DischargeForm    '出力確認用回生フォーム

#End Region

    ''' <summary>
    ''' Prefix for summary record numbers, set by language in the constructor.
    ''' </summary>
    Private _FElementName As String         '言語設定によってかわる文字列

#End Region


#Region "メソッド"

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="Query"></param>
    ''' <param name="Motor"></param>
    ''' <param name="StoppingAccuracy"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal Query As TADOQuery, ByVal Motor As TMotor, ByVal StoppingAccuracy As Double, ByVal ChartSpeed As System.Windows.Forms.DataVisualization.Charting.Chart, ByVal ChartTorque As System.Windows.Forms.DataVisualization.Charting.Chart, ByVal HeaderText As String, ByVal CommentText As String)
        ' Font name for this form itself, read from the user language near the end of Init.
        Dim sFontName As String                 'フォント名称

        '変数初期化
        FChartSpeed = ChartSpeed
        ' Chart is a reference type, so a later change to either chart on the calling screen shows
        ' up in the next drive pattern preview or print.
        FChartTorque = ChartTorque
        ' The incoming header text goes into the editable box. The user may change it, and each
        ' summary preparation reads the box, not this parameter.
        EditHeader.Text = HeaderText
        ' When this differs from the current text it raises TextChanged, so MemoCommentChange
        ' applies its six-line limit to the incoming comment as well.
        MemoComment.Text = CommentText

        ' These fields must be set before the Create calls, because CreatePrintDataSummury reads
        ' FQuery, FMotor and FStoppingAccuracy from the fields, not from its own parameters.
        FStoppingAccuracy = StoppingAccuracy
        ' The query object the caller passed in. Every data set, every report text table and every
        ' CSV template is read through it later.
        FQuery = Query
        ' The motor decides the JN2/JL10 interface label, the brushless variants, the stopping
        ' accuracy dash in the summary, and the brushless CSV header.
        FMotor = Motor

        ' All five data sets are built once here and reused by every later preview, print and CSV
        ' save.
        FPrintDataSummury = CreatePrintDataSummury(FQuery, FMotor, FStoppingAccuracy)
        ' Drive pattern data is built from the query alone, without the motor.
        FPrintDataDrivePattern = CreatePrintDataDrivePattern(FQuery)
        'ブロックパターンは計算のみで表示するデータがないため、常に一致
        FPrintDataBlockPattern = CreatePrintDataBlockPattern(FQuery)
        ' Torque and discharge data take the motor as well as the query.
        FPrintDataTorque = CreatePrintDataTorque(FQuery, FMotor)
        ' The last data set built. The same query is cleared and reused for this form's labels
        ' right after.
        FPrintDataDischarge = CreatePrintDataDischarge(FQuery, FMotor)

        ' Gathers control-name/text pairs from the message table. The date format, CSV dialog
        ' settings and window caption are then read from it before it is cleared.
        Dim _AutoPaster As New Collections.Specialized.NameValueCollection
        ' A failure anywhere in this block shows a message box. Init still goes on to the printer
        ' check and the font, and values not reached by then keep their earlier state.
        Try
            Dim sFormatDateTime As String
            Dim S_Message As String
            Dim iRowCount As Integer

            ' The same query object that built the data sets is cleared and reused for the label
            ' table.
            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
            Query.SetAdapter()
            ' The message class is fixed to this form's own entries. The report text tables use
            ' other classes through _GetReportVariables.
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_commit_motor_print_menu"
            ' Rows arrive ordered by msg_cd, which sets the order of repeated values under one
            ' key.
            Query.Open()
            ' An empty result leaves the collection empty. GetValues below then returns Nothing,
            ' String.Join rejects that with an ArgumentNullException, and the Catch reports it.
            For iRowCount = 0 To Query.DataTable.Rows.Count - 1
                ' A DBNull text becomes "", so the control name is still added with an empty
                ' value.
                If IsDBNull(Query.DataTable.Rows(iRowCount).Item("msg_value")) = True Then
                    S_Message = ""
                Else
                    S_Message = Query.DataTable.Rows(iRowCount).Item("msg_value").ToString
                End If
                ' NameValueCollection.Add keeps repeated keys. Two rows with one msg_control
                ' become one entry with two values. GetValues returns them in msg_cd order and
                ' String.Join("") below concatenates them, while Item returns them joined by
                ' commas.
                _AutoPaster.Add(Query.DataTable.Rows(iRowCount).Item("msg_control").ToString, S_Message)
            Next

            ' The query is emptied again once the labels are read, leaving no result set behind
            ' for the next user of the query.
            Query.DatasetClear()
            Query.SQLClear()

            ' Hands the completed name/text pairs and this form to Utility.AutoPaster before the
            ' specific keys below are read out.
            Call Utility.AutoPaster(_AutoPaster, Me)

            'サマリ帳票のヘッダー日付書式設定
            sFormatDateTime = Replace(_AutoPaster.Item("FormatDateTime"), "mm", "MM", 1, -1, CompareMethod.Binary)
            ' Wraps the table's format as a composite format item. For example, "yyyy/mm/dd"
            ' becomes "yyyy/MM/dd" after the case-sensitive replace above and then
            ' "{0:yyyy/MM/dd}".
            sFormatDateTime = "{0:" + sFormatDateTime + "}"
            ' Now is read once here, so the CurrentDate entry holds the time Init ran, not the
            ' time of any later preview, print or save.
            FPrintDataSummury.Header.Add("CurrentDate", TFormater.Output.FormatDateTime(sFormatDateTime, Now))

            'Csvファイル出力用値取得
            FCsvOutMessage = String.Join("", _AutoPaster.GetValues("CsvOutMessage"))
            ' Each of these keys must be in the table. A missing one reaches String.Join as
            ' Nothing and ends the block at that point.
            SaveDialogCsv.DefaultExt = String.Join("", _AutoPaster.GetValues("SaveDialogCsv.DefaultExt"))
            ' The filter text goes to the dialog unchanged. A malformed filter makes the setter
            ' throw, and the Catch reports it.
            SaveDialogCsv.Filter = String.Join("", _AutoPaster.GetValues("SaveDialogCsv.Filter"))
            ' The initial folder is set only when the table gives a non-empty one. Otherwise the
            ' dialog keeps its own default.
            If String.Join("", _AutoPaster.GetValues("SaveDialogCsv.InitialDir")).Length > 0 Then
                ' The values are joined a second time, because the first join was only used for
                ' the length test.
                SaveDialogCsv.InitialDirectory = String.Join("", _AutoPaster.GetValues("SaveDialogCsv.InitialDir"))
            End If
            ' Caption of this window, joined from its entries like the other values.
            Me.Text = String.Join("", _AutoPaster.GetValues("WindowCaption"))
        Catch ex As Exception
            ' Only the message is shown. Init carries on, so the window can open with some labels
            ' or dialog settings unset.
            MessageBox.Show(ex.Message, "UnitFormCommitMotorPrintMenu.vb: TFormFormCommitMotorPrintMenu.Init")
        Finally
            ' The collection is only cleared after every value above has been read from it.
            If Not IsNothing(_AutoPaster) Then
                _AutoPaster.Clear()
                _AutoPaster = Nothing
            End If
        End Try

        'プリンタがインストールされていない場合は印刷操作を無効にする
        If ComboBoxSelectPrinter.Items.Count = 0 Then
            ' With no printer listed, the printer picker, all five print check boxes and both the
            ' print and preview buttons are disabled. CSV saving, the option buttons and the
            ' return button stay usable.
            ComboBoxSelectPrinter.Enabled = False
            CheckBoxSummury.Enabled = False
            CheckBoxDrivePattern.Enabled = False
            CheckBoxBlockPattern.Enabled = False
            CheckBoxTorque.Enabled = False
            CheckBoxDischarge.Enabled = False
            ButtonStartPrint.Enabled = False
            ButtonStartPreview.Enabled = False
        End If

        '言語に合わせてフォントを変更
        sFontName = TUserLanguage.FontName
        ' Child controls whose font the designer set explicitly, such as LabelHeader and
        ' EditHeader, keep Tahoma. Only controls that inherit the form font follow the user
        ' language.
        Me.Font = New System.Drawing.Font(sFontName, TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, TUserLanguage.FontCharset)
    End Sub

    ''' <summary>
    ''' Builds the summary data and copies each footer entry into its header, so header lookups in
    ''' _GetCalcValuesListSummury find footer values too. The footer itself is left in place for the
    ''' CSV footer.
    ''' </summary>
    Private Function CreatePrintDataSummury(ByVal Query As TADOQuery, ByVal Motor As TMotor, ByVal StoppingAccuracy As Double) As PrintData.TPrintData
        Dim FooterCount As Integer              '付加情報レコード数
        Dim HeaderKey As String
        Dim HeaderValue As String
        Dim FooterIndex As Integer
        Dim Result As PrintData.TPrintData

        ' The query, motor and stopping accuracy are read from the fields, not the parameters.
        ' When called from Init these hold the same objects.
        Result = PrintData.TPrintData.GetSummuryData(FQuery, FMotor, FStoppingAccuracy, _FormMotorDetail.PositionRange)

        '付加情報はサマリーとデータを同じにするためにヘッダーへ入れる
        For FooterIndex = 0 To Result.Footer.Count - 1
            ' Footer entries are walked by position: each key is read first, and its value is then
            ' fetched by that key.
            HeaderKey = Result.Footer.Keys(FooterIndex)
            HeaderValue = Result.Footer.Item(HeaderKey)
            Result.Header.Add(HeaderKey, HeaderValue)
        Next

        ' Returned to Init, which stores it in FPrintDataSummury and later adds CurrentDate to the
        ' same header.
        Return Result
    End Function

    ''' <summary>
    ''' Applies the same footer-to-header copy as for the summary, here to the drive pattern data
    ''' that both drive pattern layouts read.
    ''' </summary>
    Private Function CreatePrintDataDrivePattern(ByVal Query As TADOQuery) As PrintData.TPrintData
        Dim FooterCount As Integer              '付加情報レコード数
        Dim HeaderKey As String
        Dim HeaderValue As String
        Dim FooterIndex As Integer
        Dim Result As PrintData.TPrintData

        ' Built from the query alone. The pattern type chosen at click time decides which of its
        ' headers and values are shown.
        Result = PrintData.TPrintData.GetDrivePatternData(Query)


        '付加情報はサマリーとデータを同じにするためにヘッダーへ入れる
        For FooterIndex = 0 To Result.Footer.Count - 1
            HeaderKey = Result.Footer.Keys(FooterIndex)
            HeaderValue = Result.Footer.Item(HeaderKey)
            Result.Header.Add(HeaderKey, HeaderValue)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Block pattern data with the footer copied into the header, where MakeBlockLastData and the
    ''' motor carry rows read it.
    ''' </summary>
    Private Function CreatePrintDataBlockPattern(ByVal Query As TADOQuery) As PrintData.TPrintData
        Dim FooterCount As Integer              '付加情報レコード数
        Dim HeaderKey As String
        Dim HeaderValue As String
        Dim FooterIndex As Integer
        Dim Result As PrintData.TPrintData

        ' Built from the query alone, like the drive pattern data.
        Result = PrintData.TPrintData.GetBlockData(Query)

        '付加情報はサマリーとデータを同じにするためにヘッダーへ入れる
        For FooterIndex = 0 To Result.Footer.Count - 1
            HeaderKey = Result.Footer.Keys(FooterIndex)
            HeaderValue = Result.Footer.Item(HeaderKey)
            Result.Header.Add(HeaderKey, HeaderValue)
        Next

        Return Result
    End Function


    ''' <summary>
    ''' Torque data with its footer copied into the header, so PrepareTorque can read every label,
    ''' measure and comment value from the header alone.
    ''' </summary>
    Private Function CreatePrintDataTorque(ByVal Query As TADOQuery, ByVal Motor As TMotor) As PrintData.TPrintData
        Dim FooterCount As Integer              '付加情報レコード数
        Dim HeaderKey As String
        Dim HeaderValue As String
        Dim FooterIndex As Integer
        Dim Result As PrintData.TPrintData

        ' Rows come back keyed by name, such as Time and IntervalTorqueS, which PrepareTorque and
        ' the CSV save read.
        Result = PrintData.TPrintData.GetTorqueData(Query, Motor)

        '付加情報はサマリーとデータを同じにするためにヘッダーへ入れる
        For FooterIndex = 0 To Result.Footer.Count - 1
            HeaderKey = Result.Footer.Keys(FooterIndex)
            HeaderValue = Result.Footer.Item(HeaderKey)
            Result.Header.Add(HeaderKey, HeaderValue)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Discharge data with its footer copied into the header, where PrepareDischarge looks up
    ''' captions, symbols and the P, maxP and DischargeLoadFactor values.
    ''' </summary>
    Private Function CreatePrintDataDischarge(ByVal Query As TADOQuery, ByVal Motor As TMotor) As PrintData.TPrintData
        Dim FooterCount As Integer              '付加情報レコード数
        Dim HeaderKey As String
        Dim HeaderValue As String
        Dim FooterIndex As Integer
        Dim Result As PrintData.TPrintData

        ' Rows come back keyed by short names such as Er, Ec and T, which PrepareDischarge maps to
        ' report columns.
        Result = PrintData.TPrintData.GetDischargeData(Query, Motor)

        '付加情報はサマリーとデータを同じにするためにヘッダーへ入れる
        For FooterIndex = 0 To Result.Footer.Count - 1
            HeaderKey = Result.Footer.Keys(FooterIndex)
            HeaderValue = Result.Footer.Item(HeaderKey)
            Result.Header.Add(HeaderKey, HeaderValue)
        Next
        ' Returned to Init for FPrintDataDischarge.
        Return Result
    End Function

#Region "プレビュー印刷"

    ''' <summary>
    ''' サマリー帳票をプレビュー印刷する。
    ''' </summary>
    Private Sub PreviewSummuryReport()
        ' Holds the caught exception only long enough to show its message.
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareSummuryReport()

        ' PrepareSummuryReport runs before this Try. An exception thrown while preparing therefore
        ' leaves this method without the message box or the Dispose below.
        Try
            ' ShowDialog blocks until the preview closes, and the form is then disposed. The field
            ' keeps the disposed instance until the next Prepare call replaces it.
            _FormPreviewSummuryReport.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewSummuryReport")
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' whether the preview succeeded or failed.
            If IsNothing(_FormPreviewSummuryReport) = False Then _FormPreviewSummuryReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ドライバーパターン(ストレート)をプレビューで表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreviewDrivePatternStraight()
        ' Same shape as PreviewSummuryReport: prepare, show modally, then dispose.
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDrivePatternStraight()

        Try
            ' Blocks until the user closes the straight drive pattern preview.
            _FormPreviewDrivePatternStraightReport.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewDrivePatternStraight")
        Finally
            ' Disposed after closing. The field keeps the disposed form until the next preparation
            ' replaces it.
            If IsNothing(_FormPreviewDrivePatternStraightReport) = False Then _FormPreviewDrivePatternStraightReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ドライバーパターン(ロール)をプレビューで表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreviewDrivePatternRolling()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDrivePatternRolling()

        Try
            ' Blocks until the rolling preview closes. The chart images it shows are the PNG files
            ' written during preparation.
            _FormPreviewDrivePatternRollingReport.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewDrivePatternRolling")
        Finally
            If IsNothing(_FormPreviewDrivePatternRollingReport) = False Then _FormPreviewDrivePatternRollingReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ブロックパターンをプレビューで表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreviewBlockPattern()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareBlockPattern()

        Try
            ' Shows the factor rows from DataTable1 and the single motor row from DataTable2 built
            ' during preparation.
            _FormPreviewBlockPatternReport.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewBlockPattern")
        Finally
            If IsNothing(_FormPreviewBlockPatternReport) = False Then _FormPreviewBlockPatternReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' トルク帳票をプレビュー印刷する。
    ''' </summary>
    Private Sub PreviewTorque()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareTorque()

        Try
            ' PrepareTorque can stop early after its own error box and still return normally. This
            ' dialog then opens on a form whose parameters were never passed to the report.
            _FormPreviewTorque.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewTorque")
        Finally
            If IsNothing(_FormPreviewTorque) = False Then _FormPreviewTorque.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 回生帳票をプレビュー印刷する。
    ''' </summary>
    Private Sub PreviewDischarge()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDischarge()

        Try
            ' As with torque, an early stop in PrepareDischarge still leads to this dialog.
            _FormPreviewDischarge.ShowDialog()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PreviewDischarge")
        Finally
            If IsNothing(_FormPreviewDischarge) = False Then _FormPreviewDischarge.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' サマリー帳票をプレビュー用に準備する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareSummuryReport()
        Dim sFontName As String
        Dim CalcValues As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        ' Parameters are collected here and handed to the report in one SetParameters call at the
        ' end.
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iRow As Integer
        Dim LRItemTitle_Count As Integer
        Dim Parameter_Count As Integer
        Dim ReportBody As Dictionary(Of String, String)
        Dim PictureImageFile As String
        Dim ItemRow As DataRow
        Dim ContainsItemName As Boolean
        Dim LRItemInputDataTitleColumn As DataColumn
        Dim LRItemInputDataValueColumn As DataColumn
        Dim LRItemInputDataTitle_No As String
        Dim LRItemInputDataValue_No As String
        ' Index into the summary body. Its parity picks the dataset table.
        Dim LRItemNo As Integer
        ' Index 0..12 of the per-item name/value pairs in one body entry.
        Dim LRItemColumnNo As Integer

        ' A fresh form each time gives empty dataset tables, so rows from an earlier preview or
        ' print never carry over.
        _FormPreviewSummuryReport = New _ReportCommitMotor_SummuryForm

        ' LocalReport refuses external images unless this is True. The summary pulls its factor
        ' pictures from file: paths.
        _FormPreviewSummuryReport.ReportViewer1.LocalReport.EnableExternalImages = True

        ' レポートパラメータ作成
        'Summury帳票のシート名称用
        DisplayFileName = "form_printer_summury_motor"

        ' Keys come from the msg_control rows of form_printer_summury. Any key read with Item
        ' below must be in that table, or a KeyNotFoundException ends the preparation.
        ReportVariables = _GetReportVariables("form_printer_summury")
        'JN2モータ時の推力値表示ラベルを制御
        If (FMotor.SeriesValue.Contains("JN2")) Or (FMotor.SeriesValue.Contains("JL10")) Then
            ' For a series containing JN2 or JL10, the interface title takes the text of
            ' LRItemInterfaceTitle2, and both keys must be in the table. String.Contains is
            ' case-sensitive whatever Option Compare says.
            ReportVariables("LRItemInterfaceTitle") = ReportVariables("LRItemInterfaceTitle2")
        End If

        'Brushlessモータ時のローター慣性モーメントのアニメーションラベル制御
        If FMotor.IsBrushless = True Then
            ' Brushless motors take the alternative rotor inertia title, so
            ' LRItemRotorInertiaTitle_Brushless must be in the table.
            ReportVariables("LRItemRotorInertiaTitle") = ReportVariables("LRItemRotorInertiaTitle_Brushless")
        End If

        ' Built after the label swaps. It reads EditHeader and MemoComment as they are now, so
        ' header and comment edits show up in every new preview or print.
        CalcValues = _GetCalcValuesListSummury()
        ' The preview window's caption comes from the table's WindowCaption entry, which must
        ' exist.
        _FormPreviewSummuryReport.Text = ReportVariables.Item("WindowCaption")
        'ReportVariables と CalcValuesから該当する項目を取り出し格納する。
        For LRItemTitle_Count = 0 To ReportVariables.Count - 1
            ' Only names that exist among the report's own parameters are passed, because
            ' SetParameters rejects names the layout does not declare. Under Option Compare Text
            ' this name match ignores case.
            For Parameter_Count = 0 To _FormPreviewSummuryReport.ReportViewer1.LocalReport.GetParameters.Count - 1
                ' Keys and Values are read by position. Both enumerate in the same order, so the
                ' key at a position is paired with the value at that position.
                If _FormPreviewSummuryReport.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = ReportVariables.Keys(LRItemTitle_Count) Then
                    '許容発生率の場合は条件に合うときのみ追加
                    If ReportVariables.Keys(LRItemTitle_Count) = "LRItemAllowableDischargePercentValue" And FPrintDataSummury.Header.Item("AllowableDischargePercent") <> "-" Then
                        Continue For
                    End If
                    ' Exit For stops the scan once the one matching name is found.
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(ReportVariables.Keys(LRItemTitle_Count), ReportVariables.Values(LRItemTitle_Count)))
                    Exit For
                End If
            Next
        Next
        ' Computed values go through the same name filter, so a value the layout does not declare
        ' is dropped without notice.
        For iRow = 0 To CalcValues.Count - 1
            For Parameter_Count = 0 To _FormPreviewSummuryReport.ReportViewer1.LocalReport.GetParameters.Count - 1
                If _FormPreviewSummuryReport.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = CalcValues.Keys(iRow) Then
                    ' The value is passed as display text, already joined with its measure where
                    ' _GetCalcValuesListSummury did so.
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(CalcValues.Keys(iRow), CalcValues.Values(iRow)))
                    Exit For
                End If
            Next
        Next

        '差込データ取得　サマリーデータ読込1行毎に行う。
        If FPrintDataSummury.Body.Count > 0 Then
            ' Body entries are visited in order, so record numbers follow body order across both
            ' tables.
            For LRItemNo = 0 To FPrintDataSummury.Body.Count - 1
                ' This parameter is added once per body item, so the list holds one
                ' DisenableAfterSecondPages entry for every item, all False.
                listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("DisenableAfterSecondPages", False))
                ' Even item indexes go to DataTable1 and odd ones to DataTable2, so items numbered
                ' 1, 3, 5 on the report fill the first table and 2, 4, 6 the second. The LRItemNo
                ' = 0 test adds nothing, since 0 Mod 2 is already 0.
                If LRItemNo = 0 OrElse LRItemNo Mod 2 = 0 Then
                    ' An even index gives an odd item number: index 0 is item 1 and index 2 is
                    ' item 3.
                    ReportBody = FPrintDataSummury.Body.Item(LRItemNo)
                    ' Record numbers use the "0,0" format, which keeps at least two digits and
                    ' groups thousands. Index 0 gives _FElementName & "01", index 11 gives "12",
                    ' and index 1233 gives "1,234".
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.RecNoColumn.DefaultValue = _FElementName & (LRItemNo + 1).ToString("0,0")
                    PictureImageFile = "file:///" + Replace(ReportBody.Item("ImageFile"), "\", "/")
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.LRImageFactorImageColumn.DefaultValue = PictureImageFile
                    ' The first value column always gets FactorName.
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.LRItemInputDataValue1Column.DefaultValue = ReportBody.Item("FactorName")
                    ' OwnerFactorName replaces FactorName in the second column only when it exists
                    ' and is non-empty. FactorName always fills the first column.
                    If ReportBody.ContainsKey("OwnerFactorName") = True AndAlso ReportBody.Item("OwnerFactorName") <> "" Then
                        _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.LRItemInputDataValue2Column.DefaultValue = ReportBody.Item("OwnerFactorName")
                    Else
                        _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.LRItemInputDataValue2Column.DefaultValue = ReportBody.Item("FactorName")
                    End If
                    ' BlockName must be present too, because Item throws on a missing key.
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.LRItemInputDataValue3Column.DefaultValue = ReportBody.Item("BlockName")
                    '最大13ある項目を実体だまで変換し設定を行う
                    For LRItemColumnNo = 0 To 12
                        ' Item names 0..12 map to report columns 4..16. For example, ItemName0
                        ' fills LRItemInputDataTitle4Column and ItemValue0 fills
                        ' LRItemInputDataValue4Column.
                        LRItemInputDataTitle_No = "LRItemInputDataTitle" & (LRItemColumnNo + 4) & "Column"
                        LRItemInputDataValue_No = "LRItemInputDataValue" & (LRItemColumnNo + 4) & "Column"
                        '項目名が格納されているかどうかで処理する
                        ContainsItemName = ReportBody.ContainsKey("ItemName" & LRItemColumnNo.ToString)
                        ' An item is shown only when its name is present and non-empty. Its value
                        ' is then read with Item and must exist alongside the name.
                        If ContainsItemName = True AndAlso ReportBody.Item("ItemName" & LRItemColumnNo.ToString) <> "" Then
                            '項目名、項目データがある場合それを格納する。
                            LRItemInputDataTitleColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1, LRItemInputDataTitle_No, CallType.Get)
                            ' CallByName reads the typed table's column property by name at run
                            ' time, so the names built above must be existing properties of the
                            ' table.
                            LRItemInputDataTitleColumn.DefaultValue = ReportBody.Item("ItemName" & LRItemColumnNo.ToString)
                            LRItemInputDataValueColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1, LRItemInputDataValue_No, CallType.Get)
                            ' The value key uses the same number as the name key, so ItemName3
                            ' pairs with ItemValue3.
                            LRItemInputDataValueColumn.DefaultValue = ReportBody.Item("ItemValue" & LRItemColumnNo.ToString)
                        Else
                            '項目名、項目データがない場合""を格納する。
                            LRItemInputDataTitleColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1, LRItemInputDataTitle_No, CallType.Get)
                            ' Blank strings overwrite whatever the previous item in this table
                            ' left in these defaults.
                            LRItemInputDataTitleColumn.DefaultValue = ""
                            LRItemInputDataValueColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1, LRItemInputDataValue_No, CallType.Get)
                            LRItemInputDataValueColumn.DefaultValue = ""
                        End If
                    Next
                    ' NewDataTable1Row takes each column's current DefaultValue, so the row
                    ' carries everything set above. Defaults stay set for the next item, which is
                    ' why every title and value column is written on every pass, with "" when the
                    ' item has no entry.
                    ItemRow = _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.NewDataTable1Row
                    ' Adds the row to DataTable1, which receives items 1, 3, 5 and so on.
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
                Else
                    ' An odd index gives an even item number: index 1 is item 2 and goes to
                    ' DataTable2.
                    ReportBody = FPrintDataSummury.Body.Item(LRItemNo)
                    ' Same prefix and "0,0" format as DataTable1, so index 1 gives the prefix
                    ' followed by "02".
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.RecNoColumn.DefaultValue = _FElementName & (LRItemNo + 1).ToString("0,0")
                    PictureImageFile = "file:///" + Replace(ReportBody.Item("ImageFile"), "\", "/")
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.LRImageFactorImageColumn.DefaultValue = PictureImageFile
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.LRItemInputDataValue1Column.DefaultValue = ReportBody.Item("FactorName")
                    If ReportBody.ContainsKey("OwnerFactorName") = True AndAlso ReportBody.Item("OwnerFactorName") <> "" Then
                        _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.LRItemInputDataValue2Column.DefaultValue = ReportBody.Item("OwnerFactorName")
                    Else
                        _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.LRItemInputDataValue2Column.DefaultValue = ReportBody.Item("FactorName")
                    End If
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.LRItemInputDataValue3Column.DefaultValue = ReportBody.Item("BlockName")
                    '最大13ある項目を実体だまで変換し設定を行う
                    For LRItemColumnNo = 0 To 12
                        ' Same column mapping as DataTable1: items 0..12 go to columns 4..16.
                        LRItemInputDataTitle_No = "LRItemInputDataTitle" & (LRItemColumnNo + 4) & "Column"
                        LRItemInputDataValue_No = "LRItemInputDataValue" & (LRItemColumnNo + 4) & "Column"
                        '項目名が格納されているかどうかで処理する
                        ContainsItemName = ReportBody.ContainsKey("ItemName" & LRItemColumnNo.ToString)
                        If ContainsItemName = True AndAlso ReportBody.Item("ItemName" & LRItemColumnNo.ToString) <> "" Then
                            '項目名、項目データがある場合それを格納する。
                            LRItemInputDataTitleColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2, LRItemInputDataTitle_No, CallType.Get)
                            LRItemInputDataTitleColumn.DefaultValue = ReportBody.Item("ItemName" & LRItemColumnNo.ToString)
                            LRItemInputDataValueColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2, LRItemInputDataValue_No, CallType.Get)
                            LRItemInputDataValueColumn.DefaultValue = ReportBody.Item("ItemValue" & LRItemColumnNo.ToString)
                        Else
                            '項目名、項目データがない場合""を格納する。
                            LRItemInputDataTitleColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2, LRItemInputDataTitle_No, CallType.Get)
                            LRItemInputDataTitleColumn.DefaultValue = ""
                            LRItemInputDataValueColumn = CallByName(_FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2, LRItemInputDataValue_No, CallType.Get)
                            LRItemInputDataValueColumn.DefaultValue = ""
                        End If
                    Next
                    ItemRow = _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.NewDataTable2Row
                    ' With an odd body count, DataTable1 ends with one more row than DataTable2.
                    _FormPreviewSummuryReport._ReportCommitMotor_SummuryUserDataSet.DataTable2.AddDataTable2Row(ItemRow)
                End If
            Next
        End If
        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        ' LRFont is always added, whatever the message tables hold, so each report layout has to
        ' declare this parameter.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        ' Errors from setting parameters are shown here and not rethrown, so the caller still goes
        ' on to show or print the report.
        Try
            ' Any name the layout does not declare fails here. LRFont and
            ' DisenableAfterSecondPages are the names added without the name check.
            _FormPreviewSummuryReport.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            ' Print layout mode shows the pages as they will print.
            _FormPreviewSummuryReport.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            ' Renders the report with the parameters and the dataset rows filled above.
            _FormPreviewSummuryReport.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            Dim myEx As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareSummuryReport")
        End Try

    End Sub

    ''' <summary>
    ''' ドライブパターン(ストレート矢印)出力用データ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareDrivePatternStraight()
        Dim sFontName As String
        Dim RowData As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        ' Parameters are collected here and sent in one call at the end.
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iRecordCount As Integer

        ' Holds each rebuilt two-line title.
        Dim ComboBoxNewValue As String
        Dim DefaultViewChartSpeed As Bitmap
        Dim DefaultViewChartTorque As Bitmap
        Dim TempFileChartSpeed As String
        Dim TempFileChartTorque As String
        Dim LRItemPriValueColumn As DataColumn
        ' Report column number, 1..8 in this layout.
        Dim LRItemRecno As Integer
        Dim LRItemPriTitle As String
        Dim LRItemPriTitleKey As String
        Dim LRItemPriValue As String
        Dim LRItemPri_No As String
        Dim ItemRow As DataRow
        Dim myEx As Exception
        Dim i As Integer
        Dim Parameter_Count As Integer
        Dim Formater As TFormater.TSettingFormater

        ' A fresh form starts with empty tables. The blank-row defaults set below stay on this
        ' instance only.
        _FormPreviewDrivePatternStraightReport = New _ReportCommitMotor_DrivePatternStraightForm

        ' Needed because the chart images are passed as file URIs.
        _FormPreviewDrivePatternStraightReport.ReportViewer1.LocalReport.EnableExternalImages = True

        ' レポートパラメータ作成
        'ドライブパターン帳票のシート名称用
        DisplayFileName = "form_printer_drive_pattern_straight"

        ' The straight and rolling layouts share the form_printer_drive_pattern message class.
        ' Only the number of titles rebuilt differs: six here, eight for rolling.
        ReportVariables = _GetReportVariables("form_printer_drive_pattern")
        'DrivePatternのタイトル作成
        For iRecordCount = 0 To 5
            ' Builds the key of title iRecordCount + 1, so the first pass reads the first title.
            Formater = TFormater.Input()
            LRItemPriTitleKey = Formater.Format("LRItem{0}Title", (iRecordCount + 1).ToString)
            LRItemPriTitle = ReportVariables.Item(LRItemPriTitleKey)
            ' A text containing "%s" is replaced entirely by a header line over a measure line,
            ' and the rest of the table text is not kept. Texts without "%s" pass through as
            ' written.
            If LRItemPriTitle.IndexOf("%s") > -1 Then
                LRItemPriTitle = "{0}{1}"
                Dim kvs As New List(Of String)
                ' Header numbering starts at 0, one below the title number, so the first title
                ' takes Header0 and HeaderMeasure0. The CR-LF ends the first line.
                kvs.Add(FPrintDataDrivePattern.Header.Item("Header" & iRecordCount.ToString) + vbCrLf)
                kvs.Add(FPrintDataDrivePattern.Header.Item("HeaderMeasure" & iRecordCount.ToString))

                Formater = TFormater.Output()
                ' For example, Header0 "Speed" and HeaderMeasure0 "unit" give "Speed", a line
                ' break, then "unit".
                ComboBoxNewValue = Formater.Format(LRItemPriTitle, kvs)
                ' Overwrites the table text under the same key, so the parameter pass below sends
                ' the rebuilt title.
                ReportVariables.Item(LRItemPriTitleKey) = ComboBoxNewValue
            End If
        Next
        ' The last two columns take their titles straight from Header6 and Header7, overriding any
        ' table text.
        ReportVariables.Item("LRItem7Title") = FPrintDataDrivePattern.Header("Header6")
        ' Both Header6 and Header7 must exist in the drive pattern header.
        ReportVariables.Item("LRItem8Title") = FPrintDataDrivePattern.Header("Header7")

        ' Caption of the preview window, from the WindowCaption entry.
        _FormPreviewDrivePatternStraightReport.Text = ReportVariables.Item("WindowCaption")

        ' Same name filter as the summary: only entries the straight layout declares are passed.
        For i = 0 To ReportVariables.Count - 1
            For Parameter_Count = 0 To _FormPreviewDrivePatternStraightReport.ReportViewer1.LocalReport.GetParameters.Count - 1
                If _FormPreviewDrivePatternStraightReport.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = ReportVariables.Keys(i) Then
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(ReportVariables.Keys(i), ReportVariables.Values(i)))
                    Exit For
                End If
            Next
        Next
        'レポートパラメータに該当行数を格納
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("RowNumberParam0", ROW_COUNT_DRIVE_PATTERN_STRAIGHT))

        'チャートの印刷及びファイルへの書き込み記述
        DefaultViewChartSpeed = New Bitmap(FChartSpeed.Width, FChartSpeed.Height)
        ' The bitmaps match the charts' current size in pixels. A chart with zero width or height
        ' makes the Bitmap constructor throw before the Try, and the exception leaves this method.
        DefaultViewChartTorque = New Bitmap(FChartTorque.Width, FChartTorque.Height)
        ' This Try only ensures the bitmaps are disposed. A failure while drawing or saving still
        ' leaves this method.
        Try
            ' DrawToBitmap renders the chart, as it currently appears, into the bitmap.
            FChartSpeed.DrawToBitmap(DefaultViewChartSpeed, New Rectangle(0, 0, FChartSpeed.Width, FChartSpeed.Height))
            FChartTorque.DrawToBitmap(DefaultViewChartTorque, New Rectangle(0, 0, FChartTorque.Width, FChartTorque.Height))
            ' ファイル貼り付け用Temp時生成
            TempFileChartSpeed = Path.Combine(TSpecialFolder.GetTemporaryDir, "Renbebex_ChartSpeed.png")
            ' These are fixed names in the temp folder, so every drive pattern preparation,
            ' straight or rolling, overwrites the same two files.
            TempFileChartTorque = Path.Combine(TSpecialFolder.GetTemporaryDir, "Renbebex_ChartTorque.png")

            ' The report reads these PNG files back through the file URIs passed below.
            DefaultViewChartSpeed.Save(TempFileChartSpeed, Imaging.ImageFormat.Png)
            DefaultViewChartTorque.Save(TempFileChartTorque, Imaging.ImageFormat.Png)
        Finally
            ' Frees the bitmaps once saved. The PNG files stay on disk for the report.
            DefaultViewChartSpeed.Dispose()
            DefaultViewChartTorque.Dispose()
        End Try

        'レポートパラメータにTempからのチャート表示場所を格納
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRImageChartSpeed", "file:///" + Replace(TempFileChartSpeed, "\", "/")))
        ' Same path-to-URI conversion as the speed chart.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRImageChartTorque", "file:///" + Replace(TempFileChartTorque, "\", "/")))

        '差込データ取得　トークデータ読込1行毎に行う。
        For iRecordCount = 0 To FPrintDataDrivePattern.Body.Count - 1
            ' One report row per body entry, in body order.
            RowData = FPrintDataDrivePattern.Body.Item(iRecordCount)
            'Column0用は決まっているため個別に行う。
            _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.LRItemNoValueColumn.DefaultValue = RowData.Item("ValueNo")
            ' Report columns 1..8 take Value0..Value7, so column n takes Value{n-1}. A key missing
            ' from the row gives "".
            For LRItemRecno = 1 To 8
                ' Column names run from LRItem1ValueColumn to LRItem8ValueColumn.
                LRItemPri_No = "LRItem" & LRItemRecno & "ValueColumn"
                ' Fetched by name at run time, like the summary columns.
                LRItemPriValueColumn = CallByName(_FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1, LRItemPri_No, CallType.Get)
                ' The integer converts to text, so column 3 looks up the key "Value2".
                LRItemPriValue = LRItemRecno - 1
                If RowData.ContainsKey("Value" & LRItemPriValue) = True Then
                    ' Defaults stay until the next row overwrites them. Writing "" for missing
                    ' keys keeps one row's value from leaking into the next.
                    LRItemPriValueColumn.DefaultValue = RowData.Item("Value" & LRItemPriValue)
                Else
                    LRItemPriValueColumn.DefaultValue = ""
                End If
            Next
            ' NewDataTable1Row takes every column's current default, including the row number set
            ' above.
            ItemRow = _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.NewDataTable1Row
            _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
        Next
        '40行にするためにデータの数が不足している場合は空白行を追加し、40行にする。
        If FPrintDataDrivePattern.Body.Count Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT <> 0 Then
            ' Number of data rows before padding.
            Dim RowCount As Integer
            Dim AddCount As Integer
            Dim RowType As Integer
            RowCount = FPrintDataDrivePattern.Body.Count
            AddCount = 0

            ' Every column gets " " as its default, so each blank row shows a space in every cell.
            For RowType = 0 To _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.Columns.Count - 1
                ' Blank rows carry " " in every column, including ValueNo. These defaults stay on
                ' this form instance, which is discarded after the preview or print.
                _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.Columns(RowType).DefaultValue = " "
            Next
            ' Runs at least once, which is correct because this block is entered only when the
            ' count is not already a multiple of 40. For example, 25 rows get 15 blanks to make 40
            ' and 65 rows get 15 to make 80. 0 or 40 rows get none.
            Do
                ItemRow = _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.NewDataTable1Row
                _FormPreviewDrivePatternStraightReport._ReportCommitMotor_DrivePatternStraightUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
                AddCount += 1
            Loop Until (RowCount + AddCount) Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT = 0
        End If

        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        ' Added without the name check, so the straight layout must declare LRFont.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        Try
            ' Sends titles, RowNumberParam0, the chart URIs and the font in one call.
            _FormPreviewDrivePatternStraightReport.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            _FormPreviewDrivePatternStraightReport.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            _FormPreviewDrivePatternStraightReport.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            myEx = ex
            ' Reported here and not rethrown, so the preview or print still follows.
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareDrivePatternStraight")
        End Try
    End Sub

    ''' <summary>
    ''' ドライブパターン(ロール矢印)出力用データ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareDrivePatternRolling()
        Dim sFontName As String
        Dim RowData As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iRecordCount As Integer
        Dim ComboBoxNewValue As String
        Dim DefaultViewChartSpeed As Bitmap
        Dim DefaultViewChartTorque As Bitmap
        Dim TempFileChartSpeed As String
        Dim TempFileChartTorque As String
        Dim LRItemPriValueColumn As DataColumn
        Dim LRItemRecno As Integer
        Dim LRItemPriTitle As String
        Dim LRItemPriTitleKey As String
        Dim LRItemPriValue As String
        Dim LRItemPri_No As String
        Dim ItemRow As DataRow
        Dim myEx As Exception
        Dim i As Integer
        Dim Parameter_Count As Integer
        Dim Formater As TFormater.TSettingFormater

        ' A fresh rolling form per request, as for the straight layout.
        _FormPreviewDrivePatternRollingReport = New _ReportCommitMotor_DrivePatternRollingForm

        _FormPreviewDrivePatternRollingReport.ReportViewer1.LocalReport.EnableExternalImages = True

        ' レポートパラメータ作成
        'ドライブパターン帳票のシート名称用
        DisplayFileName = "form_printer_drive_pattern_rolling"

        ' Same shared table as the straight layout. Here eight titles are rebuilt, and titles 9
        ' and 10 come from Header8 and Header9.
        ReportVariables = _GetReportVariables("form_printer_drive_pattern")
        'DrivePatternのタイトル作成
        For iRecordCount = 0 To 7
            ' Key of title iRecordCount + 1, running through the first eight titles.
            Formater = TFormater.Input()
            LRItemPriTitleKey = Formater.Format("LRItem{0}Title", (iRecordCount + 1).ToString)
            LRItemPriTitle = ReportVariables.Item(LRItemPriTitleKey)
            ' Same rule as the straight layout: "%s" in the text means header over measure, and
            ' other texts pass through.
            If LRItemPriTitle.IndexOf("%s") > -1 Then
                LRItemPriTitle = "{0}{1}"
                Dim kvs As New List(Of String)
                ' The eighth title takes Header7 and HeaderMeasure7.
                kvs.Add(FPrintDataDrivePattern.Header.Item("Header" & iRecordCount.ToString) + vbCrLf)
                kvs.Add(FPrintDataDrivePattern.Header.Item("HeaderMeasure" & iRecordCount.ToString))

                Formater = TFormater.Output()
                ComboBoxNewValue = Formater.Format(LRItemPriTitle, kvs)
                ReportVariables.Item(LRItemPriTitleKey) = ComboBoxNewValue
            End If
        Next
        ' Header8 and Header9 must be present for the rolling layout.
        ReportVariables.Item("LRItem9Title") = FPrintDataDrivePattern.Header("Header8")
        ReportVariables.Item("LRItem10Title") = FPrintDataDrivePattern.Header("Header9")

        ' Name filter against the rolling layout's parameters.
        For i = 0 To ReportVariables.Count - 1
            For Parameter_Count = 0 To _FormPreviewDrivePatternRollingReport.ReportViewer1.LocalReport.GetParameters.Count - 1
                If _FormPreviewDrivePatternRollingReport.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = ReportVariables.Keys(i) Then
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(ReportVariables.Keys(i), ReportVariables.Values(i)))
                    Exit For
                End If
            Next
        Next
        ' The caption only affects the preview window, so setting it after the parameter pass
        ' changes nothing in the report.
        _FormPreviewDrivePatternRollingReport.Text = ReportVariables.Item("WindowCaption")
        ' Tells the rolling layout its page height of 40 rows.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("RowNumberParam0", ROW_COUNT_DRIVE_PATTERN_ROLLING))

        'チャートの印刷及びファイルへの書き込み記述
        DefaultViewChartSpeed = New Bitmap(FChartSpeed.Width, FChartSpeed.Height)
        ' Same chart capture as the straight layout. A zero-sized chart throws before the Try.
        DefaultViewChartTorque = New Bitmap(FChartTorque.Width, FChartTorque.Height)
        Try
            FChartSpeed.DrawToBitmap(DefaultViewChartSpeed, New Rectangle(0, 0, FChartSpeed.Width, FChartSpeed.Height))
            FChartTorque.DrawToBitmap(DefaultViewChartTorque, New Rectangle(0, 0, FChartTorque.Width, FChartTorque.Height))
            ' ファイル貼り付け用Temp時生成
            TempFileChartSpeed = Path.Combine(TSpecialFolder.GetTemporaryDir, "Renbebex_ChartSpeed.png")
            TempFileChartTorque = Path.Combine(TSpecialFolder.GetTemporaryDir, "Renbebex_ChartTorque.png")

            ' Writes to the same temp files as the straight layout.
            DefaultViewChartSpeed.Save(TempFileChartSpeed, Imaging.ImageFormat.Png)
            DefaultViewChartTorque.Save(TempFileChartTorque, Imaging.ImageFormat.Png)
        Finally
            DefaultViewChartSpeed.Dispose()
            DefaultViewChartTorque.Dispose()
        End Try

        'レポートパラメータにTempからのチャート表示場所を格納
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRImageChartSpeed", "file:///" + Replace(TempFileChartSpeed, "\", "/")))
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRImageChartTorque", "file:///" + Replace(TempFileChartTorque, "\", "/")))

        '差込データ取得　トークデータ読込1行毎に行う。
        For iRecordCount = 0 To FPrintDataDrivePattern.Body.Count - 1
            ' Same row loop as the straight layout, but over ten value columns.
            RowData = FPrintDataDrivePattern.Body.Item(iRecordCount)
            'Column0用は決まっているため個別に行う。
            _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.LRItemNoValueColumn.DefaultValue = RowData.Item("ValueNo")
            ' Ten value columns here, taking Value0..Value9.
            For LRItemRecno = 1 To 10
                ' Column names run from LRItem1ValueColumn to LRItem10ValueColumn.
                LRItemPri_No = "LRItem" & LRItemRecno & "ValueColumn"
                LRItemPriValueColumn = CallByName(_FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1, LRItemPri_No, CallType.Get)
                ' Column 10 looks up "Value9".
                LRItemPriValue = LRItemRecno - 1
                If RowData.ContainsKey("Value" & LRItemPriValue) = True Then
                    LRItemPriValueColumn.DefaultValue = RowData.Item("Value" & LRItemPriValue)
                Else
                    ' "" keeps the previous row's value from carrying into this row.
                    LRItemPriValueColumn.DefaultValue = ""
                End If
            Next
            ItemRow = _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.NewDataTable1Row
            _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
        Next
        '40行にするためにデータの数が不足している場合は空白行を追加し、40行にする。
        If FPrintDataDrivePattern.Body.Count Mod ROW_COUNT_DRIVE_PATTERN_ROLLING <> 0 Then
            Dim RowCount As Integer
            Dim AddCount As Integer
            Dim RowType As Integer
            RowCount = FPrintDataDrivePattern.Body.Count
            AddCount = 0

            For RowType = 0 To _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.Columns.Count - 1
                ' Blank rows show a space in every column.
                _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.Columns(RowType).DefaultValue = " "
            Next
            ' Same padding as the straight layout. For example, 41 rows get 39 blanks to reach 80.
            Do
                ItemRow = _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.NewDataTable1Row
                _FormPreviewDrivePatternRollingReport._ReportCommitMotor_DrivePatternRollingUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
                AddCount += 1
            Loop Until (RowCount + AddCount) Mod ROW_COUNT_DRIVE_PATTERN_ROLLING = 0
        End If

        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        ' Added without the name check, so the rolling layout must declare LRFont.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        Try
            _FormPreviewDrivePatternRollingReport.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            _FormPreviewDrivePatternRollingReport.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            _FormPreviewDrivePatternRollingReport.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareDrivePatternRolling")
        End Try
    End Sub

    ''' <summary>
    ''' ブロックパターン出力用データ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareBlockPattern()
        Dim sFontName As String
        Dim RowData As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iRowNo As Integer
        Dim ItemRow As DataRow
        Dim LRItemInputDataTitleColumn As DataColumn
        Dim LRItemInputDataValueColumn As DataColumn
        Dim LRItemInputDataTitleColumn_No As String
        Dim LRItemInputDataTitle_No As String
        Dim LRItemInputDataValueColumn_No As String
        Dim LRItemInputDataValue_No As String

        Dim LRItemCarryDataTitleColumn As DataColumn
        Dim LRItemCarryDataValueColumn As DataColumn
        Dim LRItemCarryDataTitle_Column_No As String
        Dim LRItemCarryDataTitle_No As String
        Dim LRItemCarryDataValue_Column_No As String
        Dim LRItemCarryDataValue_No As String
        ' Five slots for one motor carry row: the title and the FF, TF, FT and TT values.
        Dim LRItemCarryDataColumns(4) As DataColumn

        Dim FPrintDataBlockPatternLastData As Dictionary(Of String, String)             'ブロックパターンラスト用データ

        Dim LRItemMotorCarryDataTitleColumn_No As String
        Dim LRItemMotorCarryDataTitleColumn As String

        Dim LRItemMotorCarryDataValueFF_No As String
        Dim LRItemMotorCarryDataValueFF As String
        Dim LRItemMotorCarryDataValueTF_No As String
        Dim LRItemMotorCarryDataValueTF As String
        Dim LRItemMotorCarryDataValueFT_No As String
        Dim LRItemMotorCarryDataValueFT As String
        Dim LRItemMotorCarryDataValueTT_No As String
        Dim LRItemMotorCarryDataValueTT As String

        ' Column counter, reused by the three loops below.
        Dim LRItemCount As Integer
        Dim myEx As Exception

        ' A fresh form, so both dataset tables start empty.
        _FormPreviewBlockPatternReport = New _ReportCommitMotor_BlockPatternForm

        ' Needed because factor images and the motor image are passed as file URIs.
        _FormPreviewBlockPatternReport.ReportViewer1.LocalReport.EnableExternalImages = True

        ' レポートパラメータ作成
        'プレビュー用のシート名
        DisplayFileName = "form_printer_block_pattern_last"

        ' Texts of the block pattern message class, read now from the database.
        ' CreatePrintDataBlockPatternFactor and MakeBlockLastData both receive this dictionary.
        ReportVariables = _GetReportVariables("form_printer_block_pattern")

        ' Only LRItemTitle, LRItemMotorTitle and LRFont go to this report as parameters. All other
        ' block text travels in the two dataset tables.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRItemTitle", ReportVariables.Item("LRItemTitle")))
        ' Window caption. WindowCaption must be in the table.
        _FormPreviewBlockPatternReport.Text = ReportVariables.Item("WindowCaption")
        'ブロックパターンフォームの表示データボディブロックパターンファクタ用データの作成
        FPrintDataBlockPatternFactor = PrintData.TPrintData.CreatePrintDataBlockPatternFactor(ReportVariables, FPrintDataBlockPattern)

        'BodyのBlock分最大18行処理
        For iRowNo = 0 To FPrintDataBlockPattern.Body.Count - 1
            ' One factor row per body entry of the block data, fetched by index. Every key read
            ' below with Item must be in it.
            RowData = FPrintDataBlockPatternFactor.Get_(iRowNo)
            '入力条件に対し該当行数を判別する。(最大18行)
            For LRItemCount = 0 To 16
                'LRItemCount=0で名称を設定し計算に入る
                If LRItemCount = 0 Then      'Columnで処理しなおしてDataTableに1行追加する
                    ' Column 0 uses names without a number: LRItemInputDataTitleColumn takes the
                    ' value of the key LRItemInputDataTitle.
                    LRItemInputDataTitleColumn_No = "LRItemInputDataTitleColumn"
                    LRItemInputDataValueColumn_No = "LRItemInputDataValueColumn"
                    LRItemInputDataTitle_No = "LRItemInputDataTitle"
                    LRItemInputDataValue_No = "LRItemInputDataValue"
                Else
                    ' Columns 1..16 carry their number. For example, pass 3 fills
                    ' LRItemInputDataTitle3Column from the key LRItemInputDataTitle3, giving 17
                    ' title/value pairs in all.
                    LRItemInputDataTitleColumn_No = "LRItemInputDataTitle" & LRItemCount & "Column"
                    LRItemInputDataTitle_No = "LRItemInputDataTitle" & LRItemCount
                    LRItemInputDataValueColumn_No = "LRItemInputDataValue" & LRItemCount & "Column"
                    LRItemInputDataValue_No = "LRItemInputDataValue" & LRItemCount
                End If
                ' Title and value columns are set on every pass, so nothing from the previous
                ' factor row survives.
                LRItemInputDataTitleColumn = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1, LRItemInputDataTitleColumn_No, CallType.Get)
                LRItemInputDataTitleColumn.DefaultValue = RowData.Item(LRItemInputDataTitle_No)
                LRItemInputDataValueColumn = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1, LRItemInputDataValueColumn_No, CallType.Get)
                LRItemInputDataValueColumn.DefaultValue = RowData.Item(LRItemInputDataValue_No)
            Next
            '入力条件に対し該当行数を判別する。(最大13行)
            For LRItemCount = 0 To 12
                'LRItemCount=0で項目名を設定
                If LRItemCount = 0 Then      'Columnで処理しなおしてDataTableに1行追加する
                    ' Carry slot 0 has a title but no value column to fill. The empty value key
                    ' marks this.
                    LRItemCarryDataTitle_Column_No = "LRItemCarryDataTitleColumn"
                    LRItemCarryDataTitle_No = "LRItemCarryDataTitle"
                    LRItemCarryDataValue_Column_No = "LRItemCarryDataValueColumn"
                    LRItemCarryDataValue_No = ""
                Else
                    ' Slots 1..12 fill numbered title and value columns, which with slot 0 gives
                    ' 13 titles and 12 values.
                    LRItemCarryDataTitle_Column_No = "LRItemCarryDataTitle" & LRItemCount & "Column"
                    LRItemCarryDataTitle_No = "LRItemCarryDataTitle" & LRItemCount
                    LRItemCarryDataValue_Column_No = "LRItemCarryDataValue" & LRItemCount & "Column"
                    LRItemCarryDataValue_No = "LRItemCarryDataValue" & LRItemCount
                End If
                LRItemCarryDataTitleColumn = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1, LRItemCarryDataTitle_Column_No, CallType.Get)
                ' The title key must exist in every factor row, including slot 0.
                LRItemCarryDataTitleColumn.DefaultValue = RowData.Item(LRItemCarryDataTitle_No)
                If LRItemCarryDataValue_No.Length <> 0 Then              'LRItemCarryDataValue 0は本データがない
                    LRItemCarryDataValueColumn = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1, LRItemCarryDataValue_Column_No, CallType.Get)
                    LRItemCarryDataValueColumn.DefaultValue = RowData.Item(LRItemCarryDataValue_No)
                End If
            Next
            ''DefaultValueに該当項目を訂正
            _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1.LRItemFactorTitleColumn.DefaultValue = RowData.Item("LRItemFactorTitle")
            _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1.LRImageFactorImageColumn.DefaultValue = "file:///" + Replace(RowData.Item("LRImageFactorImage"), "\", "/")
            ItemRow = _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1.NewDataTable1Row
            ' One DataTable1 row per block body entry, carrying every default set in this pass.
            _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
        Next


        'BlockLastData(最後の一行)部分を作成
        PrintData.TPrintData.MakeBlockLastData(FPrintDataBlockPattern.Header, ReportVariables)

        '必要なデータをレポートフォームへ代入
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRItemMotorCarryDataTitleTopColumn.DefaultValue = ReportVariables.Item("LRItemMotorCarryDataTitleTop")
        ' These top cells are read after MakeBlockLastData has run with the same dictionary, so
        ' any change it makes to these keys is seen here.
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRItemMotorCarryDataValueFFTopColumn.DefaultValue = ReportVariables.Item("LRItemMotorCarryDataValueFFTop")
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRItemMotorCarryDataValueFTTopColumn.DefaultValue = ReportVariables.Item("LRItemMotorCarryDataValueFTTop")
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRItemMotorCarryDataValueTFTopColumn.DefaultValue = ReportVariables.Item("LRItemMotorCarryDataValueTFTop")
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRItemMotorCarryDataValueTTTopColumn.DefaultValue = ReportVariables.Item("LRItemMotorCarryDataValueTTTop")

        ' Only an alias, so reads go to FPrintDataBlockPattern.Header itself.
        Dim FPrintDataBlockPatternLastDataHeader = FPrintDataBlockPattern.Header

        'プレビュー用にカラムに移し変える
        For LRItemCount = 1 To 14
            'まず領域を新規確保する。
            ReDim LRItemCarryDataColumns(4)

            ' Column names for motor carry row n. For example, n = 2 gives
            ' LRItemMotorCarryDataTitle2Column and LRItemMotorCarryDataValueFF2Column.
            LRItemMotorCarryDataTitleColumn_No = "LRItemMotorCarryDataTitle" & LRItemCount.ToString & "Column"
            LRItemMotorCarryDataValueFF_No = "LRItemMotorCarryDataValueFF" & LRItemCount.ToString & "Column"
            LRItemMotorCarryDataValueTF_No = "LRItemMotorCarryDataValueTF" & LRItemCount.ToString & "Column"
            LRItemMotorCarryDataValueFT_No = "LRItemMotorCarryDataValueFT" & LRItemCount.ToString & "Column"
            LRItemMotorCarryDataValueTT_No = "LRItemMotorCarryDataValueTT" & LRItemCount.ToString & "Column"

            ' The header keys are the column names without the Column suffix, so row 2 reads
            ' LRItemMotorCarryDataTitle2 and LRItemMotorCarryDataValueFF2.
            LRItemMotorCarryDataTitleColumn = "LRItemMotorCarryDataTitle" & LRItemCount.ToString
            LRItemMotorCarryDataValueFF = "LRItemMotorCarryDataValueFF" & LRItemCount.ToString
            LRItemMotorCarryDataValueTF = "LRItemMotorCarryDataValueTF" & LRItemCount.ToString
            LRItemMotorCarryDataValueFT = "LRItemMotorCarryDataValueFT" & LRItemCount.ToString
            LRItemMotorCarryDataValueTT = "LRItemMotorCarryDataValueTT" & LRItemCount.ToString

            'LRItem1TitleColumnこのようなカラム名が作られ格納されていく

            LRItemCarryDataColumns(0) = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2, LRItemMotorCarryDataTitleColumn_No, CallType.Get)
            LRItemCarryDataColumns(0).DefaultValue = FPrintDataBlockPatternLastDataHeader.Item(LRItemMotorCarryDataTitleColumn)
            LRItemCarryDataColumns(1) = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2, LRItemMotorCarryDataValueFF_No, CallType.Get)
            LRItemCarryDataColumns(1).DefaultValue = FPrintDataBlockPatternLastDataHeader.Item(LRItemMotorCarryDataValueFF)
            LRItemCarryDataColumns(2) = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2, LRItemMotorCarryDataValueTF_No, CallType.Get)
            LRItemCarryDataColumns(2).DefaultValue = FPrintDataBlockPatternLastDataHeader.Item(LRItemMotorCarryDataValueTF)
            LRItemCarryDataColumns(3) = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2, LRItemMotorCarryDataValueFT_No, CallType.Get)
            LRItemCarryDataColumns(3).DefaultValue = FPrintDataBlockPatternLastDataHeader.Item(LRItemMotorCarryDataValueFT)
            LRItemCarryDataColumns(4) = CallByName(_FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2, LRItemMotorCarryDataValueTT_No, CallType.Get)
            LRItemCarryDataColumns(4).DefaultValue = FPrintDataBlockPatternLastDataHeader.Item(LRItemMotorCarryDataValueTT)
        Next

        ' Added without the name check, so the block layout must declare LRItemMotorTitle.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRItemMotorTitle", ReportVariables.Item("LRItemMotorTitle")))
        ' The motor image path comes from the block header's ImageFile entry.
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.LRImageMotorImageColumn.DefaultValue = "file:///" + Replace(FPrintDataBlockPatternLastDataHeader.Item("ImageFile"), "\", "/")
        ' DataTable2 always gets exactly one row.
        ItemRow = _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.NewDataTable2Row
        ' The row takes every DataTable2 default set above: the top titles, the 14 carry rows and
        ' the motor image.
        _FormPreviewBlockPatternReport._ReportCommitMotor_BlockPatternUserDataSet.DataTable2.AddDataTable2Row(ItemRow)

        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        Try
            ' Sends only LRItemTitle, LRItemMotorTitle and LRFont.
            _FormPreviewBlockPatternReport.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            _FormPreviewBlockPatternReport.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            _FormPreviewBlockPatternReport.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            myEx = ex
            ' Reported and not rethrown, so the caller still shows or prints the form.
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareBlockPattern")
        End Try

    End Sub

    ''' <summary>
    ''' トルク出力帳票データ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareTorque()
        Dim RowData As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iItemCount As Integer
        Dim myEx As Exception
        Dim sFontName As String
        Dim ComboBoxNewValue As String
        Dim iRowRecord As Integer
        Dim LRItemPriValueColumn As DataColumn
        Dim LRItemRecno As Integer
        Dim LRItemPriTitle As String
        Dim LRItemPriValue As String
        Dim LRItemPri_No As String
        Dim ItemRow As DataRow
        Dim BlankExclusionPriTitleValue As String
        Dim BlankExclusionPriTitle As String
        Dim Parameter_Count As Integer
        Dim Temp As String

        ' A fresh torque form, so its table starts empty.
        _FormPreviewTorque = New _ReportCommitMotor_TorqueForm

        ' レポートパラメータ作成
        'プレビュー用のシート名
        DisplayFileName = "form_printer_torque"

        ' Texts of the torque message class, read now from the database.
        ReportVariables = _GetReportVariables("form_printer_torque")

        ' Items 1..10 get two-line titles, a header label then its measure, so item 6, for
        ' example, shows FrictionTorque over FrictionTorqueMeasure. Items 4 and 8 are skipped.
        ' Every rebuilt title must contain "%s"; otherwise an error box appears and preparation
        ' stops.
        For iItemCount = 1 To 10
            ' Key of title iItemCount, for items 1 through 10.
            BlankExclusionPriTitle = TFormater.Input().Format("LRItem{0}Title", iItemCount.ToString)
            Select Case iItemCount           '4,8項目は空きのため処理を行わない
                ' Items 4 and 8 keep their table text and are passed as they are.
                Case 4, 8
                Case Else
                    ' Must exist for every item except 4 and 8.
                    LRItemPriTitle = ReportVariables.Item(BlankExclusionPriTitle)
                    If LRItemPriTitle.IndexOf("%s") > -1 Then
                        '２行用
                        LRItemPriTitle = "{0}{1}"
                    Else
                        ' Exit Sub leaves before SetParameters, so the form created above reaches
                        ' the caller with no parameters set and no rows added.
                        MessageBox.Show("予期しないエラー", "TFormCommitMotorPrintMenu.vb: PrepareTorque")
                        Exit Sub
                    End If
                    Dim kvs As New List(Of String)
                    Select Case iItemCount
                        Case 1
                            ' Item 1 is the time label over its measure, both read from the torque
                            ' header.
                            kvs.Add(FPrintDataTorque.Header.Item("Time") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("TimeMeasure"))
                        Case 2
                            kvs.Add(FPrintDataTorque.Header.Item("PreFrequency") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("PreFrequencyMeasure"))
                        Case 3
                            kvs.Add(FPrintDataTorque.Header.Item("Frequency") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("FrequencyMeasure"))
                        Case 5
                            kvs.Add(FPrintDataTorque.Header.Item("Behavior") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("BehaviorMeasure"))
                        Case 6
                            kvs.Add(FPrintDataTorque.Header.Item("FrictionTorque") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("FrictionTorqueMeasure"))
                        Case 7
                            kvs.Add(FPrintDataTorque.Header.Item("AdjustableSpeedTorque") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("AdjustableSpeedTorqueMeasure"))
                        Case 9
                            kvs.Add(FPrintDataTorque.Header.Item("EpigeneConservation") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("EpigeneConservationMeasure"))
                        Case 10
                            kvs.Add(FPrintDataTorque.Header.Item("IntervalTorque") + vbCrLf)
                            kvs.Add(FPrintDataTorque.Header.Item("IntervalTorqueMeasure"))
                    End Select
                    ' For example, header "Time" and measure "s" give "Time", a line break, then
                    ' "s".
                    ComboBoxNewValue = TFormater.Output().Format(LRItemPriTitle, kvs)
                    ReportVariables.Item(BlankExclusionPriTitle) = ComboBoxNewValue
            End Select
        Next
        ' Comment texts LRItemComment2..LRItemComment7 get one value each, in pairs: effective
        ' torque, maximum running torque and necessity maximum torque, each followed by its load
        ' factor.
        For iItemCount = 2 To 7
            ' Key of comment iItemCount, from LRItemComment2 to LRItemComment7. LRItemComment1 is
            ' passed as the table wrote it.
            BlankExclusionPriTitleValue = TFormater.Input().Format("LRItemComment{0}", iItemCount.ToString)
            ' Must exist for each of the six comments.
            LRItemPriTitle = ReportVariables.Item(BlankExclusionPriTitleValue)
            If LRItemPriTitle.IndexOf("%s") > -1 Then
                ' Literal braces are parked as XXX and YYY, so the formatter sees only the {0}
                ' made from "%s", and "%%" becomes a single "%". For example, "Load %s%% {A}"
                ' becomes "Load {0}% XXXAYYY", then "Load 85% {A}" once formatted with "85" and
                ' restored. Any XXX or YYY already in the text also comes back as a brace.
                LRItemPriTitle = LRItemPriTitle.Replace("{", "XXX")
                LRItemPriTitle = LRItemPriTitle.Replace("}", "YYY")
                ' Each "%s" becomes {0}, so a repeated placeholder gets the same value in every
                ' copy.
                LRItemPriTitle = LRItemPriTitle.Replace("%s", "{0}")
                ' Runs after "%s" is handled, so a "%%s" in the text has already become "%{0}" by
                ' then.
                LRItemPriTitle = LRItemPriTitle.Replace("%%", "%")
            Else
                ' Same early stop as for the titles: the form is left unprepared and the caller
                ' still shows or prints it.
                MessageBox.Show("予期しないエラー", "TFormCommitMotorPrintMenu.vb: PrepareTorque")
                Exit Sub
            End If
            Temp = ""
            Select Case iItemCount
                Case 2
                    ' Comment 2 shows EffectiveTorque and comment 3 its load factor. Later pairs
                    ' follow the same order.
                    Temp = FPrintDataTorque.Header.Item("EffectiveTorque")
                Case 3
                    Temp = FPrintDataTorque.Header.Item("EffectiveTorqueLoadFactor")
                Case 4
                    Temp = FPrintDataTorque.Header.Item("MotorRunningTorqueMax")
                Case 5
                    Temp = FPrintDataTorque.Header.Item("MotorRunningTorqueMaxLoadFactor")
                Case 6
                    Temp = FPrintDataTorque.Header.Item("NecessityMaxTorque")
                Case 7
                    Temp = FPrintDataTorque.Header.Item("NecessityMaxTorqueLoadFactor")
            End Select
            ' Puts the single value into the placeholder, so "Load {0}%" with "85" gives "Load
            ' 85%".
            ComboBoxNewValue = TFormater.Output().Format(LRItemPriTitle, Temp)

            ' Restores the parked braces after formatting, so braces from the table reach the
            ' report as written.
            ComboBoxNewValue = ComboBoxNewValue.Replace("XXX", "{")
            ComboBoxNewValue = ComboBoxNewValue.Replace("YYY", "}")
            ReportVariables.Item(BlankExclusionPriTitleValue) = ComboBoxNewValue
        Next
        ' Name filter against the torque layout's parameters, run after titles and comments are
        ' rebuilt.
        For iItemCount = 0 To ReportVariables.Count - 1
            For Parameter_Count = 0 To _FormPreviewTorque.ReportViewer1.LocalReport.GetParameters.Count - 1
                If _FormPreviewTorque.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = ReportVariables.Keys(iItemCount) Then
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(ReportVariables.Keys(iItemCount), ReportVariables.Values(iItemCount)))
                    Exit For
                End If
            Next
        Next
        ' Added without the name check, whether or not the loop above already passed it.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRItemTitle", ReportVariables.Item("LRItemTitle")))
        _FormPreviewTorque.Text = ReportVariables.Item("WindowCaption")

        ' Tells the layout its page height of 40 rows.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("RowNumberParam0", ROW_COUNT_TORQUE))

        '差込データ取得　トークデータ読込1行毎に行う。
        For iRowRecord = 0 To FPrintDataTorque.Body.Count - 1
            ' One report row per torque body entry.
            RowData = FPrintDataTorque.Body.Item(iRowRecord)
            'Column0用は決まっているため個別に行う。
            _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.LRItemNoValueColumn.DefaultValue = RowData.Item("Row")
            ' Columns 4 and 8 are never written here. The other columns map to named row keys read
            ' with Item, so each of those keys must be present in every row.
            For LRItemRecno = 1 To 10
                ' Columns 4 and 8 are left untouched, so they keep the default the typed dataset
                ' gives them.
                Select Case LRItemRecno
                    Case 4, 8
                    Case Else
                        LRItemPri_No = "LRItem" & LRItemRecno & "ValueColumn"
                        LRItemPriValueColumn = CallByName(_FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1, LRItemPri_No, CallType.Get)
                        ' Cleared before each column, so a case that sets nothing would write "".
                        LRItemPriValue = ""
                        Select Case LRItemRecno
                            Case 1
                                LRItemPriValue = RowData.Item("Time")
                            Case 2
                                LRItemPriValue = RowData.Item("PreFrequency")
                            Case 3
                                LRItemPriValue = RowData.Item("Frequency")
                            Case 5
                                LRItemPriValue = RowData.Item("Behavior")
                            Case 6
                                LRItemPriValue = RowData.Item("FrictionTorque")
                            Case 7
                                ' For columns 7 and 10, the S variant is shown whenever it differs
                                ' from the plain value. Under Option Compare Text this test
                                ' ignores case.
                                If RowData.Item("AdjustableSpeedTorque") = RowData.Item("AdjustableSpeedTorqueS") Then
                                    LRItemPriValue = RowData.Item("AdjustableSpeedTorque")
                                Else
                                    LRItemPriValue = RowData.Item("AdjustableSpeedTorqueS")
                                End If
                            Case 9
                                LRItemPriValue = RowData.Item("EpigeneConservation")
                            Case 10
                                If RowData.Item("IntervalTorque") = RowData.Item("IntervalTorqueS") Then
                                    LRItemPriValue = RowData.Item("IntervalTorque")
                                Else
                                    LRItemPriValue = RowData.Item("IntervalTorqueS")
                                End If
                        End Select
                        ' The chosen text becomes the column default for the row added below.
                        LRItemPriValueColumn.DefaultValue = LRItemPriValue
                End Select
            Next
            ItemRow = _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.NewDataTable1Row
            _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
        Next
        '40行にするためにデータの数が不足している場合は空白行を追加し、40行にする。
        If FPrintDataTorque.Body.Count Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT <> 0 Then
            ' The padding constant equals ROW_COUNT_TORQUE, so 52 rows get 28 blanks to make 80.
            Dim RowCount As Integer
            Dim AddCount As Integer
            Dim RowType As Integer
            RowCount = FPrintDataTorque.Body.Count
            AddCount = 0

            For RowType = 0 To _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.Columns.Count - 1
                ' Every column, including 4 and 8, gets " " for the blank rows.
                _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.Columns(RowType).DefaultValue = " "
            Next
            Do
                ItemRow = _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.NewDataTable1Row
                _FormPreviewTorque._ReportCommitMotor_TorqueUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
                AddCount += 1
            Loop Until (RowCount + AddCount) Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT = 0
        End If
        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        Try
            ' Sends titles, comments, RowNumberParam0 and the font in one call.
            _FormPreviewTorque.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            _FormPreviewTorque.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            _FormPreviewTorque.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareTorque")
        End Try

    End Sub

    ''' <summary>
    ''' 回生帳票用のデータ設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareDischarge()
        Dim RowData As Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)
        Dim listReportParameter As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim iItemCount As Integer
        Dim myEx As Exception
        Dim sFontName As String
        Dim ComboBoxNewValue As String
        Dim iRowRecord As Integer
        Dim LRItemPriValueColumn As DataColumn
        Dim LRItemRecno As Integer
        Dim LRItemPriTitle As String
        Dim LRItemPriValue As String
        Dim LRItemPri_No As String
        Dim ItemRow As DataRow
        Dim BlankExclusionPriTitle As String
        Dim Parameter_Count As Integer
        Dim Temp As String
        ' Holds the first-line part when a Japanese caption is split.
        Dim ADDTemp As String

        ' A fresh discharge form, so its table starts empty.
        _FormPreviewDischarge = New _ReportCommitMotor_DischargeForm

        ' レポートパラメータ作成
        'プレビュー用のシート名
        DisplayFileName = "form_printer_discharge"

        ' Texts of the discharge message class, read now from the database.
        ReportVariables = _GetReportVariables("form_printer_discharge")
        ' Seven two-line titles, each a caption over its symbol.
        For iItemCount = 1 To 7
            BlankExclusionPriTitle = TFormater.Input().Format("LRItem{0}Title", iItemCount.ToString)
            ' Each of LRItem1Title to LRItem7Title must be in the table.
            LRItemPriTitle = ReportVariables.Item(BlankExclusionPriTitle)
            ' Caption on the first line and symbol on the second. Here the line break sits between
            ' the placeholders rather than being appended to the first value.
            If LRItemPriTitle.IndexOf("%s") > -1 Then    '2行用
                ' For example, caption C and symbol S give C, a line break, then S.
                LRItemPriTitle = "{0}" + vbCrLf + "{1}"
            Else
                MessageBox.Show("予期しないエラー", "TFormCommitMotorPrintMenu.vb: PrepareTorque")
                ' Leaves before SetParameters. The caller still shows or prints the new form.
                Exit Sub
            End If
            Dim kvs As New List(Of String)
            Select Case iItemCount
                Case 1
                    ' Item 1 is the Er caption over the Er symbol, never split.
                    kvs.Add(FPrintDataDischarge.Header.Item("ErCaption"))
                    kvs.Add(FPrintDataDischarge.Header.Item("ErSymbol"))
                Case 2
                    ' For Japanese, captions 2, 3, 4 and 6 are split into two lines by fixed
                    ' character counts: 5 then up to 11 (item 2), 3 then up to 10 (item 3), 4 then
                    ' up to 10 (item 4), and 4 then up to 8 (item 6). A 20-character caption for
                    ' item 2 thus prints characters 1-5, a line break, then characters 6-16, and
                    ' the rest is not shown. Mid returns "" when the start is past the end, so a
                    ' short caption gets a short or empty second line.
                    If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultJapanese Then
                        ' The Japanese caption is split: characters 1-5 on one line, then up to 11
                        ' from character 6.
                        Temp = FPrintDataDischarge.Header.Item("EcCaption")
                        ' Mid returns the whole caption when it is shorter than 5, so a
                        ' 3-character caption gives all 3 on the first line and an empty second
                        ' line.
                        ADDTemp = Mid(Temp, 1, 5)
                        Temp = Mid(Temp, 6, 11)
                        ' The title then has three lines: the two caption parts and, from the
                        ' pattern, the symbol.
                        Temp = ADDTemp + vbCrLf + Temp
                        kvs.Add(Temp)
                    Else
                        ' Other languages keep the caption on one line.
                        kvs.Add(FPrintDataDischarge.Header.Item("EcCaption"))
                    End If
                    kvs.Add(FPrintDataDischarge.Header.Item("EcSymbol"))
                Case 3
                    If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultJapanese Then
                        ' Item 3 is split after 3 characters, with up to 10 more.
                        Temp = FPrintDataDischarge.Header.Item("EmCaption")
                        ADDTemp = Mid(Temp, 1, 3)
                        Temp = Mid(Temp, 4, 10)
                        Temp = ADDTemp + vbCrLf + Temp
                        kvs.Add(Temp)
                    Else
                        kvs.Add(FPrintDataDischarge.Header.Item("EmCaption"))
                    End If
                    kvs.Add(FPrintDataDischarge.Header.Item("EmSymbol"))
                Case 4
                    If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultJapanese Then
                        ' Item 4 reads the keys Ecaption and Esymbol as spelled here.
                        Temp = FPrintDataDischarge.Header.Item("Ecaption")
                        ' Item 4 is split after 4 characters, with up to 10 more.
                        ADDTemp = Mid(Temp, 1, 4)
                        Temp = Mid(Temp, 5, 10)
                        Temp = ADDTemp + vbCrLf + Temp
                        kvs.Add(Temp)
                    Else
                        kvs.Add(FPrintDataDischarge.Header.Item("Ecaption"))
                    End If
                    kvs.Add(FPrintDataDischarge.Header.Item("Esymbol"))
                Case 5
                    ' Item 5 is never split.
                    kvs.Add(FPrintDataDischarge.Header.Item("Tcaption"))
                    kvs.Add(FPrintDataDischarge.Header.Item("Tsymbol"))
                Case 6
                    If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultJapanese Then
                        Temp = FPrintDataDischarge.Header.Item("PnCaption")
                        ' Item 6 is split after 4 characters, with up to 8 more.
                        ADDTemp = Mid(Temp, 1, 4)
                        Temp = Mid(Temp, 5, 8)
                        Temp = ADDTemp + vbCrLf + Temp
                        kvs.Add(Temp)
                    Else
                        kvs.Add(FPrintDataDischarge.Header.Item("PnCaption"))
                    End If
                    kvs.Add(FPrintDataDischarge.Header.Item("PnSymbol"))
                Case 7
                    ' Item 7 is never split.
                    kvs.Add(FPrintDataDischarge.Header.Item("PmCaption"))
                    kvs.Add(FPrintDataDischarge.Header.Item("PmSymbol"))
            End Select
            ComboBoxNewValue = TFormater.Output().Format(LRItemPriTitle, kvs)
            ReportVariables.Item(BlankExclusionPriTitle) = ComboBoxNewValue
        Next

        ' LRItemComment2..LRItemComment4 get P, maxP and DischargeLoadFactor. Unlike the torque
        ' comments, braces are not parked here, so these texts reach the formatter with any braces
        ' as written.
        For iItemCount = 2 To 4
            ' Keys LRItemComment2 to LRItemComment4.
            BlankExclusionPriTitle = TFormater.Input().Format("LRItemComment{0}", iItemCount.ToString)
            LRItemPriTitle = ReportVariables.Item(BlankExclusionPriTitle)
            If LRItemPriTitle.IndexOf("%s") > -1 Then
                ' For example, "P = %s W" becomes "P = {0} W" and then "P = 120 W" when formatted.
                LRItemPriTitle = LRItemPriTitle.Replace("%s", "{0}")
                LRItemPriTitle = LRItemPriTitle.Replace("%%", "%")
            Else
                MessageBox.Show("予期しないエラー", "TFormCommitMotorPrintMenu.vb: PrepareTorque")
                Exit Sub
            End If
            Temp = ""
            Select Case iItemCount
                Case 2
                    ' Comment 2 shows P, comment 3 maxP and comment 4 DischargeLoadFactor.
                    Temp = FPrintDataDischarge.Header.Item("P")
                Case 3
                    Temp = FPrintDataDischarge.Header.Item("maxP")
                Case 4
                    Temp = FPrintDataDischarge.Header.Item("DischargeLoadFactor")
            End Select
            ComboBoxNewValue = TFormater.Output().Format(LRItemPriTitle, Temp)
            ReportVariables.Item(BlankExclusionPriTitle) = ComboBoxNewValue
        Next

        ' Name filter against the discharge layout's parameters.
        For iItemCount = 0 To ReportVariables.Count - 1
            For Parameter_Count = 0 To _FormPreviewDischarge.ReportViewer1.LocalReport.GetParameters.Count - 1
                If _FormPreviewDischarge.ReportViewer1.LocalReport.GetParameters.Item(Parameter_Count).Name = ReportVariables.Keys(iItemCount) Then
                    listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter(ReportVariables.Keys(iItemCount), ReportVariables.Values(iItemCount)))
                    Exit For
                End If
            Next
        Next

        ' Added without the name check, as in the torque report.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRItemTitle", ReportVariables.Item("LRItemTitle")))
        _FormPreviewDischarge.Text = ReportVariables.Item("WindowCaption")

        ' Page height of 40 rows for the discharge layout.
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("RowNumberParam0", ROW_COUNT_DISCHARGE))

        '差込データ取得　トークデータ読込1行毎に行う。
        For iRowRecord = 0 To FPrintDataDischarge.Body.Count - 1
            RowData = FPrintDataDischarge.Body.Item(iRowRecord)
            'Column0用は決まっているため個別に行う。
            _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.LRItemNoValueColumn.DefaultValue = RowData.Item("No")
            ' Columns 1..8 map to Er, Ec, Em, E, T, Pn, Pm and Behavior.
            For LRItemRecno = 1 To 8
                LRItemPri_No = "LRItem" & LRItemRecno & "ValueColumn"
                LRItemPriValueColumn = CallByName(_FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1, LRItemPri_No, CallType.Get)
                LRItemPriValue = ""
                Select Case LRItemRecno
                    Case 1
                        ' TryGetValue sets the value to Nothing when the key is missing, replacing
                        ' the "" set above. Only T and Behavior are read with Item and must be in
                        ' every row.
                        RowData.TryGetValue("Er", LRItemPriValue)
                    Case 2
                        RowData.TryGetValue("Ec", LRItemPriValue)
                    Case 3
                        RowData.TryGetValue("Em", LRItemPriValue)
                    Case 4
                        RowData.TryGetValue("E", LRItemPriValue)
                    Case 5
                        ' T must be present in every row.
                        LRItemPriValue = RowData.Item("T")
                    Case 6
                        RowData.TryGetValue("Pn", LRItemPriValue)
                    Case 7
                        RowData.TryGetValue("Pm", LRItemPriValue)
                    Case 8
                        ' Behavior must be present in every row.
                        LRItemPriValue = RowData.Item("Behavior")
                End Select
                ' Becomes the column default for the row added below. Keys found by TryGetValue
                ' give their value, and missing ones give Nothing.
                LRItemPriValueColumn.DefaultValue = LRItemPriValue
            Next
            ItemRow = _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.NewDataTable1Row
            _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
        Next
        ' Same padding rule, so 7 rows get 33 blanks to make 40.
        With FPrintDataDischarge
            '40行にするためにデータの数が不足している場合は空白行を追加し、40行にする。
            If .Body.Count Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT <> 0 Then
                Dim RowCount As Integer
                Dim AddCount As Integer
                Dim RowType As Integer
                RowCount = .Body.Count
                AddCount = 0

                For RowType = 0 To _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.Columns.Count - 1
                    _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.Columns(RowType).DefaultValue = " "
                Next
                Do
                    ItemRow = _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.NewDataTable1Row
                    _FormPreviewDischarge._ReportCommitMotor_DischargeUserDataSet.DataTable1.AddDataTable1Row(ItemRow)
                    AddCount += 1
                Loop Until (RowCount + AddCount) Mod ROW_COUNT_DRIVE_PATTERN_STRAIGHT = 0
            End If
        End With
        'フォントを判別し格納
        sFontName = TUserLanguage.FontName
        listReportParameter.Add(New Microsoft.Reporting.WinForms.ReportParameter("LRFont", sFontName))

        Try
            ' Sends titles, comments, RowNumberParam0 and the font in one call.
            _FormPreviewDischarge.ReportViewer1.LocalReport.SetParameters(listReportParameter)
            _FormPreviewDischarge.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            _FormPreviewDischarge.ReportViewer1.RefreshReport()
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFrameCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.PrepareDischarge")
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' 各レポートのレポート設定を読み込む
    ''' </summary>
    ''' <param name="MsgClass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function _GetReportVariables(ByVal MsgClass As String) As Dictionary(Of String, String)
        Dim iRowCount As Integer
        ' Keys use the default case-sensitive string comparer, so a table key must match the case
        ' of each Item lookup. Option Compare Text does not change this.
        Dim Result As New Dictionary(Of String, String)
        Dim LRItemTitle As String
        Dim LRItemText As String

        '各レポート設定を(レポート用のタイトル、ラベル)を取り出し変数に格納する。
        '入力用のデータを取り均す。
        FQuery.DatasetClear()
        ' Uses the field set by Init, so a Prepare method called before Init fails here.
        FQuery.SQLClear()
        FQuery.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
        FQuery.SetAdapter()
        ' The class picks which report's texts are read.
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = MsgClass
        ' Runs on every preparation, so table changes show up in the next preview or print without
        ' reopening this window.
        FQuery.Open()
        ' Rows arrive in msg_cd order. An empty msg_control becomes the key "-" and an empty
        ' msg_value becomes a single space, so no returned value is ever empty. Dictionary.Add
        ' throws on a repeated key, including two rows with empty controls, and that exception
        ' leaves this function.
        For iRowCount = 0 To FQuery.DataTable.Rows.Count - 1
            ' DBNull.ToString gives "", so a null control also becomes "-".
            If FQuery.DataTable.Rows(iRowCount).Item("msg_control").ToString = "" Then
                LRItemTitle = "-"
            Else
                LRItemTitle = FQuery.DataTable.Rows(iRowCount).Item("msg_control").ToString
            End If
            If FQuery.DataTable.Rows(iRowCount).Item("msg_value").ToString = "" Then
                ' An empty text becomes one space, so "" is returned as " ".
                LRItemText = " "
            Else
                LRItemText = FQuery.DataTable.Rows(iRowCount).Item("msg_value").ToString
            End If
            Result.Add(LRItemTitle, LRItemText)
        Next
        ' A fresh dictionary on each call, so the Prepare methods can overwrite entries without
        ' affecting later calls.
        Return Result
    End Function

    ''' <summary>
    ''' サマリーレポート用の計算結果表示データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function _GetCalcValuesListSummury() As Dictionary(Of String, String)
        ' Assignment through the indexer adds or replaces, so later lines can overwrite earlier
        ' ones, as the brushless and FunctionValue checks do.
        Dim Result As New Dictionary(Of String, String)
        Dim ReportVariables As Dictionary(Of String, String)

        'サマリー表示ラベル設定
        Result("LRItemMotorModelValue") = FPrintDataSummury.Header.Item("MotorNumber")
        ' Every header key read with Item must exist in the summary header, which also holds the
        ' footer entries copied in CreatePrintDataSummury.
        Result("LRItemGearHeadModelValue") = FPrintDataSummury.Header.Item("GearHeadNumber")
        Result("LRItemAmpModelValue") = FPrintDataSummury.Header.Item("AmpNumber")
        Result("LRItemOutputValue") = FPrintDataSummury.Header.Item("Output")
        Result("LRItemPhaseValue") = FPrintDataSummury.Header.Item("PowerSource")
        Result("LRItemSupplyValue") = FPrintDataSummury.Header.Item("ElectricPressure")
        Result("LRItemEncoderValue") = FPrintDataSummury.Header.Item("Encoder")
        Result("LRItemBrakeValue") = FPrintDataSummury.Header.Item("Brake")
        Result("LRItemGearValue") = FPrintDataSummury.Header.Item("Gear") 'ギヤ有無
        Result("LRItemGearRatioValue") = FPrintDataSummury.Header.Item("ModeratingRatio") '減速比
        Result("LRItemBackLashValue") = FPrintDataSummury.Header.Item("BackLash")
        Result("LRItemOilSealValue") = FPrintDataSummury.Header.Item("OilSeal")
        Result("LRItemMotorShaftValue") = FPrintDataSummury.Header.Item("MotorShaft") 'モータ軸固定
        Result("LRItemInterfaceModelValue") = FPrintDataSummury.Header.Item("Interface")
        Result("LRItemGearTypeValue") = FPrintDataSummury.Header.Item("GearType")

        '慣性モーメント
        Result("LRItemRotorInertiaRatedValue") = FPrintDataSummury.Header.Item("RotorInertiaRated") + " " + FPrintDataSummury.Header.Item("RotorInertiaRatedMeasure")
        ' Value and measure are joined with one space, so "0.5" and "unit" give "0.5 unit".
        Result("LRItemRotorInertiaCriterionValue") = FPrintDataSummury.Header.Item("RotorInertiaCriterion") + " " + FPrintDataSummury.Header.Item("RotorInertiaCriterionMeasure")
        ' For brushless motors with MotorShaftID 2, the criterion is shown without its measure.
        If (FMotor.IsBrushless = True And FMotor.MotorShaftID = 2) Then
            ' Overwrites the line above and drops the measure.
            Result("LRItemRotorInertiaCriterionValue") = FPrintDataSummury.Header.Item("RotorInertiaCriterion")
        End If
        Result("LRItemRotorInertiaResultValue") = FPrintDataSummury.Header.Item("RotorInertiaResult") + " " + FPrintDataSummury.Header.Item("RotorInertiaResultMeasure")
        Result("LRItemRotorInertiaPercentValue") = FPrintDataSummury.Header.Item("RotorInertiaPercent") + " " + FPrintDataSummury.Header.Item("RotorInertiaPercentMeasure")
        ' Judgment values are shown alone, without a measure.
        Result("LRItemRotorInertiaAdjudicationValue") = FPrintDataSummury.Header.Item("RotorInertiaAdjudication")

        'ブラシレスモータの場合2行に分ける
        If FMotor.IsBrushless = True Then
            ' Brushless motors show two lines, the minimum over the main value, for example "500
            ' unit" then "3000 unit". Both lines use FrequencyRatedMeasure.
            Result("LRItemFrequencyRatedValue") = FPrintDataSummury.Header.Item("FrequencyRatedMin") + " " + FPrintDataSummury.Header.Item("FrequencyRatedMeasure") _
                            + vbCrLf + FPrintDataSummury.Header.Item("FrequencyRated") + " " + FPrintDataSummury.Header.Item("FrequencyRatedMeasure")

            ' Criterion lines use separate measures for the two lines:
            ' FrequencyCriterionMeasureMin and FrequencyCriterionMeasureMax.
            Result("LRItemFrequencyCriterionValue") = FPrintDataSummury.Header.Item("FrequencyCriterionMin") + " " + FPrintDataSummury.Header.Item("FrequencyCriterionMeasureMin") _
                            + vbCrLf + FPrintDataSummury.Header.Item("FrequencyCriterion") + " " + FPrintDataSummury.Header.Item("FrequencyCriterionMeasureMax")

            Result("LRItemFrequencyResultValue") = FPrintDataSummury.Header.Item("FrequencyResultMin") + " " + FPrintDataSummury.Header.Item("FrequencyResultMeasure") _
                            + vbCrLf + FPrintDataSummury.Header.Item("FrequencyResult") + " " + FPrintDataSummury.Header.Item("FrequencyResultMeasure")

            Result("LRItemFrequencyPercentValue") = FPrintDataSummury.Header.Item("FrequencyPercentMin") + " " + FPrintDataSummury.Header.Item("FrequencyPercentMeasure") _
                            + vbCrLf + FPrintDataSummury.Header.Item("FrequencyPercent") + " " + FPrintDataSummury.Header.Item("FrequencyPercentMeasure")

            ' Two judgments, one per line, with no measures.
            Result("LRItemFrequencyAdjudicationValue") = FPrintDataSummury.Header.Item("FrequencyAdjudicationMin") + vbCrLf + FPrintDataSummury.Header.Item("FrequencyAdjudication")
        Else
            ' Other motors show one line per frequency item.
            Result("LRItemFrequencyRatedValue") = FPrintDataSummury.Header.Item("FrequencyRated") + " " + FPrintDataSummury.Header.Item("FrequencyRatedMeasure")
            Result("LRItemFrequencyCriterionValue") = FPrintDataSummury.Header.Item("FrequencyCriterion") + " " + FPrintDataSummury.Header.Item("FrequencyCriterionMeasure")
            Result("LRItemFrequencyResultValue") = FPrintDataSummury.Header.Item("FrequencyResult") + " " + FPrintDataSummury.Header.Item("FrequencyResultMeasure")
            Result("LRItemFrequencyPercentValue") = FPrintDataSummury.Header.Item("FrequencyPercent") + " " + FPrintDataSummury.Header.Item("FrequencyPercentMeasure")

            Result("LRItemFrequencyAdjudicationValue") = FPrintDataSummury.Header.Item("FrequencyAdjudication")
        End If

        ' Effective torque gives rated, criterion, result and percent with their measures, then
        ' the judgment.
        Result("LRItemEffectiveTorqueRatedValue") = FPrintDataSummury.Header.Item("EffectiveTorqueRated") + " " + FPrintDataSummury.Header.Item("EffectiveTorqueRatedMeasure")
        Result("LRItemEffectiveTorqueCriterionValue") = FPrintDataSummury.Header.Item("EffectiveTorqueCriterion") + " " + FPrintDataSummury.Header.Item("EffectiveTorqueCriterionMeasure")
        Result("LRItemEffectiveTorqueResultValue") = FPrintDataSummury.Header.Item("EffectiveTorqueResult") + " " + FPrintDataSummury.Header.Item("EffectiveTorqueResultMeasure")
        Result("LRItemEffectiveTorquePercentValue") = FPrintDataSummury.Header.Item("EffectiveTorquePercent") + " " + FPrintDataSummury.Header.Item("EffectiveTorquePercentMeasure")

        Result("LRItemEffectiveTorqueAdjudicationValue") = FPrintDataSummury.Header.Item("EffectiveTorqueAdjudication")
        ' Running torque follows the same five-value pattern.
        Result("LRItemRunningTorqueRatedValue") = FPrintDataSummury.Header.Item("RunningTorqueRated") + " " + FPrintDataSummury.Header.Item("RunningTorqueRatedMeasure")
        Result("LRItemRunningTorqueCriterionValue") = FPrintDataSummury.Header.Item("RunningTorqueCriterion") + " " + FPrintDataSummury.Header.Item("RunningTorqueCriterionMeasure")
        Result("LRItemRunningTorqueResultValue") = FPrintDataSummury.Header.Item("RunningTorqueResult") + " " + FPrintDataSummury.Header.Item("RunningTorqueResultMeasure")
        Result("LRItemRunningTorquePercentValue") = FPrintDataSummury.Header.Item("RunningTorquePercent") + " " + FPrintDataSummury.Header.Item("RunningTorquePercentMeasure")

        Result("LRItemRunningTorqueAdjudicationValue") = FPrintDataSummury.Header.Item("RunningTorqueAdjudication")
        ' Maximum torque follows the same pattern.
        Result("LRItemMaxTorqueRatedValue") = FPrintDataSummury.Header.Item("MaxTorqueRated") + " " + FPrintDataSummury.Header.Item("MaxTorqueRatedMeasure")
        Result("LRItemMaxTorqueCriterionValue") = FPrintDataSummury.Header.Item("MaxTorqueCriterion") + " " + FPrintDataSummury.Header.Item("MaxTorqueCriterionMeasure")
        Result("LRItemMaxTorqueResultValue") = FPrintDataSummury.Header.Item("MaxTorqueResult") + " " + FPrintDataSummury.Header.Item("MaxTorqueResultMeasure")
        Result("LRItemMaxTorquePercentValue") = FPrintDataSummury.Header.Item("MaxTorquePercent") + " " + FPrintDataSummury.Header.Item("MaxTorquePercentMeasure")

        Result("LRItemMaxTorqueAdjudicationValue") = FPrintDataSummury.Header.Item("MaxTorqueAdjudication")
        ' Allowable discharge rated, criterion and result always get a value.
        Result("LRItemAllowableDischargeRatedValue") = FPrintDataSummury.Header.Item("AllowableDischargeRated") + " " + FPrintDataSummury.Header.Item("AllowableDischargeRatedMeasure")
        Result("LRItemAllowableDischargeCriterionValue") = FPrintDataSummury.Header.Item("AllowableDischargeCriterion") + " " + FPrintDataSummury.Header.Item("AllowableDischargeCriterionMeasure")
        Result("LRItemAllowableDischargeResultValue") = FPrintDataSummury.Header.Item("AllowableDischargeResult") + " " + FPrintDataSummury.Header.Item("AllowableDischargeResultMeasure")
        '後で入力条件の判定を行い表示(入力条件に許容発生率の指定があった場合)
        If FPrintDataSummury.Header.Item("AllowableDischargePercent") <> "" Then
            ' Set only when the header percent is not empty. Otherwise the key is absent and the
            ' report gets no value from this dictionary.
            Result("LRItemAllowableDischargePercentValue") = FPrintDataSummury.Header.Item("AllowableDischargePercent") + " " + FPrintDataSummury.Header.Item("AllowableDischargePercentMeasure")
        Else
            '指定がない場合は設定を行わない
        End If
        Result("LRItemAllowableDischargeAdjudicationValue") = FPrintDataSummury.Header.Item("AllowableDischargeAdjudication")
        ' The required-resistor item shows the header's AdjudicationResult.
        Result("LRItemExternalResistorRequiredValue") = FPrintDataSummury.Header.Item("AdjudicationResult")
        Result("LRItemExternalResistorExternalResistorValue") = FPrintDataSummury.Header.Item("ExternalResistor")
        Result("LRItemExternalResistorAllowableDischargeMaxValue") = FPrintDataSummury.Header.Item("AllowableDischargeMax")
        Result("LRItemExternalResistorPureExternalResistorValue") = FPrintDataSummury.Header.Item("PureExternalResistor")
        Result("LRItemStoppingAccuracyValue") = FPrintDataSummury.Header.Item("StoppingAccuracy")
        ' Stopping accuracy shows "-" when FunctionValue contains GV or GP, in place of the header
        ' value.
        If FMotor.FunctionValue.IndexOf("GV") <> -1 Or FMotor.FunctionValue.IndexOf("GP") <> -1 Then
            ' IndexOf is case-sensitive, so "gv" does not trigger the dash. Or evaluates both
            ' tests.
            Result("LRItemStoppingAccuracyValue") = "-"
        End If
        Result("LRItemApplicationVersionValue") = FPrintDataSummury.Header.Item("ApplicationVersion")
        Result("LRItemDatabaseVersionValue") = FPrintDataSummury.Header.Item("DatabaseVersion")

        Result("LRItemEpigeneTorqueRatedValue") = FPrintDataSummury.Header.Item("EpigeneTorqueRated") + " " + FPrintDataSummury.Header.Item("EpigeneTorqueRatedMeasure")
        Result("LRItemEpigeneTorqueCriterionValue") = FPrintDataSummury.Header.Item("EpigeneTorqueCriterion") + " " + FPrintDataSummury.Header.Item("EpigeneTorqueCriterionMeasure")
        Result("LRItemEpigeneTorqueResultValue") = FPrintDataSummury.Header.Item("EpigeneTorqueResult") + " " + FPrintDataSummury.Header.Item("EpigeneTorqueResultMeasure")
        Result("LRItemEpigeneTorquePercentValue") = FPrintDataSummury.Header.Item("EpigeneTorquePercent") + " " + FPrintDataSummury.Header.Item("EpigeneTorquePercentMeasure")
        Result("LRItemEpigeneTorqueAdjudicationValue") = FPrintDataSummury.Header.Item("EpigeneTorqueAdjudication")
        ' Read at preparation time, so header and comment edits show in the next preview or print.
        Result("LRVariableTextHeader") = EditHeader.Text
        ' Multi-line comment text of up to six lines, as MemoCommentChange allows.
        Result("LRItemCommentValue") = MemoComment.Text

        ' Each key is passed only when the summary layout declares a parameter of that name.
        Return Result
    End Function

    ''' <summary>
    ''' リストボックスで選択されている項目のレポートタイプを返す。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectedPreviewReportType() As TFormCommitMotorPrintMenu.TReportType
        ' rtNone comes back only when no option is checked. The designer starts with Summury
        ' checked.
        If RadioButtonSummury.Checked = True Then
            ' The options are tested in this order, and the first checked one wins.
            Return TFormCommitMotorPrintMenu.TReportType.rtSummury
        ElseIf RadioButtonDrivePattern.Checked = True Then
            Return TFormCommitMotorPrintMenu.TReportType.rtDrivePattern
        ElseIf RadioButtonBlockPattern.Checked = True Then
            Return TFormCommitMotorPrintMenu.TReportType.rtBlockPattern
        ElseIf RadioButtonTorque.Checked = True Then
            Return TFormCommitMotorPrintMenu.TReportType.rtTorque
        ElseIf RadioButtonDischarge.Checked = True Then
            Return TFormCommitMotorPrintMenu.TReportType.rtDischarge
        End If
        ' Reached only when none of the five options is checked.
        Return TFormCommitMotorPrintMenu.TReportType.rtNone
    End Function

#End Region


#Region " コントロールイベント"

    ''' <summary>
    ''' Limits the comment to six lines. Undo reverts the edit that made a seventh line. ClearUndo
    ''' after every change keeps the undo buffer at one step, so Undo never reaches back past the
    ''' last accepted text.
    ''' </summary>
    Private Sub MemoCommentChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemoComment.TextChanged
        Dim myMaxLines As Integer                          ' 指定行数
        ' Six lines at most. Pressing Enter at the end of line six already makes a seventh, empty
        ' line, and that edit is undone.
        myMaxLines = 6
        ' Lines splits the text at line breaks, so "a", CR-LF, "b" counts as 2 lines, and a
        ' trailing break adds one more.
        If MemoComment.Lines.Count > myMaxLines Then
            ' Undo restores the text from before this edit, which changes the text and so raises
            ' TextChanged again with at most six lines.
            MemoComment.Undo()
        End If
        MemoComment.ClearUndo()
    End Sub

    Private Sub ButtonReturnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReturn.Click
        ' Closes this window without saving or printing anything.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Straight patterns use the straight layout, and any other pattern type uses rolling.
    ''' </summary>
    Private Sub ButtonStartPreviewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartPreview.Click
        ' rtNone matches no case, so the button then does nothing.
        Select Case SelectedPreviewReportType()
            Case TFormCommitMotorPrintMenu.TReportType.rtSummury
                PreviewSummuryReport()
            Case TFormCommitMotorPrintMenu.TReportType.rtDrivePattern
                ' The pattern type is read at click time, so the layout follows the current
                ' setting on the main form.
                If FormMain.GetDrivePatternType() = FormMain.TPatternType.ptStraight Then
                    PreviewDrivePatternStraight()
                Else
                    PreviewDrivePatternRolling()
                End If
            Case TFormCommitMotorPrintMenu.TReportType.rtBlockPattern
                PreviewBlockPattern()
            Case TFormCommitMotorPrintMenu.TReportType.rtTorque
                PreviewTorque()
            Case TFormCommitMotorPrintMenu.TReportType.rtDischarge
                PreviewDischarge()
        End Select
    End Sub

    ''' <summary>
    ''' Each checked report is prepared and printed as a separate job, in this fixed order. Nothing
    ''' happens when no box is checked.
    ''' </summary>
    Private Sub ButtonStartPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartPrint.Click
        ' Summary first, then drive pattern, block pattern, torque and discharge. All jobs use the
        ' same printer and paper size.
        If CheckBoxSummury.Checked = True Then PrintSummuryReport()
        If CheckBoxDrivePattern.Checked = True Then
            If FormMain.GetDrivePatternType() = FormMain.TPatternType.ptStraight Then
                PrintDrivePatternStraight()
            Else
                PrintDrivePatternRolling()
            End If
        End If
        If CheckBoxBlockPattern.Checked = True Then PrintBlockPattern()
        If CheckBoxTorque.Checked = True Then PrintTorque()
        If CheckBoxDischarge.Checked = True Then PrintDischarge()
    End Sub


    Private Sub PrintSummuryReport()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareSummuryReport()

        ' Prepare also sets DisplayFileName, which PrintReport uses as the display name. If no
        ' printer is selected, SelectedItem is Nothing, and the resulting exception is shown by
        ' the Catch below.
        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewSummuryReport.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintSummuryReport")
        Finally
            ' Disposed after printing. This form was never shown and is not needed again.
            If IsNothing(_FormPreviewSummuryReport) = False Then _FormPreviewSummuryReport.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' ドライバーパターン(ストレート)を印刷する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintDrivePatternStraight()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDrivePatternStraight()

        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewDrivePatternStraightReport.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintDrivePatternStraight")
        Finally
            ' Disposed after printing, as in the summary print.
            If IsNothing(_FormPreviewDrivePatternStraightReport) = False Then _FormPreviewDrivePatternStraightReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ドライバーパターン(ロール)を印刷する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintDrivePatternRolling()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDrivePatternRolling()

        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewDrivePatternRollingReport.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintDrivePatternRolling")
        Finally
            ' Disposed after printing, as in the summary print.
            If IsNothing(_FormPreviewDrivePatternRollingReport) = False Then _FormPreviewDrivePatternRollingReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ブロックパターンを印刷する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintBlockPattern()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareBlockPattern()

        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewBlockPatternReport.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintBlockPattern")
        Finally
            ' Disposed after printing, as in the summary print.
            If IsNothing(_FormPreviewBlockPatternReport) = False Then _FormPreviewBlockPatternReport.Dispose()
        End Try
    End Sub

    Private Sub PrintTorque()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareTorque()

        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewTorque.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintTorque")
        Finally
            ' An early stop in PrepareTorque still reaches the print call above with the
            ' unprepared form.
            If IsNothing(_FormPreviewTorque) = False Then _FormPreviewTorque.Dispose()
        End Try
    End Sub

    Private Sub PrintDischarge()
        Dim myEx As System.Exception

        'レポートフォーム準備
        PrepareDischarge()

        Try
            'レポートの印刷処理
            PrintReport(_FormPreviewDischarge.ReportViewer1.LocalReport, GetPageSize, ComboBoxSelectPrinter.SelectedItem.ToString)
        Catch ex As System.Exception
            myEx = ex
            MessageBox.Show(myEx.Message, "UnitFromCommitMotorPrintMenu.vb: TFromCommitMotorPrintMenu.PrintDischarge")
        Finally
            ' An early stop in PrepareDischarge likewise still reaches the print call above.
            If IsNothing(_FormPreviewDischarge) = False Then _FormPreviewDischarge.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the display name and passes the report, paper size and printer on to
    ''' TReportFile.PrintReport.
    ''' </summary>
    Private Sub PrintReport(ByVal Report As Microsoft.Reporting.WinForms.LocalReport, ByVal Papersize As TReportFile.TPaperSize, ByVal PrinterName As String)
        ' Takes the name set by the most recent Prepare call, so Prepare must run right before
        ' each print.
        Report.DisplayName = DisplayFileName

        ' Each print method calls GetPageSize, so a change to the picker between jobs applies to
        ' the later jobs.
        TReportFile.PrintReport(Report, Papersize, PrinterName)
    End Sub


    Private Function GetPageSize() As TReportFile.TPaperSize
        ' Reads the paper-size picker each time, including in Japanese and Chinese where it is
        ' hidden.
        Return TPrinterUtility.GetPageSize(ComboBoxSelectPaperSize)
    End Function

    ''' <summary>
    ''' Written by every Prepare method and read by PrintReport, so it holds the name of the last
    ''' report prepared.
    ''' </summary>
    Private DisplayFileName As String = ""

    Private Sub ButtonSaveCsvClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveCsv.Click
        ' Set from the checked option. It stays Nothing when none is checked.
        Dim ReportData As PrintData.TPrintData = Nothing
        Dim CSV As TCSVTemplate = Nothing
        Dim Template As PrintData.TTemplate = Nothing
        Dim FileMessage As String = ""
        ' Nothing is read or written unless the user confirms a file.
        If SaveDialogCsv.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A new template writer per save, so output from two saves never mixes.
            CSV = New TCSVTemplate
            Try
                ' The chosen option picks both the data set built in Init and its CSV template,
                ' which is read now from FQuery.
                If RadioButtonSummury.Checked Then
                    ' The summary data includes the CurrentDate header added in Init, so a CSV
                    ' template can use it too.
                    ReportData = FPrintDataSummury

                    ' The template is read through FQuery, which the report preparation also
                    ' reuses.
                    Template = PrintData.TTemplate.GetSummryCSVTemplate(FQuery)

                ElseIf RadioButtonDrivePattern.Checked Then
                    ReportData = FPrintDataDrivePattern

                    Template = PrintData.TTemplate.GetDrivePatternCSVTemplate(FQuery)
                ElseIf RadioButtonBlockPattern.Checked Then
                    ReportData = FPrintDataBlockPattern

                    Template = PrintData.TTemplate.GetBlockCSVTemplate(FQuery)
                ElseIf RadioButtonTorque.Checked Then
                    ReportData = FPrintDataTorque

                    Template = PrintData.TTemplate.GetTorqueCSVTemplate(FQuery)
                ElseIf RadioButtonDischarge.Checked Then
                    ReportData = FPrintDataDischarge

                    Template = PrintData.TTemplate.GetDischargeCSVTemplate(FQuery)
                End If

                ' If either is Nothing, which happens when no option is checked, the
                ' not-implemented message is shown instead of a file being written.
                If Not IsNothing(Template) AndAlso Not IsNothing(ReportData) Then
                    ' In VB string comparison Nothing equals "", so a missing header template is
                    ' skipped.
                    If Template.Header <> "" Then
                        ' Brushless motors use the brushless header template when one exists.
                        If FMotor.IsBrushless = True And Template.Header_Brushless IsNot Nothing Then
                            CSV.Add(Template.Header_Brushless, ReportData.Header)
                        Else
                            CSV.Add(Template.Header, ReportData.Header)
                        End If
                    End If
                    If Template.Body <> "" Then
                        ' An empty body writes no rows.
                        If ReportData.Body.Count > 0 Then
                            Dim HeadData As New Dictionary(Of String, String)
                            ' The choice between Body and BodyS is made once, from the first row's
                            ' IntervalTorque and IntervalTorqueS, and applied to every row. Rows
                            ' without IntervalTorque always use Body.
                            HeadData = ReportData.Body(0)
                            Dim Row As Integer
                            For Row = 0 To ReportData.Body.Count - 1
                                If HeadData.ContainsKey("IntervalTorque") Then 'トルクの場合
                                    If HeadData("IntervalTorque") = HeadData("IntervalTorqueS") Then
                                        ' For example, if the first row's IntervalTorque and
                                        ' IntervalTorqueS are both "1.2", every row uses Body,
                                        ' even when a later row's two values differ.
                                        CSV.Add(Template.Body, ReportData.Body(Row))
                                    Else
                                        CSV.Add(Template.BodyS, ReportData.Body(Row))
                                    End If
                                Else
                                    ' Data without IntervalTorque writes each row with Body.
                                    CSV.Add(Template.Body, ReportData.Body(Row))
                                End If
                            Next
                        End If
                    End If
                    ' The footer is written last, so the file is header, body rows, then footer.
                    If Template.Footer <> "" Then CSV.Add(Template.Footer, ReportData.Footer)
                    ' Writes the collected header, body and footer to the file chosen in the
                    ' dialog.
                    CSV.SaveToFile(SaveDialogCsv)

                    ' The success message from this form's message table.
                    FileMessage = FCsvOutMessage
                Else
                    ' Reached when no option is checked.
                    FileMessage = "機能未実装"
                End If
            Catch ex As System.Exception
                ' Reports any failure in reading the templates or writing the file. No success
                ' text is set in that case.
                MessageBox.Show(ex.Message, "UnitFormCommitMotorPrintMenu.vb: TFormCommitMotorPrintMenu.ButtonSaveCsvClick")
            Finally
                CSV = Nothing
            End Try
            ' Shown after every OK in the dialog, including after an error, when FileMessage is
            ' still "".
            MessageBox.Show(FileMessage, Application.ProductName)
        End If

    End Sub

#End Region

    Private Sub ComboBoxSelectPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSelectPrinter.SelectedIndexChanged

    End Sub
End Class
