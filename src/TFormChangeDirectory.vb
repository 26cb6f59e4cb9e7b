' A dialog for editing four directory paths: the caller first calls initialize with a query object
' and a TDirectoryConfig, then shows the form. initialize fills the text boxes from that config
' and loads the form caption, the folder dialog title and the save prompt from the s_message
' table. Each browse button reuses the one OpenFolderDialog to replace its own text box. OK adds
' trailing separators, saves the config to the root config file, asks the save question, hands the
' config to FormMain and closes. The caller can then read Reboot. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Public Class TFormChangeDirectory

#Region "メンバー変数"
    ''' <summary>
    ''' データベースアクセス用
    ''' </summary>
    ''' <remarks></remarks>
    Private FQuery As TADOQuery

    ''' <summary>
    ''' フォルダ選択ダイアログのタイトルバー
    ''' </summary>
    ''' <remarks></remarks>
    Private FOpenFolderDialogTitle As String

    ''' <summary>
    ''' 保存確認用メッセージ
    ''' </summary>
    ''' <remarks></remarks>
    Private FSaveMessage As String

    ''' <summary>
    ''' 再起動が必要かどうか
    ''' </summary>
    ''' <remarks></remarks>
    Private FReboot As Boolean

    ''' <summary>
    ''' 再起動が必要かどうかのプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Reboot() As Boolean
        Get
            ' The Load event sets this to False. Only a Yes answer in ButtonOK_Click sets it to
            ' True, so Cancel, No or closing the window leave it False.
            Return FReboot
        End Get
    End Property
#End Region

