Option Compare Text
Option Strict Off
Option Explicit On

Public Class FormMain

    ' ======================================================================
    ' Name : FormMain
    ' Desc : 形状やメニュー， スタートアップの設定だけを行うクラス．
    '      : メニューアクションがメインのような感じ．
    ' ======================================================================
    Private Shared restarting As Boolean = False

    ''' <summary>
    ''' Extension for user factor files; LoadMainControl reads it from the main_window messages, not
    ''' from the ini file.
    ''' </summary>
    Public ReadOnly Property DirUserFactorExt() As String
        Get
            Return FDirUserFactorExt
        End Get
    End Property

    ''' <summary>
    ''' Exposes the Motor field, which Load initializes with ADOQueryMotor before any frame is
    ''' created.
    ''' </summary>
    Public ReadOnly Property FormMainMotor() As TMotor
        Get
            Return Motor
        End Get
    End Property

    ''' <summary>
    ''' Setting this property does more than store a value: SetCommitMotor fills a new TMotor, hands
    ''' it to the choice, power part and option detail frames and locks the input frames.
    ''' </summary>
    Public Property CommitMotor() As TMotor
        Get
            Return FCommitMotor
        End Get
        Set(ByVal Value As TMotor)
            SetCommitMotor(Value)
        End Set
    End Property

    ''' <summary>
    ''' Temporary folder from TSpecialFolder, set during Load; it holds Nothing before Load runs.
    ''' </summary>
    Public ReadOnly Property DirTemporaryFile() As String
        Get
            Return FDirTemporaryFile
        End Get
    End Property

    ''' <summary>
    ''' Set once by SetConfig from DbConfig.MaxFactorCount during Load.
    ''' </summary>
    Public ReadOnly Property MaxFactorCount() As Integer
        Get
            Return FMaxFactorCount
        End Get
    End Property

    ''' <summary>
    ''' Read from m_db_version by LoadMainControl; CheckMdbVersion compares project files against
    ''' it, and LoadComponentStatus writes it into every saved file.
    ''' </summary>
    Public ReadOnly Property MDBVersion() As String
        Get
            Return FMDBVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns the power part series frame, which is created together with the form.
    ''' </summary>
    Public ReadOnly Property UnitFrameSelectPowerParts() As FrameSelectPowerParts
        Get
            Return FrameSelectPowerParts
        End Get
    End Property

    ''' <summary>
    ''' Returns the input pattern frame; it is Nothing until Load creates it.
    ''' </summary>
    Public ReadOnly Property UnitFrameInputPattern() As FrameInputPattern
        Get
            Return FrameInputPattern
        End Get
    End Property

    ''' <summary>
    ''' Public aliases for the two tab controls. The initializers may run before the designer has
    ''' created the controls, so Load assigns both again, and the rest of the class uses these
    ''' aliases.
    ''' </summary>
    Public PageControlMenu As TabControl = TabControlMenu
    Public PageControlMotorSelect As TabControl = TabControlMotorSelect
    ' ======================================================================
    ' com
    ' ======================================================================
    Private Motor As New TMotor                         ' from list box
    ''' <summary>
    ''' Factor entry frame on the first motor-select page; Load creates it and gives it
    ''' ADOQueryMotor.
    ''' </summary>
    Private FrameChoiceFactor As FrameChoiceFactor
    ''' <summary>
    ''' Input pattern frame. An empty ComboBoxPattern is the sign, tested in several places, that
    ''' its Initialize has not run yet.
    ''' </summary>
    Private FrameInputPattern As FrameInputPattern
    ''' <summary>
    ''' Motor choice frame; its Motor is the committed motor or Nothing.
    ''' </summary>
    Private FFrameChoiceMotor As TFrameChoiceMotor
    Private FrameSelectOptionSeries As New FrameSelectOptionSeries
    ''' <summary>
    ''' Option detail frame, sharing the option page with the series frame; OptionMotor, Init and
    ''' SetCommitMotor each leave exactly one of the two visible.
    ''' </summary>
    Private FrameSelectOptionDetail As New FrameSelectOptionDetail
    ''' <summary>
    ''' Power part series frame; it and FramePowerParts follow the same one-visible pattern on the
    ''' power part page.
    ''' </summary>
    Private FrameSelectPowerParts As New FrameSelectPowerParts
    ''' <summary>
    ''' Power part detail frame, the only frame initialized with both queries.
    ''' </summary>
    Private FramePowerParts As New FramePowerParts

    ''' <summary>
    ''' One document reused for every load and save; RemoveAll clears it before each use, so it
    ''' holds only the latest project.
    ''' </summary>
    Private FXMLDocument As System.Xml.XmlDocument      '保存用XMLDocument

    ''' <summary>
    ''' Index of the motor-select page being left. PageControlMotorSelectChanging stores it before
    ''' the switch, and PageControlMotorSelectChange reads it to decide which page to check.
    ''' </summary>
    Private FPreActiveTabIndex As Integer
    Private FInitialized As Boolean

    ''' <summary>
    ''' When True, FormClosed calls Application.Restart; the measure, directory and language actions
    ''' set it just before they close the form.
    ''' </summary>
    Private FReBoot As Boolean
    ''' <summary>
    ''' Path of the current project file, or empty for an unsaved project; an empty value selects
    ''' the base caption in UpdateCaption and sends Save to SaveAs.
    ''' </summary>
    Private FConfigFileName As String                   ' flag

    ' ======================================================================
    ' data      
    ' ======================================================================
    Private FCommitMotor As TMotor                      ' Commit Motor
    ''' <summary>
    ''' Motor last shown in the option detail frame through OptionMotor; it is written to a file
    ''' only when no motor is committed.
    ''' </summary>
    Private FOptionMotor As TMotor                      ' Option Motor
    ''' <summary>
    ''' Motor last shown in the power part frame through CadMotor; Init keeps it, so it outlives a
    ''' reset of the committed motor.
    ''' </summary>
    Private FCadMotor As TMotor                         ' Cad Motor

    ''' <summary>
    ''' Starting folder for the open dialog, the save dialog and the power part save dialog, applied
    ''' by ChangeDirValue.
    ''' </summary>
    Private FDirSaveFile As String                      ' 保存フォルダ
    Private FDirTemporaryFile As String                 ' テンポラリフォルダ

    Private FMaxFactorCount As Integer                  ' 最大移動要素数（ボス関連要素を含む）

    ''' <summary>
    ''' Copy of DbConfig.DebugVisible; it decides whether the carry value, drive pattern and commit
    ''' value menu items are shown.
    ''' </summary>
    Private FDebugVisible As Boolean

    ''' <summary>
    ''' Passed with FDirUserFactorImage to the block manager by LoadUserFactor and returned by
    ''' GetDirectoryConfig.
    ''' </summary>
    Private FDirUserFactorFile As String                ' 利用者要素ファイルディレクトリ
    Private FDirUserFactorExt As String                 ' 利用者要素拡張子
    Private FDirUserFactorImage As String               ' 利用者要素イメージディレクトリ

    ''' <summary>
    ''' Set through ChangeAdjudicationData. When the motor choice page is entered with it True, the
    ''' frame's motor adjudication is cleared and the flag reset; LoadFromXML also resets it after
    ''' every load.
    ''' </summary>
    Private FChangeAdjudicationData As Boolean

    ''' <summary>
    ''' Window caption for an unsaved project, built once by LoadMainControl from the
    ''' BaseCaptionFormat message.
    ''' </summary>
    Private FBaseCaption As String                      ' BaseCaption
    ''' <summary>
    ''' Caption format for a saved project. After LoadMainControl it still holds one %s, which
    ''' UpdateCaption fills with the file name.
    ''' </summary>
    Private FFileCaptionFormat As String                'typeformat
    ''' <summary>
    ''' Prompt shown when the form closes; empty or missing text skips the prompt.
    ''' </summary>
    Private FFormCloseFileSaveMessage As String         'FileSaveMessage

    Private FMDBVersion As String                       ' DB version

    ''' <summary>
    ''' Product type from DbConfig; the value 2 (BRUSHLESS) adds the m_brushless join to the query
    ''' in LoadFromMotor.
    ''' </summary>
    Private FintProductType As Integer
    ' Database
    '' adoquaeで常時接続
    Public ADOConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection
    ''' <summary>
    ''' Second connection, used through PARTdataManagerQuery by the power part frame; Load sets the
    ''' strings of both connections through TUserLanguage.
    ''' </summary>
    Public PARTdataManagerConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection
    ''' <summary>
    ''' Shared query for every lookup in this class, also handed to most frames; each user clears
    ''' the dataset and SQL before building its own statement.
    ''' </summary>
    Public ADOQueryMotor As TADOQuery = New TADOQuery(ADOConnection)
    Public PARTdataManagerQuery As TADOQuery = New TADOQuery(PARTdataManagerConnection)

    ''' <summary>
    ''' Print header and comment. LoadFromXML restores them from the PrintHeader and PrintComment
    ''' elements, and LoadComponentStatus writes them only when they are not empty.
    ''' </summary>
    Public MotorPrintEditHeader As String = ""
    Public MotorPrintMemoComment As String = ""
    ''' <summary>
    ''' Value of FintProductType that selects the brushless form of the motor query.
    ''' </summary>
    Private Const BRUSHLESS As Integer = 2

    ''' <summary>
    ''' Database configuration read in Load. SetConfig copies the parts this form uses, and
    ''' MdbTrueApplicationVersion is checked against the running application.
    ''' </summary>
    Public DbConfig As Utility.TDbResource.TDbConfig
    Dim unit_debug As UnitFormDebug
    ''' <summary>
    ''' Debug output window. SetConfig creates it, and each debug action creates it again when it
    ''' finds it disposed.
    ''' </summary>
    Public TFormDebug As UnitFormDebug.TFormDebug

    ' Base, Chk のパス
    Private FBase As String                ' base
    ''' <summary>
    ''' FBase and FChk carry the not yet compared rest of the two version strings from one NumCheck
    ''' call to the next; CheckVersion relies on this to test the segments in turn.
    ''' </summary>
    Private FChk As String                 ' Chk
    ''' <summary>
    ''' Progress form shown while a project file is opened; disposed in the open handler's Finally.
    ''' </summary>
    Public pForm As progForm1          ' progress bar

    ''' <summary>
    ''' Wait overlay, created on first use by StartProgress_ and hidden again by EndProgress_.
    ''' </summary>
    Private FrameWaitForProcess As _UnitFrameWaitForProcess

    ''' <summary>
    ''' Declares the uxtheme SetWindowTheme function through platform invoke.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("uxtheme.dll", EntryPoint:="SetWindowTheme")> _
    Private Shared Function SetWindowTheme(ByVal hwnd As IntPtr, ByVal subAppName As String, ByVal subIdList As String) As Integer
    End Function

    ' ======================================================================
    ' ファイル
    ' ======================================================================
    ' フォーム終了前に表示．
    Private Sub FormMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The restart happens only after the form has fully closed. If the save prompt in
        ' FormCloseQuery cancels the close, FReBoot stays True and the restart happens at a later
        ' close.
        If FReBoot Then
            Application.Restart()
        End If
    End Sub

    Public Shared Sub RestartApplication()
        ' Sets the shared restarting flag and exits the whole application; unlike the FReBoot
        ' path, this does not call Application.Restart.
        restarting = True
        Application.Exit()
    End Sub

    Private Sub FormCloseQuery(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A Nothing message also matches the empty case, because VB string comparison treats
        ' Nothing as empty; a missing FormCloseFileSave entry therefore closes without asking.
        Select Case FFormCloseFileSaveMessage
            Case ""

            Case Else
                ' Yes saves through SaveAs and keeps the form open if the user cancels the dialog
                ' or the save fails; No closes without saving; Cancel keeps the form open.
                Select Case TrMessageDlg.MessageDlgEx(FFormCloseFileSaveMessage, MessageBoxIcon.Question, MessageBoxButtons.YesNoCancel, 0)

                    Case vbYes
                        If Not SaveAs() Then
                            e.Cancel = True
                        End If

                    Case vbCancel
                        e.Cancel = True

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the localized captions first and then the user factor files.
    ''' </summary>
    Private Sub DoSomething()
        LoadMainControl()
        LoadUserFactor()
    End Sub

#Region "System"
    ''' <summary>
    ''' The startup order matters. The language and formatter come first, then the connection
    ''' strings, then the database configuration and ini directories, then the captions and the
    ''' version check, then the calculation singletons, and only then the frames that use them; the
    ''' last step defers further work to the first idle moment through StartupHandler.
    ''' </summary>
    Private Sub UnitFormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The calculation singletons are initialized before any frame exists, because LoadFromXML
        ' and the tab handlers read them through Get_.
        CalcDischarge.TCalcCarryValue.Initialize()
        CalcDischarge.TCalcDischarge.Initialize()

        ' Assigned again now that the designer controls exist; see the field declarations.
        PageControlMenu = TabControlMenu
        PageControlMotorSelect = TabControlMotorSelect

        ' Removes the fourth page of the menu tab control at startup; SetMenuTab later divides the
        ' tab width by the number of pages that remain.
        TabControlMenu.TabPages.RemoveAt(3)

        FInitialized = False

        '基本言語選択
        Dim ini As Utility.IIniFile = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
        ' The user language is loaded and its menu item checked before TUserLanguage sets the
        ' connection strings below.
        LoadUserLanguage(ini)
        Utility.TFormater.Init(ini)
        ini = Nothing

        ' Both connections get their strings here, and every query below depends on this call
        ' coming first.
        Utility.TUserLanguage.SetADOConnectionString(ADOConnection, PARTdataManagerConnection)
        ' Private parameters
        FConfigFileName = "" ' no file name
        ' An empty FConfigFileName marks the project as unsaved; UpdateCaption and the Save action
        ' both test its length.
        FReBoot = False

        ' option values
        FCommitMotor = Nothing
        FOptionMotor = Nothing
        FCadMotor = Nothing

        ' Initial Dialog
        OpenDialogXml.InitialDirectory = FDirSaveFile
        ' FDirSaveFile has not yet been read from the ini file at this point; ChangeDirValue sets
        ' these starting folders again at the end of Load.
        SaveDialogXml.InitialDirectory = FDirSaveFile

        '' Temporary Path
        FDirTemporaryFile = TSpecialFolder.GetTemporaryDir()

        ''Config
        DbConfig = Utility.TDbResource.GetConfig(ADOQueryMotor)
        ' SetConfig also applies the font and creates the debug window, so it runs before any
        ' frame exists.
        SetConfig(DbConfig)
        ' Reads the directory settings from the root ini file, together with the PARTdataManager
        ' base directory fetched through ADOQueryMotor, and stores them through
        ' SetDirectoryConfig.
        ReadFromIniFile()

        ' The commit value debug action stays disabled until a motor is committed.
        CommitMotorValue.Enabled = False

        ' Fills the menu, dialog and caption texts and FMDBVersion, which CheckMdbVersion needs
        ' when a project is loaded later.
        LoadMainControl()

        ' Compares the running application version with the one the database names. For example,
        ' the key MdbVersion becomes MdbVersion_Application, and a mismatch in the first segment
        ' shows the MdbVersion_Application_1 message.
        If Not CheckAppVersion(DbConfig.MdbTrueApplicationVersion, "MdbVersion") Then
            MessageBox.Show("FormMain : Mdbversion不整合")
            ' Close only requests closing; the rest of this handler still runs before the form
            ' goes away.
            Me.Close()
        End If

        ' Singleton instance
        Motor.Initialize(ADOQueryMotor)
        ' Each singleton gets ADOQueryMotor here at startup, before any frame can use it.
        PhysicalConstant.TPhysicalConstant.GetInstance(ADOQueryMotor)
        TorqueValue.TTorqueValueFormula.GetInstance(ADOQueryMotor)
        CalcDischarge.TCalcDischargeFormula.GetInstance(ADOQueryMotor)
        TTorqueList.Initialize(ADOQueryMotor)
        InputData.Initialize(ADOQueryMotor)
        SigmoidalCurve.TSigmoidalCurve.Initialize(ADOQueryMotor)

        ' top
        FrameChoiceFactor = New FrameChoiceFactor

        FrameInputPattern = New FrameInputPattern

        FFrameChoiceMotor = New TFrameChoiceMotor

        ' The query has to be set before Initialize, which runs right after the frame is docked.
        FrameChoiceFactor.Query = ADOQueryMotor
        TabPageChoiceFactor.Controls.Add(FrameChoiceFactor)

        FrameChoiceFactor.AutoSize = False
        FrameChoiceFactor.Dock = DockStyle.Fill
        FrameChoiceFactor.Initialize()

        ' frame pattren
        TabPageInputPattren.Controls.Add(FrameInputPattern)
        ' Sized to its tab page once and then left without anchors, so it keeps this size when the
        ' window is resized.
        FrameInputPattern.Size = New System.Drawing.Size(TabPageInputPattren.Size.Width, TabPageInputPattren.Size.Height)

        ' ドッキング解除
        FrameInputPattern.Anchor = AnchorStyles.None

        ' third page: Motor select
        TabPageChoiceMotor.Controls.Add(FFrameChoiceMotor)

        ' Same sizing as the pattern frame.
        FFrameChoiceMotor.Size = New System.Drawing.Size(TabPageChoiceMotor.Size.Width, TabPageChoiceMotor.Size.Height)

        ' ドッキング解除
        FFrameChoiceMotor.Anchor = AnchorStyles.None

        ' As with the factor frame, the query is set before Initialize; the motor starts as
        ' Nothing until one is committed.
        FFrameChoiceMotor.Query = ADOQueryMotor
        FFrameChoiceMotor.Initialize()
        FFrameChoiceMotor.Motor = Nothing

        ' option tab First page 
        TabPageChoiceOption.Controls.Add(FrameSelectOptionSeries)

        FrameSelectOptionSeries.AutoSize = False
        FrameSelectOptionSeries.Dock = DockStyle.Fill

        ' The select button and the DI option button both open the option detail for the series
        ' selection; the price button only checks the selection.
        AddHandler FrameSelectOptionSeries.ButtonSelectOption.Click, AddressOf FrameSelectOptionSecriesButtonSelectOptionOnClick
        AddHandler FrameSelectOptionSeries.ButtonDISelectPrice.Click, AddressOf FrameSelectOptionSeriesButtonDISelectPriceOnClick
        AddHandler FrameSelectOptionSeries.ButtonDISelectOption.Click, AddressOf FrameSelectOptionSeriesButtonDISelectOptionOnClick

        ' option Second page
        TabPageChoiceOption.Controls.Add(FrameSelectOptionDetail)
        ' The detail frame shares the page with the series frame and starts hidden and cleared.
        FrameSelectOptionDetail.AutoSize = False
        FrameSelectOptionDetail.Dock = DockStyle.Fill

        AddHandler FrameSelectOptionDetail.ButtonReturn.Click, AddressOf FrameSelectOptionDetailButtonReturnOnClick
        FrameSelectOptionDetail.ClearControls()
        FrameSelectOptionDetail.Visible = False

        ' fourth page 
        TabPagePowerParts.Controls.Add(FrameSelectPowerParts)
        ' The series frame starts visible and the detail frame hidden; CadMotor, SetCommitMotor,
        ' Init and the return button swap them.
        FrameSelectPowerParts.AutoSize = False
        FrameSelectPowerParts.Dock = DockStyle.Fill
        FrameSelectPowerParts.Visible = True

        AddHandler FrameSelectPowerParts.ButtonSelectOption.Click, AddressOf FrameSelectPowerPartsButtonSelectOptionOnClick
        AddHandler FrameSelectPowerParts.ButtonDISelectPrice.Click, AddressOf FrameSelectPowerPartsButtonDISelectPriceOnClick
        AddHandler FrameSelectPowerParts.ButtonDISelectOption.Click, AddressOf FrameSelectPowerPartsButtonDISelectOptionOnClick

        TabPagePowerParts.Controls.Add(FramePowerParts)
        FramePowerParts.AutoSize = False
        FramePowerParts.Dock = DockStyle.Fill
        FramePowerParts.Initialize(ADOQueryMotor, PARTdataManagerQuery)
        AddHandler FramePowerParts.ButtonReturn.Click, AddressOf FramePowerPartsButtonReturnOnClick
        FramePowerParts.Visible = False
        FramePowerParts.Motor = Nothing

        ' Error texts are loaded once here and shared through UnitErrorMessage.FErrorMessage by
        ' every error dialog in this class.
        UnitErrorMessage.FErrorMessage = UnitErrorMessage.TErrorMessage.GetInstance(ADOQueryMotor)
        ' Tab captions and sizes come from the database once every page exists and the menu page
        ' has been removed.
        SetMenuTab()

        ' Creates the project document; LoadFromXML and LoadComponentStatus only clear and refill
        ' it.
        FXMLDocument = New System.Xml.XmlDocument

        ' Applies the save folder read by ReadFromIniFile to the three file dialogs.
        ChangeDirValue()

        ' hook to startup
        AddHandler Application.Idle, AddressOf StartupHandler

    End Sub


    ''' <summary>
    ''' Overload taking the sender; it brings back the series view in the same way as the
    ''' parameterless handler wired to the detail frame's return button.
    ''' </summary>
    Private Sub FrameSelectOptionDetailButtonReturnOnClick(ByVal Sender As Object)
        FrameSelectOptionSeries.Visible = True
        FrameSelectOptionDetail.Visible = False
    End Sub

    ''' <summary>
    ''' Public entry point that resets the committed motor and its frames through Init.
    ''' </summary>
    Public Sub FrameChoiceMotorButtonMotorCommitOnClick(ByVal Sender As Object)
        Init()
    End Sub


    ''' <summary>
    ''' Passes the series frame's selection straight to OptionMotor; unlike the wired handlers, it
    ''' does not first fill the detail frame's motor quantity list.
    ''' </summary>
    Private Sub FrameSelectOptionSeriesButtonSelectOptionOnClick(ByVal Sender As Object)

        OptionMotor(FrameSelectOptionSeries.GetData()) ' Option Frame 
    End Sub
    Private Sub FrameSelectOptionSecriesButtonSelectOptionOnClick()
        ' ======================================================================
        ' Name : FrameSelectOptionSecriesButtonSelectOptionOnClick
        ' Desc : 選択ボタンが押されたとき呼ばれる
        '      : 選択されたモータをオプション詳細画面へ設定する
        ' ======================================================================
        ' カーソル：砂時計
        Me.Cursor = Cursors.WaitCursor

        ' try
        Try
            ' The detail frame's lists are loaded only on first use: an empty motor quantity list
            ' means Load_ has not run yet. OptionMotor hands the motor to that frame right after.
            Select Case FrameSelectOptionDetail.ComboBoxMotorQty.Items.Count < 1
                Case True
                    FrameSelectOptionDetail.Load_(ADOQueryMotor)
                Case False
            End Select
            OptionMotor(FrameSelectOptionSeries.GetData())
        Catch ex As System.Exception
            ' Errors are reported and the handler ends; the Finally block still resets the cursor.
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectOptionSecriesButtonSelectOptionOnClick")
            Exit Sub
            ' error process
        Finally
            ' カーソル：通常
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Checks the series selection and reports the first problem CheckError finds. When CheckError
    ''' returns a value not listed here, the handler simply ends.
    ''' </summary>
    Private Sub FrameSelectOptionSeriesButtonDISelectPriceOnClick()
        ' ======================================================================
        ' Name : FrameSelectOptionSeriesButtonDISelectPriceOnClick 
        ' Desc : 造価選択ボタンが呼ばれる．
        '      :
        ' ======================================================================
        Cursor.Current = Cursors.WaitCursor
        Try
            ' ====================================================================
            ' MDB check Error
            ' ====================================================================
            Select Case FrameSelectOptionSeries.CheckError()
                ' Each error case maps one TSelectOptionError value to one message key from
                ' UnitErrorMessage and then stops.
                Case OptionChoice.TSelectOptionError.oeNotFoundMotor
                    ' error check error data
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_MOTOR_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeNotFoundApm
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeNotFoundGearHead
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_GEARHEAD_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeIllegalParing
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_ASSORTMENT_MOTOR_AND_AMP), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oe200V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_200), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oe100V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_100), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeThree200V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERRPR_AMP_THREE200_ONLY), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeHaploid100V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERRPR_AMP_ONE200_ONLY), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub
            End Select
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectPowerpartsButtonIDSelectPriceOnClick")
            Exit Sub
        Finally
            ' This handler sets and resets the wait cursor through Cursor.Current rather than
            ' Me.Cursor.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the select button handler: load the detail lists once, then show the series
    ''' selection in the detail frame.
    ''' </summary>
    Private Sub FrameSelectOptionSeriesButtonDISelectOptionOnClick()
        ' ======================================================================
        ' Name : FrameSelectOptionSeriesButtonDISelectOptionOnClick
        ' Desc : 選択ボタンが押されたとき呼ばれる
        '      : 選択されたモータをオプション詳細画面へ設定する
        ' ======================================================================
        ' カーソル：砂時計
        Me.Cursor = Cursors.WaitCursor

        ' try
        Try
            Select Case FrameSelectOptionDetail.ComboBoxMotorQty.Items.Count < 1
                Case True
                    FrameSelectOptionDetail.Load_(ADOQueryMotor)
                Case False
            End Select
            OptionMotor(FrameSelectOptionSeries.GetData())
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectOptionSeriesButtonDISelectOptionOnClick")
            Exit Sub
            ' error process
        Finally
            ' カーソル：通常
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Shows the chosen series motor in the power part detail frame; no list needs loading first
    ''' here.
    ''' </summary>
    Private Sub FrameSelectPowerPartsButtonSelectOptionOnClick()
        ' ======================================================================
        ' Name : FrameSelectPowerPartsButtonSelectOptionOnClick
        ' Desc : 選択ボタンが押されたとき呼ばれる
        '      : 選択されたモータをFramePowerPartsへ設定する
        ' ======================================================================
        ' カーソル：砂時計
        Cursor.Current = Cursors.WaitCursor

        ' try
        Try
            CadMotor(FrameSelectPowerParts.GetData())
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectPowerPartsButtonSelectOptionOnClick")
            Exit Sub
        Finally
            ' カーソル：通常
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same checks as the option price handler, applied to the power part series frame. The dialog
    ''' result is not read, so the OK and OKCancel cases end the same way.
    ''' </summary>
    Private Sub FrameSelectPowerPartsButtonDISelectPriceOnClick()
        ' ======================================================================
        ' Name : FrameSelectPowerPartsButtonDISelectPriceOnClick 
        ' Desc : 造価選択ボタンが呼ばれる．
        '      :
        ' ======================================================================
        Cursor.Current = Cursors.WaitCursor
        Try
            ' ====================================================================
            ' MDB check Error
            ' ====================================================================

            Select Case FrameSelectPowerParts.CheckError()
                Case OptionChoice.TSelectOptionError.oeNotFoundMotor
                    ' error check error data
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_MOTOR_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeNotFoundApm
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeNotFoundGearHead
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_GEARHEAD_NUMBER), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeIllegalParing
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_ASSORTMENT_MOTOR_AND_AMP), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oe200V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_200), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oe100V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_AMP_100), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeThree200V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERRPR_AMP_THREE200_ONLY), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub

                Case OptionChoice.TSelectOptionError.oeHaploid100V
                    TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERRPR_AMP_ONE200_ONLY), MessageBoxIcon.Error, MessageBoxButtons.OKCancel, 0)
                    Exit Sub
            End Select
        Catch ex As System.Exception

            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectPowerpartsButtonIDSelectPriceOnClick")
            Exit Sub
        Finally

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Takes the same CadMotor path as the select button.
    ''' </summary>
    Private Sub FrameSelectPowerPartsButtonDISelectOptionOnClick()
        ' ======================================================================
        ' Name : FrameSelectPowerPartsButtonDISelectOptionOnClick 
        ' Desc : 搬入/外形寸法ボタンが押されたとき呼ばれる．
        '      : FramePowerPartsクラスへモータを設定し，パネルを表示する．
        ' ======================================================================
        ' カーソル：砂時計
        Cursor.Current = Cursors.WaitCursor

        ' try
        Try
            CadMotor(FrameSelectPowerParts.GetData())
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectPowerPartsButtonDISelectOptionOnClick")
            Exit Sub
            ' error process
        Finally
            ' カーソル：通常
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Goes back from the power part detail to the series list; SetCommitMotor disables this button
    ''' and CadMotor enables it again.
    ''' </summary>
    Private Sub FramePowerPartsButtonReturnOnClick()
        ' ======================================================================
        ' Name : FramePowerPartsButtonReturnOnClick
        ' Desc : 「戻る」ボタンをクリックしたときに呼ばれる．
        '      : 
        ' ======================================================================

        ' カーソル：砂時計
        Cursor.Current = Cursors.WaitCursor

        ' try
        Try
            FrameSelectPowerParts.Visible = True
            FramePowerParts.Visible = False

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FramePowerPartsButtonReturnOnClick")
            Exit Sub
            ' error process
        Finally
            ' カーソル：通常
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same view swap as the overload above; SetCommitMotor disables this return button and Init
    ''' enables it again.
    ''' </summary>
    Private Sub FrameSelectOptionDetailButtonReturnOnClick()
        ' ======================================================================
        ' Name : FrameSelectOptionDetailButtonReturnOnClick
        ' Desc : 「戻る」ボタンをクリックしたときに呼ばれる．
        '      : 
        ' ======================================================================

        ' カーソル：砂時計
        Cursor.Current = Cursors.WaitCursor

        ' try
        Try
            FrameSelectOptionSeries.Visible = True
            FrameSelectOptionDetail.Visible = False
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.FrameSelectOptionDetailButtonReturnOnClick")
            Exit Sub
            ' error process
        Finally
            ' カーソル：通常
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#Region "XML"
    ''' <summary>
    ''' Startup path for a project file named on the command line; the file name is kept only when
    ''' LoadFromXML reports success.
    ''' </summary>
    Private Sub LoadFromParamFile()
        'パラメータ指定ファイル操作のスタートアップ

        Try

            Dim arg As String() = Environment.GetCommandLineArgs
            ' The shared document is cleared before loading, so nothing from an earlier project
            ' remains.
            FXMLDocument.RemoveAll()
            ' The caller has already checked that arg(1) exists. A file that cannot be read is
            ' handled here, and the caption is updated either way.
            FXMLDocument.Load(arg(1))

            If LoadFromXML() Then
                FConfigFileName = arg(1)
            End If

        Catch ex As System.Exception
            ' A load or parse failure leaves the project marked as unsaved.
            FConfigFileName = ""
            TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)
        End Try

        UpdateCaption()
    End Sub

    ''' <summary>
    ''' Restores the whole UI from FXMLDocument and returns True on success. It first makes sure the
    ''' lazily loaded frames have their lists, resets tabs and motors through Init, and then replays
    ''' each element while the loading flags are set. A version mismatch or any exception returns
    ''' False without the final recalculation.
    ''' </summary>
    Private Function LoadFromXML() As Boolean
        ' Same first-use initialization as in PageControlMotorSelectChange and
        ' LoadComponentStatus; SetStatus below needs the pattern list.
        If FrameInputPattern.ComboBoxPattern.Items.Count = 0 Then
            FrameInputPattern.Initialize()
            FrameInputPattern.SetMeasureManager(Measure.TMeasureManager.GetInstance(ADOQueryMotor))
        End If

        If FrameSelectOptionDetail.ComboBoxMotorQty.Items.Count < 1 Then
            FrameSelectOptionDetail.Load_(ADOQueryMotor)
        End If

        ' The power part lists count as loaded once a motor series is selected.
        If (FrameSelectPowerParts.ComboBoxMotorSeries.SelectedItem Is Nothing) Then
            FrameSelectPowerParts.Load_(ADOQueryMotor)
        End If

        Dim j As Integer

        ' The tabs go back to their first pages before restoring. Changing PageControlMotorSelect
        ' here runs its Deselecting and Selected handlers, just as a user click would.
        PageControlMenu.SelectedIndex = 0

        FrameInputPattern.FrameShowState = False

        PageControlMotorSelect.SelectedIndex = 0

        PageControlMotorSelect.Refresh()

        ' Init drops the committed motor and enables the input frames, so a loaded project starts
        ' with no motor locked in.
        Init()

        'コミットモータをロードしていればパラメータ操作禁止
        Dim CommitMotor As TMotor = Nothing
        ' Set when a committed motor was restored, so that the Finally block locks the input
        ' frames again.
        Dim MotorDisabled As Boolean = False

        Try
            Try
                ' The loading flags stay set while the frames receive their saved state and are
                ' cleared in the Finally block, also after an early return or an exception.
                FFrameChoiceMotor.LoadingStatus = True
                FrameSelectOptionSeries.LoadingStatus = True

                Dim RootElement As System.Xml.XmlElement = FXMLDocument.DocumentElement

                If Not IsNothing(RootElement) Then
                    ' The version attributes are checked only when both are present; files built
                    ' by the new-project action carry neither, so they skip the check.
                    If RootElement.GetAttribute("ApplicationVersion") <> "" AndAlso _
                       RootElement.GetAttribute("MDBVersion") <> "" Then
                        ' The application version is checked before the MDB version; the first one
                        ' that fails shows its message and ends the load with False.
                        If Not CheckAppVersion(RootElement.GetAttribute("ApplicationVersion"), "ConfigFile") Then
                            Return False
                        End If
                        If Not CheckMdbVersion(RootElement.GetAttribute("MDBVersion"), "ConfigFile") Then
                            Return False
                        End If
                    End If
                End If
                ' The option series lists must exist before its saved selection is applied.
                If FrameSelectOptionSeries.ComboBoxMotorFunction.SelectedItem Is Nothing Then
                    FrameSelectOptionSeries.Load_(ADOQueryMotor)
                End If

                Dim NodeList As System.Xml.XmlNodeList
                ' GetElementsByTagName searches the whole tree and only the first match is used; a
                ' missing element leaves that frame as it is.
                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_FRAME_OPTION_SELECT)
                If NodeList.Count > 0 Then
                    ' The option series is restored first, whatever order the elements have in the
                    ' file.
                    FrameSelectOptionSeries.SetStatus(CType(NodeList.Item(0), System.Xml.XmlElement), FXMLDocument)
                End If

                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_FRAME_CHOICE_FACTOR)
                If NodeList.Count > 0 Then
                    ' After the factors are restored, the last factor's behavior is passed to the
                    ' pattern frame and the motor choice frame, as PageControlMotorSelectChange
                    ' does when the factor page is left.
                    FrameChoiceFactor.SetStatus(CType(NodeList.Item(0), System.Xml.XmlElement), FXMLDocument)
                    FrameInputPattern.SetBehavior(CalcDischarge.TCalcCarryValue.Get_.GetLastFactorBehavior)
                    FFrameChoiceMotor.SetLastFactorBehavior(CalcDischarge.TCalcCarryValue.Get_.GetLastFactorBehavior)
                End If

                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_PATTERN_INPUT)
                If NodeList.Count > 0 Then
                    ' The calculation singleton is pointed at the restored grid's data right after
                    ' the pattern is set.
                    FrameInputPattern.SetStatus(NodeList.Item(0), FXMLDocument)
                    CalcDischarge.TCalcDischarge.Get_.GridData = FrameInputPattern.GetCurrentGrid.GridData
                End If

                ' loadingのときのみ行われる件
                If InputPatternGridData.FCalcScript Is Nothing Then
                    ' The calculation script is fetched only once, and the motor choice frame gets
                    ' the pattern frame at the same time.
                    InputPatternGridData.InitCalcScript(ADOQueryMotor)
                    FFrameChoiceMotor.SetFrameInputPattern(FrameInputPattern)
                End If

                ' A committed motor takes precedence: when its element exists, the option and CAD
                ' motor elements are not read. This matches LoadComponentStatus, which writes
                ' those two only when no motor is committed.
                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_MOTOR_COMMIT)
                If NodeList.Count > 0 Then
                    ' LoadFromMotor returns Nothing for a missing element or when no database row
                    ' matches, and the motor then stays uncommitted.
                    CommitMotor = LoadFromMotor(NodeList.Item(0))
                    If Not IsNothing(CommitMotor) Then
                        SetCommitMotor(CommitMotor)
                        ' SetCommitMotor has disabled the input frames; they are enabled again so
                        ' the remaining frames can take their saved state, and the Finally block
                        ' disables them.
                        SetMotorEnabled()
                        MotorDisabled = True
                    End If
                Else
                    NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_MOTOR_OPTION)
                    If NodeList.Count > 0 Then
                        CommitMotor = LoadFromMotor(NodeList.Item(0))
                        If Not IsNothing(CommitMotor) Then
                            ' Shows the saved option motor in the option detail frame.
                            OptionMotor(CommitMotor)
                        End If
                    End If

                    NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_MOTOR_CAD)
                    If NodeList.Count > 0 Then
                        CommitMotor = LoadFromMotor(NodeList.Item(0))
                        If Not IsNothing(CommitMotor) Then
                            ' Shows the saved CAD motor in the power part detail frame.
                            CadMotor(CommitMotor)
                        End If
                    End If
                End If

                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_FRAME_CHOICE_MOTOR)
                If NodeList.Count > 0 Then
                    ' Restored after the motors, so the choice frame already holds any committed
                    ' motor.
                    FFrameChoiceMotor.SetStatus(NodeList.Item(0), FXMLDocument)
                End If

                NodeList = RootElement.GetElementsByTagName(XML_CONST.XML_FRAME_OPTION_DETAIL)
                ' SetStatus restores the option comment only with a motor; the previous project's goes first.
                FrameSelectOptionDetail.MemoComment.Text = ""
                If NodeList.Count > 0 Then
                    FrameSelectOptionDetail.SetStatus(CType(NodeList.Item(0), System.Xml.XmlElement), FXMLDocument)
                End If

                ' The print texts are reset before reading, so a file without these elements
                ' clears the previous project's values.
                MotorPrintEditHeader = ""
                MotorPrintMemoComment = ""

                NodeList = RootElement.GetElementsByTagName("PrintHeader")
                If NodeList.Count > 0 Then
                    MotorPrintEditHeader = NodeList.Item(0).InnerText
                End If

                NodeList = RootElement.GetElementsByTagName("PrintComment")
                If NodeList.Count > 0 Then
                    MotorPrintMemoComment = NodeList.Item(0).InnerText
                End If
            Catch ex As System.Exception
                ' Inner failures are reported with the raw message and end with False; the Finally
                ' block still clears the flags.
                System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFromMain.vb: FormMain.LoadFromXML")
                Return False
            Finally
                FFrameChoiceMotor.LoadingStatus = False
                FrameSelectOptionSeries.LoadingStatus = False

                ' Clears any adjudication change flagged while the frames were being restored.
                FChangeAdjudicationData = False
                If Not IsNothing(CommitMotor) Then
                    CommitMotor = Nothing
                End If
                If MotorDisabled Then
                    SetMotorDisabled()
                End If
            End Try
        Catch ex As System.Exception
            ' Reached when the inner catch or Finally block throws; it shows the generic load
            ' error.
            TrMessageDlg.MessageDlgEx(UnitErrorMessage.FErrorMessage.Get_(UnitErrorMessage.ERROR_LOAD_FROM_XML), MessageBoxIcon.Error, MessageBoxButtons.OK, 0)
            Return False
        End Try

        ' Recomputes the input data from the last factor down to index 1; index 0 is not
        ' recalculated. With FactorCount 4 the loop runs for j = 3, 2, 1; with 1 factor or none it
        ' does nothing.
        For j = CalcDischarge.TCalcCarryValue.Get_.FactorCount - 1 To 1 Step -1

            CalcDischarge.TCalcCarryValue.Get_.GetFactor(j).CalcInputData()

        Next

        Return True

    End Function

    ''' <summary>
    ''' Reads the motor code pair from a saved motor element, fetches that motor from the database
    ''' and returns it as a new TMotor, or Nothing.
    ''' </summary>
    Private Function LoadFromMotor(ByVal Node As System.Xml.XmlNode) As TMotor
        Dim Element As System.Xml.XmlElement
        Dim OutputMotor As TMotor = Nothing
        If IsNothing(Node) Then Return OutputMotor

        ' A node that is not an element, such as a text node, yields Nothing.
        Element = TryCast(Node, System.Xml.XmlElement)
        If IsNothing(Element) Then Return OutputMotor

        ' The codes default to 0 when their tag is absent. Text that is not an integer makes CType
        ' throw, and the exception goes to the caller's catch.
        Dim MsvCd As Integer = 0
        Dim MxcCd As Integer = 0

        '' msvCd Data
        Dim NodeList As System.Xml.XmlNodeList
        NodeList = Element.GetElementsByTagName(XML_CONST.XML_MOTOR_MSVCD)
        If NodeList.Count > 0 Then
            MsvCd = CType(NodeList.Item(0).InnerText, Integer)
        End If

        '' maxCdData
        NodeList = Element.GetElementsByTagName(XML_CONST.XML_MOTOR_MXCCD)
        If NodeList.Count > 0 Then
            MxcCd = CType(NodeList.Item(0).InnerText, Integer)
        End If

        ' Negative codes return Nothing without querying; a code of 0 still runs the query.
        If MxcCd < 0 OrElse MsvCd < 0 Then Return OutputMotor

        Dim MotorList As TMotorList = Nothing
        ' The statement is given in fragments, each SQL assignment supplying the next piece after
        ' SQLClear, so the order of these lines is the order of the query text.
        ADOQueryMotor.DatasetClear()
        ADOQueryMotor.SQLClear()
        ADOQueryMotor.SQL = "SELECT "

        ' The brushless form adds mbl.* to the column list, one more opening parenthesis and the
        ' m_brushless join, which keeps the parentheses balanced.
        If intProductType = BRUSHLESS Then

            ADOQueryMotor.SQL = "mbl.*, "
        End If
        'AMP PRICE ADD
        ADOQueryMotor.SQL = "tms.*, msv.*, mmf.*, mxc.*, moc.*, mso.*, msp.*, mss.*, mse.*, msb.*, msmg.*, "
        ' Amplifier and motor prices and models are returned under msv_ aliases, next to mmp_cd
        ' and map_cd.
        ADOQueryMotor.SQL = "map.map_price AS msv_amp_price, mmp.mmp_price AS msv_motor_price, "

        ADOQueryMotor.SQL = "mmp.mmp_model AS msv_model_all, map.map_model AS msv_amplifier1, mmp_cd, map_cd "
        'AMP PRICE ADD
        ADOQueryMotor.SQL = "FROM (((((((((((( "

        ' The twelve opening parentheses match the twelve joins below, each closed by one
        ' parenthesis: the motor value join closes the first and the motor price join the twelfth.
        ' In the brushless case, the extra parenthesis added here pairs with the m_brushless join.
        If intProductType = BRUSHLESS Then
            ADOQueryMotor.SQL = "( "
        End If
        ADOQueryMotor.SQL = "t_motor_series AS tms INNER JOIN t_motor_value AS msv ON tms.tms_cd = msv.msv_tms_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_motor_function AS mmf ON mmf.mmf_cd = tms.tms_mmf_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_ext_code AS mxc ON tms.tms_cd = mxc.mxc_tms_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_option_connect_image AS moc ON moc.moc_cd = msv.msv_moc_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_search_output AS mso ON msv.msv_mso_cd = mso.mso_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_search_phase AS msp ON msv.msv_msp_cd = msp.msp_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_search_supply AS mss ON msv.msv_mss_cd = mss.mss_cd) "
        ADOQueryMotor.SQL = "INNER JOIN m_search_encoder AS mse ON msv.msv_mse_cd = mse.mse_cd) "
        ' The brake and gear rows must match both the motor value row and the extension code row.
        ADOQueryMotor.SQL = "INNER JOIN m_search_brake AS msb ON (msv.msv_msb_cd = msb.msb_cd) AND (mxc.mxc_msb_cd = msb.msb_cd)) "
        ADOQueryMotor.SQL = "INNER JOIN m_search_motor_gear AS msmg ON (msv.msv_msmg_cd = msmg.msmg_cd) AND (mxc.mxc_msmg_cd = msmg.msmg_cd)) "

        'AMP PRICE ADD    
        ADOQueryMotor.SQL = "INNER JOIN m_amplifier_price AS map ON msv.msv_map_cd = map.map_cd) "
        ' The motor price row is chosen by both codes, msv_cd and mxc_cd.
        ADOQueryMotor.SQL = "INNER JOIN m_motor_price AS mmp ON (msv.msv_cd = mmp.mmp_msv_cd) AND (mxc.mxc_cd = mmp.mmp_mxc_cd)) "

        If intProductType = BRUSHLESS Then
            ADOQueryMotor.SQL = "INNER JOIN m_brushless AS mbl ON msv.msv_cd = mbl.mbl_motor_cd) "
        End If
        ' OleDb placeholders are positional, so the parameters below must be added in this order:
        ' msv_cd first, mxc_cd second.
        ADOQueryMotor.SQL = "WHERE msv_cd =? AND mxc_cd =?"

        ADOQueryMotor.SetAdapter()
        ADOQueryMotor.SetParam.SelectCommand.Parameters.Add("@msv_cd", OleDb.OleDbType.Integer).Value = MsvCd
        ADOQueryMotor.SetParam.SelectCommand.Parameters.Add("@mxc_cd", OleDb.OleDbType.Integer).Value = MxcCd

        ' Open runs outside the Try, so a query failure goes to the caller.
        ADOQueryMotor.Open()

        Try
            ' Only the first matching row is used; an empty result leaves OutputMotor as Nothing.
            MotorList = TMotor.GetMotorList(ADOQueryMotor)
            ADOQueryMotor.DatasetClear()
            ADOQueryMotor.SQLClear()
            If MotorList.Count > 0 Then
                OutputMotor = New TMotor
                ' Copied into a new TMotor with Assign before the list is cleared in the Finally
                ' block.
                OutputMotor.Assign(MotorList(0))
            End If

        Catch ex As System.Exception
            ' Errors while reading the rows are shown here, and Nothing is returned.
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.vb: FormMain.LoadFromMotor")

        Finally
            If Not IsNothing(MotorList) Then
                For i As Integer = 0 To MotorList.Count - 1
                    Dim m As TMotor = MotorList.Item(i)
                    m = Nothing
                Next
                MotorList.Clear()
                MotorList = Nothing
            End If
        End Try

        Return OutputMotor
    End Function

    '        開始時の処理
    Private Sub StartupHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' unhook
        RemoveHandler Application.Idle, AddressOf StartupHandler

        ' activate first tab
        FrameChoiceFactor.SetWindowTheme()
        ' Runs once, on the first idle moment after Load, since the handler unhooks itself first.
        ' Focus goes to the first cell of the block grid and then to the chosen factor grid;
        ' Grid(0, 0) needs the grid to have at least one row and one column.
        FrameChoiceFactor.GetBlockPanel.Grid.Select()
        FrameChoiceFactor.GetBlockPanel.Grid.CurrentCell = FrameChoiceFactor.GetBlockPanel.Grid(0, 0)
        FrameChoiceFactor.FChoicedFactorPanel.Grid.Select()

        'パラメータ指定の開始時操作
        Dim arg As String() = Environment.GetCommandLineArgs

        ' A project file is opened at startup only when the first argument names an existing file.
        If arg.Length > 1 AndAlso IO.File.Exists(arg(1)) Then
            LoadFromParamFile()
        End If

    End Sub

#End Region
#End Region

#Region "Load"
    ' ======================================================================
    ' ロード
    ' ======================================================================
    Private Sub LoadMainControl()
        ' メニュー   ロード
        Dim ht As New Hashtable

        ' Reads all main_window messages into a table keyed by msg_control and assigns them to
        ' menus, tool buttons, dialogs and captions. A duplicate msg_control makes Hashtable.Add
        ' throw, and since the Finally block only clears the table, the exception reaches the
        ' caller. A missing key assigns Nothing.
        Try

            With ADOQueryMotor
                .DatasetClear()
                .SQLClear()
                .SQL = "select msg_control,msg_value from s_message where msg_class=?"

                .SetAdapter()
                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "main_window"
                .Open()
                For i As Integer = 0 To .DataTable.Rows.Count - 1
                    ht.Add(.DataTable.Rows(i).Item(0).ToString, .DataTable.Rows(i).Item(1).ToString)
                Next
                .DatasetClear()
                .SQLClear()

                MenuFile.Text = ht.Item("MenuFile")

                MenuOption.Text = ht.Item("MenuOption")
                ' メニュー  ファイル
                MenuFileCreate.Text = ht.Item("ActionMenuFileCreate")
                MenuFileOpen.Text = ht.Item("ActionMenuFileOpen")
                MenuFileSave.Text = ht.Item("ActionMenuFileSave")
                MenuFileSaveAs.Text = ht.Item("ActionMenuFileSaveAs")
                MenuFileExit.Text = ht.Item("ActionMenuFileExit")
                ' メニュー　オプション

                '                   計測管理
                MenuOptionMeasure.Text = ht.Item("ActionMenuOptionMeasure")
                ' キャリア価値データメニュー
                MenuOptionCarryValue.Text = ht.Item("ActionMenuOptionCarryValue")
                ' ドライブパターンメニュー
                MenuOptionDrivePattern.Text = ht.Item("ActionMenuOptionDrivePattern")
                CommitMotorValue.Text = ht.Item("ActionMenuOptionCommitMotorValue")

                '利用者ファイル新規メニュー追加
                MenuOptionDefineUserFactor.Text = ht.Item("ActionMenuOptionDefineUserFactor")

                ' メニュー　オプション  参照先変更
                MenuOptionChangeDirectory.Text = ht.Item("ActionMenuChangeDirectory")

                MenuOptionLanguage.Text = ht.Item("MenuOptionLanguage")
                MenuOptionEnglish.Text = ht.Item("ActionLanguageEnglish")
                MenuOptionJapanese.Text = ht.Item("ActionLanguageJapanese")
                MenuOptionChinese.Text = ht.Item("ActionLanguageChinese")

                ' メニュー　ヘルプ
                MenuHelp.Text = ht.Item("MenuHelp")
                MenuHelpHelp.Text = ht.Item("ActionMenuHelpHelp")
                MenuHelpCatalog.Text = ht.Item("ActionMenuHelpCatalog")
                MenuHelpManual.Text = ht.Item("ActionMenuHelpManual")

                ' ツールバー
                BtnMenuFileCreate.Text = ht.Item("ActionMenuFileCreate")
                BtnMenuFileCreate.ToolTipText = ht.Item("BtnMenuFileCreate.Hint")
                BtnMenuFileOpen.Text = ht.Item("ActionMenuFileOpen")
                BtnMenuFileOpen.ToolTipText = ht.Item("BtnMenuFileOpen.Hint")
                BtnMenuFileSave.Text = ht.Item("ActionMenuFileSave")
                BtnMenuFileSave.ToolTipText = ht.Item("BtnMenuFileSave.Hint")

                ' Dialog
                SaveDialogXml.Filter = ht.Item("SaveDialogXml")
                ' The open and save dialogs share the SaveDialogXml filter.
                OpenDialogXml.Filter = ht.Item("SaveDialogXml")
                ' end
                FFormCloseFileSaveMessage = ht.Item("FormCloseFileSave")

                ' バーキャプション
                FBaseCaption = ht.Item("BaseCaptionFormat")
                FFileCaptionFormat = ht.Item("FileCaptionFormat")

                LabelMotorCommitState.Text = ht.Item("LabelMotorCommitState")

                ' Dialog
                SaveDialogXml.DefaultExt = ht.Item("SaveDialogXml.DefaultExt")
                OpenDialogXml.DefaultExt = ht.Item("OpenDialogXml.DefaultExt")
                ' end
                FDirUserFactorExt = ht.Item("DirUserFactorExt")

            End With

        Finally
            ht.Clear()
            If Not IsNothing(ht) Then ht = Nothing
        End Try
        ' メッセージ   ダイアログ

        ht = New Hashtable
        ' A second pass reads the message_dialog class and hands the whole table to
        ' TrMessageDlg.SetMessageItemName.
        Try
            With ADOQueryMotor
                .DatasetClear()
                .SQLClear()
                .SQL = "select msg_control,msg_value from s_message where msg_class=?"

                .SetAdapter()
                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "message_dialog"
                .Open()
                For i As Integer = 0 To .DataTable.Rows.Count - 1
                    ht.Add(.DataTable.Rows(i).Item(0).ToString, .DataTable.Rows(i).Item(1).ToString)
                Next
                .DatasetClear()
                .SQLClear()

                ' 言語選択  SetMessageItemName
                TrMessageDlg.SetMessageItemName(ht)

            End With

        Finally
            ht.Clear()
            If Not IsNothing(ht) Then ht = Nothing
        End Try

        ' バーキャプション　データのロード
        With ADOQueryMotor
            .DatasetClear()
            .SQLClear()
            ' A row with mdv_cd 1 must exist, because Rows(0) throws on an empty result.
            .SQL = "select mdv_value from m_db_version where mdv_cd=1"
            .SetAdapter()
            .Open()
            FMDBVersion = .DataTable.Rows(0).Item(0).ToString
            .DatasetClear()
            .SQLClear()
        End With

        ' バーキャプション
        Dim Version As String = Utility.TApplicationVersionInfo.Get_().StringVersion

        Dim VersionList As New List(Of String)

        ' The caption values in order: the product name from the assembly's file version info, the
        ' application version and the MDB version; they fill {0}, {1} and {2}.
        Dim VersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(GetType(FormMain).Assembly.Location)
        VersionList.Add(VersionInfo.ProductName)
        VersionList.Add(Version)
        VersionList.Add(FMDBVersion)

        ' format　the　end
        For i As Integer = 0 To 2

            ' Each pass turns the first remaining %s into the next index. For example, '%s Ver.%s
            ' DB %s' becomes '{0} Ver.{1} DB {2}', and Format then fills in the three values; with
            ' fewer than three %s, the later passes have nothing to replace.
            FBaseCaption = Replace(FBaseCaption, "%s", "{" & i.ToString & "}", 1, 1, CompareMethod.Text)

        Next

        FBaseCaption = Utility.TFormater.Output.Format(FBaseCaption, VersionList)

        ' %%s is protected as AAAAA while the first three %s become indexes, and is then turned
        ' back into a single %s. For example, '%s %s %s [%%s]' becomes '{0} {1} {2} [%s]', and the
        ' %s left over is the slot UpdateCaption fills with the file name.
        FFileCaptionFormat = Replace(FFileCaptionFormat, "%%s", "AAAAA", 1, -1, CompareMethod.Text)

        For i As Integer = 0 To 2
            FFileCaptionFormat = Replace(FFileCaptionFormat, "%s", "{" & i.ToString & "}", 1, 1, CompareMethod.Text)
        Next
        FFileCaptionFormat = Replace(FFileCaptionFormat, "AAAAA", "%s", 1, -1, CompareMethod.Text)

        FFileCaptionFormat = Utility.TFormater.Output.Format(FFileCaptionFormat, VersionList)
        '*******************************************************************

        VersionList.Clear()
        VersionList = Nothing
        ' Sets the caption for the current state, which at startup is the base caption.
        UpdateCaption()

    End Sub
    ' ======================================================================
    ' キャプションの再描画
    ' ======================================================================
    Private Sub UpdateCaption()
        ' With no file name, the caption is the base caption alone.
        If FConfigFileName.Length = 0 Then
            Me.Text = FBaseCaption
            Exit Sub
        End If

        Dim XmlFileList As New List(Of String)

        XmlFileList.Add(System.IO.Path.GetFileName(FConfigFileName))
        ' FFileCaptionFormat is rewritten in place: on the first call its %s becomes {0}, and
        ' later calls find no %s and reuse that {0}. The file name without its folder fills {0};
        ' for example, work\a.xml gives a.xml.
        FFileCaptionFormat = Replace(FFileCaptionFormat, "%%s", "AAAAA", 1, -1, CompareMethod.Text)

        For i As Integer = 0 To 2
            FFileCaptionFormat = Replace(FFileCaptionFormat, "%s", "{" & i.ToString & "}", 1, 1, CompareMethod.Text)
        Next

        FFileCaptionFormat = Replace(FFileCaptionFormat, "AAAAA", "%s", 1, -1, CompareMethod.Text)
        Me.Text = Utility.TFormater.Output.Format(FFileCaptionFormat, XmlFileList)
    End Sub

#End Region

#Region "config"
    Private Sub ReadFromIniFile()
        ' The directory settings come from the root ini file; SetDirectoryConfig stores them and
        ' sets the PARTdataManager base directory.
        SetDirectoryConfig(Utility.TDirectoryConfig.Load(Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot), PARTdataManager.TPartDataManagerConfig.GetInstance(ADOQueryMotor).BaseDir))
    End Sub

    Public ReadOnly Property DebugVisible() As Boolean
        Get
            Return FDebugVisible
        End Get

    End Property
    ''' <summary>
    ''' Product type copied from DbConfig by SetConfig and compared with BRUSHLESS in LoadFromMotor.
    ''' </summary>
    Public ReadOnly Property intProductType() As Integer
        Get
            Return FintProductType
        End Get

    End Property

    ''' <summary>
    ''' Copies configuration values into fields and menu visibility: the three debug menu items
    ''' follow DebugVisible, and the user factor item follows UserFactorVisible.
    ''' </summary>
    Private Sub SetConfig(ByVal Config As Utility.TDbResource.TDbConfig)
        FMaxFactorCount = Config.MaxFactorCount

        Utility.TUserLanguage.InitFormFont(Config.FontCharset, Config.FontName)

        MenuOptionDefineUserFactor.Visible = Config.UserFactorVisible

        FDebugVisible = Config.DebugVisible
        MenuOptionCarryValue.Visible = FDebugVisible
        MenuOptionDrivePattern.Visible = FDebugVisible
        CommitMotorValue.Visible = FDebugVisible

        ' The debug window is created here, once per load; the debug actions create it again after
        ' the user has closed it.
        TFormDebug = New UnitFormDebug.TFormDebug
        TFormDebug.CreateWindow()
        FintProductType = Config.intProductType
    End Sub

    ''' <summary>
    ''' Shows the measure options dialog. Errors inside it are swallowed, Reboot then stays False,
    ''' and the form stays open.
    ''' </summary>
    Private Sub MeasureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionMeasure.Click
        '        計測メニュー
        Dim form As TFormOptionMeasure = New TFormOptionMeasure
        Dim Reboot As Boolean
        form.StartPosition = FormStartPosition.CenterParent

        Try
            form.initialize(ADOQueryMotor)
            form.ShowDialog()
            Reboot = form.Reboot
        Catch ex As Exception

        Finally
            form.Dispose()
        End Try

        ' A restart request closes the form, and FormClosed then restarts the application.
        If Reboot Then
            FReBoot = True
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same dialog pattern, given the current directory settings; a restart request goes through
    ''' FormClosed.
    ''' </summary>
    Private Sub ChangeDirectoryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionChangeDirectory.Click
        Dim form As TFormChangeDirectory = New TFormChangeDirectory
        Dim Reboot As Boolean
        form.StartPosition = FormStartPosition.CenterParent

        Try
            form.initialize(ADOQueryMotor, GetDirectoryConfig())

            form.ShowDialog()
            Reboot = form.Reboot

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            form.Dispose()
        End Try

        If Reboot Then
            FReBoot = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the user factor dialog; unlike the two dialogs above, it never asks for a restart.
    ''' </summary>
    Private Sub DefineUserFactorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionDefineUserFactor.Click
        Dim form As New FormUserFactor
        form.StartPosition = FormStartPosition.CenterParent
        Try
            form.initialize(ADOQueryMotor, GetDirectoryConfig())
            form.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            form.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the language from the ini file and checks the menu item for it.
    ''' </summary>
    Private Sub LoadUserLanguage(ByVal IniFile As Utility.IIniFile)
        Utility.TUserLanguage.Load(IniFile.Get_())
        UpdateActionLanguage(Utility.TUserLanguage.UserLanguageType)
    End Sub

    ''' <summary>
    ''' Checks the item for the given language without unchecking the others; UpdateUserLanguage
    ''' unchecks all three itself before calling this.
    ''' </summary>
    Private Sub UpdateActionLanguage(ByVal UserLanguageType As Utility.TUserLanguage.TUserLanguageType)
        Select Case UserLanguageType
            Case Utility.TUserLanguage.TUserLanguageType.ultEnglish
                MenuOptionEnglish.Checked = True
            Case Utility.TUserLanguage.TUserLanguageType.ultJapanese
                MenuOptionJapanese.Checked = True
            Case Utility.TUserLanguage.TUserLanguageType.ultChinese
                MenuOptionChinese.Checked = True
        End Select
    End Sub

