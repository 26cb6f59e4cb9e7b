' A form for editing user factors. The user picks a block, then one of its factors; the factor is
' cloned and shown in the name box, the three image boxes and the input-data grid. Saving checks
' the name and files, copies the images next to the user factor directory, writes an XML file,
' then reloads user factors and the main form's block grid. Deleting reads the image names back
' from that XML, removes the images and the file, then reloads the same way. The form depends on
' initialize having run: it creates the grid, the shared query and the message strings that the
' handlers use. Option Compare Text makes every string "=" and "<>" here case-insensitive,
' including the path comparison in CopyImage.
Option Compare Text

Public Class FormUserFactor
    ''' <summary>
    ''' Query object shared by initialize and CheckName. Each use clears both dataset and SQL before
    ''' and after, so one query's parameters never leak into the next.
    ''' </summary>
    Private FQuery                  As TADOQuery
    Private FInputDataGird          As UserFactorGrid.TInputDataGird
    Private FDirectoryConfig        As Utility.TDirectoryConfig
    ''' <summary>
    ''' Working clone of the factor picked in the list. Grid edits and SaveStatus act on this copy,
    ''' never on the block's own factor. It is disposed and replaced on each new selection.
    ''' </summary>
    Private FOwnerFactor            As Block.TFactor    = Nothing
    ''' <summary>
    ''' ID written as OwnerFactorID. For a master it is the factor's own ID. For a TUserFactor it is
    ''' replaced by its OwnerFactor's ID, so saving a user factor again still points at the master.
    ''' </summary>
    Private FOwnerFactorID          As Integer
    Private FComboBoxInputData      As UserFactorGrid.TComboBoxInputData
    ''' <summary>
    ''' One document serves both SaveToXML and ReadFromXML, and each clears it before use. It is
    ''' created in Load and dropped in FormClosed.
    ''' </summary>
    Private FXMLDocument            As System.Xml.XmlDocument   = Nothing

    ''' <summary>
    ''' Message strings filled from s_message in initialize. A key absent from the table leaves its
    ''' field Nothing.
    ''' </summary>
    Private FTmeCheckError          As String
    Private FDirectoryCheckError    As String
    Private FImageDirectoryCheckError As String
    Private FDefaultImageCheckError As String
    Private FSelectImageCheckError  As String
    Private FDragImageCheckError    As String
    Private FUserFactorNameCheck    As String
    Private FUserFactorUpdateCheck  As String
    Private FUserFactorDeleteCheck  As String
    Private FUserFactorMissingCheck As String
    Private FUserFactorCommitCheck  As String


    ''' <summary>
    ''' Refills the factor list for the selected block. It also serves as the
    ''' SelectionChangeCommitted handler. The list's SelectedIndexChanged handler is detached during
    ''' the refill, so clearing and reselecting do not fire ListBoxMenuFactorClick once per change;
    ''' it is called once, explicitly, at the end.
    ''' </summary>
    Private Sub ComboBoxMenuBlockChange()
        '===================================================================================================
        'イベント定義ここから
        RemoveHandler ListBoxMenuFactor.SelectedIndexChanged, AddressOf ListBoxMenuFactorClick
        'イベント定義ここまで
        '===================================================================================================
        Dim CurrentBLock    As Block.TBlock     = TryCast(ComboBoxMenuBlock.SelectedValue, Block.TBlock)
        ' Needs a TBlock as the combo's selected value. Otherwise CurrentBLock is Nothing when
        ' Factors is read.
        Dim Factors         As List(Of Block.TFactor)   = CurrentBLock.Factors
        Dim Factor          As Block.TFactor
        '------------------------------------------------------------
        '選択されたブロックの要素をメニューに表示する。
        '------------------------------------------------------------
        ListBoxMenuFactor.Items.Clear()
        For Index As Integer = 0 To Factors.Count - 1
            Factor  = Factors.Item(Index)
            '選択されたブロックのFactor要素をメニューに追加する。
            ListBoxMenuFactor.Items.Add(New DictionaryEntry(Factor.Caption, Factor))
        Next
        ListBoxMenuFactor.DisplayMember = "Key"
        ListBoxMenuFactor.ValueMember   = "Value"
        ' An empty block leaves nothing selected, and the editors keep the previous factor's
        ' values.
        If ListBoxMenuFactor.Items.Count > 0 Then
            ListBoxMenuFactor.SelectedIndex = 0
            ' The direct call stands in for the event that is detached at this point.
            ListBoxMenuFactorClick(ComboBoxMenuBlock, New EventArgs)
        End If
        '===================================================================================================
        '終了処理ここから
        AddHandler ListBoxMenuFactor.SelectedIndexChanged, AddressOf ListBoxMenuFactorClick
        '終了処理ここまで
        '===================================================================================================
    End Sub

    ''' <summary>
    ''' Loads the selected factor into the editors and the grid. GroupBoxFactor is disabled while
    ''' loading, and the Finally re-enables it and restores the cursor on every exit path.
    ''' </summary>
    Private Sub ListBoxMenuFactorClick(sender As Object, e As EventArgs)
        Dim Factor  As Block.TFactor    = Nothing
        '-------------------------------------------------------------------------------------------
        '不要なインスタンスを開放する。
        '-------------------------------------------------------------------------------------------
        If Not IsNothing(FOwnerFactor) Then
            ' The previous clone is released before a new one is made. The field keeps the
            ' reference, though, until it is reassigned below.
            FOwnerFactor.Dispose()
        End If

        Try
            GroupBoxFactor.Enabled  = False
            '-------------------------------------------------------------------------------------------
            'コンボボックスが非選択状態なら処理を無視する。
            '-------------------------------------------------------------------------------------------
            If ListBoxMenuFactor.SelectedIndex = -1 Then
                ' Exit Try still runs the Finally block, so the group box is re-enabled even when
                ' nothing is selected.
                Exit Try
            End If

            Dim ListEntry   As DictionaryEntry  = New DictionaryEntry
            ListEntry       = ListBoxMenuFactor.Items(ListBoxMenuFactor.SelectedIndex)
            '-------------------------------------------------------------------------------------------
            '削除されたファクターの場合リストの対象がファクターでない場合処理を無視する。
            '-------------------------------------------------------------------------------------------
            If Not IsNothing(ListEntry) Then
                ' TryCast gives Nothing for an entry whose value is not a factor, and the editors
                ' are then left untouched.
                Factor  = TryCast(ListEntry.Value, Block.TFactor)
            End If
            '-------------------------------------------------------------------------------------------
            'ファクターの場合の処理を開始する。
            '-------------------------------------------------------------------------------------------
            If Not IsNothing(Factor) Then
                ListBoxMenuFactor.Cursor = Cursors.WaitCursor
                ' The clone lets grid edits be discarded by choosing another factor. Changes reach
                ' the block list only through save and reload.
                FOwnerFactor            = Factor.Clone()
                FOwnerFactorID          = Factor.ID
                PanelOwner.Text         = FOwnerFactor.Caption
                EditFactorName.Text     = FOwnerFactor.Caption
                PanelBlock.Text         = ComboBoxMenuBlock.Text
                EditDefaultImage.Text   = FOwnerFactor.ImageFile
                EditSelectImage.Text    = FOwnerFactor.SelectedImageFile
                EditDragImage.Text      = FOwnerFactor.DragedImageFile

                FInputDataGird.SetFactor(FOwnerFactor)
                FInputDataGird.ResizeCell()
                '-------------------------------------------------------------------------------------------
                'FOwnerFactorはユーザーファクターかユーザーファクター用のマスターか？
                '-------------------------------------------------------------------------------------------
                If TypeOf (Factor) Is Block.TUserFactor Then
                    Dim UserFactor  As Block.TUserFactor    = Factor
                    ButtonInsert.Enabled    = True
                    ButtonDelete.Enabled    = True
                    FOwnerFactorID          = UserFactor.OwnerFactor.ID
                Else
                    ButtonInsert.Enabled    = True
                    ButtonDelete.Enabled    = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFormUserFactor.vb: FormUserFactor.ListBoxMenuFactorClick")
        Finally
            GroupBoxFactor.Enabled          = True
            ListBoxMenuFactor.Cursor        = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Drops the clone and the XML document, then calls FormMain.ChangeUserFactor.
    ''' </summary>
    Private Sub FormUserFactor_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '-------------------------------------------------------------------------------------------
        '不要なインスタンスを開放する。
        '------------------------------------------------------------------------------------------- 
        If Not IsNothing(FOwnerFactor) Then
            FOwnerFactor    = Nothing
        End If

        FXMLDocument            = Nothing

        FormMain.ChangeUserFactor()

    End Sub

    ''' <summary>
    ''' Owner draw makes ListBoxMenuFactor_DrawItem paint every row.
    ''' </summary>
    Private Sub FormUserFactor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '===================================================================================================
        'リストボックスのオーナドロー定義ここから
        ListBoxMenuFactor.DrawMode  = DrawMode.OwnerDrawFixed
        'リストボックスのオーナドロー定義ここまで
        '===================================================================================================
        FXMLDocument            = New System.Xml.XmlDocument
        ' FOwnerFactor is set to Nothing just above, so the test is always true. The click handler
        ' then runs with whatever the list currently selects.
        FOwnerFactor            = Nothing

        If IsNothing(FOwnerFactor) Then
            ListBoxMenuFactorClick(Nothing, New EventArgs)
        End If

    End Sub


    ''' <summary>
    ''' Must run before the form is shown. It stores the query and directory config, loads localized
    ''' texts, builds the input grid and its drop-down editor, fills the block combo, and selects
    ''' the first block and factor.
    ''' </summary>
    Public Sub initialize(Query As TADOQuery, Config As Utility.TDirectoryConfig)
        FQuery              = Query
        FDirectoryConfig    = Config

        Dim BlockItem       As Block.TBlock
        Dim BlockTable      As DataTable
        Dim Blocks          As List(Of Block.TBlock)
        Dim Messages        As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection

        '-------------------------------------------------------------------------------------------
        'フォームのメッセージを読み込む。
        '-------------------------------------------------------------------------------------------
        Try
            FQuery.DatasetClear()
            FQuery.SQLClear()
            ' OleDb uses positional "?" markers, so the parameter added below binds by order. Its
            ' "@msg_class" name is only a label.
            FQuery.SQL  = "SELECT msg_control,msg_value FROM s_message WHERE msg_class=?"
            FQuery.SetAdapter()
            FQuery.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_user_factor"
            FQuery.Open()
            For Index As Integer = 0 To FQuery.DataTable.Rows.Count - 1
                ' Each row maps a control or message key to its text. NameValueCollection.Add on a
                ' repeated key joins the values with commas instead of replacing them.
                Messages.Add(FQuery.DataTable.Rows(Index).Item("msg_control").ToString, FQuery.DataTable.Rows(Index).Item("msg_value").ToString)
            Next
            FQuery.DatasetClear()
            FQuery.SQLClear()

            ' The whole collection goes to Utility.AutoPaster along with the form itself.
            Utility.AutoPaster(Messages, Me)
            Text                            = Messages("FormCaption")
            OpenDialogImageFile.Filter      = Messages("OpenDialogImageFile.Filter")
            FTmeCheckError                  = Messages("TmeCheckError")
            FDirectoryCheckError            = Messages("DirectoryCheckError")
            FImageDirectoryCheckError       = Messages("ImageDirectoryCheckError")
            FDefaultImageCheckError         = Messages("DefaultImageCheckError")
            FSelectImageCheckError          = Messages("SelectImageCheckError")
            FDragImageCheckError            = Messages("DragImageCheckError")
            FUserFactorNameCheck            = Messages("UserFactorNameCheck")
            FUserFactorUpdateCheck          = Messages("UserFactorUpdateCheck")
            FUserFactorDeleteCheck          = Messages("UserFactorDeleteCheck")
            FUserFactorMissingCheck         = Messages("UserFactorMissingCheck")
            FUserFactorCommitCheck          = Messages("UserFactorCommitCheck")
        Catch ex As Exception
        Finally
            If Not IsNothing(Messages) Then
                Messages.Clear()
                Messages    = Nothing
            End If
        End Try

        '-------------------------------------------------------------------------------------------
        '入力データグリッドを作成する。
        '-------------------------------------------------------------------------------------------
        FInputDataGird              = New UserFactorGrid.TInputDataGird(PanelInputData)
        FInputDataGird.Parent       = PanelInputData
        FInputDataGird.AutoSize     = False
        FInputDataGird.Dock         = DockStyle.Fill
        FInputDataGird.SetMaterialManager(TMaterialManager.GetInstance(Query))
        FInputDataGird.SetMeasureManager(Measure.TMeasureManager.GetInstance(Query))
        FInputDataGird.Initialize(Query)
        FInputDataGird.ResizeCell()

        '-------------------------------------------------------------------------------------------
        'コンボボックスを作成する
        '-------------------------------------------------------------------------------------------
        FComboBoxInputData              = New UserFactorGrid.TComboBoxInputData
        ' The combo box is a hidden child of the grid. The grid gets it through SetComboBox, to
        ' use as an in-cell editor.
        FComboBoxInputData.Parent       = FInputDataGird
        FComboBoxInputData.Visible      = False
        FComboBoxInputData.SetParentControl(FInputDataGird)
        FComboBoxInputData.ImeMode      = ImeMode.Close
        FInputDataGird.SetComboBox(FComboBoxInputData)
        '===================================================================================================
        'ブロックメニュー作成ここから
        ComboBoxMenuBlock.Items.Clear()
        Blocks          = Block.TBlockManager.GetInstance(Query).GetBlockList()
        ' A two-column table lets the combo show the caption while SelectedValue returns the
        ' TBlock itself.
        BlockTable      = New DataTable("Block")
        BlockTable.Columns.Add("BlockName", GetType(String))
        BlockTable.Columns.Add("Block", GetType(Block.TBlock))
        For Index As Integer = 0 To Blocks.Count - 1
            BlockItem       = Blocks(Index)
            BlockTable.Rows.Add(BlockItem.Caption, BlockItem)
        Next

        ComboBoxMenuBlock.DataSource    = BlockTable
        ComboBoxMenuBlock.ValueMember   = "Block"
        ComboBoxMenuBlock.DisplayMember = "BlockName"

        '===================================================================================================
        'コンボボックス選択処理ここから
        ComboBoxMenuBlockChange()

        ' Assumes GetBlockList returned at least one block. Setting SelectedIndex 0 on an empty
        ' combo throws.
        ComboBoxMenuBlock.SelectedIndex = 0

        ' SelectionChangeCommitted fires only on a user's choice, so the programmatic selections
        ' above do not refill the list again.
        AddHandler ComboBoxMenuBlock.SelectionChangeCommitted, AddressOf ComboBoxMenuBlockChange
        'ブロックメニュー作成ここまで
        '===================================================================================================
        '===================================================================================================
        'ファクターメニュー作成ここから
        ListBoxMenuFactor.ItemHeight    = 20
        ' The factor handler is attached again by now, so a change of index here loads the first
        ' factor. If the index is already 0, no event fires.
        ListBoxMenuFactor.SelectedIndex = 0

        'ファクターメニュー作成ここまで
        '===================================================================================================
        FInputDataGird.ResizeCell()

    End Sub

    ''' <summary>
    ''' Paints one list row. User factors get a white background, masters light gray, and the
    ''' selected row the control's highlight colour.
    ''' </summary>
    Private Sub ListBoxMenuFactor_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles ListBoxMenuFactor.DrawItem
        ' Index -1 comes when the list is drawn with no items, and there is nothing to paint.
        If e.Index = -1 Then
            Exit Sub
        End If
        '===================================================================================================
        '背景(塗潰し処理)描画
        e.DrawBackground()
        'マスタ[灰]ユーザー[白]選択時[SystemColorsのハイライト]で描画する。
        Dim ListEntry   As DictionaryEntry  = New DictionaryEntry
        Dim Factor      As Block.TFactor    = Nothing

        ListEntry       = ListBoxMenuFactor.Items(e.Index)
        '-------------------------------------------------------------------------------------------
        '削除されたファクターの場合リストの対象がファクターでない場合処理を無視する。
        '-------------------------------------------------------------------------------------------
        If Not IsNothing(ListEntry) Then
            Factor  = TryCast(ListEntry.Value, Block.TFactor)
        End If
        '-------------------------------------------------------------------------------------------

        Dim BackBrush   As Brush          = Nothing

        '選択されているかどうかの判定
        If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
            ' TypeOf on Nothing is False, so a row whose value is not a factor gets the master's
            ' gray.
            If TypeOf Factor Is Block.TUserFactor Then
                '非選択時の背景色設定：選択できる要素（ユーザー）の場合白で塗り潰し
                BackBrush   = New SolidBrush(Color.White)
            Else
                '非選択時の背景色設定：選択できない要素（マスタ）の場合灰色で塗り潰し
                BackBrush   = New SolidBrush(Color.LightGray)
            End If
        Else
            '選択時の背景色設定：コントロールの選択色
            BackBrush   = New SolidBrush(e.BackColor)
        End If

        ' The fill covers the whole item rectangle, replacing the background that DrawBackground
        ' painted.
        e.Graphics.FillRectangle(BackBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

        '文字描画
        Dim MenuText    As String           = Factor.Caption
        Dim ForeBrush   As Brush            = New SolidBrush(e.ForeColor)

        ' The 3-pixel offset roughly centres the text in the 20-pixel ItemHeight set in
        ' initialize.
        e.Graphics.DrawString(MenuText, e.Font, ForeBrush, e.Bounds.X, e.Bounds.Y + 3)

        'オブジェクトの破棄
        BackBrush.Dispose()
        ForeBrush.Dispose()
        '==============================================================================================
        '枠描画
        e.DrawFocusRectangle()

    End Sub

    Private Sub ButtonCloseClick(sender As System.Object, e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonDefaultImageClick(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultImage.Click
        SelectImageFile(EditDefaultImage)
    End Sub

    Private Sub ButtonSelectImageClick(sender As System.Object, e As System.EventArgs) Handles ButtonSelectImage.Click
        SelectImageFile(EditSelectImage)
    End Sub

    Private Sub ButtonDragImageClick(sender As System.Object, e As System.EventArgs) Handles ButtonDragImage.Click
        SelectImageFile(EditDragImage)
    End Sub

    ''' <summary>
    ''' Opens the image dialog at the file currently named in the box. Only OK writes the chosen
    ''' path back; Cancel leaves the box as it was.
    ''' </summary>
    Private Sub SelectImageFile(Edit As TextBox)
        '------------------------------------------------------------------------------
        '初期位置をEditイメージファイル名に場所にセットする。
        OpenDialogImageFile.FileName           = Edit.Text
        ' GetDirectoryName throws on an empty text box, so the folder is then left as it was.
        If Edit.Text <> "" Then OpenDialogImageFile.InitialDirectory   = IO.Path.GetDirectoryName(Edit.Text)
        '------------------------------------------------------------------------------
        '画像ファイル選択ダイアログを開いて[ OK ]を選択し選択されたファイルをセットする。
        If OpenDialogImageFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Edit.Text   = OpenDialogImageFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' Reloads user factors from disk and refreshes this form and the main form's grid for the
    ''' current block. It keeps the selected cell where it can. For example, with row 5 selected and
    ''' 4 rows left after a delete, row 3 is selected instead.
    ''' </summary>
    Private Sub _UpdateUserFactor()
        Dim CurrentBlock    As Block.TBlock             = TryCast(ComboBoxMenuBlock.SelectedValue, Block.TBlock)
        Dim BlockGrid       As ChoiceFactorGrid.TBlockGrid  = FormMain._GetGridFromBlock(CurrentBlock)
        '----------------------------------------------------------------------------------------------------------------------------------------------------
        '変更前の表示していたブロックの数と行の位置を記憶
        Dim SelectedColumn  As Integer  = -1
        Dim LastFactor      As Block.TFactor    = Nothing
        Dim SelectedRow     As Integer  = -1

        ' Only when _CheckBlock accepts the block is the current cell remembered. Otherwise
        ' SelectedRow stays -1 and no row is reselected.
        If FormMain._CheckBlock(CurrentBlock) Then
            SelectedColumn  = BlockGrid.CurrentCell.ColumnIndex
            SelectedRow     = BlockGrid.CurrentCell.RowIndex
        End If

        Try
            ' Rereads every user factor from the configured file and image directories, so new,
            ' changed and deleted files all show up.
            Block.TBlockManager.GetInstance(FQuery).LoadUserFactor(FDirectoryConfig.UserFactorFile, FDirectoryConfig.UserFactorImage)

            ' Refills the factor list from the reloaded block, which also reloads the first factor
            ' into the editors.
            ComboBoxMenuBlockChange()
            BlockGrid.SetBlock(CurrentBlock)
            '変更後の選択されていた行が選択可能なら行選択
            If SelectedRow >= 0 Then
                '行数以下なら行選択
                If BlockGrid.RowCount - 1 >= SelectedRow Then
                    BlockGrid.CurrentCell   = BlockGrid.Item(SelectedColumn, SelectedRow)
                    ' Putting the factor's SelectedPicture in the cell shows that row in its
                    ' selected state.
                    BlockGrid.Item(SelectedColumn, SelectedRow).Value   = BlockGrid.GetFactor(SelectedRow).SelectedPicture
                End If
                '行数以上なら最大行数を選択
                If BlockGrid.RowCount - 1 < SelectedRow Then
                    BlockGrid.CurrentCell   = BlockGrid.Item(SelectedColumn, BlockGrid.RowCount - 1)
                    BlockGrid.Item(SelectedColumn, BlockGrid.RowCount - 1).Value    = BlockGrid.GetFactor(BlockGrid.RowCount - 1).SelectedPicture
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edited factor under the typed name. It validates, asks before overwriting, copies
    ''' the three images, writes the XML, reloads, and shows the commit message.
    ''' </summary>
    Private Sub ButtonInsert_Click(sender As System.Object, e As System.EventArgs) Handles ButtonInsert.Click
        ' Commits any cell still being edited, so its value reaches the clone before SaveStatus
        ' writes it.
        FInputDataGird.CommitEditingValue()
        Dim DefaultImageFile    As String
        Dim SelectImageFile     As String
        Dim DragImageFile       As String
        Dim FactorName          As String       = EditFactorName.Text
        ' Paths are built by plain concatenation, so the configured directories must end in a
        ' separator. For a name "Bolt", FileName is UserFactorFile & "Bolt" & DirUserFactorExt,
        ' and ImageFileName is UserFactorImage & "Bolt".
        Dim FileName            As String       = FDirectoryConfig.UserFactorFile + FactorName + FormMain.DirUserFactorExt
        Dim ImageFileName       As String       = FDirectoryConfig.UserFactorImage + FactorName

        If Not CheckName(FactorName, FileName) Then
            Exit Sub
        End If

        '-------------------------------------------------------------------------------------------
        '重複したユーザーファクター名である場合更新ダイアログを表示する。
        If System.IO.File.Exists(FileName) Then
            If TrMessageDlg.MessageDlgEx(FUserFactorUpdateCheck, MessageBoxIcon.Question, MessageBoxButtons.OKCancel, 0) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------------------

        DefaultImageFile        = CopyImage(EditDefaultImage.Text, ImageFileName, "Default")
        SelectImageFile         = CopyImage(EditSelectImage.Text, ImageFileName, "Select")
        DragImageFile           = CopyImage(EditDragImage.Text, ImageFileName, "Drag")

        Me.Cursor       = Cursors.WaitCursor
        ' The form is disabled while the file is written and the lists are reloaded, so no second
        ' click can start a save over this one.
        Me.Enabled      = False
        Try
            SaveToXML(FileName, DefaultImageFile, SelectImageFile, DragImageFile)
            FOwnerFactor.LoadInputDataList()
            TrMessageDlg.MessageDlgEx(FUserFactorCommitCheck, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            _UpdateUserFactor()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "UnitFrameUserFactor.vb: ButtonInsert_Click")
        Finally
            Me.Cursor       = Cursors.Default
            Me.Enabled      = True
        End Try

    End Sub

    ''' <summary>
    ''' Writes the user factor file: a root RenbebexUserFactorFile with two version attributes, then
    ''' OwnerFactorID, DefaultImage, SelectImage, DragImage and InputData. ReadFromXML finds images
    ''' by these element names. FXMLDocument is shared, so it is cleared first.
    ''' </summary>
    Private Sub SaveToXML(FileName As String, DefaultImage As String, SelectImage As String, DragImage As String)

        Dim Attribute   As System.Xml.XmlAttribute
        Dim AttributeMdbVer As System.Xml.XmlAttribute
        Dim RootNode    As System.Xml.XmlElement
                        
        Dim DefElement  As Xml.XmlElement
        Dim DefText     As Xml.XmlText
        Dim SelElement  As System.Xml.XmlElement
        Dim SelText     As Xml.XmlText
        Dim DragElement As System.Xml.XmlElement
        Dim DragText    As Xml.XmlText
        Dim InputData   As System.Xml.XmlElement
        Dim OwnerFactorID   As Xml.XmlText
        Dim OwnerFactorIDElement    As System.Xml.XmlElement
        Dim OwnerFactorIDString     As String

        ' The ID comes from the field set at selection time, not from FOwnerFactor.
        OwnerFactorIDString = FOwnerFactorID.ToString
        FXMLDocument.RemoveAll()
        
        RootNode                = FXMLDocument.CreateElement("RenbebexUserFactorFile")   'ルートノード名を追加
        FXMLDocument.AppendChild(RootNode)
        '各属性
        Attribute               = FXMLDocument.CreateAttribute(XML_CONST.XML_APPLICATON_VERSION)
        ' Both attributes record the application version and the database version at the time of
        ' saving.
        Attribute.Value         = Utility.TApplicationVersionInfo.Get_.StringVersion
        RootNode.Attributes.Append(Attribute)
        AttributeMdbVer         = FXMLDocument.CreateAttribute(XML_CONST.XML_MDB_VERSION)
        AttributeMdbVer.Value   = FormMain.MDBVersion
        RootNode.Attributes.Append(AttributeMdbVer)
        OwnerFactorIDElement    = FXMLDocument.CreateElement("OwnerFactorID")
        RootNode.AppendChild(OwnerFactorIDElement)
        OwnerFactorID           = FXMLDocument.CreateTextNode(OwnerFactorIDString)
        OwnerFactorIDElement.AppendChild(OwnerFactorID)

        DefElement              = FXMLDocument.CreateElement("DefaultImage")
        RootNode.AppendChild(DefElement)
        ' Each image element holds only the suffix that CopyImage returned, such as "Default.png",
        ' not a full path. ButtonDeleteClick prefixes it again.
        DefText                 = FXMLDocument.CreateTextNode(DefaultImage)
        DefElement.AppendChild(DefText)

        SelElement              = FXMLDocument.CreateElement("SelectImage")
        RootNode.AppendChild(SelElement)
        SelText                 = FXMLDocument.CreateTextNode(SelectImage)
        SelElement.AppendChild(SelText)

        DragElement             = FXMLDocument.CreateElement("DragImage")
        RootNode.AppendChild(DragElement)
        DragText                = FXMLDocument.CreateTextNode(DragImage)
        DragElement.AppendChild(DragText)

        '入力データ項目
        InputData               = FXMLDocument.CreateElement("InputData")
        RootNode.AppendChild(InputData)
        ' The clone writes its input-data state into the InputData element.
        FOwnerFactor.SaveStatus(InputData, FXMLDocument)

        ' Save replaces any existing file of that name.
        FXMLDocument.Save(FileName)
    End Sub

    ''' <summary>
    ''' Copies one image to Target &amp; Ext &amp; the source's extension and returns just Ext &amp;
    ''' extension. For example, Source "x\a.PNG", Target "...\Bolt" and Ext "Default" give the copy
    ''' "...\BoltDefault.PNG" and the return value "Default.PNG". A missing source returns "".
    ''' </summary>
    Private Function CopyImage(Source As String, Target As String, Ext As String) As String
        Dim ImageExt    As String
        Dim ImageFile   As String = ""

        If IO.File.Exists(Source) = False Then
            Return ImageFile
        End If
        ImageExt    = System.IO.Path.GetExtension(Source)
        Target      = Target + Ext + ImageExt
        ' The text comparison ignores case. When the source already is the target, nothing is
        ' copied and the same suffix is returned.
        If Source = Target Then
            ImageFile   = IO.Path.GetFileName(Ext + ImageExt)
            Return ImageFile
        End If
        ' File.Copy without overwrite throws if the target exists, so the old image is deleted
        ' first.
        If IO.File.Exists(Target) Then
            IO.File.Delete(Target)
        End If
        IO.File.Copy(Source, Target)
        Return IO.Path.GetFileName(Ext + ImageExt)
    End Function

    ''' <summary>
    ''' Returns True only when every check passes, in this order: both directories exist, all three
    ''' image files exist, the name is not in t_machine_element, and the name has no invalid
    ''' file-name characters. Each failure shows its message and, where one applies, focuses the
    ''' offending box.
    ''' </summary>
    Private Function CheckName(FactorName As String, FileName As String) As Boolean
        Dim Checked     As Boolean  = False

        '-------------------------------------------------------------------------------------------
        'ユーザーファクターディレクトリが存在しない場合終了
        If System.IO.Directory.Exists(FDirectoryConfig.UserFactorFile) = False Then
            TrMessageDlg.MessageDlgEx(FDirectoryCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            Return Checked
        End If
        '-------------------------------------------------------------------------------------------
        'ユーザーファクター画像ディレクトリが存在しない場合終了
        If System.IO.Directory.Exists(FDirectoryConfig.UserFactorImage) = False Then
            TrMessageDlg.MessageDlgEx(FImageDirectoryCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            Return Checked
        End If
        '-------------------------------------------------------------------------------------------
        'デフォルト画像がない場合終了
        If System.IO.File.Exists(EditDefaultImage.Text) = False Then
            TrMessageDlg.MessageDlgEx(FDefaultImageCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            EditDefaultImage.Select()
            Return Checked
        End If

        'セレクト画像がない場合終了
        If System.IO.File.Exists(EditSelectImage.Text) = False Then
            TrMessageDlg.MessageDlgEx(FSelectImageCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            EditSelectImage.Select()
            Return Checked
        End If

        'ドラッグ画像がない場合終了
        If System.IO.File.Exists(EditDragImage.Text) = False Then
            TrMessageDlg.MessageDlgEx(FDragImageCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            EditDragImage.Select()
            Return Checked
        End If

        '入力された名前が既にテーブルにある場合終了
        FQuery.DatasetClear()
        FQuery.SQLClear()
        FQuery.SQL  = "SELECT COUNT(*) AS AllLine FROM t_machine_element WHERE tme_name=?"
        FQuery.SetAdapter()
        FQuery.SetParam.SelectCommand.Parameters.Add("@tme_name", OleDb.OleDbType.VarChar).Value   = FactorName
        FQuery.Open()
        Dim HasName     As Boolean      = False
        ' COUNT(*) always returns one row, so row 0 can be read directly. Any count other than
        ' zero marks the name as taken.
        If CInt(FQuery.DataTable.Rows.Item(0).Item("AllLine")) <> 0 Then
            HasName     = True
        End If
        FQuery.DatasetClear()
        FQuery.SQLClear()

        If HasName Then
            TrMessageDlg.MessageDlgEx(FTmeCheckError, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            Return Checked
        End If
        '-------------------------------------------------------------------------------------------
        'ファイル名が使用できない文字が含まれている場合終了
        Dim InvalidPathChars    As Char() = IO.Path.GetInvalidFileNameChars
        ' IndexOfAny returns -1 when no invalid character occurs. An empty name therefore passes
        ' this step.
        If FactorName.IndexOfAny(InvalidPathChars) < 0 Then
            Checked = True
        Else
            TrMessageDlg.MessageDlgEx(FUserFactorNameCheck, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            EditFactorName.Select()
            Return Checked
        End If
        '--------------------------------------------------------------------------------------------
        Return Checked
    End Function

    ''' <summary>
    ''' Removes the selected user factor's images and XML file after the user confirms. It then
    ''' reloads the factor lists.
    ''' </summary>
    Private Sub ButtonDeleteClick(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        If TrMessageDlg.MessageDlgEx(FUserFactorDeleteCheck, MessageBoxIcon.Question, MessageBoxButtons.OKCancel, 0) = DialogResult.Cancel Then
            Exit Sub
        End If

        FInputDataGird.CommitEditingValue()
        Dim FactorName          As String       = EditFactorName.Text
        Dim FileName            As String       = FDirectoryConfig.UserFactorFile + FactorName + FormMain.DirUserFactorExt
        Dim ImageFileName       As String       = FDirectoryConfig.UserFactorImage + FactorName
        If Not CheckName(FactorName, FileName) Then
            Exit Sub
        End If
        'イメージファイルの削除
        '非表示で指定された読み取り専用ファイルを削除する時の対策
        If System.IO.File.Exists(FileName) = True Then
            Dim ImageFiles As List(Of String) = New List(Of String)
            Try
                ReadFromXML(FileName, ImageFiles)
                For Index As Integer = 0 To ImageFiles.Count - 1
                    If IO.File.Exists(ImageFileName + ImageFiles(Index)) Then
                        Dim Info    As IO.FileInfo  = New IO.FileInfo(ImageFileName + ImageFiles(Index))
                        ' FileInfo.Delete fails on a read-only file, so that attribute is reset to
                        ' Normal first.
                        If ((Info.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly) Then
                            Info.Attributes = IO.FileAttributes.Normal
                        End If
                        Info.Delete()
                    End If
                Next
            Catch ex As Exception
                ' An error while removing images is only reported. The flow still goes on to
                ' delete the XML file.
                MessageBox.Show(ex.Message, "UnitFrameUserFactor.vb: ButtonDeleteClick")
            Finally
                ImageFiles.Clear()
                ImageFiles  = Nothing
            End Try
        End If
        'ファイルの存在チェック
        If System.IO.File.Exists(FileName) = False Then
            TrMessageDlg.MessageDlgEx(FUserFactorMissingCheck, MessageBoxIcon.Question, MessageBoxButtons.OK, 0)
            EditFactorName.Select()
            Exit Sub
        End If
        'ファイルの削除
        IO.File.Delete(FileName)

        ' Reloads the lists so the deleted factor vanishes from this form and the main grid.
        _UpdateUserFactor()

    End Sub

    ''' <summary>
    ''' Collects the stored image suffixes. The list stays empty unless RenbebexUserFactorFile occurs
    ''' exactly once, and then the caller removes no images.
    ''' </summary>
    Private Sub ReadFromXML(FileName As String, ImageFiles As List(Of String))
        Dim InputDataNode           As System.Xml.XmlElement
        '------------------------------------------------------------------------------------

        FXMLDocument.RemoveAll()
        ' With no resolver, Load fetches no external DTDs or entities that the file refers to.
        FXMLDocument.XmlResolver    = Nothing
        FXMLDocument.Load(FileName)

        ' The search covers the whole document. Both zero matches and more than one match leave
        ' ImageFiles empty.
        If FXMLDocument.DocumentElement.SelectNodes("//RenbebexUserFactorFile").Count = 0 Then
            Exit Sub
        End If

        If FXMLDocument.DocumentElement.SelectNodes("//RenbebexUserFactorFile").Count > 1 Then
            Exit Sub
        End If

        ' The image elements are read as direct children of the document's root element.
        InputDataNode               = FXMLDocument.DocumentElement
        If IsNothing(InputDataNode) Then
            Exit Sub
        End If
        'デフォルトイメージファイル
        If Not IsNothing(InputDataNode.SelectSingleNode("DefaultImage")) Then
            ' InnerText of each element found is added as stored. An element holding empty text
            ' adds "".
            ImageFiles.Add(InputDataNode.SelectSingleNode("DefaultImage").InnerText)
        End If
        'セレクトイメージファイル
        If Not IsNothing(InputDataNode.SelectSingleNode("SelectImage")) Then
            ImageFiles.Add(InputDataNode.SelectSingleNode("SelectImage").InnerText)
        End If
        'ドラッグイメージファイル
        If Not IsNothing(InputDataNode.SelectSingleNode("DragImage")) Then
            ImageFiles.Add(InputDataNode.SelectSingleNode("DragImage").InnerText)
        End If

    End Sub

    ''' <summary>
    ''' The tooltip shows the full block name, which may be cut off in the combo box.
    ''' </summary>
    Private Sub ComboBoxMenuBlock_MouseHover(sender As Object, e As EventArgs) Handles ComboBoxMenuBlock.MouseHover
        'ComboBoxMenuBlockにToolTipを設定する
        ToolTip1.SetToolTip(Me.ComboBoxMenuBlock, ComboBoxMenuBlock.Text)

    End Sub
    ''' <summary>
    ''' Last pointer position at which the list tooltip was set.
    ''' </summary>
    Private lastMouseLocation As Point
    Private Sub ListBoxMenuFactor_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListBoxMenuFactor.MouseMove
        '''''マウスポインタに対するListBoxのアイテムを取得するために
        Dim index As Integer = ListBoxMenuFactor.IndexFromPoint(e.Location)

        '''''リストの外側にカーソルがあったらヘルプを空にする
        If index = -1 Then
            ' An empty tooltip hides the hint while the pointer is off every item.
            ToolTip1.SetToolTip(Me.ListBoxMenuFactor, "")
        Else
            ' The item is stored as a boxed DictionaryEntry, and this assignment unboxes it.
            Dim ListItem    As DictionaryEntry  = ListBoxMenuFactor.Items(index)
            ' The tooltip is set again only when the pointer has actually moved since the last
            ' time.
            If Not e.Location.Equals(lastMouseLocation) Then
                '''アイテムの中身はDictionaryEntryなので、KeyをToStringしてToolTipする
                ToolTip1.SetToolTip(Me.ListBoxMenuFactor, ListItem.Key.ToString)
                lastMouseLocation = e.Location
            End If
        End If
    End Sub
End Class
