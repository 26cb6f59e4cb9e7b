' Lets the user edit the significant-digit precision and one option frame per measure item, then
' saves them to the root config file. The caller must call initialize with a query before showing
' the form: it builds the frames from the measure manager, stacks them in the scroll box, loads
' localized captions and messages from s_message, and fills the precision box. Load then adjusts
' the label and edit box layout for the user language. Save checks that precision is within 0 to
' 12, writes the precision and then each frame, and asks whether to reboot; the caller reads the
' answer through Reboot after the form closes.
Option Compare Text

Public Class TFormOptionMeasure

    ''' <summary>
    ''' Reset in Load and set only when the user answers Yes after a successful save.
    ''' </summary>
    Private FReboot As Boolean  '変更結果適用に再起動必要か？ true:必要  false:不要

    Private FMeasureManager As Measure.TMeasureManager              '測定項目レコードマネージャ
    ''' <summary>
    ''' Created in initialize; Save and Default both loop over it, so initialize must run first. It
    ''' is set to Nothing on close.
    ''' </summary>
    Private FFrameList As List(Of TFrameOptionMeasure)      '各測定項目個別オプションフレームリスト

    '国際化用の追加
    Private FStartMessage As String
    ''' <summary>
    ''' These messages are filled only when s_message has a matching row; otherwise they stay
    ''' Nothing.
    ''' </summary>
    Private FSaveMessage As String
    Private FOutOfRangeError As String  '有効数字範囲エラー

    Public Sub New()
        InitializeComponent()
    End Sub

    '終了処理
    Private Sub BtnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    '保存処理
    Private Sub BtnSave_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles BtnSave.Click
        ' The -1 start means text that does not parse as an integer fails the range check, so
        ' non-numeric and out-of-range input share one error: "abc" gives -1 and is rejected, "12"
        ' is accepted, "13" is rejected.
        Dim Prec As Integer = -1
        Dim ValuePrec As Integer

        Try
            '有効数字を取得
            If Integer.TryParse(Me.EditPrec.Text, ValuePrec) Then
                Prec = ValuePrec
            End If
            '数字の範囲チェック
            If Prec < 0 Or Prec > 12 Then
                Dim ParamList As New List(Of String)
                ParamList.Add("0")
                ParamList.Add(12.ToString)
                ' The error message is formatted with the bounds "0" and "12" as its parameters,
                ' and the Catch below shows it.
                Throw New ApplicationException(Utility.TFormater.Output.Format(FOutOfRangeError, ParamList))
            End If


            '設定保存
            Dim ConfigFile As Utility.IIniFile = Utility.TConfigFile.GetConfigFile( _
                                                    Utility.TConfigFile.TSaveDirType.sdRoot)
            ' Precision is written before the frames, so if a frame's Save throws, the earlier
            ' writes are already done when the error is shown.
            Utility.TFormater.SavePrec(ConfigFile, Prec)
            '各オプションフレーム情報を保存
            For FrameIndex As Integer = 0 To FFrameList.Count - 1
                Dim OptionFrame As TFrameOptionMeasure = FFrameList(FrameIndex)
                OptionFrame.Save(ConfigFile)
            Next
            ConfigFile = Nothing

        Catch ex As Exception
            TrMessageDlg.MessageDlgEx(ex.Message, _
                                      MessageBoxIcon.Exclamation _
                                      , MessageBoxButtons.OK, 0)
            ' Leaving here keeps the form open so the user can correct the value, and the reboot
            ' question is skipped.
            Exit Sub
        End Try

        '確認ダイアログ表示
        If (Elvira.TrMessageDlg.MessageDlgEx(FSaveMessage, _
                                        MessageBoxIcon.Question _
                                        , MessageBoxButtons.YesNoCancel, 0) = Windows.Forms.DialogResult.Yes) Then
            ' Only Yes sets the flag; No and Cancel still close the form, and the settings are
            ' already saved either way.
            FReboot = True
        End If


        Me.Close()

    End Sub

    'デフォルト表示
    Private Sub BtnDefault_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles BtnDefault.Click
        ' The default precision is 4. Only the display changes; nothing is written until Save.
        Me.EditPrec.Text = 4.ToString
        '各オプションフレームの表示値変更
        For FrameIndex As Integer = 0 To FFrameList.Count - 1
            Dim OptionFrame As TFrameOptionMeasure = FFrameList(FrameIndex)
            OptionFrame.ShowDefaultValue()
        Next
    End Sub

    '初期化
    Private Sub TFormOptionMeasure_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles Me.Load
        '処理初期化
        FReboot = False
        ' The Chinese and Japanese layouts are identical, and any unlisted language gets the
        ' English layout.
        Select Case Utility.TUserLanguage.UserLanguageType
            Case Utility.TUserLanguage.TUserLanguageType.ultJapanese
                InitJapanese()
            Case Utility.TUserLanguage.TUserLanguageType.ultEnglish
                InitEnglish()
            Case Utility.TUserLanguage.TUserLanguageType.ultChinese
                InitChinese()
            Case Else
                InitEnglish()
        End Select
    End Sub

    '終了処理
    Private Sub TFormOptionMeasure_FormClosed(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles Me.FormClosed
        '各オプションフレーム情報を破棄
        FFrameList = Nothing
    End Sub

    '初期表示をEnglishにする
    Private Sub InitEnglish()
        ' The label keeps its vertical position and is widened and right-aligned so it ends at
        ' x=289 (12+277), just left of the edit box at x=300.
        Me.LabelPrec.Location = New Point(12, Me.LabelPrec.Top)
        Me.LabelPrec.Size = New Size(277, 15)
        Me.LabelPrec.TextAlign = ContentAlignment.MiddleRight
        Me.EditPrec.Location = New Point(300, 17)
        Me.EditPrec.Size = New Size(90, Me.EditPrec.Height)
    End Sub

    '初期表示をChineseにする
    Private Sub InitChinese()
        ' The label spans x=16 to 161 (16+145), leaving a 5-pixel gap before the edit box at
        ' x=166.
        Me.LabelPrec.Location = New Point(16, Me.LabelPrec.Location.Y)
        Me.LabelPrec.Size = New Size(145, 15)
        Me.LabelPrec.AutoSize = False
        Me.EditPrec.Location = New Point(166, 16)
        Me.EditPrec.Size = New Size(150, Me.EditPrec.Height)
    End Sub

    '初期表示をJapaneseにする
    Private Sub InitJapanese()
        Me.LabelPrec.Location = New Point(16, Me.LabelPrec.Location.Y)
        Me.LabelPrec.Size = New Size(145, 15)
        Me.LabelPrec.AutoSize = False
        Me.EditPrec.Location = New Point(166, 16)
        Me.EditPrec.Size = New Size(150, Me.EditPrec.Height)
    End Sub


    Public ReadOnly Property Reboot() As Boolean
        Get
            Return FReboot
        End Get
    End Property

    '測定項目をセットアップ
    Public Sub initialize(ByVal Query As TADOQuery)
        Dim MeasureCount As Integer             '測定項目数
        Dim i As Integer                        '測定項目index
        Dim MeasureClass As Measure.TMeasureClass         '測定項目レコードクラス
        Dim OptionFrame As TFrameOptionMeasure  '個別オプションフレーム
        Dim FontName As String 'フォント名
        FFrameList = New List(Of TFrameOptionMeasure)
        ' Each frame is placed at TopPosition, which then moves down by the frame height plus 8.
        ' With frames 100 pixels high, the tops are 48, 156 and 264.
        Dim TopPosition As Integer = 48     '処理中のオプションフレームの最下位置

        '測定項目レコードマネージャインスタンス取得
        FMeasureManager = Measure.TMeasureManager.GetInstance(Query)
        '測定項目数取得
        MeasureCount = FMeasureManager.GetMeasureClassCount

        '各測定項目オプション用フレームセットアップ
        For i = 0 To MeasureCount - 1
            '測定項目クラス取得
            MeasureClass = FMeasureManager.GetMeasureClassOfIndex(i)
            'フレームオブジェクトの生成
            OptionFrame = New TFrameOptionMeasure
            OptionFrame.Init()
            ' The index suffix gives each frame a unique control name within the scroll box.
            OptionFrame.Name = "FrameOptionMeasure" & i.ToString
            OptionFrame.SetMeasureClass(MeasureClass)
            OptionFrame.Parent = Me.ScrollBoxMeasure
            OptionFrame.Top = TopPosition
            OptionFrame.Left = 8
            FFrameList.Add(OptionFrame)
            '次のフレームの位置計算
            TopPosition += OptionFrame.Height + 8

        Next

        ' The same query object is cleared before and after the message lookup, so it is returned
        ' to the caller empty.
        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "select msg_control,msg_value from s_message where msg_class=?"
        Query.SetAdapter()
        ' OleDb binds the ? placeholder by position, so this single parameter supplies msg_class
        ' and selects only this form's messages.
        Query.SetParam.SelectCommand.Parameters.Add("@msg_class", System.Data.OleDb.OleDbType.VarChar).Value = "form_option_measure"
        Query.Open()
        For index As Integer = 0 To Query.DataTable.Rows.Count - 1
            ' Rows with an unlisted msg_control are ignored, and when a key appears twice the
            ' later row wins.
            Select Case Query.DataTable.Rows(index)("msg_control").ToString
                Case "FormTitle"
                    Me.Text = Query.DataTable.Rows(index)("msg_value").ToString
                Case "DefaultButton"
                    Me.BtnDefault.Text = Query.DataTable.Rows(index)("msg_value").ToString
                Case "SaveButton"
                    Me.BtnSave.Text = Query.DataTable.Rows(index)("msg_value").ToString
                Case "CancelButton"
                    Me.BtnCancel.Text = Query.DataTable.Rows(index)("msg_value").ToString
                Case "StartMessage"
                    FStartMessage = Query.DataTable.Rows(index)("msg_value").ToString
                Case "SaveMessage"
                    FSaveMessage = Query.DataTable.Rows(index)("msg_value").ToString
                Case "LabelPrec"
                    '有効数字表示項目ラベル
                    Me.LabelPrec.Text = Query.DataTable.Rows(index)("msg_value").ToString
                Case "OutOfRangeError"
                    '有効桁数の範囲外エラーメッセージ
                    FOutOfRangeError = Query.DataTable.Rows(index)("msg_value").ToString
            End Select
        Next
        Query.DatasetClear()
        Query.SQLClear()


        '有効数字設定値を表示
        Me.EditPrec.Text = Utility.TFormater.Output.Prec.ToString

        FontName = Utility.TUserLanguage.FontName
        ' The font comes from the user language settings; the charset is converted to Byte because
        ' the Font constructor takes it in that form.
        Me.Font = New Font(FontName, _
                           Utility.TUserLanguage.FontSize, _
                           FontStyle.Regular, _
                           GraphicsUnit.Point, _
                           CByte(Utility.TUserLanguage.FontCharset))
    End Sub

End Class