#End Region

#Region "Check"
    ' ======================================================================
    ' Mdb  APP のバージョンのチェック
    ' ======================================================================
    Private Function CheckVersion(ByVal Base As String, ByVal Chk As String, ByVal ErrorKey As String, ByVal ErrorValue As String) As Boolean

        '***************************************************************
        If NumCheck(Base, Chk) = False Then
            'ユーザー設定ごとにメッセージを表示
            MsgBox(GetMessage(ErrorKey & "_1", ErrorValue), MsgBoxStyle.Information)
            ' Compares Base and Chk segment by segment through NumCheck, which after each matching
            ' segment leaves the rest of both strings in FBase and FChk, so each ElseIf below
            ' tests the next segment. A mismatch in the first segment shows the ErrorKey_1 message
            ' and fails.
            Return False
        ElseIf NumCheck(FBase, FChk) = False Then
            'ユーザー設定ごとにメッセージを表示
            MsgBox(GetMessage(ErrorKey & "_2", ErrorValue), MsgBoxStyle.Information)
            ' A mismatch in the second segment shows the ErrorKey_2 message and fails.
            Return False
        ElseIf NumCheck(FBase, FChk) = False Then
            ' A mismatch in the third segment asks a Yes/No question with ErrorKey_3, and Yes
            ' accepts. For example, with Base 3.1.2 and Chk 3.1.5 the segments 3 and 1 match, then
            ' 2 and 5 differ, so the question is shown.
            If MsgBox(GetMessage(ErrorKey & "_3", ErrorValue), vbYesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Return False
            Else
                Return True
            End If

        ElseIf NumCheck(FBase, FChk) = False Then
            ' A mismatch in the fourth segment asks the same question, and Yes falls through to
            ' True.
            If MsgBox(GetMessage(ErrorKey & "_3", ErrorValue), vbYesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Return False
            End If


        End If
        ' Every segment matched, or a question was answered Yes. Once no dot is left, NumCheck
        ' keeps comparing the last segment, so 3.1 against 3.1 passes every test.
        Return True
    End Function


    ' ======================================================================
    ' 番号のチェック
    ' ======================================================================
    Private Function NumCheck(ByVal Base As String, ByVal Chk As String) As Boolean
        ' Compares the first dot-separated segment of two version strings as text; on a match, it
        ' stores what follows the first dot in FBase and FChk.
        Dim BaseNum As String
        Dim ChkNum As String

        ' Worked example: Base 3.1.2 and Chk 3.0.5 give BaseNum and ChkNum 3, which match. FBase
        ' then becomes 1.2 and FChk 0.5 for the next call. When either argument has no dot,
        ' both values are compared whole.
        If InStr(Base, ".") > 0 AndAlso InStr(Chk, ".") > 0 Then                '拡張版

            BaseNum = Mid(Base, 1, InStr(Base, ".") - 1)  '第１バージョン番号

            ChkNum = Mid(Chk, 1, InStr(Chk, ".") - 1)     '第１バージョン番号
        Else
            BaseNum = Base
            ChkNum = Chk
        End If

        ' A mismatch counts only when the base segment is numeric. The comparison is text based
        ' under Option Compare Text, so 3 and 03 differ, while a non-numeric base segment such as
        ' abc always passes.
        If IsNumeric(BaseNum) AndAlso _
                            (BaseNum.Length = 0 Or ChkNum.Length = 0 Or BaseNum <> ChkNum) Then
            Return False
        End If

        '拡張版バージョン番号を除去
        Base = Mid(Base, InStr(Base, ".") + 1, Base.Length)
        ' Without a dot InStr gives 0, so Mid from position 1 keeps the whole string, and FBase
        ' and FChk hold the same value again for the next call.
        Chk = Mid(Chk, InStr(Chk, ".") + 1, Chk.Length)

        FBase = Base                                                                                ' Base
        FChk = Chk                                                                                  ' Chk
        Return True
    End Function

    ' ======================================================================
    ' メッセージの取得
    ' ======================================================================
    Private Function GetMessage(ByVal Key As String, ByVal ErrorValue As String) As String
        ' Fetches one main_window message by key and fills its %s markers with ErrorValue. A
        ' missing key makes Rows(0) throw.
        Dim Value As String

        With ADOQueryMotor
            .DatasetClear()
            .SQLClear()
            .SQL = "select msg_value from s_message where msg_class=? and msg_control=?"


            .SetAdapter()
            .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "main_window"
            .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = Key
            .Open()
            Value = .DataTable.Rows(0).Item("msg_value")

            ' Every %s becomes {0}, so all of them receive the same value; with an empty
            ' ErrorValue the text is returned with {0} still in it.
            Value = Replace(Value, "%s", "{0}", 1, -1, CompareMethod.Text)
            .DatasetClear()
            .SQLClear()

        End With

        If ErrorValue.Length > 0 Then
            Dim errorlist As New List(Of String)
            errorlist.Add(ErrorValue)
            Value = Utility.TFormater.Output.Format(Value, errorlist)
        End If

        Return Value

    End Function

#End Region

    ''' <summary>
    ''' Names the six tab pages from message class 1 and sets fixed tab sizes for both tab controls.
    ''' </summary>
    Private Sub SetMenuTab()
        ' メインメニュー(タブコントロール)のタブにフォント文字数によってサイズを自動設定

        Dim Key As Integer
        Dim Value As String
        Dim MaxStrlen As Integer = 0                                  ' 文字数 
        Dim TabCount As Integer                                         ' タブの数

        Dim TabPages As List(Of TabPage) = New List(Of TabPage)               ' タブのコレクション
        Dim ht As New Hashtable
        Try

            With ADOQueryMotor

                .DatasetClear()
                .SQLClear()

                .SQL = "select msg_cd, msg_value from s_message"
                ' The two fragments form one statement, as in LoadFromMotor.
                .SQL = " where msg_class=? order by msg_cd"

                .SetAdapter()
                .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "1"

                .Open()

                For i As Integer = 0 To .DataTable.Rows.Count - 1
                    ' The msg_cd values are stored as string keys; a duplicate msg_cd makes Add
                    ' throw, and the catch below reports it.
                    Key = Integer.Parse(CStr(.DataTable.Rows(i).Item("msg_cd")))          'msg_cd
                    Value = .DataTable.Rows(i).Item("msg_value").ToString      'msg_value
                    'key,　それぞれ保管する
                    ht.Add(Key.ToString, Value)

                    If MaxStrlen < Len(Value) Then
                        MaxStrlen = Len(Value)
                    End If

                Next

                .DatasetClear()
                .SQLClear()

                'メニュー入れる
                TabPages.Add(TabPageChoiceFactor)
                TabPages.Add(TabPageInputPattren)
                TabPages.Add(TabPageChoiceMotor)
                TabPages.Add(TabPageMotorSelect)
                TabPages.Add(TabPageChoiceOption)
                TabPages.Add(TabPagePowerParts)


                ' Pages are named in list order from keys 1 to 6: TabPageChoiceFactor gets the
                ' text of msg_cd 1 and TabPagePowerParts that of msg_cd 6. A missing key sets
                ' Nothing as the text.
                For i As Integer = 0 To TabPages.Count - 1

                    TabPages.Item(i).Text = CType(ht.Item((i + 1).ToString), String)

                Next

                'SizeMode　設置
                TabCount = 5

                ' Fixed size mode makes ItemSize apply to every tab; the height is the font height
                ' plus 5, the value of TabCount.
                TabControlMotorSelect.SizeMode = TabSizeMode.Fixed      ' TabSizeMode.Fixed 基本設定．
                TabControlMenu.SizeMode = TabSizeMode.Fixed      ' TabSizeMode.Fixed 基本設定． スタートアップ

                'tabControl 文字数
                TabControlMotorSelect.ItemSize = New Size(250, Me.Font.Height + TabCount)

                'menu文字数
                Dim width As Integer = CType(((Me.TabControlMenu.Width - Me.TabControlMenu.Margin.Left) / Me.TabControlMenu.TabPages.Count), Integer)

                ' The menu tab width is the control width minus its left margin, shared among the
                ' pages that remain. For example, width 800, margin 3 and 3 pages give 797 / 3 =
                ' 265.67, which CType rounds to 266.
                TabControlMenu.ItemSize = New Size(width, Me.Font.Height + TabCount)

            End With


        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "UnitFormMain.SetMenuTab")
        Finally
            ht.Clear()
            ht = Nothing
        End Try


    End Sub

#Region "Option"

    Private Sub UpdateUserLanguage(ByVal UserLangageType As Utility.TUserLanguage.TUserLanguageType)
        ' The new language takes effect through a restart, so the user confirms first; No leaves
        ' everything unchanged.
        If TrMessageDlg.MessageDlgEx(Utility.TDbResource.GetMessage(ADOQueryMotor, "main_window", "SaveMessage"), MessageBoxIcon.Question, MessageBoxButtons.YesNo, 0) = vbYes Then
            MenuOptionJapanese.Checked = False
            MenuOptionEnglish.Checked = False
            MenuOptionChinese.Checked = False

            If UserLangageType = Utility.TUserLanguage.TUserLanguageType.ultJapanese Then
                MenuOptionJapanese.Checked = True
            End If

            If UserLangageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
                MenuOptionEnglish.Checked = True
            End If

            If UserLangageType = Utility.TUserLanguage.TUserLanguageType.ultChinese Then
                MenuOptionChinese.Checked = True
            End If

            UpdateActionLanguage(UserLangageType)

            Dim ini As Utility.IIniFile = Utility.TConfigFile.GetConfigFile(Utility.TConfigFile.TSaveDirType.sdRoot)
            ' The new language is saved to the root ini file, which LoadUserLanguage reads at the
            ' next start.
            Utility.TUserLanguage.Save(ini.Get_(), UserLangageType)

            ' Restarts through FormClosed; the close prompt can still offer to save first.
            FReBoot = True
            Me.Close()

        End If
    End Sub

    Private Sub ActionMenuOptionCarryValueExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionCarryValue.Click
        ' Debug action, shown only when DebugVisible is set.
        FrameChoiceFactor.ShowDebugCarryValue()
    End Sub

    Private Sub ActionMenuOptionDrivePatternExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionDrivePattern.Click
        Dim s As String = FrameInputPattern.GetDrivePatternText()
        ' Closing the debug window disposes it, so a new one is created before text is added.
        If TFormDebug.IsDisposed Then
            TFormDebug = New UnitFormDebug.TFormDebug
            TFormDebug.CreateWindow()
        End If
        TFormDebug.AddMessage(s)
        TFormDebug.ShowWindow()
    End Sub

    ''' <summary>
    ''' Debug action: it recomputes the pattern, runs the adjudication for the committed motor and
    ''' shows the motor and drive pattern text. The supply text goes through CType to Double, which
    ''' throws on non-numeric input, and with no Catch here the exception reaches the caller.
    ''' </summary>
    Private Sub ActionMenuOptionCommitMotorValueExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommitMotorValue.Click
        If FCommitMotor Is Nothing Then
            MsgBox("Missing Commit Motor")
            Return
        End If
        Dim L As TTorqueList = Nothing
        Try
            FrameInputPattern.UpdateCarryValue()
            FrameInputPattern.Recalc()
            L = CalcDischarge.TCalcDischarge.Get_().GetIntervalTorque(FCommitMotor)
            CalcDischarge.TCalcDischarge.Get_().Adjudication(FCommitMotor, L, CType(FFrameChoiceMotor.EditInputSupply.Text, Double))
            If TFormDebug.IsDisposed Then
                TFormDebug = New UnitFormDebug.TFormDebug
                TFormDebug.CreateWindow()
            End If
            TFormDebug.AddMessage(FCommitMotor.GetPrintString())
            TFormDebug.AddMessage(FrameInputPattern.GetDrivePatternText())
            TFormDebug.ShowWindow()


        Finally
            L = Nothing
        End Try
    End Sub

    ' ======================================================================
    ' Lang
    ' ======================================================================
    Private Sub ActionLanguageJapaneseExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionJapanese.Click
        UpdateUserLanguage(Utility.TUserLanguage.TUserLanguageType.ultJapanese)
    End Sub

    Private Sub ActionLanguageEnglishExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionEnglish.Click
        UpdateUserLanguage(Utility.TUserLanguage.TUserLanguageType.ultEnglish)
    End Sub

    Private Sub ActionLanguageChineseExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionChinese.Click
        UpdateUserLanguage(Utility.TUserLanguage.TUserLanguageType.ultChinese)
    End Sub

    ' ======================================================================
    ' 共通
    ' ======================================================================
    ' ======================================================================
    ' Corresponding Form
    ' ======================================================================
    Public Sub OptionMotor(ByVal Motor As TMotor)
        ' Replaces FOptionMotor with a new TMotor filled by Assign, shows it in the option detail
        ' frame and hides the series frame.
        If FOptionMotor IsNot Nothing Then
            FOptionMotor = Nothing
        End If
        FOptionMotor = New TMotor
        FOptionMotor.Assign(Motor)

        FrameSelectOptionDetail.SetMotor(FOptionMotor)

        FrameSelectOptionSeries.Visible = False
        FrameSelectOptionDetail.Visible = True

    End Sub



    ''' <summary>
    ''' Same pattern for the power part page; here the return button is enabled so the user can go
    ''' back to the series list, unlike after SetCommitMotor.
    ''' </summary>
    Public Sub CadMotor(ByVal Motor As TMotor)
        If Not IsNothing(FCadMotor) Then
            FCadMotor = Nothing
        End If
        FCadMotor = New TMotor
        FCadMotor.Assign(Motor)

        FramePowerParts.Motor = FCadMotor
        ' Init runs only after the motor has been handed to the frame.
        FramePowerParts.Init()

        FramePowerParts.ButtonReturn.Enabled = True

        FramePowerParts.Visible = True
        FrameSelectPowerParts.Visible = False

    End Sub

    ''' <summary>
    ''' Drops the committed motor and brings back the uncommitted view. The choice and option detail
    ''' frames get Nothing, both pages show their series frames, the commit label is hidden and the
    ''' input frames are enabled; the power part frame gets FCadMotor back but stays hidden.
    ''' </summary>
    Public Sub Init()
        If FCommitMotor IsNot Nothing Then
            FCommitMotor = Nothing
        End If
        FFrameChoiceMotor.Motor = FCommitMotor

        FrameSelectOptionDetail.SetMotor(FCommitMotor)


        FrameSelectOptionSeries.Visible = True
        FrameSelectOptionDetail.Visible = False

        FrameSelectOptionDetail.ButtonReturn.Enabled = True

        LabelMotorCommitState.Visible = False

        FramePowerParts.Motor = FCadMotor
        FramePowerParts.Visible = False
        FrameSelectPowerParts.Visible = True


        SetMotorEnabled()
        CommitMotorValue.Enabled = False

    End Sub

    ''' <summary>
    ''' ErrorKey gets _Application appended, and CheckVersion then adds _1, _2 or _3; for example,
    ''' ConfigFile becomes ConfigFile_Application_1 for a mismatch in the first segment.
    ''' </summary>
    Public Function CheckAppVersion(ByVal ChkNum As String, ByVal ErrorKey As String, Optional ByVal ErrorValue As String = "") As Boolean

        ErrorKey &= "_Application"

        Return CheckVersion(Utility.TApplicationVersionInfo.Get_().StringVersion, ChkNum, ErrorKey, ErrorValue) 'Session version

    End Function

    'ＭＤＢデータ
    Public Function CheckMdbVersion(ByVal ChkNum As String, ByVal ErrorKey As String, Optional ByVal ErrorValue As String = "") As Boolean

        ' Same scheme with _Mdb, compared against FMDBVersion, which LoadMainControl has read.
        ErrorKey &= "_Mdb"
        'ＭＤＢバージョンの取得
        Return CheckVersion(FMDBVersion, ChkNum, ErrorKey, ErrorValue) 'ＭＤＢバージョン

    End Function

    ''' <summary>
    ''' The directories are stored before the base directory is set, so a failure there still keeps
    ''' them; the error is only shown.
    ''' </summary>
    Public Sub SetDirectoryConfig(ByVal Config As Utility.TDirectoryConfig)
        FDirSaveFile = Config.SaveFile
        FDirUserFactorFile = Config.UserFactorFile
        FDirUserFactorImage = Config.UserFactorImage
        Try
            PARTdataManager.TPartDataManagerConfig.GetInstance(ADOQueryMotor).BaseDir = Config.PARTdataManager
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ' ======================================================================
    ' 利用者要素情報の更新
    ' ======================================================================
    Public Sub LoadUserFactor()

        Try
            ' Loads user factors from the two stored directories; errors are only shown.
            Block.TBlockManager.GetInstance(ADOQueryMotor).LoadUserFactor(FDirUserFactorFile, FDirUserFactorImage)

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Public Sub AddVerticalityFactor()
        ' Acts only when exactly one verticality factor exists: it clears the motor search
        ' conditions and sets the last-factor behavior. A second verticality factor leaves both
        ' unchanged.
        If CalcDischarge.TCalcCarryValue.Get_().GetVerticalityFactorCount() = 1 Then
            FFrameChoiceMotor.ClearSearchWhere()
            FFrameChoiceMotor.SetLastFactorBehavior(True)
        End If
    End Sub


    ''' <summary>
    ''' Marks the adjudication as out of date; the next entry to the motor choice page clears it.
    ''' </summary>
    Public Sub ChangeAdjudicationData()
        FChangeAdjudicationData = True
    End Sub
    ' ======================================================================
    ' オプションの図面等の注釈の読込
    ' ======================================================================
    Public Function GetOptionDetailMemo() As String
        Dim i As Integer
        Dim memo As String = ""
        ' Lines are joined without separators, so lines 'A' and 'B' give 'AB'.
        For i = 0 To FrameSelectOptionDetail.MemoComment.Lines.Count - 1
            memo = memo + FrameSelectOptionDetail.MemoComment.Lines(i)
        Next
        Return memo

    End Function
    Public Function GetDirectoryConfig() As Utility.TDirectoryConfig
        ' Builds a fresh snapshot of the current directories for the dialogs.
        Return New Utility.TDirectoryConfig(FDirSaveFile, FDirUserFactorFile, FDirUserFactorImage, PARTdataManager.TPartDataManagerConfig.GetInstance(ADOQueryMotor).BaseDir)
    End Function

    Public Sub RemoveVerticalityFactor()
        ' Counterpart of AddVerticalityFactor; it acts only once no verticality factor is left.
        If CalcDischarge.TCalcCarryValue.Get_().GetVerticalityFactorCount() = 0 Then
            FFrameChoiceMotor.ClearSearchWhere()
            FFrameChoiceMotor.SetLastFactorBehavior(False)
        End If
    End Sub

    ' ======================================================================
    ' ディレクトリの更新
    ' ======================================================================
    Public Sub ChangeDirValue()

        ' Applies FDirSaveFile to all three file dialogs; Load calls this at its end.
        OpenDialogXml.InitialDirectory = FDirSaveFile
        SaveDialogXml.InitialDirectory = FDirSaveFile
        FramePowerParts.SaveDialogFile.InitialDirectory = FDirSaveFile

    End Sub

    ' ======================================================================
    ' 利用者イメージの更新
    ' ======================================================================
    Public Sub ChangeUserFactor()
        ' Refreshes the user factor images, first in the block manager and then in the carry value
        ' singleton.
        Block.TBlockManager.GetInstance(ADOQueryMotor).UpdateUserFactorImage()
        CalcDischarge.TCalcCarryValue.Get_.UpdateUserFactorImage()
    End Sub

    Public Function _CheckBlock(ByVal CheckBlock As Block.TBlock) As Boolean
        ' True only when a block tab is selected and its grid's block has the same ID as
        ' CheckBlock.
        If Not IsNothing(FrameChoiceFactor.TabControlBlock.SelectedTab) Then
            Dim Block As Block.TBlock = Nothing
            Dim Grid As ChoiceFactorGrid.TBlockGrid = FrameChoiceFactor.GetBlockPanel().Grid
            Block = Grid.Block
            If Block.ID = CheckBlock.ID Then
                Return True
            End If
        End If

        Return False

    End Function

    Public Function _GetGridFromBlock(ByVal Block As Block.TBlock) As ChoiceFactorGrid.TBlockGrid

        Dim Grid As ChoiceFactorGrid.TBlockGrid = Nothing
        ' Block IDs are one-based, so ID 1 uses the first tab page, and an ID past the page count
        ' makes Item throw. Returns the grid of the first TBlockPanel on that page, or Nothing.
        Dim Page As TabPage = FrameChoiceFactor.TabControlBlock.TabPages.Item(Block.ID - 1)

        For Each Obj As Object In Page.Controls
            If TypeOf Obj Is ChoiceFactorGrid.TBlockPanel Then
                Grid = DirectCast(Obj, ChoiceFactorGrid.TBlockPanel).Grid
                Return Grid
            End If
        Next

        Return Grid
    End Function
    ''' <summary>
    ''' Commits a motor. A new TMotor filled by Assign goes to the choice, power part and option
    ''' detail frames; both detail frames are shown with their return buttons disabled, the commit
    ''' label appears, the input frames are locked and the commit value debug action is enabled.
    ''' Init undoes these steps.
    ''' </summary>
    Public Sub SetCommitMotor(ByVal Motor As TMotor)
        If FCommitMotor IsNot Nothing Then
            FCommitMotor = Nothing
        End If
        FCommitMotor = New TMotor
        FCommitMotor.Assign(Motor)
        FFrameChoiceMotor.Motor = FCommitMotor

        FramePowerParts.Motor = FCommitMotor
        FramePowerParts.Init()
        FramePowerParts.Visible = True
        FramePowerParts.ButtonReturn.Enabled = False

        FrameSelectPowerParts.Visible = False

        'option
        FrameSelectOptionDetail.SetMotor(FCommitMotor)
        FrameSelectOptionDetail.Visible = True
        FrameSelectOptionDetail.ButtonReturn.Enabled = False

        FrameSelectOptionSeries.Visible = False


        LabelMotorCommitState.Visible = True
        SetMotorDisabled()
        CommitMotorValue.Enabled = True

    End Sub

    ''' <summary>
    ''' Enables the three input frames; SetMotorDisabled locks the same three.
    ''' </summary>
    Private Sub SetMotorEnabled()
        FrameChoiceFactor.SetMotorEnabled()
        FrameInputPattern.SetMotorEnabled()
        FFrameChoiceMotor.SetMotorEnabled()
    End Sub
    Private Sub SetMotorDisabled()
        FrameChoiceFactor.SetMotorDisabled()
        FrameInputPattern.SetMotorDisabled()
        FFrameChoiceMotor.SetMotorDisabled()
    End Sub


    Private Sub TabControlMenu_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControlMenu.Selected


        ' The series lists are loaded on the first visit to menu tabs 1 and 2, where an unselected
        ' combo box is taken to mean not yet loaded. And evaluates both operands here.
        If TabControlMenu.SelectedIndex = 1 And FrameSelectOptionSeries.ComboBoxMotorFunction.SelectedItem Is Nothing Then
            FrameSelectOptionSeries.Load_(ADOQueryMotor)
        End If

        If TabControlMenu.SelectedIndex = 2 And FrameSelectPowerParts.ComboBoxMotorSeries.SelectedItem Is Nothing Then
            FrameSelectPowerParts.Load_(ADOQueryMotor)
        End If

    End Sub

    Private Sub TabControlMotorSelect_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControlMotorSelect.Selected
        ' ======================================================================
        ' Name : TabControlMotorSelect_Selected
        ' Desc : 各フレームからなるタブが切り替えられたとき呼ばれる
        '      : タブのインデックスに応じた処理をCaseブロックへ記述
        ' ======================================================================
        PageControlMotorSelectChange(sender)
    End Sub

    ''' <summary>
    ''' Runs after a motor-select page has been entered. With a committed motor the inputs are
    ''' locked, so no page is checked and only focus and the pattern frame's show state change;
    ''' otherwise the page that was left, FPreActiveTabIndex, is checked and then the page entered
    ''' is prepared.
    ''' </summary>
    Public Sub PageControlMotorSelectChange(ByVal Sender As Object)

        If FCommitMotor IsNot Nothing Then
            FrameInputPattern.FrameShowState = (PageControlMotorSelect.SelectedIndex = 1)
            Select Case PageControlMotorSelect.SelectedIndex
                Case 0
                    FrameChoiceFactor.SetDefultFocus()
            End Select
            'everytime input_pattern grid load 
            If PageControlMotorSelect.SelectedIndex = 1 Then
                FrameInputPattern.Cursor = Cursors.Default
            End If
            Exit Sub
        End If

        'What things in line with the change to the progress of the tab to check the data.
        Select Case FPreActiveTabIndex
            Case 0
                ' The check of the operation factor page
                If (FrameInputPattern.ComboBoxPattern.Items.Count = 0) Then
                    ' The pattern frame is initialized on first need, and the calculation grid
                    ' data is pointed at its current grid.
                    FrameInputPattern.Initialize()
                    FrameInputPattern.SetMeasureManager(Measure.TMeasureManager.GetInstance(ADOQueryMotor))
                    CalcDischarge.TCalcDischarge.Get_().GridData = FrameInputPattern.GetCurrentGrid.GridData
                End If
                ' If the factor check fails, the selection is forced back to page 0, and that
                ' assignment raises the tab events again; the behavior updates below still run.
                If Not FrameChoiceFactor.CheckInputData() Then
                    ' tab jump is not permitted
                    PageControlMotorSelect.SelectedIndex = 0
                End If
                ' Capture the value of the factor input value on the grid 
                FrameInputPattern.SetBehavior(CalcDischarge.TCalcCarryValue.Get_().GetLastFactorBehavior())
                ' Adjust the display format of the current grid
                FrameInputPattern.UpdateCarryValue()
                ' Verticality factor, change behavior
                FFrameChoiceMotor.SetLastFactorBehavior(CalcDischarge.TCalcCarryValue.Get_().GetLastFactorBehavior())
            Case 1
                ' The check of the pattern input frame
                Try
                    ' A failing pattern check shows its message and returns to page 1.
                    FrameInputPattern.GetCurrentGrid.GridData.Check
                    FrameInputPattern.CheckModulus
                Catch ex As System.Exception
                    TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)
                    PageControlMotorSelect.SelectedIndex = 1
                End Try
            Case 2
                ' データのロード
                FrameInputPattern.UpdateCarryValue()
        End Select

        Select Case PageControlMotorSelect.SelectedIndex
            Case 0
                FrameChoiceFactor.SetDefultFocus()
            Case 1
                ' ロード時及び計算式が空だったら計算式を取得
                If InputPatternGridData.FCalcScript Is Nothing Then
                    InputPatternGridData.InitCalcScript(ADOQueryMotor)
                    FFrameChoiceMotor.SetFrameInputPattern(FrameInputPattern)
                End If

                ' The grid of the pattern to change the column count
                FrameInputPattern.ComboBoxPatternChange(Nothing)

                ' Entering the pattern page changes the column count, recalculates, updates the
                ' columns and then focuses the grid, in that order.
                FrameInputPattern.Recalc()

                FrameInputPattern.GetCurrentGrid.UpdateColCount()

                FrameInputPattern.GetCurrentGrid.Focus()

            Case 2

                ' So you can change the mode

                If (FrameSelectOptionDetail.ComboBoxMotorQty.Items.Count < 1) Then
                    ' no item: make item
                    FrameSelectOptionDetail.Load_(ADOQueryMotor)
                End If

                ' A search runs once while LoadingStatus is still set from Initialize (also when the
                ' project was saved before this tab was first shown). Clearing the flag first makes it run.
                If FFrameChoiceMotor.LoadingStatus Then
                    FFrameChoiceMotor.LoadingStatus = False
                    FFrameChoiceMotor.SearchMotor()
                End If

                ' The calculation data is pointed at the pattern grid before the motor choice
                ' frame resizes and updates.
                CalcDischarge.TCalcDischarge.Get_().GridData = FrameInputPattern.GetCurrentGrid.GridData

                ' A pending adjudication change clears the frame's adjudication once and resets
                ' the flag.
                If FChangeAdjudicationData Then
                    FFrameChoiceMotor.ClearMotorAdjudication()
                    FChangeAdjudicationData = False
                End If

                FFrameChoiceMotor.FrameResize(Sender)
                FFrameChoiceMotor.EditPositionRangeChange(Sender)
                FFrameChoiceMotor.SetDefultFocus()

        End Select

        ' The show state is True only while page 1 is selected.
        FrameInputPattern.FrameShowState = (PageControlMotorSelect.SelectedIndex = 1)

    End Sub

    Private Sub TabControlMotorSelect_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControlMotorSelect.Deselecting
        ' ======================================================================
        ' Name : TabControlMotorSelect_Deselecting
        ' Desc : 各フレームからなるタブが切り替えられる前に呼ばれる
        '      : 現在のタブのインデックス(選択されていたタブのインデックス)
        ' ======================================================================
        PageControlMotorSelectChanging(sender, e)
    End Sub

    ''' <summary>
    ''' Runs before the selected page changes. It records the page being left for
    ''' PageControlMotorSelectChange and cancels the switch when that page's data is invalid; unlike
    ''' the Selected handler, it checks even when a motor is committed.
    ''' </summary>
    Public Sub PageControlMotorSelectChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)

        ' Store the current index (before the update 
        FPreActiveTabIndex = PageControlMotorSelect.SelectedIndex

        ' Input values are valid check
        Select Case PageControlMotorSelect.SelectedIndex
            Case 0
                If Not FrameChoiceFactor.CheckInputData() Then
                    e.Cancel = True
                End If
            Case 1
                ' The pattern is checked here too: Mono raises Selected before it shows the new
                ' page, so selecting tab 1 again from there leaves the other page showing. Mono
                ' also gives the grid no focus back after the message.
                Try
                    FrameInputPattern.GetCurrentGrid.GridData.Check
                    FrameInputPattern.CheckModulus
                Catch ex As System.Exception
                    TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)
                    e.Cancel = True
                    FrameInputPattern.GetCurrentGrid.Focus()
                End Try
        End Select
    End Sub