#Region "フォームオブジェクトイベント"

    ''' <summary>
    ''' DirSaveFileテキストボックス用のFolderBrowserDialogの呼び出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDirSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDirSaveFile.Click
        Dim directory As String

        directory = TextBoxDirSaveFile.Text
        ' All four browse buttons share one dialog, so the title and start path are set again on
        ' each click rather than once.
        OpenFolderDialog.Description = FOpenFolderDialogTitle
        ' The dialog opens on whatever path is in the text box. If the user cancels, the text box
        ' keeps its text.
        OpenFolderDialog.SelectedPath = directory
        If OpenFolderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            TextBoxDirSaveFile.Text = OpenFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' DirPARTdataManagerテキストボックス用のFolderBrowserDialogの呼び出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDirPARTdataManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDirPARTdataManager.Click
        Dim directory As String

        ' This works the same as the save-file button, but for the PARTdataManager path.
        directory = TextBoxDirPARTdataManager.Text
        OpenFolderDialog.Description = FOpenFolderDialogTitle
        OpenFolderDialog.SelectedPath = directory
        If OpenFolderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            TextBoxDirPARTdataManager.Text = OpenFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' DirUserFactorFileテキストボックス用のFolderBrowserDialogの呼び出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDirUserFactorFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDirUserFactorFile.Click
        Dim directory As String

        ' This works the same as the save-file button, but for the user factor file path.
        directory = TextBoxDirUserFactorFile.Text
        OpenFolderDialog.Description = FOpenFolderDialogTitle
        OpenFolderDialog.SelectedPath = directory
        If OpenFolderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            TextBoxDirUserFactorFile.Text = OpenFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' DirUserFactorImageテキストボックス用のFolderBrowserDialogの呼び出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDirUserFactorImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDirUserFactorImage.Click
        Dim directory As String

        ' This works the same as the save-file button, but for the user factor image path.
        directory = TextBoxDirUserFactorImage.Text
        OpenFolderDialog.Description = FOpenFolderDialogTitle
        OpenFolderDialog.SelectedPath = directory
        If OpenFolderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            TextBoxDirUserFactorImage.Text = OpenFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' キャンセルボタンのClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' The form closes without writing the config or calling FormMain, and Reboot stays False.
        Me.Close()
    End Sub

    ''' <summary>
    ''' OKボタンのClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim directoryConfig As TDirectoryConfig
        Dim DirSaveFile As String
        Dim DirUserFactorFile As String
        Dim DirUserFactorImage As String
        Dim DirPARTdataManager As String

        DirSaveFile = TextBoxDirSaveFile.Text
        DirUserFactorFile = TextBoxDirUserFactorFile.Text

        DirUserFactorImage = TextBoxDirUserFactorImage.Text

        ' Unlike the other three paths, PARTdataManager gets no trailing separator and is stored
        ' exactly as typed.
        DirPARTdataManager = TextBoxDirPARTdataManager.Text

        'DirSaveFileの末尾にディレクトリセパレータがない場合は付加して置く
        If (DirSaveFile.Length > 0 AndAlso DirSaveFile(DirSaveFile.Length - 1) <> System.IO.Path.DirectorySeparatorChar) Then
            DirSaveFile = DirSaveFile & System.IO.Path.DirectorySeparatorChar
        End If

        'DirUserFactorFileの末尾にディレクトリセパレータがない場合は付加して置く
        If (DirUserFactorFile.Length > 0 AndAlso DirUserFactorFile(DirUserFactorFile.Length - 1) <> System.IO.Path.DirectorySeparatorChar) Then
            DirUserFactorFile = DirUserFactorFile & System.IO.Path.DirectorySeparatorChar
        End If

        'DirUserFactorImageの末尾にディレクトリセパレータがない場合は付加して置く
        If (DirUserFactorImage.Length > 0 AndAlso DirUserFactorImage(DirUserFactorImage.Length - 1) <> System.IO.Path.DirectorySeparatorChar) Then
            DirUserFactorImage = DirUserFactorImage & System.IO.Path.DirectorySeparatorChar
        End If

        ' The constructor takes the arguments in the order save file, user factor file, user
        ' factor image, PARTdataManager.
        directoryConfig = New TDirectoryConfig(DirSaveFile, DirUserFactorFile, DirUserFactorImage, DirPARTdataManager)
        ' The config is written before the question below is asked, so it is saved whatever the
        ' user answers.
        directoryConfig.Save(TConfigFile.GetConfigFile(TConfigFile.TSaveDirType.sdRoot))


        'データ保存確認メッセージの表示
        '------------------------------------
        If TrMessageDlg.MessageDlgEx(FSaveMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0) = vbYes Then
            FReboot = True
        End If

        '取り出したディレクトリパスをコンフィグファイルに上書き保存する
        '-----------------------------------------------------------------
        FormMain.SetDirectoryConfig(directoryConfig)
        FormMain.ChangeDirValue()
        FormMain.LoadUserFactor()

        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' フォームが読み込まれたときのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormChangeDirectory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '再起動がいらない
        FReboot = False
    End Sub

    ''' <summary>
    ''' メンバー変数に値を設定
    ''' フォームオブジェクトを初期化
    ''' </summary>
    ''' <param name="Query"></param>
    ''' <param name="Config"></param>
    ''' <remarks></remarks>
    Public Sub initialize(ByVal Query As TADOQuery, ByVal Config As TDirectoryConfig)
        ' Load only resets FReboot, so this method must be called before the form is shown, or the
        ' text boxes and messages stay empty.
        Dim i As Integer
        Dim MsgCollection As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection

        ' The query object is kept in FQuery and reused for both lookups below.
        FQuery = Query

        '取り出したディレクトリパスをコンフィグファイルより読み込む
        TextBoxDirSaveFile.Text = Config.SaveFile
        TextBoxDirUserFactorFile.Text = Config.UserFactorFile
        TextBoxDirUserFactorImage.Text = Config.UserFactorImage
        TextBoxDirPARTdataManager.Text = Config.PARTdataManager

        Try
            'メッセージ情報をデータベースより取り込み
            '-------------------------------------------
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' OleDb binds "?" parameters by position, so the order of the Parameters.Add calls
            ' matters, not their names.
            FQuery.SQL = "SELECT msg_control,msg_value FROM s_message WHERE msg_class=?"
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_change_directory"
            FQuery.Open()

            '-------------------------------------------
            'NameValueCollectionに格納
            '-------------------------------------------
            For i = 0 To FQuery.DataTable.Rows.Count - 1
                ' NameValueCollection.Add does not overwrite. If a msg_control key appears twice,
                ' its values are joined with commas under that one key.
                MsgCollection.Add(FQuery.DataTable.Rows(i)("msg_control").ToString, FQuery.DataTable.Rows(i)("msg_value").ToString)
            Next i
            FQuery.DatasetClear()
            FQuery.SQLClear()

            AutoPaster(MsgCollection, Me) '自動 コントロールへの貼付け

            ' Item returns Nothing when the key has no row, so a missing FormCaption or
            ' OpenFolderDialogTitle entry leaves the caption or dialog title unset.
            Me.Text = MsgCollection.Item("FormCaption")

            FOpenFolderDialogTitle = MsgCollection.Item("OpenFolderDialogTitle")

            '保存確認メッセージの取得
            FQuery.DatasetClear()
            FQuery.SQLClear()
            FQuery.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
            FQuery.SetAdapter()
            ' The save prompt is read from the "form_option_measure" message class, not from this
            ' form's "form_change_directory" class.
            FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_option_measure"
            FQuery.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "SaveMessage"
            FQuery.Open()
            ' If several rows match, the last one wins. If none match, FSaveMessage keeps its
            ' earlier value.
            For i = 0 To FQuery.DataTable.Rows.Count - 1
                FSaveMessage = FQuery.DataTable.Rows(i)("msg_value").ToString
            Next i
            FQuery.DatasetClear()
            FQuery.SQLClear()

        Catch ex As Exception
            ' Any database or pasting error is shown in a message box and the method returns.
            ' Captions and messages not yet set stay unset.
            MessageBox.Show(ex.Message, "UnitFormChangeDirectory.vb: TFormChangeDirectory.initialize")
        Finally
            ' The temporary message collection is emptied and released whether the lookup
            ' succeeded or failed.
            If IsNothing(MsgCollection) = False Then
                MsgCollection.Clear()
                MsgCollection = Nothing
            End If
        End Try

    End Sub

End Class
