' Dialog that turns a quotation into a printed report, a report preview or a CSV file. The
' quotation arrives as two caller-supplied collections: a key/value dictionary of summary fields
' and a list of per-part row dictionaries. The constructor lays out controls per user language,
' and Init must run next. Init loads captions, the date format and the CSV templates from the
' s_message table, and keeps references to the query and both collections. Preview and print each
' rebuild a fresh report form through PrepareReport and then dispose it, while CSV export fills
' the templates' {[%]key[%]} placeholders through StrListReplace. With Option Compare Text, the =
' and Select Case string tests here ignore case.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.Collections.Specialized
Imports Utility
Imports Microsoft.Reporting.WinForms
Imports System.Drawing.Printing

Partial Public Class TFormPrinterSelectOption

    ''' <summary>
    ''' Shared query object, reused first by Init and then by each PrepareReport call, each of which
    ''' clears its SQL and dataset before use.
    ''' </summary>
    Private FQuery As TADOQuery
    ''' <summary>
    ''' Header template for CSV export; Init may swap it for the brushless variant.
    ''' </summary>
    Private FCsvTemplateHead As String
    Private FCsvTemplateBody As String
    Private FCsvTemplateFoot As String
    ''' <summary>
    ''' Refers to the caller's dictionary rather than a copy, so Init's CurrentDate entry and the
    ''' CSV export's InputTitle entry land in the caller's data too.
    ''' </summary>
    Private FOutPutValue As Dictionary(Of String, String)
    ''' <summary>
    ''' One dictionary per report or CSV body row, read in list order.
    ''' </summary>
    Private FOutPutBody As List(Of Dictionary(Of String, String))
    Private FCsvOutMessage As String
    ''' <summary>
    ''' Set at the end of PrepareReport; the print and preview handlers read it right after that
    ''' call and dispose it when done.
    ''' </summary>
    Private _FormPrintPreview As _ReportSelectOptionForm
    Private DisplayFileName As String = ""

    ''' <summary>
    ''' Value of FormMain.intProductType that selects the brushless CSV header and allows the
    ''' power-cable text.
    ''' </summary>
    Private Const BRUSHLESS As Integer = 2