#End Region

#Region "Help"
    ' ======================================================================
    ' ヘルプ
    ' ======================================================================

    Private Sub ActionMenuHelpHelpExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelpHelp.Click
        DoShellExecute("ActionMenuHelpHelp")
    End Sub

    Private Sub ActionMenuHelpCatalogExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelpCatalog.Click
        DoShellExecute("ActionMenuHelpCatalog")
    End Sub

    Private Sub ActionMenuHelpManualExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelpManual.Click
        DoShellExecute("ActionMenuHelpManual")
    End Sub

    Private Sub DoShellExecute(ByVal MsgKey As String)

        ' Looks up the file or web address for a help item in msg_symbol and opens it through the
        ' shell; a missing row makes Rows(0) throw.
        With ADOQueryMotor

            .DatasetClear()
            .SQLClear()
            .SQL = "select msg_symbol from s_message where msg_class=? and msg_control=?"

            .SetAdapter()
            .SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "main_window"
            .SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = MsgKey
            .Open()

            Dim FileName As String = .DataTable.Rows(0).Item(0).ToString

            .DatasetClear()
            .SQLClear()

            If FileName.IndexOf("http://", StringComparison.OrdinalIgnoreCase) < 0 AndAlso _
               FileName.IndexOf("https://", StringComparison.OrdinalIgnoreCase) < 0 Then
                FileName = System.IO.Path.Combine(Application.StartupPath, FileName)
            End If

            Utility.TUtility.ShellExecute(FileName)

        End With

    End Sub

