' Shows a selected motor's model and amplifier and, for brushless products, its gear head details.
' It also opens web pages whose URLs come from the t_partcommunity_url table. Initialize must run
' before Init: it stores the shared query objects, fills the caption dictionary from s_message and
' hides the file-output controls. Init then fills the fields from Motor and enables each web
' button only when a URL row exists for that number. The amplifier URL found during Init is kept
' in FAmpURL for the amp button, while the motor button runs its own lookup when clicked. Option
' Compare Text makes the = and <> string tests in this file case-insensitive.
Option Compare Text

Imports PARTdataManager
Imports Utility

Public Class FramePowerParts

    '********************************************************************
    ' member variable
    '********************************************************************
    Private FMotor As TMotor
    ''' <summary>
    ''' Shared by every lookup here, and each lookup clears its dataset and SQL before and after
    ''' use, so calls must not overlap.
    ''' </summary>
    Private FQuery As TADOQuery
    Private FPARTdataManagerQuery As TADOQuery


    ''' <summary>
    ''' Maps a control name (msg_control) to its display text for the "form_powerparts" message
    ''' class, and Init reads captions from it by key.
    ''' </summary>
    Private FLangList As Dictionary(Of String, String)

    '2013/09 add start
    Private FPDataMgr As PARTdataManager.TPartDataManager
    Private FDataCategorys As PARTdataManager.TPartDataManagerDataCategoryArray
    Private F3DFileTypes As PARTdataManager.TPartDataManagerFileTypeArray
    Private F2DFileTypes As PARTdataManager.TPartDataManagerFileTypeArray

    Private FViewTypes As PARTdataManager.TPartDataManagerViewTypeArray

    '----------------------------
    'Optimal include parts data saving directory change
    Private FMissingFileName As String

    'pcom add start amp
    Private FAmpURL As String = ""
    'pcom add end amp
    '********************************************************************
    ' const variable
    '********************************************************************
    Private Const BRUSHLESS As Integer = 2
    '********************************************************************
    ' component method
    '********************************************************************
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        FLangList = New Dictionary(Of String, String)
        FPDataMgr = New PARTdataManager.TPartDataManager
    End Sub

    '********************************************************************
    ' public method
    '********************************************************************
    Public Property Motor() As TMotor
        Get
            Motor = FMotor
        End Get
        Set(ByVal value As TMotor)
            FMotor = value
        End Set
    End Property

    ''' <summary>
    ''' Assumes Initialize has already filled FLangList and set FQuery, since the caption lookups
    ''' and URL checks here use both.
    ''' </summary>
    Public Sub Init()
        If Motor Is Nothing Then Exit Sub
        ButtonReturn.Text = FLangList("ButtonReturn")
        GroupBoxOutpuOption.Text = FLangList("GroupBoxOutPutOption")

        'MotorNumber
        LabelMotorNumber.Text = FLangList("LabelMotorNumber")
        TextBoxMotorNumber.Text = FMotor.Model
        TextBoxMotorNumber.ReadOnly = True
        ' This call also writes FAmpURL, but the amplifier check below overwrites it, so the amp
        ' button ends up with the amplifier's URL.
        If _CheckPcomHasThisAmp(FMotor.Model) = True Then
            ButtonPcomMotor.Enabled = True
        Else
            ButtonPcomMotor.Enabled = False
        End If

        'AmpNumber
        TextBoxAmpNumber.Text = FMotor.Amplifier1
        ' With a cable the second amplifier number is shown and checked instead of the first.
        If FMotor.IsWithCable = True Then TextBoxAmpNumber.Text = FMotor.Amplifier2
        TextBoxAmpNumber.ReadOnly = True
        If _CheckPcomHasThisAmp(TextBoxAmpNumber.Text) = True Then
            ButtonPcomAmp.Enabled = True
        Else
            ButtonPcomAmp.Enabled = False
        End If
        '2013/10/11 add start
        If FormMain.intProductType = BRUSHLESS Then
            '2013/06
            LabelGearNumber.Text = FLangList("LabelGearNumber")
            LabelGearNumber.Enabled = True
            LabelGearNumber.Visible = True
            TextBoxGearNumber.Text = FMotor.GearHead
            LabelGearRate.Enabled = True
            TextBoxGearNumber.Visible = True
            LabelGearRate.Visible = True
            LabelGearRate.Text = FLangList("LabelGearRate")
            TextBoxGearRate.Visible = True
            TextBoxGearRate.Text = FMotor.ReducingRatio
            ButtonPcomAmp.Text = FLangList("ButtonPcomAmp")
            ' Both tests are evaluated because Or does not short-circuit. A missing gear head or
            ' gear value greys the labels and shows "-", while a gear head of "-" hides the gear
            ' fields.
            If Motor.GearHead Is Nothing Or Motor.GearValue Is Nothing Then
                LabelGearNumber.Enabled = False
                TextBoxGearNumber.Text = "-"
                LabelGearRate.Enabled = False
                TextBoxGearRate.Text = "-"
            ElseIf Motor.GearHead = "-" Then
                LabelGearNumber.Visible = False
                TextBoxGearNumber.Visible = False
                LabelGearRate.Visible = False
                TextBoxGearRate.Visible = False
            End If
        End If

        '2013/10/11 add end
        'pcom add start
        ButtonPcomMotor.Text = FLangList("ButtonPcomMotor")
        ButtonPcomAmp.Text = FLangList("ButtonPcomAmp")
        'pcom add end
        'AmpNumber
        LabelAmpNumber.Text = FLangList("LabelAmpNumber")


        'Frame font set
        Dim fontname As String = TUserLanguage.FontName
        Me.Font = New Font(fontname, TUserLanguage.FontSize, FontStyle.Regular, GraphicsUnit.Point, TUserLanguage.FontCharset)


    End Sub
    ''' <summary>
    ''' Returns False when no row matches or the lookup fails, and FAmpURL is then cleared. Otherwise
    ''' FAmpURL holds the first row's url.
    ''' </summary>
    Private Function _CheckPcomHasThisAmp(ByVal AmpNumber As String) As Boolean
        'pcom add start amp
        Try
            ' Clearing before and after in Finally leaves FQuery empty for the next caller, even
            ' when the lookup throws.
            FQuery.DatasetClear()
            FQuery.SQLClear()
            FQuery.SQL = "SELECT url "
            FQuery.SQL = "FROM t_partcommunity_url "
            FQuery.SQL = "WHERE lina=?"
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@lina", OleDb.OleDbType.VarChar).Value = AmpNumber

            FQuery.Open()
            If FQuery.DataTable.Rows.Count = 0 Then
                FAmpURL = ""
                Return False
            End If
            ' Only the first matching row's url is kept when several rows share the same lina.
            FAmpURL = FQuery.DataTable.Rows(0).Item(0).ToString

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UntFramePowerParts.vb: _CheckPcomHasThisAmp")
            FAmpURL = ""
            Return False
        Finally
            FQuery.DatasetClear()
            FQuery.SQLClear()
        End Try
        'pcom add end amp
        Return True
    End Function
    ''' <summary>
    ''' Stores the two queries and loads the captions, then hides the category, view, file type,
    ''' file name and execute controls so only the info and web buttons are visible.
    ''' </summary>
    Public Sub Initialize(ByVal Query As TADOQuery, ByVal PARTdataManagerQuery As TADOQuery)
        FQuery = Query
        FPARTdataManagerQuery = PARTdataManagerQuery
        LoadLang()

        LabelCategoryType.Visible = False
        ComboBoxDataCategoryType.Visible = False
        LabelViewType.Visible = False
        ComboBoxViewType.Visible = False
        LabelFileType.Visible = False
        ComboBoxFileType.Visible = False
        LabelFileName.Visible = False
        TextBoxFileName.Visible = False
        BtnSelectDir.Visible = False

        BtnExecute.Visible = False

    End Sub

    Private Sub ButtonPcomMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPcomMotor.Click
        Dim AcSp As FrameSelectPowerParts
        Dim strMotorNumber As String
        Dim intGear As Integer
        Dim strFunctionCode As String

        strMotorNumber = FMotor.Model
        intGear = FMotor.GearID
        strFunctionCode = FMotor.FunctionValue

        ' Converts the motor's function value into its mmf_cd code, which the URL lookup below
        ' needs as one of its three keys.
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "SELECT mmf_cd FROM m_motor_function WHERE mmf_value=?"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_value", OleDb.OleDbType.VarChar).Value = strFunctionCode
        FQuery.Open()

        ' Takes the code from the first returned row.
        Dim mmfcd As String = FQuery.DataTable.Rows(0).Item(0).ToString
        Dim path1 As String = "ac_servo_motor"

        ' Motors default to the "ac_servo_motor" path unless the product type is brushless.
        If FormMain.intProductType = BRUSHLESS Then
            path1 = "brushless_motor"
        End If

        AcSp = FormMain.UnitFrameSelectPowerParts
        Try
            FQuery.DatasetClear()
            FQuery.SQLClear()
            FQuery.SQL = "SELECT url "
            FQuery.SQL = "FROM (t_partcommunity_url ) "
            FQuery.SQL = "WHERE lina=? AND path1=? AND mmf_cd=? "
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@lina", OleDb.OleDbType.VarChar).Value = strMotorNumber
            FQuery.SetParam.SelectCommand.Parameters.Add("@path1", OleDb.OleDbType.VarChar).Value = path1
            FQuery.SetParam.SelectCommand.Parameters.Add("@mmf_cd", OleDb.OleDbType.VarChar).Value = mmfcd
            FQuery.Open()
            ' With no matching URL the user is told so and nothing opens; Finally still clears the
            ' query.
            If FQuery.DataTable.Rows.Count = 0 Then
                MessageBox.Show("Not URL in Database.", System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Japanese language does not have a language code'
            Dim strURL As String = _ModifyURLToSelectedLanguage(FQuery.DataTable.Rows(0).Item(0).ToString)
            Utility.TUtility.ShellExecute(strURL)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UntFramePowerParts.vb: ButtonGoToPcom_Click")
        Finally
            FQuery.DatasetClear()
            FQuery.SQLClear()
        End Try

    End Sub

    Private Sub ButtonPcomAmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPcomAmp.Click
        'pcom add start amp
        If FAmpURL.Length = 0 Then Exit Sub
        'Japanese language does not have a language code'
        Dim strURL As String = _ModifyURLToSelectedLanguage(FAmpURL)

        Utility.TUtility.ShellExecute(strURL)
        'pcom add end amp
    End Sub
    ''' <summary>
    ''' Appends a language parameter with "&amp;", so the stored URL is expected to already carry a
    ''' query string, e.g. "...?id=5" becomes "...?id=5&amp;language=en" for English and
    ''' "...?id=5&amp;language=zh" for Chinese. Every other language gets the URL back unchanged.
    ''' </summary>
    Private Function _ModifyURLToSelectedLanguage(ByVal url As String) As String
        If TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultEnglish Then
            Return (url + "&language=en")
        ElseIf TUserLanguage.UserLanguageType = TUserLanguage.TUserLanguageType.ultChinese Then
            Return (url + "&language=zh")
        Else
            Return url
        End If
    End Function

    '********************************************************************
    ' private method
    '********************************************************************
    Private Sub BtnSelectDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectDir.Click
        Dim strExt As String
        Dim intFileTypeID As Integer = 0

        ' The motor number becomes the default file name, so nothing happens while it is empty.
        If TextBoxMotorNumber.Text.Length = 0 Then Exit Sub
        SaveDialogFile.FileName = TextBoxMotorNumber.Text
        ' Category index 0 takes its ID from the 3D file-type list and index 1 from the 2D list.
        ' Any other index leaves the ID at 0 when the extension is fetched.
        Select Case ComboBoxDataCategoryType.SelectedIndex
            Case 0
                intFileTypeID = CInt(F3DFileTypes(ComboBoxFileType.SelectedIndex).ID)
            Case 1
                intFileTypeID = CInt(F2DFileTypes(ComboBoxFileType.SelectedIndex).ID)
        End Select
        strExt = PARTdataManager.TPartDataManagerConfig.GetExt(intFileTypeID, FQuery)
        SaveDialogFile.DefaultExt = strExt
        ' For an extension ".stp" this builds "CAD DATA Files(*.stp)|*.stp", so the dialog lists
        ' only that type.
        SaveDialogFile.Filter = "CAD DATA Files(*" & strExt & ")|*" & strExt
        If SaveDialogFile.ShowDialog(Me) = DialogResult.OK Then
            TextBoxFileName.Text = SaveDialogFile.FileName
        End If
    End Sub

    Private Sub ComboBoxFileType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFileType.TextChanged
        TextBoxFileName.Text = ""
    End Sub

    ''' <summary>
    ''' Swapping the category refills the file-type list from the 3D or 2D array and clears any
    ''' chosen file name. The view-type combo is enabled only for the 2D category.
    ''' </summary>
    Private Sub ComboBoxDataCategoryType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDataCategoryType.TextChanged
        TextBoxFileName.Text = ""
        ComboBoxFileType.Items.Clear()
        Dim FileTypes As PARTdataManager.TPartDataManagerFileTypeArray
        Select Case ComboBoxDataCategoryType.SelectedIndex
            Case 0
                FileTypes = F3DFileTypes
                ComboBoxViewType.Enabled = False
            Case 1
                FileTypes = F2DFileTypes
                ComboBoxViewType.Enabled = True
            Case Else
                FileTypes = Nothing
        End Select
        If Not IsNothing(FileTypes) Then
            For i As Integer = 0 To FileTypes.Count - 1
                ComboBoxFileType.Items.Add(FileTypes(i).Caption)
            Next
            ' Selecting the first entry is done only when the list was rebuilt, so an unknown
            ' category leaves the combo empty.
            ComboBoxFileType.SelectedIndex = 0
        End If
    End Sub

    Private Sub TextBoxFileName_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFileName.MouseLeave
        ' Switching Active off and on hides a tooltip that is still showing, so it can pop up
        ' again on the next hover.
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub

    Private Sub TextBoxFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFileName.TextChanged
        ' Sets a 10-second display time and makes the tooltip show the full path, which may not
        ' fit in the text box.
        ToolTip1.AutoPopDelay = 10000
        ToolTip1.SetToolTip(TextBoxFileName, TextBoxFileName.Text)
    End Sub

    ''' <summary>
    ''' A new motor number invalidates the chosen file name, as a category or file-type change does.
    ''' </summary>
    Private Sub TextBoxMotorNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxMotorNumber.TextChanged
        TextBoxFileName.Text = ""
    End Sub

    Private Sub LoadLang()
        FLangList.Clear()
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL = "select msg_cd, msg_control, msg_value from s_message where msg_class=?"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_powerparts"
        FQuery.Open()
        For i As Integer = 0 To FQuery.DataTable.Rows.Count - 1
            ' Rows with msg_cd "1159" are skipped. Dictionary.Add throws on a repeated key, so two
            ' other rows with the same msg_control would make loading fail.
            If FQuery.DataTable.Rows(i).Item("msg_cd").ToString <> "1159" Then
                FLangList.Add(FQuery.DataTable.Rows(i).Item("msg_control").ToString, FQuery.DataTable.Rows(i).Item("msg_value").ToString)
            End If
        Next
        FQuery.DatasetClear()
        FQuery.SQLClear()
    End Sub

    Private Sub LoadControlValue()
    End Sub
End Class