#Region "コンストラクタと初期化"
    ''' <summary>
    ''' The user language type picks one of three layouts, and a language type matching none of them
    ''' keeps the designer layout. Init later disables printing and preview if the printer combo
    ''' filled here ends up empty.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '言語別に初期化
        Select Case Utility.TUserLanguage.UserLanguageType
            Case Utility.TUserLanguage.TUserLanguageType.ultJapanese
                InitJapanese()
            Case Utility.TUserLanguage.TUserLanguageType.ultEnglish
                InitEnglish()
            Case Utility.TUserLanguage.TUserLanguageType.ultChinese
                InitChinese()
        End Select

        'プリンタ設定
        Utility.TPrinterUtility.SetPrinterList(ComboBoxSelectPrinter)
        'フォント設定
        Dim FontName As String = Utility.TUserLanguage.FontName
        ' The form font comes from the user language settings, with the charset narrowed to a Byte
        ' as the Font constructor takes it.
        Me.Font = New Font(FontName, Utility.TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, CByte(Utility.TUserLanguage.FontCharset))
    End Sub

    ''' <summary>
    ''' Compact layout: the paper-size label is hidden and disabled and shares its position with the
    ''' title label, and Init also hides the paper-size combo for every non-English language.
    ''' </summary>
    Private Sub InitJapanese()
        Me.ClientSize = New System.Drawing.Size(242, 312)
        LabelSelectPrinter.Location = New System.Drawing.Point(16, 24)

        LabelInputTitle.Location = New System.Drawing.Point(16, 80)
        LabelSelectPaperSize.Location = New System.Drawing.Point(16, 80)
        LabelSelectPaperSize.Enabled = False
        LabelSelectPaperSize.Visible = False

        ComboBoxSelectPrinter.Location = New System.Drawing.Point(16, 48)
        ComboBoxSelectPrinter.Size = New System.Drawing.Size(209, ComboBoxSelectPrinter.Height)

        ButtonSaveCsv.Location = New System.Drawing.Point(16, 234)
        ButtonSaveCsv.Size = New System.Drawing.Size(209, 25)

        ButtonStartPreview.Location = New System.Drawing.Point(16, 154)
        ButtonStartPreview.Size = New System.Drawing.Size(209, 25)

        ButtonReturn.Location = New System.Drawing.Point(16, 274)
        ButtonReturn.Size = New System.Drawing.Size(209, 25)

        EditInputTitle.Location = New System.Drawing.Point(16, 104)
        EditInputTitle.Size = New System.Drawing.Size(209, 20)
        ' The title length cap differs per layout: 50 here, 55 in the English layout.
        EditInputTitle.MaxLength = 50

        ButtonStartPrint.Location = New System.Drawing.Point(16, 194)
        ButtonStartPrint.Size = New System.Drawing.Size(209, 25)
    End Sub

    ''' <summary>
    ''' Larger layout with room for the paper-size label and combo, which Init shows only for
    ''' English.
    ''' </summary>
    Private Sub InitEnglish()
        Me.ClientSize = New System.Drawing.Size(303, 435)
        LabelSelectPrinter.Location = New System.Drawing.Point(20, 30)

        LabelInputTitle.Location = New System.Drawing.Point(20, 170)
        LabelSelectPaperSize.Location = New System.Drawing.Point(20, 100)

        ComboBoxSelectPrinter.Location = New System.Drawing.Point(20, 60)
        ComboBoxSelectPrinter.Size = New System.Drawing.Size(261, ComboBoxSelectPrinter.Height)

        ButtonSaveCsv.Location = New System.Drawing.Point(20, 340)
        ButtonSaveCsv.Size = New System.Drawing.Size(261, 31)

        ButtonStartPreview.Location = New System.Drawing.Point(20, 240)
        ButtonStartPreview.Size = New System.Drawing.Size(261, 31)

        ButtonReturn.Location = New System.Drawing.Point(20, 390)
        ButtonReturn.Size = New System.Drawing.Size(261, 31)

        EditInputTitle.Location = New System.Drawing.Point(20, 200)
        EditInputTitle.Size = New System.Drawing.Size(261, EditInputTitle.Height)
        EditInputTitle.MaxLength = 55

        ButtonStartPrint.Location = New System.Drawing.Point(20, 290)
        ButtonStartPrint.Size = New System.Drawing.Size(261, 31)

        ComboBoxSelectPaperSize.Location = New System.Drawing.Point(20, 130)
        ComboBoxSelectPaperSize.Size = New System.Drawing.Size(261, 23)
    End Sub

    ''' <summary>
    ''' Chinese shares the English layout, but Init still hides the paper-size controls because it
    ''' shows them only for English.
    ''' </summary>
    Private Sub InitChinese()
        InitEnglish()
    End Sub