#End Region

#Region "File"

    Private Sub ActionMenuFileSaveExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileSave.Click, BtnMenuFileSave.Click
        ' ======================================================================
        ' Name  : ActionMenuFileSaveExecute
        ' Desc  : 上書き保存
        '       : Name := "" 以外の場合はすでに保存している場合は上書き保存
        ' ======================================================================
        If FConfigFileName.Length = 0 Then
            ' An unsaved project goes to SaveAs; otherwise the document is rebuilt from the frames
            ' and the current file is overwritten.
            SaveAs()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Try
            LoadComponentStatus()
            FXMLDocument.Save(FConfigFileName)
        Catch ex As System.Exception
            ' A failed save leaves FConfigFileName unchanged.
            TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ActionMenuFileSaveAsExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileSaveAs.Click
        SaveAs()

    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms the dialog and the save succeeds; the close prompt
    ''' in FormCloseQuery relies on this.
    ''' </summary>
    Private Function SaveAs() As Boolean
        ' ======================================================================
        ' Name  : SaveAs
        ' Desc  : 名前を付けて保存
        '       : Xmlのドキュメントに， お互いの現在の状態を記録し，
        '       : System.Xml.XmlDocument#Save でファイルに保存をする．
        ' ======================================================================
        ' 保存用ダイアログボックス
        Dim result As Boolean = False
        If (SaveDialogXml.ShowDialog() = DialogResult.OK) Then

            Try
                Cursor = Cursors.WaitCursor

                LoadComponentStatus()

                FXMLDocument.Save(SaveDialogXml.FileName)
                ' The new name is kept only after Save has succeeded.
                FConfigFileName = SaveDialogXml.FileName
                result = True

            Catch ex As System.Exception
                TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)

            Finally
                Cursor = Cursors.Default

            End Try

            ' The caption is refreshed whenever the dialog was confirmed, even after a failed
            ' save.
            UpdateCaption()

        End If

        Return result
    End Function

    Private Sub LoadComponentStatus()

        ' 初期状態の場合
        '！！！重要！！！
        'この処理は絶対に変更しないでください
        'CHECK
        If (FrameInputPattern.ComboBoxPattern.Items.Count = 0) Then
            ' 初期化
            FrameInputPattern.Initialize()
            FrameInputPattern.SetMeasureManager(Measure.TMeasureManager.GetInstance(ADOQueryMotor))
            CalcDischarge.TCalcDischarge.Get_().GridData = FrameInputPattern.GetCurrentGrid.GridData

        End If

        ' 初回のみロード

        If FrameSelectOptionSeries.ComboBoxMotorFunction.SelectedItem Is Nothing Then
            FrameSelectOptionSeries.Load_(ADOQueryMotor)
        End If

        If (FrameSelectPowerParts.ComboBoxMotorSeries.SelectedItem Is Nothing) Then

            FrameSelectPowerParts.Load_(ADOQueryMotor)
        End If

        '' XML 書き込み

        FXMLDocument.RemoveAll()

        ' root node
        Dim Root As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_RENBEBEX)
        ' The root carries the application and MDB versions that LoadFromXML checks.
        FXMLDocument.AppendChild(Root)

        ' version for app
        Dim AppVer As System.Xml.XmlAttribute = FXMLDocument.CreateAttribute(XML_CONST.XML_APPLICATON_VERSION)
        AppVer.Value = Utility.TApplicationVersionInfo.Get_().StringVersion
        Root.Attributes.Append(AppVer)

        ' version for mdb
        Dim MdbVer As System.Xml.XmlAttribute = FXMLDocument.CreateAttribute(XML_CONST.XML_MDB_VERSION)
        MdbVer.Value = FMDBVersion
        Root.Attributes.Append(MdbVer)      ' version for mdb

        ' commit Cad motor
        If Not IsNothing(CommitMotor) Then
            'コミットモータのチェックを行う
            ' commit motor
            Dim CommitMotorElement As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_COMMIT)
            ' Only the commit motor is written when one exists; the option and CAD motors are
            ' written only when nothing is committed, matching the precedence in LoadFromXML.
            ' CommitMotor returns FCommitMotor, so the test and the written codes refer to the
            ' same motor.
            Root.AppendChild(CommitMotorElement)

            Dim CommitMsvCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MSVCD)
            CommitMotorElement.AppendChild(CommitMsvCd)
            ' The motor's ID becomes the msv code and MxcID the mxc code, which LoadFromMotor
            ' queries on.
            Dim CommitMsvCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FCommitMotor.ID.ToString())
            CommitMsvCd.AppendChild(CommitMsvCdText)

            Dim CommitMxcCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MXCCD)
            CommitMotorElement.AppendChild(CommitMxcCd)
            Dim commitMxcCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FCommitMotor.MxcID.ToString)
            CommitMxcCd.AppendChild(commitMxcCdText)
        Else
            If Not IsNothing(FOptionMotor) Then
                ' option
                Dim OptionMotorElement As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_OPTION)
                Root.AppendChild(OptionMotorElement)

                Dim OptionMsvCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MSVCD)
                OptionMotorElement.AppendChild(OptionMsvCd)
                Dim OptionMsvCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FOptionMotor.ID.ToString)
                OptionMsvCd.AppendChild(OptionMsvCdText)

                Dim OptionMxcCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MXCCD)
                OptionMotorElement.AppendChild(OptionMxcCd)
                Dim OptionMxcCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FOptionMotor.MxcID.ToString)
                OptionMxcCd.AppendChild(OptionMxcCdText)
            End If

            If Not IsNothing(FCadMotor) Then
                ' cad motor
                Dim CadMotorElement As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_CAD)
                Root.AppendChild(CadMotorElement)


                Dim CadMsvCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MSVCD)
                CadMotorElement.AppendChild(CadMsvCd)
                Dim CadMsvCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FCadMotor.ID.ToString)
                CadMsvCd.AppendChild(CadMsvCdText)

                Dim CadMxcCd As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_MOTOR_MXCCD)
                CadMotorElement.AppendChild(CadMxcCd)
                Dim CadMxcCdText As System.Xml.XmlText = FXMLDocument.CreateTextNode(FCadMotor.MxcID.ToString)
                CadMxcCd.AppendChild(CadMxcCdText)
            End If
        End If

        ' print header
        If MotorPrintEditHeader.Length > 0 Then

            ' The print header and comment are written only when they are not empty; LoadFromXML
            ' clears them when the elements are missing.
            Dim PrintEdit As System.Xml.XmlElement = FXMLDocument.CreateElement("PrintHeader")
            Root.AppendChild(PrintEdit)
            Dim PrintEditText As System.Xml.XmlText = FXMLDocument.CreateTextNode(MotorPrintEditHeader)
            PrintEdit.AppendChild(PrintEditText)

        End If

        ' print comment
        If MotorPrintMemoComment.Length > 0 Then

            Dim PrintMemo As System.Xml.XmlElement = FXMLDocument.CreateElement("PrintComment")
            Root.AppendChild(PrintMemo)
            Dim PrintMemoText As System.Xml.XmlText = FXMLDocument.CreateTextNode(MotorPrintMemoComment)
            PrintMemo.AppendChild(PrintMemoText)

        End If

        ' choice factor
        Dim Xe01 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_CHOICE_FACTOR)
        ' The frame elements follow, and each frame writes its own children into the element it is
        ' given.
        Root.AppendChild(Xe01)
        FrameChoiceFactor.SaveStatus(Xe01, FXMLDocument)

        ' input pattren
        Dim Xe02 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_PATTERN_INPUT)
        Root.AppendChild(Xe02)
        FrameInputPattern.SaveStatus(Xe02, FXMLDocument)

        ' choice motor
        Dim Xe03 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_CHOICE_MOTOR)
        Root.AppendChild(Xe03)
        FFrameChoiceMotor.SaveStatus(Xe03, FXMLDocument)

        ' option choice
        Dim Xe05 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_OPTION_SELECT)
        Root.AppendChild(Xe05)
        FrameSelectOptionSeries.SaveStatus(Xe05, FXMLDocument)

        ' option detaille
        Dim Xe04 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_OPTION_DETAIL)
        Root.AppendChild(Xe04)
        FrameSelectOptionDetail.SaveStatus(Xe04, FXMLDocument)

    End Sub

    ''' <summary>
    ''' Opens a project chosen in the dialog and shows a progress form while LoadFromXML restores
    ''' it.
    ''' </summary>
    Private Sub ActionMenuFileOpenExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileOpen.Click, BtnMenuFileOpen.Click
        ' ======================================================================
        ' Name  : ActionMenuFileOpenExecute
        ' Desc  : ファイルを開く
        ' ======================================================================
        If (OpenDialogXml.ShowDialog() <> DialogResult.OK) Then Exit Sub

        Cursor = Cursors.WaitCursor
        Try
            ' If the chosen file does not exist, a recursive call shows the dialog again.
            If Not System.IO.File.Exists(OpenDialogXml.FileName) Then
                ' 該当するファイルが存在しない場合戻る
                ActionMenuFileOpenExecute(sender, e)
                Exit Sub
            End If

            pForm = New progForm1()
            Me.AddOwnedForm(pForm)
            ' The progress text is the mbLoading entry from TrMessageDlg.LoadItemName.
            pForm.Label1.Text = TrMessageDlg.LoadItemName.Item("mbLoading")
            pForm.StartPosition = FormStartPosition.CenterParent
            pForm.Show()
            pForm.Refresh()

            FXMLDocument.RemoveAll()
            ' The document is cleared and loaded before LoadFromXML reads it; a parse error goes
            ' to the catch.
            FXMLDocument.Load(OpenDialogXml.FileName)

            Dim Result As Boolean = LoadFromXML()

            If Result Then
                ' A False result from LoadFromXML keeps the previous file name.
                FConfigFileName = OpenDialogXml.FileName
            End If
        Catch ex As System.Exception
            ' An exception marks the project as unsaved and resets the tab focus.
            FConfigFileName = "" 'no file name
            TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)
            SetDefaultTabFocus()
            UpdateCaption()

        Finally
            UpdateCaption()

            pForm.Dispose()

            Me.Activate()

            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Clears the shared flg flag and hides the overlay; this pairs with StartProgress_.
    ''' </summary>
    Private Sub EndProgress_()

        _UnitFrameWaitForProcess.flg = False

        FrameWaitForProcess.Visible = False

        Me.Update()
    End Sub

    ''' <summary>
    ''' Creates the overlay on first use, docked over the whole form and brought to the front, then
    ''' sets flg and shows it; Me.Update repaints at once.
    ''' </summary>
    Private Sub StartProgress_()
        If IsNothing(FrameWaitForProcess) Then
            FrameWaitForProcess = New _UnitFrameWaitForProcess
            Me.Controls.Add(FrameWaitForProcess)

            FrameWaitForProcess.AutoSize = False
            FrameWaitForProcess.Dock = DockStyle.Fill
            FrameWaitForProcess.BringToFront()
        End If
        _UnitFrameWaitForProcess.flg = True
        FrameWaitForProcess.Visible = True
        Me.Update()
    End Sub

    Private Sub ActionMenuFileExitExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExit.Click
        ' ======================================================================
        ' Name  : ActionMenuFileExitExecute
        ' Desc  : 終了
        ' ======================================================================
        ' ウィンドウを閉じるとイベントハンドラ (FormClosed)が呼ばれる
        Me.Close()

    End Sub

	Private Sub ActionMenuFileCreateExecute(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileCreate.Click, BtnMenuFileCreate.Click
		' ======================================================================
		' Name  : ActionMenuFileCreateExecute
		' Desc  : 新規作成　
		'       : 初期状態にする．
		' ======================================================================
		Me.SuspendLayout()
		' Starts a new project: clears the file name and caption, builds a root with five empty
		' frame elements and no motor or version data, and restores from it through LoadFromXML,
		' which resets the frames and motors.
		FXMLDocument.RemoveAll()

		Cursor = Cursors.WaitCursor
		Try
			FConfigFileName = ""
			Me.Text = FBaseCaption


			Dim Xe00 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_RENBEBEX)
			FXMLDocument.AppendChild(Xe00)

			Dim Xe01 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_CHOICE_FACTOR)
			Xe00.AppendChild(Xe01)

			Dim Xe02 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_PATTERN_INPUT)
			Xe00.AppendChild(Xe02)

			Dim Xe03 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_CHOICE_MOTOR)
			Xe00.AppendChild(Xe03)

			Dim Xe05 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_OPTION_SELECT)
			Xe00.AppendChild(Xe05)

			Dim Xe04 As System.Xml.XmlElement = FXMLDocument.CreateElement(XML_CONST.XML_FRAME_OPTION_DETAIL)
			Xe00.AppendChild(Xe04)


			' Its result is not read.
			LoadFromXML()
		Catch ex As System.Exception
			TrMessageDlg.MessageDlgEx(ex.Message, MessageBoxIcon.Exclamation, MessageBoxButtons.OK, 0)

		Finally
			Cursor = Cursors.Default
			SetDefaultTabFocus()
			Me.ResumeLayout()

		End Try

	End Sub

	''' <summary>
	''' Brings the factor page to the front and selects the first cell of its block grid; Grid(0, 0)
	''' needs at least one cell.
	''' </summary>
	Private Sub SetDefaultTabFocus()
		FrameChoiceFactor.SetDefaultTabFocus()
		PageControlMenu.SelectedIndex = 0
		PageControlMotorSelect.SelectedIndex = 0

		'コントロールフォーカス再設定
		FrameChoiceFactor.GetBlockPanel().Grid.CurrentCell = FrameChoiceFactor.GetBlockPanel().Grid(0, 0)
		FrameChoiceFactor.SetDefultFocus()
	End Sub

    ' GetDrivePatternType's index: speed input (6 data columns) prints straight (8), position input (8) rolling (10).
    Public Enum TPatternType
        ''' <summary>
        ''' ptStraight is 0 and ptRolling is 1.
        ''' </summary>
        ptStraight
        ptRolling
    End Enum

    Public Function GetDrivePatternType() As Integer
        ' Returns the pattern combo box index as an Integer, or -1 when nothing is selected.
        Return FrameInputPattern.ComboBoxPattern.SelectedIndex
    End Function

#End Region

End Class