#End Region

    ''' <summary>
    ''' Must be called after construction and before any button is used, since every handler reads
    ''' the fields set here. Message rows are gathered into a NameValueCollection keyed by
    ''' msg_control, so several rows with one key pile up in msg_cd order. String.Join("",
    ''' GetValues(key)) later glues them back into one string, which lets a long template span
    ''' several rows.
    ''' </summary>
    Public Sub Init(ByVal Query As TADOQuery, ByVal OutPutValue As Dictionary(Of String, String), _
                    ByVal OutPutBody As List(Of Dictionary(Of String, String)))
        FQuery = Query
        FOutPutValue = OutPutValue
        FOutPutBody = OutPutBody
        Dim Value As NameValueCollection = New NameValueCollection
        '言語別初期化
        Try
            With Query
                .DatasetClear()
                .SQLClear()
                .SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
                .SetAdapter()
                ' OleDb binds parameters by position to the ?, so the name given here plays no
                ' part in matching.
                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_printer_select_option"
                .Open()
                Dim i As Integer
                Dim MsgValue As String
                Dim csv_value As String
                For i = 0 To .DataTable.Rows.Count - 1
                    ' A null msg_value is stored as an empty string so the row still counts for
                    ' its key.
                    If IsDBNull(.DataTable.Rows(i).Item("msg_value")) Then
                        MsgValue = ""
                    Else
                        MsgValue = .DataTable.Rows(i).Item("msg_value").ToString
                    End If
                    Value.Add(.DataTable.Rows(i).Item("msg_control").ToString, MsgValue)
                Next
                ' Clearing after the read leaves FQuery ready for PrepareReport.
                .DatasetClear()
                .SQLClear()

                Utility.AutoPaster(Value, Me)

                Dim format_date As String
                ' Example: a FormatDateTime value of yyyy/mm/dd becomes {0:yyyy/mm/dd}, then
                ' {0:yyyy/MM/dd} below, because in .NET format strings mm means minutes and MM
                ' means months. If the key has no rows, GetValues returns Nothing and String.Join
                ' throws, which ends Init in the Catch block.
                format_date = "{0:" + String.Join("", Value.GetValues("FormatDateTime")) + "}"
                format_date = Replace(format_date, "mm", "MM")

                ' Written into the caller's dictionary so CSV templates can use a CurrentDate
                ' placeholder.
                OutPutValue.Item("CurrentDate") = Utility.TFormater.Output.FormatDateTime(format_date, Now)
                FCsvOutMessage = String.Join("", Value.GetValues("CsvOutMessage"))
                FCsvTemplateHead = String.Join("", Value.GetValues("CsvTemplateHead"))

                ' モデルが3145A（ブラシレスDCモータ）の場合，ギアヘッドの項目行を表示する
                Dim strGearHead As String = ""
                ' The brushless header replaces the standard one only when the product type is
                ' brushless and the output data holds a PanelGearHead entry; that entry's value is
                ' not checked.
                If FormMain.intProductType = BRUSHLESS Then
                    If FOutPutValue.TryGetValue("PanelGearHead", strGearHead) Then
                        FCsvTemplateHead = String.Join("", Value.GetValues("CsvTemplateHead_Brushless"))
                    End If
                End If

                FCsvTemplateBody = String.Join("", Value.GetValues("CsvTemplateBody"))
                FCsvTemplateFoot = String.Join("", Value.GetValues("CsvTemplateFoot"))

                SaveDialogCsv.DefaultExt = String.Join("", Value.GetValues("SaveDialogCsv.DefaultExt"))
                SaveDialogCsv.Filter = String.Join("", Value.GetValues("SaveDialogCsv.Filter"))
                SaveDialogCsv.InitialDirectory = String.Join("", Value.GetValues("SaveDialogCsv.InitialDir"))

                Text = String.Join("", Value.GetValues("WindowCaption"))

                If Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
                    LabelSelectPaperSize.Visible = True
                    ComboBoxSelectPaperSize.Visible = True
                    ComboBoxSelectPaperSize.Items.Clear()
                    ' Each row with this control key becomes one combo entry, in msg_cd order.
                    For Each csv_value In Value.GetValues("ComboBoxSelectPaperSize")
                        ComboBoxSelectPaperSize.Items.Add(csv_value)
                    Next
                    ComboBoxSelectPaperSize.Text = String.Join("", Value.GetValues("ComboBoxSelectPaperSize"))
                    ' Overrides the Text set above. The table rows are the sizes in GetPageSize's
                    ' order (A4, Letter), so index 0 is A4.
                    ComboBoxSelectPaperSize.SelectedIndex = 0
                Else
                    LabelSelectPaperSize.Visible = False
                    ComboBoxSelectPaperSize.Visible = False
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFramePrinterSelectOption.vb: TFormPrinterSelectOption.Init")
        Finally
            ' Value is local, so clearing it here only releases the collection; after an exception
            ' above, control still reaches the printer check below.
            If Not IsNothing(Value) Then
                Value.Clear()
                Value = Nothing
            End If
        End Try

        ' With no printers listed, print and preview are disabled while CSV export stays
        ' available.
        If ComboBoxSelectPrinter.Items.Count = 0 Then
            ComboBoxSelectPrinter.Enabled = False
            ButtonStartPrint.Enabled = False
            ButtonStartPreview.Enabled = False
        End If
    End Sub

#Region "印刷"
    ''' <summary>
    ''' A new report form is built on each click and shown modally, then disposed in Finally whether
    ''' or not showing it failed.
    ''' </summary>
    Private Sub ButtonStartPreviewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartPreview.Click
        'プレビューの準備
        PrepareReport()
        Try
            _FormPrintPreview.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFramePrinterselectOption.vb: TFormPrintSelectOption.ButtonStartPreviewClick")
        Finally
            If Not IsNothing(_FormPrintPreview) Then
                _FormPrintPreview.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new report form from two sources: captions from message rows of class
    ''' form_printer_option, and values from FOutPutValue and FOutPutBody. Parameters go to the
    ''' local report first, then body rows go into the form's DataTable1. The finished form is
    ''' stored in _FormPrintPreview for the caller.
    ''' </summary>
    Private Sub PrepareReport()
        Dim strTypeName As String
        Dim strMotorName As String
        Dim FormPrintPreview As _ReportSelectOptionForm                         'プレビューフォーム
        Dim i As Integer
        Dim j As Integer
        Dim name As String
        Dim value As String
        Dim items As Dictionary(Of String, String)
        Dim count As Integer
        Dim report_info As Dictionary(Of String, String)
        Dim params As List(Of ReportParameter)
        Dim OutputTitle As String
        Dim PanelMotorType As String
        Dim PanelMotorNumber As String
        Dim PanelMotorPrice As String
        Dim PanelOptionPrice As String
        Dim PanelMotorSubTotal As String
        Dim LabelOutput As String
        Dim LabelBrake As String
        Dim LabelGear As String
        Dim LabelPhase As String
        Dim LabelSupply As String
        Dim WithPowerCable As String

        report_info = New Dictionary(Of String, String)
        params = New List(Of ReportParameter)
        FormPrintPreview = New _ReportSelectOptionForm
        ' Clearing first drops whatever Init or an earlier call left in the query.
        FQuery.DatasetClear()
        FQuery.SQLClear()

        FQuery.SQL = "select msg_value,msg_control from s_message where msg_class=? order by msg_cd"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_printer_option"
        FQuery.Open()
        For i = 0 To FQuery.DataTable.Rows.Count - 1
            ' Dictionary.Add throws on a repeated msg_control, so this message class needs unique
            ' control keys, unlike the joined keys that Init reads.
            report_info.Add(FQuery.DataTable.Rows(i).Item("msg_control").ToString, FQuery.DataTable.Rows(i).Item("msg_value").ToString)
        Next
        ' Only the listed caption keys become report parameters; other rows such as WindowCaption
        ' and WithPowerCable are read by name below. Because Select Case uses text comparison
        ' here, the case of a key does not matter.
        For j = 0 To report_info.Count - 1
            name = report_info.Keys(j)
            value = report_info.Values(j)
            Select Case name
                Case "LRVariableTextMotorAmpValue"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpName"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpQty"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpPrice"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpSubTotal"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorAmpMessage"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMotorTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemGearHeadTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemAmpTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemMemo"
                    params.Add(New ReportParameter(name, value))
                Case "LRVariableTextAlert"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemTotalTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemTotalPrice"
                    params.Add(New ReportParameter(name, value))
                Case "LRVariableTextOptionValue"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValueTitle"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValueName"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValueQty"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValuePrice"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValueSubTotal"
                    params.Add(New ReportParameter(name, value))
                Case "LRItemOptionValueMessage"
                    params.Add(New ReportParameter(name, value))
            End Select
        Next
        ' Direct indexing needs a WindowCaption row, plus a WithPowerCable row for brushless
        ' products; a missing row throws KeyNotFoundException outside any Try.
        FormPrintPreview.Text = report_info("WindowCaption")
        WithPowerCable = ""
        If FormMain.intProductType = BRUSHLESS Then
            ' Non-empty only for brushless products, so only their amplifier text can gain the
            ' power-cable wording below.
            WithPowerCable = report_info("WithPowerCable")
        End If
        report_info.Clear()
        report_info = Nothing

        params.Add(New ReportParameter("LRItemTitle", EditInputTitle.Text))                                     '出力タイトル

        '出力データリストから必要なデータを出す
        strTypeName = ""
        ' TryGetValue sets its output to Nothing on a miss, so each lookup resets the value to an
        ' empty string before adding the parameter.
        If Not FOutPutValue.TryGetValue("PanelMotorSeries", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRVariableTextSeries", strTypeName))    'モーターのシリーズ名、タイプまで

        If Not FOutPutValue.TryGetValue("PanelMotorType", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRVariableTextType", strTypeName))     'モーターのタイプ

        If Not FOutPutValue.TryGetValue("PanelMotorNumber", strMotorName) Then strMotorName = ""
        params.Add(New ReportParameter("LRItemMotorName", strMotorName))                    'モーターの型番

        If Not FOutPutValue.TryGetValue("ComboBoxMotorQty", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemMotorQty", strTypeName))             'モーターの数

        ' Item indexing requires a PanelGearHead entry. An empty value or - prints - with quantity
        ' 0, and any other value prints that gear head with quantity 1.
        If FOutPutValue.Item("PanelGearHead") = "" Or FOutPutValue.Item("PanelGearHead") = "-" Then
            params.Add(New ReportParameter("LRItemGearHeadName", "-"))
            params.Add(New ReportParameter("LRItemGearHeadQty", CStr(0)))
        Else
            FOutPutValue.TryGetValue("PanelGearHead", strTypeName)                            '中のパーツが存在しない場合「-」なのでその処理
            params.Add(New ReportParameter("LRItemGearHeadName", strTypeName))               'ギアヘッドの型番
            params.Add(New ReportParameter("LRItemGearHeadQty", CStr(1)))                      'ギアヘッドの数
        End If

        If FOutPutValue.ContainsKey("PanelGearHeadPrice") AndAlso FOutPutValue.Item("PanelGearHeadPrice") = "" Then
            strTypeName = ""
        Else
            FOutPutValue.TryGetValue("PanelGearHeadPrice", strTypeName)
            params.Add(New ReportParameter("LRItemGearHeadPrice", strTypeName))
            params.Add(New ReportParameter("LRItemGearHeadSubTotal", strTypeName))
        End If
        If Not FOutPutValue.TryGetValue("PanelMotorPrice", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemMotorPrice", strTypeName))                    'モーター1個の単価

        If Not FOutPutValue.TryGetValue("PanelGearHeadPrice", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemGearHeadPrice", strTypeName))                    'ギアヘッドの単価

        If Not FOutPutValue.TryGetValue("PanelMotorSubTotal", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemMotorSubTotal", strTypeName))                    'モーターの合計値段

        LabelOutput = " "                                                                       '出力の種類
        LabelBrake = " "                                                                        '制動の種類
        LabelGear = " "                                                                         'ギヤボックスの種類

        ' TryGetValue overwrites the single-space defaults above, so a missing label becomes an
        ' empty string.
        If Not FOutPutValue.TryGetValue("LabelOutput", LabelOutput) Then LabelOutput = ""
        If Not FOutPutValue.TryGetValue("LabelBrake", LabelBrake) Then LabelBrake = ""
        If Not FOutPutValue.TryGetValue("LabelGear", LabelGear) Then LabelGear = ""

        ' Example: LabelOutput 100W and LabelBrake Brake give "100W Brake"; if both are missing,
        ' the result is a single space.
        strTypeName = LabelOutput & " " & LabelBrake
        params.Add(New ReportParameter("LRItemMotorMessage", strTypeName))                      '出力値　制動

        ' From here on, strMotorName holds the amplifier number for the suffix test below.
        strMotorName = ""
        If Not FOutPutValue.TryGetValue("PanelAmpNumber", strTypeName) Then strTypeName = ""
        strMotorName = strTypeName
        params.Add(New ReportParameter("LRItemAmpName", strTypeName))                      '電源の型番

        If Not FOutPutValue.TryGetValue("ComboBoxAmpQty", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemAmpQty", strTypeName))                      '電源の数

        If Not FOutPutValue.TryGetValue("PanelAmpPrice", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemAmpPrice", strTypeName))                     '電源の単価

        If Not FOutPutValue.TryGetValue("PanelAmpSubTotal", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemAmpSubTotal", strTypeName))                     '電源の小計

        LabelPhase = ""
        LabelSupply = ""
        If Not FOutPutValue.TryGetValue("LabelPhase", LabelPhase) Then LabelPhase = ""                  '単相
        If Not FOutPutValue.TryGetValue("LabelSupply", LabelSupply) Then LabelSupply = ""               '200V
        ' Example: an amplifier number ending in C, or in c given text comparison, gets Phase,
        ' Supply and WithPowerCable joined with no separators. The length check keeps Substring
        ' from failing on an empty number.
        If Len(strMotorName) > 0 AndAlso strMotorName.Substring(Len(strMotorName) - 1, 1) = "C" Then
            strTypeName = LabelPhase & LabelSupply & WithPowerCable
        Else
            strTypeName = LabelPhase & LabelSupply
        End If
        params.Add(New ReportParameter("LRItemAmpMessage", strTypeName))                     '電源の単相200V　電源ケーブル付き

        If Not FOutPutValue.TryGetValue("EditComment", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRVariableTextComment", strTypeName))                     '備考欄

        If Not FOutPutValue.TryGetValue("PanelAllPrice", strTypeName) Then strTypeName = ""
        params.Add(New ReportParameter("LRItemTotalPrice", strTypeName))                     'モーター全部の価格

        'レポート処理
        '文字列取出し処理
        OutputTitle = Utility.TUserLanguage.FontName
        ' Passes the user-language font name to the report as LRFont.
        params.Add(New ReportParameter("LRFont", OutputTitle))

        Try
            ' An exception from here onward is shown in a message box, and the form is still
            ' stored in _FormPrintPreview afterward.
            FormPrintPreview.ReportViewer1.LocalReport.SetParameters(params)

            ' Each body dictionary becomes one DataTable1 row. The local names are reused, so
            ' PanelMotorType carries Qty and PanelOptionPrice carries PrintMessage. The argument
            ' order Title, PartsName, Qty, Price, SubTotal, PrintMessage fixes which column each
            ' value fills.
            For count = 0 To FOutPutBody.Count - 1
                items = FOutPutBody(count)
                OutputTitle = " "
                PanelMotorNumber = " "
                PanelMotorType = " "
                PanelMotorPrice = " "
                PanelOptionPrice = " "
                PanelMotorSubTotal = " "
                items.TryGetValue("Title", OutputTitle)            '出力タイトル
                items.TryGetValue("PartsName", PanelMotorNumber)    '型番
                items.TryGetValue("Qty", PanelMotorType)           '数量
                items.TryGetValue("Price", PanelMotorPrice)        '価格
                items.TryGetValue("SubTotal", PanelMotorSubTotal)  '小計
                items.TryGetValue("PrintMessage", PanelOptionPrice)
                FormPrintPreview._UserDataSetSelectOption.DataTable1.AddDataTable1Row(OutputTitle, PanelMotorNumber, PanelMotorType, PanelMotorPrice, PanelMotorSubTotal, PanelOptionPrice)
            Next

            ' Print layout makes the preview show page boundaries as they will print.
            FormPrintPreview.ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
            FormPrintPreview.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFramePrinterselectOption.vb: TFormPrintSelectOption.PrepareReport")
        End Try

        ' Stored even when the Try failed, so callers always get a form to show or dispose.
        _FormPrintPreview = FormPrintPreview
    End Sub

#End Region

    Private Sub ButtonReturnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the report and prints it straight to the printer chosen in the combo, using the
    ''' paper size from GetPageSize, without showing the form. The form is disposed in Finally, and
    ''' a print failure is shown in a message box.
    ''' </summary>
    Private Sub ButtonStartPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartPrint.Click
        Dim Collate As Boolean = True
        'プレビューの準備
        PrepareReport()
        ' Set on the freshly prepared report, so it has to follow PrepareReport.
        _FormPrintPreview.ReportViewer1.LocalReport.DisplayName = "form_printer_option"
        Try
            '   2020.4 ユニバーサル化
            PrintReport(_FormPrintPreview.ReportViewer1.LocalReport, GetPageSize(), ComboBoxSelectPrinter.SelectedItem.ToString())
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFramePrinterselectOption.vb: TFormPrintSelectOption.ButtonStartPreviewClick")
        Finally
            If Not IsNothing(_FormPrintPreview) Then
                _FormPrintPreview.Dispose()
            End If
        End Try
    End Sub
    '   2020.4 ユニバーサル化 共用部分移行
    Private Sub PrintReport(ByVal Report As LocalReport, ByVal Papersize As TReportFile.TPaperSize, ByVal PrinterName As String)

        ' Delegates printing to the shared TReportFile routine with the given paper size and
        ' printer.
        TReportFile.PrintReport(Report, Papersize, PrinterName)

    End Sub
    '   2020.4 ユニバーサル化 共用部分移行 By Utility.TReportFile
    Private Sub PrintReport()
        Dim PaperKind As Printing.PaperKind

        Dim m_printdoc As New PrintDocument()

        'プリンタの用紙設定
        Select Case GetPageSize()
            Case TReportFile.TPaperSize.psA4
                PaperKind = Printing.PaperKind.A4
            Case TReportFile.TPaperSize.psLetter
                PaperKind = Printing.PaperKind.Letter
        End Select

        Dim pz As New PaperSize
        For Each pz In m_printdoc.PrinterSettings.PaperSizes
            If pz.Kind = PaperKind Then
                m_printdoc.DefaultPageSettings.PaperSize = pz
                Exit For
            End If
        Next

        'プリンタ名の設定
        m_printdoc.DefaultPageSettings.PrinterSettings.PrinterName = ComboBoxSelectPrinter.SelectedItem.ToString()
        AddHandler m_printdoc.PrintPage, AddressOf Print1_PrintPage
        m_printdoc.Print()
    End Sub

    Private Sub Print1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim bmp() As Byte = {}
        Dim fs As System.IO.FileStream = Nothing
        Dim ReportFile As String
        ReportFile = ""

        Try
            ReportFile = System.IO.Path.Combine(TSpecialFolder.GetTemporaryDir(), "RenbeBex_PrintOption.bmp")

            fs = New System.IO.FileStream(ReportFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            fs.Write(bmp, 0, bmp.Length)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
                fs = Nothing
            End If
        End Try

        If System.IO.File.Exists(ReportFile) Then
            Dim memImage As Image = Image.FromFile(ReportFile)
            'グラフィックオブジェクトにリソースイメージを描画します
            e.Graphics.DrawImage(memImage, e.MarginBounds)
            'もう1ページ印刷するかを設定します
            e.HasMorePages = False
            '使用したリソースのリソースを解放します
            memImage.Dispose()
        End If
    End Sub

    '   2020.4 ユニバーサル化 
    Private Function GetPageSize() As TReportFile.TPaperSize
        ' The paper size follows the paper-size combo's selection, including in layouts where that
        ' combo is hidden.
        Return TPrinterUtility.GetPageSize(ComboBoxSelectPaperSize)
    End Function

#Region "CSV出力"

    ''' <summary>
    ''' Builds the whole CSV text in memory before opening the file: one header line, one line per
    ''' body row, then the footer with no trailing line break. Cancelling the dialog writes nothing.
    ''' </summary>
    Private Sub ButtonSaveCsvClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveCsv.Click
        If SaveDialogCsv.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' InputTitle is written into the shared dictionary first, so header and footer
            ' placeholders can use the title typed in the form.
            Dim strOutputCsv As String = ""

            '0行目はタイトルなので別に処理
            '先にタイトルを作成
            FOutPutValue.Item("InputTitle") = EditInputTitle.Text
            'ヘッダーの置き換え文字列生成
            Dim header_template As String = StrListReplace(FCsvTemplateHead, FOutPutValue)

            'ヘッダーをCsv行情報に記録
            strOutputCsv = strOutputCsv + header_template + vbCrLf

            Dim body_template As String
            Dim footer_template As String
            'データ本体を作成
            Dim count As Integer
            ' Body templates are filled from each row's own dictionary, not from FOutPutValue.
            For count = 0 To FOutPutBody.Count - 1
                'データの置き換え文字列生成
                body_template = StrListReplace(FCsvTemplateBody, FOutPutBody.Item(count))

                'データ本体をCsv行情報に記録
                strOutputCsv = strOutputCsv + body_template + vbCrLf
            Next

            'フッター部を作成
            'フッターの置き換え文字列生成
            footer_template = StrListReplace(FCsvTemplateFoot, FOutPutValue)
            ' Example: a header template {[%]InputTitle[%]} with title Quote, two body rows and a
            ' footer give Quote CRLF, row1 CRLF, row2 CRLF, then the footer text.
            strOutputCsv += footer_template

            'セーブされたファイルパスを取得
            Dim filestream As System.IO.Stream = SaveDialogCsv.OpenFile
            ' Writing happens only if the dialog hands back a stream.
            If filestream IsNot Nothing Then
                'ユーザー設定のエンコーディングを取得する
                Dim ut8_encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
                ' Shift-JIS is used when the Japanese menu option is checked, UTF-8 otherwise.
                If FormMain.MenuOptionJapanese.Checked = True Then
                    ut8_encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
                End If
                ' CSVデータ書き込みストリーム生成
                Dim streamWriter As New System.IO.StreamWriter(filestream, ut8_encoding)
                Try
                    'ヘッダーとデータ本体を書き込み
                    streamWriter.Write(strOutputCsv)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "UnitFormPrinterSelectOption.vb: ButtonSaveCsvClick")
                Finally
                    ' Closing the writer flushes its buffered text before the underlying stream is
                    ' closed.
                    streamWriter.Close()
                    filestream.Close()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces each {[%]key[%]} placeholder with Param(key), or with an empty string when the key
    ''' is missing. Text outside placeholders is kept as it is.
    ''' </summary>
    Private Function StrListReplace(ByVal Template As String, ByVal Param As Dictionary(Of String, String)) As String
        Dim ResultString As String = ""
        Dim MatchList As MatchCollection
        Dim Match As Match
        Dim Key As String
        Dim Value As String

        ' The lazy .*? stops at the first closing [%]}, so two placeholders on one line are
        ' matched separately rather than as one.
        MatchList = Regex.Matches(Template, "\{\[\%\](?<text>.*?)\[\%\]\}")

        ResultString = Template
        For Each Match In MatchList
            If True Then
                Key = Match.Groups("text").Value
                Value = ""
                If Not Param.TryGetValue(Key, Value) Then Value = ""
                ' Replace swaps every occurrence of the match text, so a placeholder used twice is
                ' filled on its first match and the later match finds nothing left. Example:
                ' {[%]Qty[%]} x {[%]Price[%]} with Qty 2 and Price 500 gives 2 x 500.
                ResultString = Replace(ResultString, Match.Value, Value)
            End If
        Next

        Return ResultString
    End Function
#End Region

End Class
